' A test panel that requests the F10 layer names and shows them in a list. Load wires both buttons
' to one click handler. Get F10 Layer Names sends the bare request name through WF_DFMResults, and
' ProcessDFMResults matches that name and copies each returned line into the list.
Imports System.Collections.ObjectModel

Public Class TEST_Get_F10_Layer_Names
    Private cstrLayerNames As New Collection(Of String)

    Private Sub AddEventHandlers()
        AddHandler btnGetF10LayerNames.Click, AddressOf btnButton_Click
        AddHandler btnClearList.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' The button is identified by its Name, so a rename in the designer must be mirrored in the
    ''' Case labels.
    ''' </summary>
    Private Sub btnButton_Click(sender As Object, ea As EventArgs)
        Dim btnButton As Button = CType(sender, Button)

        Select Case btnButton.Name
            Case "btnGetF10LayerNames"
                WF_DFMResults("No", "GetF10LayerNames")
                WF_DFMResults("Yes", "")

            Case "btnClearList"
                If lstGetF10LayerNames.Items.Count <> 0 Then lstGetF10LayerNames.Items.Clear()

            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Get_F10_Layer_Names; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    Public Overrides Sub ProcessDFMResults(Status As String, DoDFM_EventArgument As String, strReturnedFromVMEZQ As String)

        Dim _SubEvent As String = ""

        ' The request carries no arguments, so normally the whole string is the sub-event, and the
        ' split keeps a comma-separated form working too.
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            _SubEvent = DoDFM_EventArgument
        Else
            Dim arrOfStrings() As String = DoDFM_EventArgument.Split(","c)
            _SubEvent = arrOfStrings(0).Trim
        End If

        Select Case _SubEvent
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

                ' The list is cleared only when names came back, so an empty result leaves the
                ' previous names shown.
                If cstrLayerNames.Count <> 0 Then
                    If lstGetF10LayerNames.Items.Count <> 0 Then lstGetF10LayerNames.Items.Clear()

                    Dim strNext As String
                    For Each strNext In cstrLayerNames
                        lstGetF10LayerNames.Items.Add(strNext)
                    Next
                End If

            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Get_F10_Layer_Names; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    Private Sub TEST_Get_F10_Layer_Names_Load(sender As Object, e As EventArgs) Handles Me.Load
        AddEventHandlers()
    End Sub

End Class
