' Drives the DFM checklist tree and its buttons. Before the selection moves, tvDFM_BeforeSelect
' finishes the rule being left: it saves that rule's user control data and detaches the control's
' handlers. It then turns the control's status into a node icon and a Next button state. After the
' selection moves, tvDFM_AfterSelect calls CheckDFMRule, which finds the rule and its user
' control, attaches the handlers, copies the quote and rule set settings into it, docks it and
' starts its step. Button and toolbar clicks are dispatched by control name to navigation, Start
' Over, the analyzer, Ignore Errors and the upload. The handlers share DFMRuleControls,
' tvDFM.SelectedNode and NextButtonStatus, and the flags blnDontRespondToTreeViewEvents and
' blnFormLoaded can switch them off.
Option Strict Off
Option Explicit On
Imports WebComm
Imports WebFileTransfer
Imports System.IO
Imports System.Windows.Forms.Design
Imports System.Drawing.Printing
Imports System.Security.Permissions
Imports Ionic.Zip

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs before the selection moves, so tvDFM.SelectedNode is still the rule being left. This
    ''' handler closes that rule, and tvDFM_AfterSelect then sets up the new one. Setting
    ''' tvcea.Cancel here also stops AfterSelect from running.
    ''' </summary>
    Private Sub tvDFM_BeforeSelect(ByVal sender As System.Object, ByVal tvcea As System.Windows.Forms.TreeViewCancelEventArgs)
        'This is used to save the data entered for the previous DFM operation
        'area (the "folder") and get the controls ready for the next DFM process area
        'to be started.

        'Exit Sub if blnDontRespondToTreeViewEvents is true. This can happen if a new
        'quote file has been opened,
        If blnDontRespondToTreeViewEvents = True Then
            Exit Sub
        End If

        ' A leftover Errors.txt in the temp directory is deleted and the error display is
        ' refreshed through DoDFM. If the delete fails, only its message is shown and DoDFM still
        ' runs. The command and its argument are passed together as one comma-separated string.
        If System.IO.File.Exists(Me.TempDirectory & "\Errors.txt") Then
            Try
                System.IO.File.Delete(Me.TempDirectory & "\Errors.txt")
            Catch e As Exception
                MessageBox.Show(e.Message)
            End Try
            DoDFM("ShowErrors, False")
        End If

        'Do not allow manual selection of a DFM Rule?
        If blnAllowManualDFMTreeNodeSelection = False Then
            ' Only mouse and keyboard selections are blocked. Selections made in code report
            ' TreeViewAction.Unknown, and expand or collapse actions report their own values, so
            ' none of these are cancelled here.
            If tvcea.Action = TreeViewAction.ByMouse Then
                ' The message appears only for mouse clicks; keyboard attempts are cancelled
                ' without any message.
                MessageBox.Show("You cannot select an individual DFM Rule for processing." & vbCrLf & "Please click on the ""Next"" button or select ""Show->Next Rule""" & vbCrLf & "to advance to the next DFM Rule.", "Cannot select DFM Rule manually", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'Cancel the tvDFM.BeforeSelect and tvDFM.AfterSelect events.
                tvcea.Cancel = True
            End If
            If tvcea.Action = TreeViewAction.ByKeyboard Then
                'Cancel the tvDFM.BeforeSelect and tvDFM.AfterSelect events.
                tvcea.Cancel = True
            End If
            ' The selection stays on the current rule, whose handlers, counts and Ignore Errors stay as they are.
            If tvcea.Cancel Then Exit Sub
        End If

        ' When the summary comes from AnalyzeMyDesign, the rule being left is not saved or
        ' unhooked, and its node icon is left as it was.
        If DFMSummaryDataSource <> "AnalyzeMyDesign" Then
            'Save form data
            If Not tvDFM.SelectedNode Is Nothing Then
                Dim DFMRuleName As String = tvDFM.SelectedNode.Name
                DFMRuleName = DFMRuleName.Replace(" "c, "_"c)
                Dim boolFound As Boolean = False
                ' Searches all rule controls in order, and boolFound ends the loop at the first
                ' match. Example: the control "CMST_Minimum_Web" gives "Minimum_Web", which
                ' matches the node name "Minimum Web". A control name with no "_" makes IndexOf
                ' return -1, so the whole name is compared.
                For Each UC As TeldeVan.DFMControls.DFMUserControl In Me.DFMRuleControls
                    ' The control's name after its prefix, up to and including the first "_", is
                    ' compared with the rule name after spaces become underscores.
                    If UC.Name.Substring(UC.Name.IndexOf("_"c) + 1) = DFMRuleName Then
                        boolFound = True
                        ' Set_Layer_Polarity is the only rule that can write the whole quote file
                        ' instead of just its form report. SaveMasterBinaryFile gets the rule name
                        ' back with spaces, e.g. "Set Layer Polarity".
                        If Not DFMRuleName = "Set_Layer_Polarity" Then
                            UC.UpdateFormReport(Me.strXMZFormFileName)
                        Else
                            'Is the quote set to automatically save data entered in DFM Forms to the quote file?
                            If Me.m_AutoSaveEZPCBQuoteFile = "Yes" Then
                                'Yes
                                If Me.m_QuoteFileName = "" Then
                                    ' The message does not stop the save; SaveMasterBinaryFile is
                                    ' still called with the empty name.
                                    MessageBox.Show("Quote not named during system save operation. Please contact TeldeVan Technical Support", "Quote Not Named", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                SaveMasterBinaryFile(Me.m_QuoteFileName, DFMRuleName.Replace("_"c, " "c))
                            Else
                                'No
                                UC.UpdateFormReport(Me.strXMZFormFileName)
                            End If

                        End If

                        'Remove event handlers
                        RemoveHandler UC.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                        ' CheckDFMRule adds these handlers each time a rule becomes current.
                        ' Removing them here keeps a revisited control from being subscribed
                        ' twice, which would make each of its events call the handler twice.
                        RemoveHandler UC.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised

                        'Get results of the DFM operation
                        Select Case UC.DFMStatus
                            ' The status sets both the node icon and the Next button. OK enables
                            ' Next, while Question and Error disable it. A status other than these
                            ' four strings changes neither.
                            Case "OK"
                                tvDFM.SelectedNode.ImageIndex = DFM_Item.Check_OK
                                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Check_OK
                                Me.NextButtonStatus = "Enabled"
                            Case "Question"
                                tvDFM.SelectedNode.ImageIndex = DFM_Item.Question
                                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Question
                                Me.NextButtonStatus = "Disabled"
                            Case "Warning"
                                ' For a Warning, NextButtonStatus is set only below, and only when
                                ' the control's full name, prefix included, is "CMST_Minimum_Web".
                                ' Any other warning leaves Next in whatever state it already had.
                                tvDFM.SelectedNode.ImageIndex = DFM_Item.Warning
                                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Warning

                                'Is there a setting to stop processing if warnings are found?
                                'Are we processing a control set to return warnings?
                                Select Case UC.Name
                                    Case "CMST_Minimum_Web"
                                        ' If StopOnSolderMaskWarnings is "Yes", a solder mask web
                                        ' warning blocks Next just like an error does.
                                        If Me.StopOnSolderMaskWarnings = "Yes" Then
                                            Me.NextButtonStatus = "Disabled"
                                        Else
                                            Me.NextButtonStatus = "Enabled"
                                        End If
                                End Select
                            Case "Error"
                                tvDFM.SelectedNode.ImageIndex = DFM_Item.Cross_Error
                                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Cross_Error
                                Me.NextButtonStatus = "Disabled"
                        End Select
                        Me.AddItemToQuoteLog(DFMRuleName & " exited on ")
                        Me.AddItemToQuoteLog("DFM Status = " & UC.DFMStatus & " on ")
                    End If
                    If boolFound Then Exit For
                Next
            End If
        End If

        ' This point is reached on every selection change that is not cancelled, including the
        ' AnalyzeMyDesign case and when no node was selected. The error and warning counters
        ' return to zero and both Ignore Errors controls are disabled, so the next rule starts
        ' from a clean display.
        Me.SetTreeViewFolderImage()

        Me.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
        Me.lblErrors.Text = "0 Errors"
        Me.tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
        Me.btnIgnoreErrors.Enabled = False
        Me.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
        Me.lblWarnings.Text = "0 Warnings"

        ' Refresh repaints at once, so the new icon and the zeroed counters show before
        ' AfterSelect starts the next rule's work.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Starts the newly selected rule. Next and Back are disabled before the rule starts, and
    ''' nothing in this handler enables them again.
    ''' </summary>
    Private Sub tvDFM_AfterSelect(ByVal sender As System.Object, ByVal tvea As System.Windows.Forms.TreeViewEventArgs)
        Dim blnResult As Boolean
        Dim DFMRuleName As String

        ' Selections raised before blnFormLoaded is set are ignored, and Next and Back then stay
        ' as they were.
        If blnFormLoaded = False Then Exit Sub
        'Call the DFM Rule
        'Disable Next and Back Buttons
        Me.NextButtonStatus = "Disabled"
        Me.BackButtonStatus = "Disabled"

        DFMRuleName = tvea.Node.Name

        ' The rule is looked up by the node's Name, not its Text. CheckDFMRule returns False when
        ' no rule in the selected set has that name or when docking the control fails, and both
        ' cases show the same message.
        blnResult = CheckDFMRule(DFMRuleName)

        If blnResult = False Then
            MessageBox.Show("Could not find the requested DFM Rule." & vbCrLf & vbCrLf & "Please contact TeldeVan Technical Support.", "DFM Rule Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Finds the rule in SelectedDFMRuleSet whose Rule equals strDFMRuleName, then the user control
    ''' whose name suffix matches it. It copies the quote's settings into that control, shows it and
    ''' calls StartDFMStep. It returns True once the rule is found, even if no control matches, and
    ''' returns False only when no rule matches or docking throws.
    ''' </summary>
    Private Function CheckDFMRule(ByVal strDFMRuleName As String) As Boolean
        Dim DFMRule As DFMRule = Nothing
        Dim blnFound As Boolean = False
        For Each NextDFMRule As DFMRule In SelectedDFMRuleSet.DFMRules
            If NextDFMRule.Rule = strDFMRuleName Then
                ' SetNodeColors runs once, and only after a matching rule has been found.
                Me.SetNodeColors()
                DFMRule = NextDFMRule
                'blnFound is used to evaluate if a previous matching DFM control was used to display data
                blnFound = True
                ' For example, the rule "Drill Voids" becomes "Drill_Voids", which is matched
                ' against each control's name after its first "_".
                Dim DFMControlName As String = DFMRule.Rule.Replace(" "c, "_"c)
                For Each UC In Me.DFMRuleControls
                    ' This uses the same suffix rule as tvDFM_BeforeSelect, so the control set up
                    ' here is the one BeforeSelect later saves and unhooks.
                    Dim strUCName As String = UC.Name.Substring(UC.Name.IndexOf("_"c) + 1)
                    If strUCName = DFMControlName Then
                        'Set user control
                        'The user control and the DFM control rule should ALWAYS have the same name,
                        'except that the DFM control name shows the spaces between words and the user control
                        'REPLACES the spaces between words with the _ (underline) character
                        Me.strHelpTopic = strUCName & ".htm"

                        'Add event handlers to user control
                        AddHandler UC.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
                        AddHandler UC.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised

                        'Set properties in the user control
                        DFMUserControlThatRaisedDoDFM_Event = UC
                        DFMUserControlThatRaisedDoDFM_Event.AutoOrManual = Me.AutoOrManual
                        DFMUserControlThatRaisedDoDFM_Event.StopAfter = Me.strStopAfter
                        DFMUserControlThatRaisedDoDFM_Event.DFMTitle = DFMRule.Rule
                        DFMUserControlThatRaisedDoDFM_Event.XMZFormName = Me.strXMZFormFileName
                        DFMUserControlThatRaisedDoDFM_Event.RunningDFMReview = False
                        DFMUserControlThatRaisedDoDFM_Event.VendorName = Me.SelectedPCBVendor.Name
                        DFMUserControlThatRaisedDoDFM_Event.RuleSetName = Me.m_SelectedDFMRuleSetName
                        DFMUserControlThatRaisedDoDFM_Event.DFMSummaryDataSource = Me.m_DFMSummaryDataSource

                        'set properties in the user control
                        UC.TempDirectory = Me.strTempDirectory
                        UC.QuoteDirectory = Me.strMyQuoteFilesDirectory
                        UC.EZPCBQuoteFileName = Me.m_QuoteFileName
                        UC.MyBinFilesDirectory = Me.strMyBinFilesDirectory
                        UC.ReportDirectory = Me.strReportDirectory
                        UC.DirectToFloor_LockedFilesDirectoryName = strDirectToFloor_LockedFilesDirectory
                        UC.XMZFormName = Me.strXMZFormFileName
                        UC.GraphicSketchLayerNumbers = Me.strGraphicsSketchLayerNumbers
                        UC.GraphicSketchParameters = Me.strGraphicSketchParameters
                        UC.QuoteMode = Me.m_QuoteMode
                        UC.DFMSummaryDataSource = Me.m_DFMSummaryDataSource
                        UC.PrintedReportStyle = Me.strPrintedReportStyle
                        UC.UploadJobToTeldeVan = Me.strUploadJobToTeldeVan
                        UC.AutomaticallyGetAnInstantQuote = Me.blnAutomaticallyGetAnInstantQuote
                        UC.EditorName = Me.strEditorName

                        'Pass board thickness
                        If m_BoardThicknesses.GetUpperBound(0) >= 0 Then
                            astrNextParts = m_BoardThicknesses(0).Split(" "c)
                            UC.DFMRuleSetUnits_BoardThickness = astrNextParts(1).Trim
                        End If

                        'Pass copper weight
                        If m_CopperWeights.GetUpperBound(0) >= 0 Then
                            astrNextParts = m_CopperWeights(0).Split(" "c)
                            UC.DFMRuleSetUnits_CopperWeight = astrNextParts(1).Trim
                        End If

                        'Pass size units
                        astrNextParts = m_MinimumPCBSizeXAxis.Split(" "c)
                        UC.DFMRuleSetUnits_Size = astrNextParts(1).Trim

                        'Pass geometry
                        UC.DFMRuleSetUnits_Geometry = astrNextParts(1).Trim

                        'Pass drills
                        If m_AllowedDrillSizes.GetUpperBound(0) >= 0 Then
                            ' Drill entries take two splits: first on "|", keeping the second
                            ' field, then on spaces, keeping the second word. For example, "1|0.5
                            ' mm" gives "0.5 mm" and then "mm". Rout entries below follow the same
                            ' pattern.
                            astrNextParts = m_AllowedDrillSizes(0).Split("|"c)
                            strNext = astrNextParts(1).Trim
                            astrNextParts = strNext.Split(" "c)
                            UC.DFMRuleSetUnits_Drill = astrNextParts(1).Trim
                        End If

                        'Pass rout
                        If m_AllowedRoutSizes.GetUpperBound(0) >= 0 Then
                            astrNextParts = m_AllowedRoutSizes(0).Split("|"c)
                            strNext = astrNextParts(1).Trim
                            astrNextParts = strNext.Split(" "c)
                            UC.DFMRuleSetUnits_Rout = astrNextParts(1).Trim
                        End If

                        'Pass routs
                        UC.DefaultRoutSizes = m_DefaultRoutSizes

                        'Pass Information about the PCB Vendor and DFM Rule Set that is currently selected by the user
                        UC.DFMRuleSetCultureName = Me.m_DFMRuleSetCultureName
                        UC.VendorName = Me.SelectedPCBVendor.Name
                        UC.RuleSetName = Me.m_SelectedDFMRuleSetName
                        UC.RuleSetVersion = Me.strDFMRuleSetVersionNumber

                        'pass the replacement strings so they can be used to build the HTML for the DFM Help Topic when the
                        'DFM Control becomes visible.
                        UC.MinimumPCBSizeXAxis = Me.m_MinimumPCBSizeXAxis
                        UC.MaximumPCBSizeXAxis = Me.m_MaximumPCBSizeXAxis
                        UC.MinimumPCBSizeYAxis = Me.m_MinimumPCBSizeYAxis
                        UC.MaximumPCBSizeYAxis = Me.m_MaximumPCBSizeYAxis
                        UC.MinimumPCBArea = Me.m_MinimumPCBArea
                        UC.MaximumPCBArea = Me.m_MaximumPCBArea
                        UC.CoreMaterials = Me.m_CoreMaterials
                        UC.SurfaceFinishes = Me.m_SurfaceFinishes
                        UC.LayerCounts = Me.m_LayerCounts
                        UC.BoardThicknesses = Me.m_BoardThicknesses
                        UC.CopperWeights = Me.m_CopperWeights
                        UC.MaximumHoleDensity = Me.m_MaximumHoleDensity
                        UC.HoleDensitySurcharge = Me.m_HoleDensitySurcharge
                        UC.MinimumTraceWidths = Me.m_MinimumTraceWidths
                        UC.MinimumSpacings = Me.m_MinimumSpacings
                        UC.MinimumEdgeClearance_Outer = Me.m_MinimumEdgeClearance_Outer
                        UC.MinimumDrillClearance_Outer = Me.m_MinimumDrillClearance_Outer
                        UC.MinimumDrillPad_Outer = Me.m_MinimumDrillPad_Outer
                        UC.MinimumEdgeClearance_Inner = Me.m_MinimumEdgeClearance_Inner
                        UC.MinimumDrillClearance_Inner = Me.m_MinimumDrillClearance_Inner
                        UC.MinimumDrillPad_Inner = Me.m_MinimumDrillPad_Inner
                        UC.MARandMDCHoleRanges = Me.m_MARandMDCHoleRanges
                        UC.MinimumCharacterThickness_Error = Me.m_MinimumCharacterThickness_Error
                        UC.MinimumCharacterThickness_Warning = Me.m_MinimumCharacterThickness_Warning
                        UC.MinimumCharacterSpacing_Error = Me.m_MinimumCharacterSpacing_Error
                        UC.MinimumCharacterSpacing_Warning = Me.m_MinimumCharacterSpacing_Warning
                        UC.MinimumWebStraights_Warning = Me.m_MinimumWebStraights_Warning
                        UC.MinimumWebRounds_Warning = Me.m_MinimumWebRounds_Warning
                        UC.StopOnSilkScreenWarnings = Me.m_StopOnSilkScreenWarnings
                        UC.StopOnSolderMaskWarnings = Me.m_StopOnSolderMaskWarnings
                        UC.SilkScreenProcesses = Me.m_SilkScreenProcesses
                        UC.SolderMaskProcesses = Me.m_SolderMaskProcesses
                        UC.AllowedDrillSizes = Me.m_AllowedDrillSizes
                        UC.AllowedRoutSizes = Me.m_AllowedRoutSizes
                        UC.DefaultRoutSizes = Me.m_DefaultRoutSizes
                        UC.HoleRangeLow = Me.m_HoleRangeLow
                        UC.MinimumHoleSpacing_Low_Error = Me.m_MinimumHoleSpacing_Low_Error
                        UC.MinimumHoleSpacing_Low_Warning = Me.m_MinimumHoleSpacing_Low_Warning
                        UC.HoleRangeHigh = Me.m_HoleRangeHigh
                        UC.MinimumHoleSpacing_High_Error = Me.m_MinimumHoleSpacing_High_Error
                        UC.MinimumHoleSpacing_High_Warning = Me.m_MinimumHoleSpacing_High_Warning
                        UC.RunningDFMReview = False
                        UC.StopAfterXErrors = Me.strStopAfterXErrors
                        UC.ShowInsertEdgeClearanceWarning = Me.blnShowInsertEdgeClearanceWarning


                        'Set properties that are unique to the control
                        Select Case UC.Name.Substring(5)
                            Case "Board_Dimensions"
                                Me.tsmiTools_LayerReview.Enabled = True
                                ' When analysing a design, reaching Board_Dimensions enables the
                                ' Run DFM controls and hands off to RunDFMAnalyzer. It returns
                                ' True before the control is loaded, docked or started, although
                                ' its event handlers are already attached.
                                If blnAnalyzeMyDesign Then
                                    Me.btnRunDFM.Enabled = True
                                    Me.tsmiTools_RunDFMAnalyzer.Enabled = True

                                    RunDFMAnalyzer(False)
                                    Return True
                                End If

                            Case "Run_DFM_Review"
                                'The DFM Rules set approved by the user to be shown on the Run DFM Review form are stored
                                'in cstrRunDFMReviewNames. Send it to the user control as a comma separated string.
                                If cstrRunDFMReviewNames.Count <> 0 Then
                                    Dim strAllDFMRNames As String = ""
                                    For Each strNext In cstrRunDFMReviewNames
                                        strAllDFMRNames &= strNext & ","
                                    Next
                                    strAllDFMRNames = strAllDFMRNames.Substring(0, strAllDFMRNames.Length - 1)
                                    UC.SetDFMProperty = "RunDFMReviewNames, " & strAllDFMRNames
                                End If
                        End Select

                        'Allow the DFM Form to draw the contents of the "DFM Form Specific" panel
                        Try
                            ' LoadDFMControlFromFormReport gets the node's Text, while matching
                            ' used its Name. If loading fails, only the message is shown and setup
                            ' continues.
                            If Not tvDFM.SelectedNode Is Nothing Then
                                UC.LoadDFMControlFromFormReport(tvDFM.SelectedNode.Text)
                                strPreviouslySelectedNodeName = DFMRule.Rule
                                lblDFMTitle.Text = strPreviouslySelectedNodeName
                            End If
                        Catch e As Exception
                            MessageBox.Show(e.Message)
                        End Try

                        'Clear panel that contains START Button
                        If pnlDFMDetailsBottom.Controls.Count <> 0 Then pnlDFMDetailsBottom.Controls.Clear()

                        Select Case UC.Name.Substring(5)
                            Case "Drill_Voids"
                                UC.SetDFMProperty = "AutoCorrectDrillVoids, " & m_AutoCorrectDrillVoids
                        End Select

                        'Show user control
                        Try
                            strPreviouslySelectedNodeName = DFMRule.Rule
                            Me.lblDFMTitle.Text = strPreviouslySelectedNodeName
                            ' The control is docked and brought forward only when Advance is
                            ' "False". Otherwise it is set up and started without being placed on
                            ' the panel, and the panel stays empty.
                            If Advance = "False" Then
                                UC.Parent = pnlDFMDetailsBottom
                                UC.Dock = DockStyle.Fill
                                UC.BringToFront()
                            End If
                        Catch e As Exception
                            ' If docking throws, the method returns False, which tvDFM_AfterSelect
                            ' reports as a missing rule; the handlers attached above stay in
                            ' place.
                            MessageBox.Show(e.Message, "Fatal error occurred in EZPCBQuote; tvDFM_AfterSelect. Please restart EZPCBQuote", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End Try
                        Me.AddItemToQuoteLog(Me.lblDFMTitle.Text & " DFM Rule started on ")

                        Select Case strUCName
                            Case "Run_DFM_Review"
                                Me.RunDFMReview(UC, Me.cstrRunDFMReviewNames) 'cstrRunDFMReviewNames() contains the names of the DFM Rules that the user wishes to run

                            Case "Review_DFM_Results"
                                UC.EZPCBQuoteFileName = m_QuoteFileName

                            Case "Review_Results"
                                ' Ignore Errors becomes available on the Review_Results step only
                                ' when the control reports errors and the quote mode is "EZQMFG".
                                ' tvDFM_BeforeSelect turns it off again at the next selection
                                ' change.
                                If UC.ErrorQty <> 0 Then
                                    If QuoteMode = "EZQMFG" Then
                                        tsbDFMCheckList_IgnoreDFMErrors.Enabled = True
                                        btnIgnoreErrors.Enabled = True
                                    End If
                                End If

                            Case "Generate_Reports"
                                UC.EZPCBQuoteFileName = m_QuoteFileName
                        End Select

                        ' Request_Quote steps also receive the rule set ID and the quote file name
                        ' first. Every matched control is then started with the same three
                        ' arguments.
                        If strUCName = "Request_Quote" OrElse strUCName = "Request_Quote_2" Then
                            UC.RuleSetID = SelectedDFMRuleSet.RuleSetID
                            UC.EZPCBQuoteFileName = m_QuoteFileName
                            UC.StartDFMStep(Me.AutoOrManual, Me.strStopAfter, DFMRule.Rule)
                        Else
                            UC.StartDFMStep(Me.AutoOrManual, Me.strStopAfter, DFMRule.Rule)
                        End If
                        ' Only the first matching control is set up and started.
                        Exit For
                    End If
                Next
            End If
            If blnFound Then Exit For 'Exit outer for loop if we found the previous matching DFM control used to display data
        Next

        ' DFMRule is still Nothing only when no rule in the set had the requested name.
        If DFMRule Is Nothing Then
            'DFM operation did not complete - DFM Aborted
            Return False
        Else
            'DFM Control can do whatever it wants...
            'It can change it's height, etc.
            'This Invalidate cause the DFM Control to receive a Paint event.
            Me.Invalidate()
            ' UC is the variable the loop last assigned, which is the matched control when a match
            ' ended the loop.
            UC.Invalidate()
            Return True
        End If


    End Function

    ''' <summary>
    ''' One click handler serves all the checklist buttons and dispatches on the sender's Name, so a
    ''' button whose name is not listed does nothing. The sender must be a Button for the CType to
    ''' succeed.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'These are handled here.
        'btnOK is handled directly in DFM Control that has focus at present
        Dim btnB As Button = CType(sender, Button)
        Dim strButtonName As String = btnB.Name

        Select Case strButtonName
            Case "btnNext"
                ' Moving forward or back marks the quote as unsaved. In AnalyzeMyDesign mode, Next
                ' reruns the analyzer with True instead of moving to the next rule.
                blnQuoteFileSaved = False
                If DFMSummaryDataSource = "AnalyzeMyDesign" Then
                    Me.RunDFMAnalyzer(True)
                    Return
                Else
                    Me.ShowNextRule(1)
                End If
            Case "btnBack"
                blnQuoteFileSaved = False
                Me.ShowPreviousRule(1)
            Case "btnStart"
                Me.StartQuote()
            Case "btnStartOver"
                ' Choosing No leaves through Exit Sub, so only a confirmed Start Over reaches the
                ' reset below. The order is: stop the player, disable the UI, rebuild the tree so
                ' the status icons are cleared, then reinitialise the quote.
                Select Case MessageBox.Show("Pressing ""Start Over"" will terminate the quote process." & vbCrLf & vbCrLf & "All data relating to this quote will be lost." & vbCrLf & vbCrLf & "Are you sure you wish to start over?", _
                                    "Warning - Current Quote Data will be lost.", MessageBoxButtons.YesNo)
                    Case System.Windows.Forms.DialogResult.Yes
                        Me.AddItemToQuoteLog("Quote stopped on ")
                        'Kill Quote Player
                        m_QuotePlayerStatus = "Stop"
                        Me.DetermineQuotePlayerButtonStatus(m_QuotePlayerStatus)
                        Me.DetermineUserInterfaceStatus("Disable")
                        'Rebuild the TreeView control to clear the images
                        Dim strDFMRuleFile As String = strDFMRulesDirectory & "\" & Me.SelectedPCBVendor.Name & "\" & Me.m_SelectedDFMRuleSetName & ".xmz"
                        Try
                            Dim strDecryptedXMZFile As String = Me.DecryptXMZFile(strDFMRuleFile)
                            Me.BuildDFMTreeView(strDecryptedXMZFile, strDFMRuleFile)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        tvDFM.CollapseAll()
                    Case System.Windows.Forms.DialogResult.No
                        Exit Sub
                End Select
                'Clear quote properties and start the Player
                Me.InitializeQuote()
                Me.DoDFM("NewQuote")
            Case "btnRunDFM"
                Me.RunDFMAnalyzer(False)
            Case "btnExit"
                Me.DoDFM("DFMCancel")
            Case "btnIgnoreErrors"
                Me.IgnoreErrors()
            Case "btnSendToTeldeVan"
                Me.SendFileToTeldeVanTechSupport()
        End Select
    End Sub

    ''' <summary>
    ''' Toolbar clicks are dispatched on the ToolStripButton's Name, in the same way as
    ''' btnButton_Click.
    ''' </summary>
    Private Sub tsbDFMCheckList_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim tsbB As ToolStripButton = CType(sender, ToolStripButton)
        Select Case tsbB.Name
            Case "tsbDFMCheckList_ExpandAll"
                ' BeginUpdate and EndUpdate suspend painting, so the tree redraws once instead of
                ' once for each node that expands or collapses.
                tvDFM.BeginUpdate()
                tvDFM.ExpandAll()
                tvDFM.EndUpdate()
            Case "tsbDFMCheckList_CollapseAll"
                tvDFM.BeginUpdate()
                tvDFM.CollapseAll()
                tvDFM.EndUpdate()
            Case "tsbDFMCheckList_SelectAll"
                ' Only two levels are changed: the top-level nodes and their direct children.
                ' Deeper nodes keep their check state.
                For Each MainNode As TreeNode In tvDFM.Nodes
                    MainNode.Checked = True
                    For Each SubNode As TreeNode In MainNode.Nodes
                        SubNode.Checked = True
                    Next
                Next

            Case "tsbDFMCheckList_ClearAll"
                For Each MainNode As TreeNode In tvDFM.Nodes
                    MainNode.Checked = False
                    For Each SubNode As TreeNode In MainNode.Nodes
                        SubNode.Checked = False
                    Next
                Next

            Case "tsbDFMCheckList_IgnoreDFMErrors"
                Me.IgnoreErrors()

            Case "tsbDFMCheckList_SendMyFileToTeldeVan"
                Me.SendFileToTeldeVanTechSupport()

        End Select
    End Sub

    ''' <summary>
    ''' Enables Next and disables both Ignore Errors controls, so each use allows one advance.
    ''' CheckDFMRule enables them again for a Review_Results step that reports errors.
    ''' </summary>
    Private Sub IgnoreErrors()
        Me.NextButtonStatus = "Enabled"
        Me.tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
        Me.btnIgnoreErrors.Enabled = False
    End Sub

End Class
