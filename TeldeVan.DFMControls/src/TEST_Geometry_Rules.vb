' Windows form for running geometry rule checks (minimum edge clearance, spacing and trace width)
' on chosen layers and listing the results. On load it wires its handlers, fills the rule and
' layer choices and requests the layer names. A test click requests the units and then the chosen
' rule. Each request is a WF_DFMResults call with "No" and a command string, followed by one with
' "Yes" and an empty string. Replies arrive in ProcessDFMResults, which routes on the command
' name; after a MinimumTraceWidth reply it writes error markers to a temporary file and asks for
' them to be shown, and clearing the list hides them and deletes that file.
Imports System.IO
Imports System.Collections.ObjectModel

Public Class TEST_Geometry_Rules

#Region "Variables..."

    Private cstrErrors As New Collection(Of String)
    Private cstrWarnings As New Collection(Of String)
    ''' <summary>
    ''' Collection passed to CreateErrorMarkerFile after a MinimumTraceWidth reply, right after
    ''' CreateErrorMarkerCollection runs.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)

    Private strErrorOrWarning As String = ""
    Private strLayerName As String = ""
    Private strLayerNumber As String = ""
    Private strX1 As String = ""
    Private strY1 As String = ""
    Private strX2 As String = ""
    Private strY2 As String = ""
    Private strMTW As String = ""
    Private strMTW_Requirement As String = ""
    Private dblMTW_Requirement As Double = 0.0
    Private strErrorMargin As String = ""
    Private strErrorMarkerBody As String = ""
    Private strErrorMarkerMessage As String = ""
    Private strBoardOutlineLayerNumber As String = ""

    ''' <summary>
    ''' Filled from the GetF10LayerNames reply requested at load, and searched for the board outline
    ''' layer number when an edge clearance value is requested.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    ''' <summary>
    ''' Holds the lines of the latest reply and is reused for both the units reply and the rule
    ''' results.
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)

#End Region

#Region "Private Methods..."

    ''' <summary>
    ''' Handlers are attached here rather than with Handles, and each one dispatches on the sender's
    ''' Name. This must run before the load code sets the selected rule, or the text box's enabled
    ''' state would not follow that first selection.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnPerformTest.Click, AddressOf btnButton_Click
        AddHandler btnClearList.Click, AddressOf btnButton_Click
        AddHandler cboSelectGeometryRule.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        AddHandler txtEnterRequiredValue.KeyPress, AddressOf txtTextBox_Keypress
    End Sub

    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim btnButton As Button = CType(sender, Button)

        ' Dispatch is by control Name, so renaming either button silently stops its branch from
        ' running.
        Select Case btnButton.Name
            Case "btnPerformTest"
                Dim strLayersToTest As String = cboLayersToTest.Text
                ' Only empty text is rejected; any other layer text, such as "All" or "1", goes
                ' into the command unchanged.
                If strLayersToTest.Length = 0 Then
                    MessageBox.Show("The ""Layers To Test"" combo box contains an illegal value. Please try again.", _
                                    "Illegal ""Layers To Test"" value.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    cboLayersToTest.Focus()
                    Exit Sub
                End If

                Dim strAdditionalRequirement As String = ""
                ' The required value is checked and sent only when the text box is enabled, which
                ' DetermineControlEnableStatus allows just for the three rules without "Get".
                If txtEnterRequiredValue.Enabled Then
                    strAdditionalRequirement = txtEnterRequiredValue.Text
                    If strAdditionalRequirement = "" Then
                        MessageBox.Show("The ""Enter Required Value"" text box contains an illegal value. Please try again.", _
                                        "Illegal ""Enter Required Value"".", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtEnterRequiredValue.Focus()
                        Exit Sub
                    End If
                End If

                ' Units are requested before every rule so strVMEZUnits is refreshed from the
                ' reply ahead of that rule's results.
                WF_DFMResults("No", "GetUnits")

                ' The command is the rule name without spaces plus comma-separated arguments; for
                ' example "Minimum Spacing" with 0.008 on layer 1 gives "MinimumSpacing, 0.008,
                ' 1".
                Dim strGeometryRule As String = cboSelectGeometryRule.SelectedItem.ToString
                Select Case strGeometryRule
                    Case "Get Minimum Edge Clearance"
                        ' Relies on cstrLayerNames having been filled by the GetF10LayerNames
                        ' reply requested at load.
                        strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                        WF_DFMResults("No", "GetMinimumEdgeClearance, " & strBoardOutlineLayerNumber & ", " & strLayersToTest)
                    Case "Get Minimum Spacing"
                        WF_DFMResults("No", "GetMinimumSpacing, " & strLayersToTest)
                    Case "Get Minimum Trace Width"
                        WF_DFMResults("No", "GetMinimumTraceWidth, " & strLayersToTest)

                    Case "Minimum Edge Clearance"
                        WF_DFMResults("No", "MinimumEdgeClearance, " & strAdditionalRequirement & ", " & strLayersToTest)
                    Case "Minimum Spacing"
                        WF_DFMResults("No", "MinimumSpacing, " & strAdditionalRequirement & ", " & strLayersToTest)
                    Case "Minimum Trace Width"
                        WF_DFMResults("No", "MinimumTraceWidth, " & strAdditionalRequirement & ", " & strLayersToTest)
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in TEST_Geometry_Rules; btnButton_Click;", _
                                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                WF_DFMResults("Yes", "")

            Case "btnClearList"
                If lstDFMResults.Items.Count <> 0 Then
                    lstDFMResults.Items.Clear()
                End If
                ' Uses the same file name that ProcessDFMResults writes, so the delete below
                ' removes the markers from the last trace width check.
                m_strMarkerFileName = "TempMarkers.txt"

                ' Hides the shown markers; the ShowErrors reply is deliberately ignored in
                ' ProcessDFMResults.
                WF_DFMResults("No", "ShowErrors, False, " & m_strMarkerFileName)
                WF_DFMResults("Yes", "")

                If IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
                    Try
                        IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
        End Select

    End Sub

    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim cboControl As ComboBox = CType(sender, ComboBox)

        Select Case cboControl.Name
            Case "cboSelectGeometryRule"
                DetermineControlEnableStatus()

            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Geometry_Rules; cboComboBox_SelectedIndexChanged;", _
                            "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps digits, the decimal point and control keys such as backspace, and swallows every other
    ''' key by marking it handled.
    ''' </summary>
    Private Sub txtTextBox_Keypress(ByVal sender As System.Object, ByVal kea As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsNumber(kea.KeyChar) Then
            If kea.KeyChar <> "."c Then
                If Not Char.IsControl(kea.KeyChar) Then
                    kea.Handled = True
                End If
            End If
        End If
    End Sub

    Private Sub DetermineControlEnableStatus()
        Dim strGeometryRule As String = cboSelectGeometryRule.SelectedItem.ToString
        If strGeometryRule Is Nothing Then Exit Sub

        Select Case strGeometryRule
            ' Only these rules take a user-entered limit; the "Get" rules report a measured value
            ' and need none.
            Case "Minimum Edge Clearance", "Minimum Spacing", "Minimum Trace Width"
                txtEnterRequiredValue.Enabled = True
            Case Else
                txtEnterRequiredValue.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Handlers are wired first so that setting SelectedItem below raises SelectedIndexChanged and
    ''' enables the required value box.
    ''' </summary>
    Private Sub TEST_Get_Minimum_Trace_Width_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddEventHandlers()

        If cboLayersToTest.Items.Count <> 0 Then
            cboLayersToTest.Items.Clear()
        End If
        cboLayersToTest.Items.Add("All")
        cboLayersToTest.SelectedIndex = 0

        If cboSelectGeometryRule.Items.Count <> 0 Then
            cboSelectGeometryRule.Items.Clear()
        End If
        cboSelectGeometryRule.Items.Add("Get Minimum Edge Clearance")
        cboSelectGeometryRule.Items.Add("Get Minimum Spacing")
        cboSelectGeometryRule.Items.Add("Get Minimum Trace Width")
        cboSelectGeometryRule.Items.Add("Minimum Edge Clearance")
        cboSelectGeometryRule.Items.Add("Minimum Spacing")
        cboSelectGeometryRule.Items.Add("Minimum Trace Width")
        ' Picking a rule without "Get" here enables txtEnterRequiredValue through the change
        ' handler attached above.
        cboSelectGeometryRule.SelectedItem = "Minimum Trace Width"

        txtEnterRequiredValue.Text = "0.008"

        ' Overrides the "All" selection, so the form starts by testing layer 1.
        cboLayersToTest.Text = "1"

        WF_DFMResults("No", "GetF10LayerNames")
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Receives each reply, keyed by the command string that was sent, and reads its lines through
    ''' ReadDFMResultsFile.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCurrentWebServiceCall As String = ""
        If DoDFM_EventArgument.IndexOf(",") = -1 Then
            strCurrentWebServiceCall = DoDFM_EventArgument
        Else
            Dim strArguments(), strArgument As String
            strArguments = DoDFM_EventArgument.Split(","c)
            ' Only the first comma-separated token names the call; for example "MinimumTraceWidth,
            ' 0.008, 1" routes as "MinimumTraceWidth".
            strArgument = strArguments(0).Trim
            strCurrentWebServiceCall = strArgument
        End If

        Select Case strCurrentWebServiceCall
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The first reply line is the unit name; "inch" is shortened to "in" and any other
                ' value is kept as returned.
                strVMEZUnits = cstrDFMResults(0)

                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

            ' All six rule replies are handled alike: the list is emptied and each reply line is
            ' added in order.
            Case "GetMinimumEdgeClearance", "GetMinimumSpacing", "GetMinimumTraceWidth", "MinimumEdgeClearance", "MinimumSpacing", "MinimumTraceWidth"
                If lstDFMResults.Items.Count <> 0 Then
                    lstDFMResults.Items.Clear()
                End If
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If

                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                If cstrDFMResults.Count <> 0 Then
                    For Each strNext As String In cstrDFMResults
                        lstDFMResults.Items.Add(strNext)
                    Next
                End If

            ' Left empty on purpose so ShowErrors replies do not fall into the alert branch.
            Case "ShowErrors"
            Case Else
                MessageBox.Show("Additional cases need to be handled in TEST_Geometry_Rules; ProcessDFMResults;", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Only trace width checks against a required value go on to produce markers.
        If strCurrentWebServiceCall <> "MinimumTraceWidth" Then Exit Sub

        CreateErrorMarkerCollection()

        m_strMarkerFileName = "TempMarkers.txt"
        ' The old marker file is removed first so the new markers replace it instead of adding to
        ' it; a failed delete is reported and the steps continue.
        If IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
            Try
                IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Writes the whole collection, index 0 to Count - 1, to the marker file that the
        ' ShowErrors request below names.
        CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)

        WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
        WF_DFMResults("Yes", "")
    End Sub

    ''' <summary>
    ''' Gives at least one integer digit and three to six decimals, using the rule set culture's
    ''' separator; for example 1.5 gives "1.500" and 0.12345678 gives "0.123457".
    ''' </summary>
    Private Function FormatDouble(ByVal dblValueToFormat As Double) As String
        Return dblValueToFormat.ToString("##0.000###", m_DFMRuleSetCulture)
    End Function

#End Region

End Class
