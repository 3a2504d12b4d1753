' A test panel that asks DFM for dimensions and lists the returned lines. Load wires both buttons
' to one click handler and fills the three option boxes. The Get Dimensions click builds a
' comma-separated request from those boxes and passes it to WF_DFMResults. ProcessDFMResults takes
' the request name before the first comma. It then either stores the first returned line in
' strVMEZUnits or appends each returned line to the list.
Imports System.Collections.ObjectModel

Public Class TEST_Get_Dimensions
    Private cstrDFMResults As New Collection(Of String)
    ''' <summary>
    ''' These hold the option values of the most recent Get Dimensions request, and each click
    ''' overwrites them.
    ''' </summary>
    Private strLayersToTest As String = "", strVisible As String = "", strWidth As String = ""

    Private Sub AddEventHandlers()
        AddHandler btnGetDimensions.Click, AddressOf btnButton_Click
        AddHandler btnClearList.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' Both buttons share this handler, so the case is chosen by the sender's Name, and renaming a
    ''' button in the designer sends it to Case Else.
    ''' </summary>
    Private Sub btnButton_Click(sender As Object, ea As EventArgs)

        Dim btnButton As Button = CType(sender, Button)

        Select Case btnButton.Name
            Case "btnGetDimensions"
                strLayersToTest = cboLayersToTest.Text
                ' A blank layer choice stops here before any request is sent, which leaves the
                ' list untouched.
                If strLayersToTest = "" Then
                    MessageBox.Show("The ""Layers To Test"" combo box cannot be blank. Please try again.", "Illegal ""Layers To Test"" value.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cboLayersToTest.Focus()
                    Exit Sub
                End If

                ' GetDimensions results are appended rather than replaced, so the old list is
                ' cleared here before the new request.
                If lstDFMResults.Items.Count <> 0 Then lstDFMResults.Items.Clear()

                strVisible = cboVisibility.Text
                strWidth = cboWidth.Text

                ' With the default choices this sends "GetDimensions, All, All, Centerline,
                ' False", and the first token must stay GetDimensions to match the case in
                ' ProcessDFMResults.
                WF_DFMResults("No", "GetDimensions, " & strLayersToTest & ", " & strVisible & ", " & strWidth & ", False")
                WF_DFMResults("Yes", "")

            Case "btnClearList"
                If lstDFMResults.Items.Count <> 0 Then lstDFMResults.Items.Clear()

            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Get_Dimensions; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    Private Sub TEST_Get_Dimensions_Load(sender As Object, e As EventArgs) Handles Me.Load

        AddEventHandlers()

        ' ComboBoxes on this control
        cboLayersToTest.Items.Add("All")
        cboLayersToTest.SelectedIndex = 0

        cboVisibility.Items.Add("All")
        cboVisibility.Items.Add("Visible")
        cboVisibility.SelectedIndex = 0

        cboWidth.Items.Add("Centerline")
        cboWidth.Items.Add("Full")
        cboWidth.SelectedIndex = 0

    End Sub

    Public Overrides Sub ProcessDFMResults(Status As String, DoDFM_EventArgument As String, strReturnedFromVMEZQ As String)

        Dim _SubEvent As String = ""

        ' For example, "GetDimensions, All, Visible, Full, False" yields "GetDimensions", while an
        ' argument with no comma, such as "GetUnits", is used whole.
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            _SubEvent = DoDFM_EventArgument
        Else
            Dim arrOfStrings() As String = DoDFM_EventArgument.Split(","c)
            _SubEvent = arrOfStrings(0).Trim
        End If

        Select Case _SubEvent

            Case "GetUnits"
                ' We're only interested in the first line of results from DFM.
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first returned line is kept, as the unit name.
                strVMEZUnits = cstrDFMResults(0)

                ' Make sure strVMEZUnits contains unit that is C++ program likes working with.
                Select Case strVMEZUnits
                    ' A reported "inch" is shortened to "in", and any other unit passes through
                    ' unchanged.
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            Case "GetDimensions"
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                If cstrDFMResults.Count <> 0 Then
                    Dim strNext As String
                    For Each strNext In cstrDFMResults
                        lstDFMResults.Items.Add(strNext)
                    Next
                End If

            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Get_Dimensions; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

End Class
