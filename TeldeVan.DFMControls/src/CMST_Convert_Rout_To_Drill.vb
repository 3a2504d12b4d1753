Imports System.Collections.ObjectModel

Public Class CMST_Convert_Rout_To_Drill
    Inherits DFMUserControl

    '...Indicates that we have been through this form once already
    Private blnMeLoadedAlready As Boolean = False

    '...Holds an array list of Layer Names
    Private cstrLayerNames As New Collection(Of String)

    '...Holds true/false values if certain rout layer information was found in
    ' the rule set file
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False

    '...Holds a Collection of Drill and Rout specs from the Rule Set file
    Private cstrDrillRoutSpecs As New Collection(Of String)

    '...Holds string values returned from DFM_Results files
    Private cstrDFMResults As New Collection(Of String)

    '...Holds the layer number for the layer we are currently verifying
    Private strRoutLayerNumber As String = ""

    '...Holds PlatedOrNonPlated at runtime; set during PerformCheck
    Private strPlatedOrNonPlated As String = ""

    '...Holds the number of rout elements found on the form's RoutLayer during runtime.
    Private intToolCount As Integer = 0

    Private Sub AddEventHandlers()
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnDoNow.Click, AddressOf btnButton_Click
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btnButtonClicked As Button = DirectCast(sender, Button)

        ' Dispatch is by control Name, so a button renamed in the designer falls through to Case
        ' Else.
        Select Case btnButtonClicked.Name
            Case "btnReCheck"
                PerformCheck()
            Case "btnDoNow"
                Dim strPlatedLayerNumber As String = ""
                Dim strNonPlatedLayerNumber As String = ""
                Dim ButtonResponse As DialogResult = DialogResult.None

                ' PerformCheck sets this to the last branch it ran, except that found plated
                ' elements keep it at "Plated" so they are handled before the non-plated ones.
                Select Case strPlatedOrNonPlated
                    Case "Plated"
                        If cboDoThisWithElements_PlatedRouts.SelectedItem IsNot Nothing Then
                            Select Case cboDoThisWithElements_PlatedRouts.SelectedItem.ToString
                                Case "Xfer to PTH Drill Layer"
                                    ' The first variable holds the source rout layer and the
                                    ' second holds the destination drill layer.
                                    strPlatedLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                                    strNonPlatedLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                                    ' The command arguments are hole type, source layer and
                                    ' destination layer.
                                    WF_DFMResults("", "TransferHoles, PTH, " & strPlatedLayerNumber & ", " & strNonPlatedLayerNumber)
                                    ' After the transfer there is nothing left to act on, so N/A
                                    ' is shown until the recheck below finds elements again.
                                    If cboDoThisWithElements_PlatedRouts.Items.IndexOf("N/A") = -1 Then
                                        cboDoThisWithElements_PlatedRouts.Items.Add("N/A")
                                        cboDoThisWithElements_PlatedRouts.SelectedItem = "N/A"
                                    End If
                                Case "Delete from Design"
                                    ' No or Cancel leaves without rechecking. Yes falls through to
                                    ' PerformCheck.
                                    ButtonResponse = MessageBox.Show("Are you sure you want to permanently delete the selected elements from your design?", "Please Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                    Select Case ButtonResponse
                                        Case DialogResult.Yes
                                        Case DialogResult.No, DialogResult.Cancel
                                            Exit Sub
                                    End Select
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in CMST_Convert_Rout_To_Drill; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        End If
                        ' The recheck refreshes the counts, icons and Do Now state after the
                        ' action.
                        PerformCheck()
                    Case "NonPlated"
                        If cboDoThisWithElements_NonPlatedRouts.SelectedItem IsNot Nothing Then
                            Select Case cboDoThisWithElements_NonPlatedRouts.SelectedItem.ToString
                                Case "Xfer to NTH Drill Layer"
                                Case "Delete from Design"
                                    ButtonResponse = MessageBox.Show("Are you sure you want to permanently delete the selected elements from your design?", "Please Confirm Deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                    If ButtonResponse <> DialogResult.Yes Then Exit Sub
                                Case Else
                                    ButtonResponse = MessageBox.Show("Additional cases need to be handled in CMST_Convert_Rout_To_Drill; btnButton_Click;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        End If
                        strPlatedLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                        strNonPlatedLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                        WF_DFMResults("", "TransferHoles, NTH, " & strPlatedLayerNumber & ", " & strNonPlatedLayerNumber)
                        If cboDoThisWithElements_NonPlatedRouts.Items.IndexOf("N/A") = -1 Then
                            cboDoThisWithElements_NonPlatedRouts.Items.Add("N/A")
                            cboDoThisWithElements_NonPlatedRouts.SelectedItem = "N/A"
                        End If
                        PerformCheck()
                End Select
            Case "btnHelpMe"
            Case Else
        End Select
    End Sub

    Private Sub CMST_Convert_Rout_To_Drill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' This method runs on every visit, so handlers are added only once. A second AddHandler
        ' would run each click twice.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        '...This code should run each time this control loads
        If cstrDrillRoutSpecs.Count <> 0 Then
            cstrDrillRoutSpecs.Clear()
        End If
        ' Each spec line is read as "Key = Value". Only the exact text "True" sets a flag. A key
        ' absent from the specs leaves its flag as an earlier load set it.
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        For Each strNext In cstrDrillRoutSpecs
            '...Collect information about the Drill and Rout layers from the
            'rule set file
            astrNextParts = strNext.Split("="c)
            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then blnContainsPlatedInternalRouts = True Else blnContainsPlatedInternalRouts = False
                Case "ContainsNonPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then blnContainsNonPlatedInternalRouts = True Else blnContainsNonPlatedInternalRouts = False
                Case Else
            End Select
        Next

        ' The step is skipped only when neither internal rout layer is in the rule set.
        If Not blnContainsPlatedInternalRouts And Not blnContainsNonPlatedInternalRouts Then
            blnControlShouldBeSkipped = True
        Else
            blnControlShouldBeSkipped = False
        End If

        ' Back stays usable and Float is turned off while this step is shown.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub


    ''' <summary>
    ''' The run mode and titles stored here decide whether PerformCheck advances on its own.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        '...Each time we check the form, the hope is that we do not have
        'any errors on the WorkingLayer anymore.
        lblStatus_PlatedRouts.ImageIndex = 0
        lblStatus_NonPlatedRouts.ImageIndex = 0

        ' Do Now stays disabled unless a branch below finds elements.
        btnDoNow.Enabled = False

        '...Determines if layers and comboboxes and textboxes are enabled or disabled,
        'based on the data provided by RuleSetFile.xml
        DetermineControlStatus()

        '...First we need to collect the F10 Layer Names
        WF_DFMResults("No", "GetF10LayerNames")

        '...Second we need to Get Units
        WF_DFMResults("", "GetUnits")

        Dim dblMaxDrillSize As Double = 0.0
        Dim strMinWidth As String = ""
        Dim strMaxWidth As String = ""
        ' Each unit gets the same width band of 0.0508 to 0.127 mm, e.g. 0.002 in x 25.4 = 0.0508
        ' mm. Any other unit leaves both widths empty in the commands below.
        Select Case strVMEZUnits
            Case "in"
                '.002 in = .0508 mm
                '.005 in = .127  mm
                strMinWidth = "0.002"
                strMaxWidth = "0.005"
            Case "mils"
                '2.0 mil = .0508 mm
                '5.0 mil = .127  mm
                strMinWidth = "2"
                strMaxWidth = "5"
            Case "cm"
                '.00508 cm = .0508 mm
                '.0127  cm = .127  mm
                strMinWidth = "0.00508"
                strMaxWidth = "0.0127"
            Case "mm"
                strMinWidth = "0.0508"
                strMaxWidth = "0.127"
            Case Else
                MessageBox.Show("Additional cases need to be handled in CMST_Convert_Rout_To_Drill; PerformCheck;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        If blnContainsPlatedInternalRouts Then
            strPlatedOrNonPlated = "Plated"
            '...Get the largest drill on the plated drill layer
            dblMaxDrillSize = GetLargestDrillSize("PlatedDrill")
            '...Set Layer To Plated Rout Layer
            strRoutLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)

            ' The largest drill is in the rule set's drill units and is converted to the design
            ' units used by the widths, e.g. 1.6 mm becomes about 62.99 mils. If conversion fails,
            ' the message is shown and the unconverted number is used.
            If strVMEZUnits <> m_DFMRuleSetUnits_Drill Then
                Try
                    dblMaxDrillSize = ConvertNumber(dblMaxDrillSize, m_DFMRuleSetUnits_Drill, strVMEZUnits)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            ' Order matters: show only the rout layer, turn its data into paths within the width
            ' band, and make holes of paths up to the largest allowed drill. Then clear
            ' compensation and return the remaining paths to traces.
            WF_DFMResults("", "SetLayerVisibility, Only, " & strRoutLayerNumber)
            WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutLayerNumber & ", CounterClockWise, Left, " & strMinWidth & ", " & strMaxWidth)
            ' The invariant US culture keeps a period as the decimal separator, because the
            ' command text is split on commas. The format gives 3 to 6 decimals, e.g. 1.6 gives
            ' "1.600" and 62.9921259 gives "62.992126".
            Dim strSingleCircleSearch As String = (dblMaxDrillSize).ToString("##0.000###", ciUS)


            WF_DFMResults("", "PathsToHoles, " & strMinWidth & ", " & strSingleCircleSearch & ", Plated, " & strRoutLayerNumber)
            WF_DFMResults("", "SetRoutCompensation, None, " & strRoutLayerNumber)
            WF_DFMResults("", "PathsToTraces, " & strRoutLayerNumber)

            WF_DFMResults("", "GetDrillInfo, " & strRoutLayerNumber)
            ' GetDrillCount reads the lines that ProcessDFMResults stored for the GetDrillInfo
            ' request just above.
            intToolCount = GetDrillCount(strRoutLayerNumber)
            ' Found elements set the error image, preselect the transfer, and remove N/A so the
            ' user must choose an action.
            If intToolCount <> 0 Then
                txtElementsFound_PlatedRouts.Text = intToolCount.ToString
                lblStatus_PlatedRouts.ImageIndex = 1
                cboDoThisWithElements_PlatedRouts.SelectedItem = "Xfer to PTH Drill Layer"
                Dim intIndex As Integer = cboDoThisWithElements_PlatedRouts.Items.IndexOf("N/A")
                If intIndex <> -1 Then
                    cboDoThisWithElements_PlatedRouts.Items.RemoveAt(intIndex)
                End If
                MessageBox.Show(intToolCount.ToString & " elements on the ""Plated Internal Routs"" layer have been converted to drills. Click on the ""Do Now"" button to move these elements to the ""Plated Drills"" layer.", "Conversion Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnDoNow.Enabled = True
            Else
                txtElementsFound_PlatedRouts.Text = "None"
                lblStatus_PlatedRouts.ImageIndex = 0
                If cboDoThisWithElements_PlatedRouts.Items.IndexOf("N/A") = -1 Then
                    cboDoThisWithElements_PlatedRouts.Items.Add("N/A")
                End If
                cboDoThisWithElements_PlatedRouts.SelectedItem = "N/A"
                ' DetermineControlStatus enables the combo again at the start of the next check.
                cboDoThisWithElements_PlatedRouts.Enabled = False
            End If
        End If

        If blnContainsNonPlatedInternalRouts Then
            ' When both layers are present, this overwrites the plated value set above unless
            ' plated elements were found.
            If lblStatus_PlatedRouts.ImageIndex = 0 Then strPlatedOrNonPlated = "NonPlated"
            '...Get the largest drill on the NonPlated drill layer
            dblMaxDrillSize = GetLargestDrillSize("NonPlatedDrill")
            '...Set Layer To NonPlated Rout Layer
            strRoutLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)

            If strVMEZUnits <> m_DFMRuleSetUnits_Drill Then
                Try
                    dblMaxDrillSize = ConvertNumber(dblMaxDrillSize, m_DFMRuleSetUnits_Drill, strVMEZUnits)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            WF_DFMResults("", "SetLayerVisibility, Only, " & strRoutLayerNumber)
            WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutLayerNumber & ", CounterClockWise, Left, " & strMinWidth & ", " & strMaxWidth)
            Dim strSingleCircleSearch As String = (dblMaxDrillSize).ToString("##0.000###", ciUS)
            WF_DFMResults("", "PathsToHoles, " & strMinWidth & ", " & strSingleCircleSearch & ", Non-plated, " & strRoutLayerNumber)
            WF_DFMResults("", "SetRoutCompensation, None, " & strRoutLayerNumber)
            WF_DFMResults("", "PathsToTraces, " & strRoutLayerNumber)

            WF_DFMResults("", "GetDrillInfo, " & strRoutLayerNumber)
            intToolCount = GetDrillCount(strRoutLayerNumber)
            If intToolCount <> 0 Then
                txtElementsFound_NonPlatedRouts.Text = intToolCount.ToString
                lblStatus_NonPlatedRouts.ImageIndex = 1
                cboDoThisWithElements_NonPlatedRouts.SelectedItem = "Xfer to NTH Drill Layer"
                Dim intIndex As Integer = cboDoThisWithElements_NonPlatedRouts.Items.IndexOf("N/A")
                If intIndex <> -1 Then
                    cboDoThisWithElements_NonPlatedRouts.Items.RemoveAt(intIndex)
                End If
                MessageBox.Show(intToolCount.ToString & " elements on the ""NonPlated Internal Routs"" layer have been converted to drills. Click on the ""Do Now"" button to move these elements to the ""NonPlated Drills"" layer.", "Conversion Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
                btnDoNow.Enabled = True
            Else
                txtElementsFound_NonPlatedRouts.Text = "None"
                lblStatus_NonPlatedRouts.ImageIndex = 0
                If cboDoThisWithElements_NonPlatedRouts.Items.IndexOf("N/A") = -1 Then
                    cboDoThisWithElements_NonPlatedRouts.Items.Add("N/A")
                End If
                cboDoThisWithElements_NonPlatedRouts.SelectedItem = "N/A"
                cboDoThisWithElements_NonPlatedRouts.Enabled = False
            End If
        End If

        ' DFMStatus becomes "OK" only when neither status label shows the error image. Otherwise
        ' it becomes "Error". Auto mode advances unless this step is the StopAfter step.
        If lblStatus_PlatedRouts.ImageIndex = 0 Then
            If lblStatus_NonPlatedRouts.ImageIndex = 0 Then
                DFMStatus = "OK"
                SetEZPCBQuoteProperty("ErrorCount", "0")
                SetEZPCBQuoteProperty("WarningCount", "0")
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
            Else
                DFMStatus = "Error"
            End If
        Else
            DFMStatus = "Error"
        End If
        WF_DFMResults("Yes", "")
    End Sub

    Private Sub DetermineControlStatus()
        If blnContainsPlatedInternalRouts Then
            Dim intIndex As Integer = cboDoThisWithElements_PlatedRouts.Items.IndexOf("N/A")
            If intIndex <> -1 Then
                cboDoThisWithElements_PlatedRouts.Items.RemoveAt(intIndex)
            End If
            cboDoThisWithElements_PlatedRouts.Enabled = True
            txtElementsFound_PlatedRouts.Text = "TBD"
        Else
            If cboDoThisWithElements_PlatedRouts.Items.IndexOf("N/A") = -1 Then
                cboDoThisWithElements_PlatedRouts.Items.Add("N/A")
            End If
            cboDoThisWithElements_PlatedRouts.SelectedItem = "N/A"
            cboDoThisWithElements_PlatedRouts.Enabled = False
            txtElementsFound_PlatedRouts.Text = "None"
        End If

        If blnContainsNonPlatedInternalRouts Then
            Dim intIndex As Integer = cboDoThisWithElements_NonPlatedRouts.Items.IndexOf("N/A")
            If intIndex <> -1 Then
                cboDoThisWithElements_NonPlatedRouts.Items.RemoveAt(intIndex)
            End If
            cboDoThisWithElements_NonPlatedRouts.Enabled = True
            txtElementsFound_NonPlatedRouts.Text = "TBD"
        Else
            If cboDoThisWithElements_NonPlatedRouts.Items.IndexOf("N/A") = -1 Then
                cboDoThisWithElements_NonPlatedRouts.Items.Add("N/A")
            End If
            cboDoThisWithElements_NonPlatedRouts.SelectedItem = "N/A"
            cboDoThisWithElements_NonPlatedRouts.Enabled = False
            txtElementsFound_NonPlatedRouts.Text = "None"
        End If
    End Sub

    ''' <summary>
    ''' Returns the largest first size of entries whose first field exactly equals the argument, or
    ''' 0 if none match. "PlatedSemiDrill" never counts as "PlatedDrill".
    ''' </summary>
    Private Function GetLargestDrillSize(ByVal strPlatedOrNonPlated As String) As Double
        '...We have variable length drill sizes in AllowedDrillSizes array
        'index 0 = "PlatedDrill | 1.0 mm|25.4 Mils"
        'index 1 = "PlatedDrill | .040 inch|1016 um"
        'index 2 = "PlatedSemiDrill | 0.149 inch"
        'index 3 = "NonPlatedDrill | 1.6 mm"
        'index 4 = "NonPlatedDrill | 1/16 inch|1587.5 um"
        'Since we need to return a double, let's set our default value to 0 and search for a double in the drill size string.
        Dim dblReturnValue As Double = 0.0
        Dim strDrillSize As String = ""
        Dim dblDrillSize As Double = 0.0

        For intLoop = 0 To AllowedDrillSizes.GetUpperBound(0)
            strNext = AllowedDrillSizes(intLoop)
            astrNextParts = strNext.Split("|"c)
            If astrNextParts(0).Trim = strPlatedOrNonPlated Then
                '...Take the first number of the first size entry
                strDrillSize = astrNextParts(1).Trim
                astrNextParts = strDrillSize.Split(" "c)
                ' Only the number before the first space is kept and the unit is dropped, e.g.
                ' "1.6 mm" gives 1.6. A value c2dbl rejects is reported and skipped.
                strDrillSize = astrNextParts(0).Trim
                Try
                    dblDrillSize = c2dbl(strDrillSize, m_DFMRuleSetCulture)
                    dblReturnValue = Math.Max(dblDrillSize, dblReturnValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If
        Next intLoop
        Return dblReturnValue
    End Function

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strEventArgumentToCompareTo As String = ""
        Dim astrEventArgumentParts() As String

        ' The method name is the text before the first comma. An argument with no comma is
        ' compared whole.
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strEventArgumentToCompareTo = DoDFM_EventArgument
        Else
            '...Separate the method name from the rest of the event argument
            astrEventArgumentParts = DoDFM_EventArgument.Split(","c)
            strEventArgumentToCompareTo = astrEventArgumentParts(0).Trim
        End If

        Select Case strEventArgumentToCompareTo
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
                ' The first result line is the unit. "inch" is changed to "in" to match the cases
                ' in PerformCheck.
                strVMEZUnits = cstrDFMResults(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                    Case Else
                End Select
            Case "PathsToHoles"
                '...dfm_results_convert_rout_to_drill_path_to_holes_xx.txt
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetElementCounts"
                '...dfm_results_convert_rout_to_drill_get_element_counts_xx.txt
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetDrillInfo"
                '...dfm_results_convert_rout_to_drill_get_drill_info_xx.txt
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
            ' Other commands leave cstrDFMResults holding the previous results.
            Case Else
                '...This method name is not handled by this control's ProcessDFM code
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' Sums the third comma field of each result line, e.g. a line "a, b, 4" adds 4. A field that
    ''' CInt cannot read is reported and adds nothing. An empty result gives 0.
    ''' </summary>
    Private Function GetDrillCount(ByVal strLayerNumberToSearch As String) As Integer
        '...Returns the value of the number of drill elements on a specific layer.
        Dim intReturnValue As Integer = 0

        If cstrDFMResults.Count <> 0 Then
            ' ProcessDFMResults ignores SelectElementsDelimitedBy, so cstrDFMResults still holds
            ' the GetDrillInfo lines.
            WF_DFMResults("", "SelectElementsDelimitedBy, 0, True, Shape N, False, " & strLayerNumberToSearch)
            For Each strNext In cstrDFMResults
                '...Process one line of string results
                astrNextParts = strNext.Split(","c)
                Try
                    intReturnValue += CInt(astrNextParts(2).Trim)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Next strNext
        End If
        Return intReturnValue
    End Function

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlDocument As New Xml.XmlDocument
        Dim xmlDFMControlList As Xml.XmlNode
        Dim ctrlCurrent As Control
        Dim lblCurrent As Label
        Dim txtbox As TextBox

        ' If the lookup returns the document element, nothing is written or saved.
        xmlDocument = GetXMLDocument(XMZFormName)
        '...Select the node of this DFM form
        xmlDFMControlList = XMLReportFile.GetXMLNode(xmlDocument, "DFMForms, Convert_Rout_To_Drill")

        '...This code adds/removes nodes to the FormReport File
        If Not xmlDFMControlList Is xmlDocument.DocumentElement Then
            If xmlDFMControlList.HasChildNodes Then
                xmlDFMControlList.RemoveAll()
            End If

            ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;
            ';;   Use this section if the control should be Skipped
            ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;

            If blnControlShouldBeSkipped Then
                ' A skipped step saves the document without adding status or count nodes.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDocument.InnerXml)
                Exit Sub
            End If

            ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;
            ';;   Record the status labels and text boxes
            ';;   to the DFMForms Report file
            ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;

            ctrlCurrent = Nothing
            lblCurrent = Nothing
            txtbox = Nothing

            For Each ctrlCurrent In Me.grpAnalysisResults.Controls
                ' Types are matched by exact name, and only labels whose names start with
                ' "lblStatus" are saved, with their 0 or 1 image index.
                If ctrlCurrent.GetType.Name = "Label" Then
                    lblCurrent = DirectCast(ctrlCurrent, Label)
                    If lblCurrent.Name.Length > 9 Then
                        If lblCurrent.Name.Substring(0, 9) = "lblStatus" Then
                            ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;
                            ';; CREATE A NEW NODE
                            Dim newLabel As Xml.XmlElement = xmlDocument.CreateElement("Label")
                            ';; ADD A Name ELEMENT TO newLabel
                            '   SO WE HAVE SOME IDEA WHICH LABEL THIS IS REFERRING TO
                            Dim lblName As Xml.XmlElement = xmlDocument.CreateElement("Name")
                            lblName.InnerText = lblCurrent.Name
                            newLabel.AppendChild(lblName)
                            ';; ADD A ImageIndex ELEMENT TO newLabel
                            '   THIS IS THE VALUE WE WILL NEED IN ORDER TO SYNC UP (0 OR 1)
                            Dim lblImageIndex As Xml.XmlElement = xmlDocument.CreateElement("ImageIndex")
                            lblImageIndex.InnerText = lblCurrent.ImageIndex.ToString
                            newLabel.AppendChild(lblImageIndex)
                            ';; APPEND THIS NEW <Label> NODE TO THE <DFMForm> NODE
                            xmlDFMControlList.AppendChild(newLabel)
                        End If
                    End If
                ElseIf ctrlCurrent.GetType.Name = "TextBox" Then
                    ' Every TextBox in the group is saved, so the found counts are kept as "TBD",
                    ' "None" or a number.
                    txtbox = DirectCast(ctrlCurrent, TextBox)
                    Dim newTextBox As Xml.XmlElement = xmlDocument.CreateElement("TextBox")
                    '   SO WE HAVE SOME IDEA WHICH TextBox THIS IS REFERRING TO
                    Dim txtboxName As Xml.XmlElement = xmlDocument.CreateElement("Name")
                    txtboxName.InnerText = txtbox.Name
                    newTextBox.AppendChild(txtboxName)
                    Dim txtboxText As Xml.XmlElement = xmlDocument.CreateElement("Text")
                    txtboxText.InnerText = txtbox.Text
                    newTextBox.AppendChild(txtboxText)
                    ';; APPEND THIS NEW <TextBox> NODE TO THE <DFMForm> NODE
                    xmlDFMControlList.AppendChild(newTextBox)
                End If
            Next
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDocument.InnerXml)
        End If
    End Sub

    ''' <summary>
    ''' The result is always status, error count, warning count in that order. A skipped step
    ''' returns "OK", "0", "0" without running the check.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)
        Dim clstrDFMReviewResults As New Collection(Of String)

        If ControlShouldBeSkipped() Then
            DFMStatus = "OK"
            clstrDFMReviewResults.Add(DFMStatus)
            clstrDFMReviewResults.Add("0")
            clstrDFMReviewResults.Add("0")
            Return clstrDFMReviewResults
        End If

        ' The check runs before the report so that the saved icons and counts are current.
        Call PerformCheck()
        'Call the UpdateFormReport method
        Call UpdateFormReport(XMZFormName)

        ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;
        ';;   Add the status for this step to the Collection object
        ';;   so the main form can display this information on screen
        ';;----- Values can be "OK" or "Error" or "Warning"
        ';;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;;

        Me.Cursor = Cursors.WaitCursor
        clstrDFMReviewResults.Add(DFMStatus)
        clstrDFMReviewResults.Add(ErrorQty.ToString)

        '...We need to send the WarningQty to the clstrDFMReview
        'collection so the Global Variables will report correctly on the main form.
        clstrDFMReviewResults.Add(WarningQty.ToString)
        Me.Cursor = Cursors.Arrow
        Return clstrDFMReviewResults
    End Function

End Class
