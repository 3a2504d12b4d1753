' Drives the quote player of the EZPCBQuote control: starting, pausing and stopping a quote,
' naming it, and switching buttons, menu items and panels to match the status string held in
' m_QuotePlayerStatus. StopQuote and PauseQuote change that status and then pass it to
' DetermineQuotePlayerButtonStatus. StopQuote also locks the checklist through
' DetermineUserInterfaceStatus and rebuilds tvDFM from the .xmz rule set file via DecryptXMZFile
' and BuildDFMTreeView. Rule-set values live in shared m_ fields: InitializeDFMParameters resets
' them to "TBD" or empty arrays, AssignHeaderInfo fills the header ones from the rule-set XML, and
' Show_DFMParameters copies them into a modal dialog. SaveColorInfo and RestoreColorInfo
' round-trip the palette and layer colors through a text file and DoDFM commands, and
' RestoreFactoryDefaults replaces the rules directory with the installed defaults.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Collections.ObjectModel

Partial Public Class EZPCBQuote
  Inherits System.Windows.Forms.UserControl

#Region " Declarations "

#End Region

#Region " DFM Quoting Methods "
#Region " Related to Quote Player "
  ''' <summary>
  ''' Asks for confirmation, then ends the quote: it logs the stop, sets the "Stop" status, locks
  ''' the checklist, rebuilds and collapses tvDFM, and brings a welcome control forward. It returns
  ''' at once when the status is already "Stop", and answering No leaves everything as it was.
  ''' </summary>
  Private Sub StopQuote()
    ' Allow "Start Quote" and "Change Geographic Region"
    Const blnUseBetaMode As Boolean = True
    ' We can only stop a quote if "Start" is the current status.
    If m_QuotePlayerStatus = "Stop" Then
      Exit Sub
    End If
    ' Only Yes or No can come back from a YesNo box, so every path either stops the quote or
    ' returns before the welcome control is shown.
    Select Case MessageBox.Show("Pressing ""Stop"" will terminate the quote process." _
    & ControlChars.NewLine _
    & ControlChars.NewLine & "All data relating to this quote will be lost." _
    & ControlChars.NewLine _
    & ControlChars.NewLine & "Press ""Pause"" if you want the ability to resume." _
    & ControlChars.NewLine _
    & ControlChars.NewLine & "Are you sure you wish to stop?" _
    , "Warning - Stopped Quote Cannot be Resumed", MessageBoxButtons.YesNo)
      Case Windows.Forms.DialogResult.Yes
        AddItemToQuoteLog("Quote stopped on ")
        ' The status field is set before the layout is chosen because
        ' DetermineQuotePlayerButtonStatus is handed m_QuotePlayerStatus itself; "Stop" gets the
        ' same layout as "Initialize" and "Pause".
        m_QuotePlayerStatus = "Stop"
        DetermineQuotePlayerButtonStatus(m_QuotePlayerStatus)
        ' Disable locks tsDFMCheckList, tvDFM, pnlDFMDetailsTop, the next and previous rule menu
        ' items and grpPCBQuoteType, while the outer panels stay enabled.
        DetermineUserInterfaceStatus("Disable")

        ' And "collapse and unlock" DFM Checklist (tvDFM).
        ' For simplicity (i.e., minimal code maintainence in DoDFM), just re-build the treeview.
        '
        ' But, be sure to use the DFM Rule Set that was selected via file dialog RATHER than the selected PCB Vendor name.
        ' The selected PCB Vendor name *may* have been changed to "No Vendor Selected TBD" HOWEVER, the DFM Rule Set
        ' may still be valid but designed to only be used if for convenience the appropriate initial vendor was selected.
        Dim strPreviouslySelectedDFMRuleSetFileName As String = strDFMRulesDirectory & "\" & SelectedPCBVendor.Name & "\" & m_SelectedDFMRuleSetName & ".xmz"
        ' The path is strDFMRulesDirectory\vendor name\rule set name.xmz, built from
        ' SelectedPCBVendor.Name and m_SelectedDFMRuleSetName. If the file cannot be read or
        ' built, only the message is shown and the method carries on.
        Try
          Dim strDFMRuleSetXML As String = DecryptXMZFile(strPreviouslySelectedDFMRuleSetFileName)
          BuildDFMTreeView(strDFMRuleSetXML, strPreviouslySelectedDFMRuleSetFileName)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try
        ' CollapseAll runs whether or not the rebuild succeeded, so the checklist is left folded
        ' either way.
        tvDFM.CollapseAll()
      Case Windows.Forms.DialogResult.No
        Exit Sub
    End Select
    ' Enable "Start Quote" and "Change Geographic Region"
    If blnBetaMode = blnUseBetaMode Then
      ' This is reached only after Yes. Since blnUseBetaMode is the constant True, the beta
      ' welcome control is chosen exactly when blnBetaMode is True.
      DFMWelcomeControl_Beta.Show()
      DFMWelcomeControl_Beta.BringToFront()
    Else
      DFMWelcomeControl.Show()
      DFMWelcomeControl.BringToFront()
    End If
    ' Resetting strPreviouslySelectedNodeName and the title puts the panel back in its start state
    ' for the next quote.
    strPreviouslySelectedNodeName = "Initialize New Quote"
    lblDFMTitle.Text = strPreviouslySelectedNodeName
  End Sub

  ''' <summary>
  ''' Moves a running quote to "Pause"; any other status returns with no change. Unlike StopQuote,
  ''' it asks nothing, keeps the tree and does not call DetermineUserInterfaceStatus, so the panels
  ''' keep their current enabled state.
  ''' </summary>
  Private Sub PauseQuote()
    ' Allow "Start Quote" and "Change Geographic Region"
    ' We can only pause a quote if "Start" is the current status.
    If m_QuotePlayerStatus <> "Start" Then
      Exit Sub
    End If
    AddItemToQuoteLog("Quote paused on ")
    m_QuotePlayerStatus = "Pause"
    DetermineQuotePlayerButtonStatus(m_QuotePlayerStatus)
  End Sub

  ''' <summary>
  ''' Builds a time-stamped quote name and also stores it in m_QuoteName. The TEST vendor returns
  ''' "TEST" without touching m_QuoteName.
  ''' </summary>
  Private Function NameQuote() As String
    ' If we have selected "TEST" PCB Vendor, don't bother creating a folder/file name, simply return "TEST".
    If SelectedPCBVendor.Name = "TEST" Then
      Return "TEST"
    End If

    Dim strNameOfQuote As String = ""
    Dim dtmNow As Date = Now
    Dim strYear As String = dtmNow.Year.ToString
    Dim strMonth As String = dtmNow.Month.ToString
    Dim strDay As String = dtmNow.Day.ToString
    Dim strHour As String = dtmNow.Hour.ToString
    Dim strMinute As String = dtmNow.Minute.ToString
    ' Month, day, hour and minute are padded to two digits, so a quote made at month 3, day 7,
    ' 9:05 becomes SmartDFM_<year>_0307_0905. The name has minute resolution, so two calls in the
    ' same minute give the same name.
    If strMonth.Length < 2 Then strMonth = "0" & strMonth
    If strDay.Length < 2 Then strDay = "0" & strDay
    If strHour.Length < 2 Then strHour = "0" & strHour
    If strMinute.Length < 2 Then strMinute = "0" & strMinute
    m_QuoteName = "SmartDFM_" & strYear & "_" & strMonth & strDay & "_" & strHour & strMinute
    Return m_QuoteName
  End Function

  ''' <summary>
  ''' Resets the installed state: it clears EZQMFG_ID, saves the settings file, replaces
  ''' strDFMRulesDirectory with a copy of strDefaultDFMRuleSetsDirectory and reinitializes the
  ''' control.
  ''' </summary>
  Private Sub RestoreFactoryDefaults()
    EZQMFG_ID = ""
    Try
      SaveConfigFile(strSavedSettingsFileName, True)

      ' The old rules directory is deleted first, with its contents, because CopyDirectory without
      ' overwrite throws when a target file already exists. A failed delete is reported, and the
      ' copy is still tried.
      If Directory.Exists(strDFMRulesDirectory) Then
        Try
          System.IO.Directory.Delete(strDFMRulesDirectory, True)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try
      End If

      If Directory.Exists(strDefaultDFMRuleSetsDirectory) Then
        Try
          My.Computer.FileSystem.CopyDirectory(strDefaultDFMRuleSetsDirectory, strDFMRulesDirectory)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try
      Else
        ' With no defaults to copy, the method cancels through DoDFM("DFMCancel") and returns
        ' without calling Initialize; by this point the old rules directory has already been
        ' removed.
        MessageBox.Show("The Default DFM Rule Set Directory" _
        & ControlChars.NewLine _
        & "does not exist.  This is a fatal error." _
        & ControlChars.NewLine _
        & ControlChars.NewLine _
        & "You must reinstall EZPCBQuote to correct" _
        & ControlChars.NewLine & "this condition.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        DoDFM("DFMCancel")
        Exit Sub
      End If 'If Directory.Exists(strDefaultDFMRuleSetsDirectory) Then
      ' The wait cursor is shown only around Initialize("").
      Cursor = Cursors.WaitCursor
      Initialize("")
      Cursor = Cursors.Default
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try
  End Sub

  Private Sub SaveColorInfo(ByVal strColorInfoFileName As String)
    DoDFM("GetRGBColorPalette")
    DoDFM("GetLayerColors, All")
    Dim fs As System.IO.StreamWriter
    Try
      fs = New System.IO.StreamWriter(strColorInfoFileName)
      For Each strNext In cstrColorPaletteToRestore
        fs.WriteLine(strNext)
      Next
      For Each strNext In cstrLayerColors
        fs.WriteLine(strNext)
      Next
      fs.Close()
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Reads a file written by SaveColorInfo back into cstrColorPaletteToRestore and cstrLayerColors,
  ''' then replays them through DoDFM. It sends one MapColorIndexToRGB per palette line and one
  ''' MapLayerColorIndeces for a temporary file of grouped layer names. A missing file returns
  ''' before either collection is cleared.
  ''' </summary>
  Private Sub RestoreColorInfo(ByVal strFileNameToRestore As String)
    If Not File.Exists(strFileNameToRestore) Then
      Exit Sub
    End If
    Dim fs As System.IO.StreamReader
    Dim intLineNumberRead As Integer
    If cstrColorPaletteToRestore.Count <> 0 Then
      cstrColorPaletteToRestore.Clear()
    End If
    If cstrLayerColors.Count <> 0 Then
      cstrLayerColors.Clear()
    End If
    Try
      fs = New System.IO.StreamReader(strFileNameToRestore)
      intLineNumberRead = 0
      ' Peek returns -1 at end of stream. The running line count decides where each line goes, so
      ' a file with 15 or fewer lines yields no layer colors.
      Do While fs.Peek <> -1
        intLineNumberRead = intLineNumberRead + 1
        If intLineNumberRead < 16 Then
          ' The first 15 lines are the RGB color palette.
          cstrColorPaletteToRestore.Add(fs.ReadLine())
        Else
          ' The rest are the layer colors for the PCB.
          cstrLayerColors.Add(fs.ReadLine())
        End If
      Loop
      fs.Close()
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try

    ' Restore the RGB color palette.
    Dim strColorPaletteNumber As String = ""
    Dim strRedValue As String = ""
    Dim strGreenValue As String = ""
    Dim strBlueValue As String = ""
    ' Each palette line is expected as index, red, green, blue. For example, "2, 255, 0, 0" sends
    ' "MapColorIndexToRGB, 2, 255, 0, 0".
    For Each strNext In cstrColorPaletteToRestore
      astrNextParts = strNext.Split(New Char() {","c})
      strColorPaletteNumber = astrNextParts(0).Trim
      strRedValue = astrNextParts(1).Trim
      strGreenValue = astrNextParts(2).Trim
      strBlueValue = astrNextParts(3).Trim
      DoDFM("MapColorIndexToRGB, " & strColorPaletteNumber & ", " & strRedValue & ", " & strGreenValue & ", " & strBlueValue)
    Next

    ' Restore which layers are assigned to have which colors.
    ' Collect up the layer names for each color that is assigned to at least one layer.
    Dim acstrAllLayerNames As New Collection(Of String)
    ' Sixteen slots, one per color index 0 to 15, group the layers that share a color. An index
    ' outside that range raises an exception here.
    For intLoop = 0 To 15
      acstrAllLayerNames.Add("")
    Next
    Dim strLayerName As String = ""
    Dim intColorIndex As Integer = -1
    ' Each layer line is expected as layer name, color index. For example, "Top, 3" followed by
    ' "Bottom, 3" leaves slot 3 as "Top, Bottom".
    For Each strNext In cstrLayerColors
      astrNextParts = strNext.Split(New Char() {","c})
      strLayerName = astrNextParts(0).Trim
      strColorPaletteNumber = astrNextParts(1).Trim
      intColorIndex = CType(strColorPaletteNumber, Integer)
      If acstrAllLayerNames(intColorIndex) = "" Then
        acstrAllLayerNames(intColorIndex) = strLayerName
      Else
        acstrAllLayerNames(intColorIndex) += ", " & strLayerName
      End If
    Next

    ' Store the color index, layer name data in a temporary file.
    Dim strColorIndecessFileName As String = TempDirectory & "\" & "ColorIndeces.txt"
    ' Only non-empty slots are written, each as index then names, so the example above gives the
    ' line "3, Top, Bottom". The DoDFM request carries just the file name, not the TempDirectory
    ' path.
    Dim fsColorIndeces As New System.IO.StreamWriter(strColorIndecessFileName)
    With acstrAllLayerNames
      For intLoop = 0 To .Count - 1
        strNext = acstrAllLayerNames(intLoop)
        If strNext <> "" Then
          fsColorIndeces.WriteLine(intLoop.ToString & ", " & strNext)
        End If
      Next

    End With
    fsColorIndeces.Close()
    DoDFM("MapLayerColorIndeces, " & Path.GetFileName(strColorIndecessFileName))
  End Sub

  ''' <summary>
  ''' Sets the quote-player buttons and their matching menu items from a status string.
  ''' "Initialize", "Stop" and "Pause" share one layout that allows only Start, while "Start" allows
  ''' only Next. Any other string shows a programmer alert and changes nothing.
  ''' </summary>
  Private Sub DetermineQuotePlayerButtonStatus(ByVal strQuotePlayerStatus As String)
    Select Case strQuotePlayerStatus
      Case "Initialize", "Stop", "Pause"
        ' "Initialize", "Stop" or "Pause" quoting
        btnStartOver.Enabled = False
        btnStart.Enabled = True
        btnNext.Enabled = False
        btnBack.Enabled = False
        tsmiQuote_StartOver.Enabled = False
        tsmiQuote_Start.Enabled = True
        tsmiTools_ActivateTestRules.Enabled = True
        tsmiShow_DFMParameters.Enabled = True
        tsmiSetup_Options.Enabled = True
        btnChangeGeographicRegion.Enabled = True
      ' The Start case does not set tsmiShow_DFMParameters, so that item keeps whatever state it
      ' had.
      Case "Start"
        ' Starting quote
        btnStartOver.Enabled = False
        btnStart.Enabled = False
        btnNext.Enabled = True
        btnBack.Enabled = False
        tsmiQuote_StartOver.Enabled = False
        tsmiQuote_Start.Enabled = False
        tsmiTools_ActivateTestRules.Enabled = False
        tsmiSetup_Options.Enabled = True
        btnChangeGeographicRegion.Enabled = False
      Case Else
        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; DetermineQuotePlayerButtonStatus;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select
    Return
  End Sub

  ''' <summary>
  ''' Locks ("Disable") or frees ("Enable") the DFM checklist toolbar and tree, the details top
  ''' panel, the rule navigation menu items and grpPCBQuoteType. Any other argument does nothing.
  ''' </summary>
  Private Sub DetermineUserInterfaceStatus(ByVal strEnableOrDisable As String)
    Select Case strEnableOrDisable
      Case "Disable"
        ' Lock down the DFM Checklist (tvDFM).
        pnlDFMCheckList.Enabled = True
        tsDFMCheckList.Enabled = False
        tvDFM.Enabled = False
        pnlDFMDetails.Enabled = True
        pnlDFMDetailsTop.Enabled = False
        pnlDFMDetailsBottom.Enabled = True
        pnlBottom.Enabled = True
        tsmiShow_NextRule.Enabled = False
        tsmiShow_PrevioiusRule.Enabled = False
        ' Disable PCB Quote Type selection (grpPCBQuoteType)
        grpPCBQuoteType.Enabled = False
      Case "Enable"
        ' Enable/free up the DFM Checklist (tvDFM).
        pnlDFMCheckList.Enabled = True
        tsDFMCheckList.Enabled = True
        tvDFM.Enabled = True
        pnlDFMDetails.Enabled = True
        pnlDFMDetailsTop.Enabled = True
        pnlDFMDetailsBottom.Enabled = True
        pnlBottom.Enabled = True
        ' These menu items follow btnNext and btnBack, so DetermineQuotePlayerButtonStatus must
        ' run before this call for them to match. This branch only turns them on, never off.
        If btnNext.Enabled Then tsmiShow_NextRule.Enabled = True
        If btnBack.Enabled Then tsmiShow_PrevioiusRule.Enabled = True
        ' Enable PCB Quote Type selection (grpPCBQuoteType)
        grpPCBQuoteType.Enabled = True
      Case Else

    End Select
    Return
  End Sub

  ''' <summary>
  ''' Copies the current rule-set fields into a new Show_DFM_Parameters form and shows it modally.
  ''' The form shows whatever was last stored in those fields, or "TBD" and empty lists after
  ''' InitializeDFMParameters.
  ''' </summary>
  Private Sub Show_DFMParameters()
    Dim frmShow_DFM_Parameters As New Show_DFM_Parameters()
    With frmShow_DFM_Parameters
      .VendorName = SelectedPCBVendor.Name
      .RuleSetName = m_RuleSetName
      .MinimumPCBSizeXAxis = m_MinimumPCBSizeXAxis
      .MaximumPCBSizeXAxis = m_MaximumPCBSizeXAxis
      .MinimumPCBSizeYAxis = m_MinimumPCBSizeYAxis
      .MaximumPCBSizeYAxis = m_MaximumPCBSizeYAxis
      .MinimumPCBArea = m_MinimumPCBArea
      .MaximumPCBArea = m_MaximumPCBArea
      .CoreMaterials = m_CoreMaterials
      .SurfaceFinishes = m_SurfaceFinishes
      .LayerCounts = m_LayerCounts
      .BoardThicknesses = m_BoardThicknesses
      .CopperWeights = m_CopperWeights
      .MaximumHoleDensity = m_MaximumHoleDensity
      .HoleDensitySurcharge = m_HoleDensitySurcharge
      .MinimumTraceWidths = m_MinimumTraceWidths
      .MinimumSpacings = m_MinimumSpacings
      .MinimumEdgeClearance_Outer = m_MinimumEdgeClearance_Outer
      .MinimumDrillClearance_Outer = m_MinimumDrillClearance_Outer
      .MinimumDrillPad_Outer = m_MinimumDrillPad_Outer
      .MinimumEdgeClearance_Inner = m_MinimumEdgeClearance_Inner
      .MinimumDrillClearance_Inner = m_MinimumDrillClearance_Inner
      .MinimumDrillPad_Inner = m_MinimumDrillPad_Inner
      .MARandMDCHoleRanges = m_MARandMDCHoleRanges
      .MinimumCharacterThickness_Error = m_MinimumCharacterThickness_Error
      .MinimumCharacterThickness_Warning = m_MinimumCharacterThickness_Warning
      .MinimumCharacterSpacing_Error = m_MinimumCharacterSpacing_Error
      .MinimumCharacterSpacing_Warning = m_MinimumCharacterSpacing_Warning
      .MinimumWebStraights_Warning = m_MinimumWebStraights_Warning
      .MinimumWebRounds_Warning = m_MinimumWebRounds_Warning
      .StopOnSilkScreenWarnings = m_StopOnSilkScreenWarnings
      .StopOnSolderMaskWarnings = m_StopOnSolderMaskWarnings
      .SilkScreenProcesses = m_SilkScreenProcesses
      .SolderMaskProcesses = m_SolderMaskProcesses
      .AllowedDrillSizes = m_AllowedDrillSizes
      .AllowedRoutSizes = m_AllowedRoutSizes
      .DefaultRoutSizes = m_DefaultRoutSizes
      .HoleRangeLow = m_HoleRangeLow
      .MinimumHoleSpacing_Low_Error = m_MinimumHoleSpacing_Low_Error
      .MinimumHoleSpacing_Low_Warning = m_MinimumHoleSpacing_Low_Warning
      .HoleRangeHigh = m_HoleRangeHigh
      .MinimumHoleSpacing_High_Error = m_MinimumHoleSpacing_High_Error
      .MinimumHoleSpacing_High_Warning = m_MinimumHoleSpacing_High_Warning
      .ShowDialog()
    End With
  End Sub

  ''' <summary>
  ''' Resets the rule-set fields: scalar values become the text "TBD", and list fields become
  ''' zero-length arrays, since ReDim with an upper bound of -1 leaves no elements.
  ''' </summary>
  Private Sub InitializeDFMParameters()
    ' Initialize parameters expected to be extracted from DFMRuleSet.xml.
    m_SelectedPCBVendorName = "TBD"
    m_VendorID = "TBD"
    m_RuleSetName = "TBD"
    m_RuleSetID = "TBD"
    m_RuleSetType = "TBD"
    m_MinDLLReq = "TBD"
    m_RuleSetVersion = "TBD"
    m_MinimumPCBSizeXAxis = "TBD"
    m_MaximumPCBSizeXAxis = "TBD"
    m_MinimumPCBSizeYAxis = "TBD"
    m_MaximumPCBSizeYAxis = "TBD"
    m_MinimumPCBArea = "TBD"
    m_MaximumPCBArea = "TBD"
    ReDim m_CoreMaterials(-1)
    ReDim m_SurfaceFinishes(-1)
    ReDim m_LayerCounts(-1)
    ReDim m_BoardThicknesses(-1)
    ReDim m_CopperWeights(-1)
    m_MaximumHoleDensity = "TBD"
    m_HoleDensitySurcharge = "TBD"
    m_MinimumEdgeClearance_Outer = "TBD"
    m_MinimumDrillClearance_Outer = "TBD"
    m_MinimumDrillPad_Outer = "TBD"
    m_MinimumEdgeClearance_Inner = "TBD"
    m_MinimumDrillClearance_Inner = "TBD"
    m_MinimumDrillPad_Inner = "TBD"
    m_MARandMDCHoleRanges = "TBD"
    m_MinimumCharacterThickness_Error = "TBD"
    m_MinimumCharacterThickness_Warning = "TBD"
    m_MinimumCharacterSpacing_Error = "TBD"
    m_MinimumCharacterSpacing_Warning = "TBD"
    m_MinimumWebStraights_Warning = "TBD"
    m_MinimumWebRounds_Warning = "TBD"
    StopOnSilkScreenWarnings = "TBD"
    StopOnSolderMaskWarnings = "TBD"
    ReDim m_MinimumTraceWidths(-1)
    ReDim m_MinimumSpacings(-1)
    ReDim m_SilkScreenProcesses(-1)
    ReDim m_SolderMaskProcesses(-1)
    ReDim m_AllowedDrillSizes(-1)
    ReDim m_AllowedRoutSizes(-1)
    m_HoleRangeLow = "TBD"
    m_MinimumHoleSpacing_Low_Error = "TBD"
    m_MinimumHoleSpacing_Low_Warning = "TBD"
    m_HoleRangeHigh = "TBD"
    m_MinimumHoleSpacing_High_Error = "TBD"
    m_MinimumHoleSpacing_High_Warning = "TBD"
  End Sub

  ''' <summary>
  ''' Reads the children of DFMHeader under the DFMRuleSet root into the header fields and checks
  ''' the expiration date. It returns "Expired" as soon as fewer than one day remains, otherwise
  ''' "OK". An empty string skips parsing and returns "OK".
  ''' </summary>
  Private Function AssignHeaderInfo(ByVal strXMLData As String) As String
    Dim strReturnStatus As String = "OK"
    Dim xmlHeaderInfo As New System.Xml.XmlDocument
    If strXMLData <> "" Then
      Try
        xmlHeaderInfo.LoadXml(strXMLData)
      Catch ex As Xml.XmlException
        MessageBox.Show(ex.Message)
      End Try
    End If
    If strXMLData <> "" Then
      Dim xmlNode As Xml.XmlNode = Nothing
      ' Indexing the document by "DFMRuleSet" returns its first child element of that name, and
      ' the loop walks that element's children. DFMRules and DFMParameters are passed over here;
      ' any other name raises a programmer alert, and parsing continues.
      For Each xmlNode In xmlHeaderInfo("DFMRuleSet")
        Select Case xmlNode.Name
          Case "DFMHeader"
            ' Begin parsing the "header"
            If xmlNode.HasChildNodes Then
              For Each xmlSubNode As Xml.XmlNode In xmlNode.ChildNodes
                Select Case xmlSubNode.Name
                  Case "DFMRuleSetCultureName"
                    m_DFMRuleSetCultureName = xmlSubNode.InnerText
                  Case "GeographicRegions"
                    ' Do nothing.
                    ' This element is parsed in SelectVendor().
                  Case "DFMRuleSetVersion"
                    m_RuleSetVersion = xmlSubNode.InnerText
                  Case "PCBVendorName"
                    m_SelectedPCBVendorName = xmlSubNode.InnerText
                  Case "PCBVendorID"
                    m_VendorID = xmlSubNode.InnerText
                  Case "DFMRuleSetName"
                    m_RuleSetName = xmlSubNode.InnerText
                  Case "DFMRuleSetID"
                    m_RuleSetID = xmlSubNode.InnerText
                  Case "DFMRuleSetType"
                    m_RuleSetType = xmlSubNode.InnerText
                  Case "MinimumDLLVersion"
                    m_MinDLLReq = xmlSubNode.InnerText
                  Case "IsEZQMFG"
                    m_IsEZQMFG = xmlSubNode.InnerText
                  Case "VLC"
                    m_VLC = xmlSubNode.InnerText
                  ' The ED text is decoded by DecryptED and parsed as an XML date-time in local
                  ' time. Days left is the difference between the two calendar dates, so an
                  ' expiration of tomorrow gives 1 and one of today gives 0.
                  Case "ED"
                    m_EncodedExpirationDate = xmlSubNode.InnerText
                    m_ExpirationDate = DecryptED(m_EncodedExpirationDate)
                    Dim dtmExpirationDate As Date = Nothing
                    Dim tsDateDifference As System.TimeSpan = Nothing
                    Dim intDaysLeft As Integer = 0
                    Try
                      dtmExpirationDate = Xml.XmlConvert.ToDateTime(m_ExpirationDate, Xml.XmlDateTimeSerializationMode.Local)
                      Dim dtmNow As Date = Now
                      tsDateDifference = dtmExpirationDate.Date - dtmNow.Date
                      intDaysLeft = tsDateDifference.Days
                    Catch ex As Exception
                      intDaysLeft = 0
                    End Try
                    ' Zero or fewer days, including a date that failed to parse, ends parsing with
                    ' "Expired", so header elements after ED are not read.
                    If intDaysLeft < 1 Then
                      ' The license has expired.  Force the user to resume using EZPCBQuote in "Default" mode.
                      MessageBox.Show("This DFM Rule Set is no longer available." & ControlChars.NewLine _
                      & ControlChars.NewLine _
                      & "Click on ""OK"" to restart EZPCBQuote in ""Default"" mode.", "Temporary License Expired", MessageBoxButtons.OK, MessageBoxIcon.Error)
                      Return ("Expired")
                    End If
                    Try
                      ' strDontShowAgainUntil is read as a day count: with "7", the warning
                      ' appears while 1 to 7 days remain. Text that is not a number throws, the
                      ' empty Catch swallows it, and no warning is shown.
                      Dim intDontShowDuration As Integer = CType(strDontShowAgainUntil, Integer)
                      If intDaysLeft <= intDontShowDuration Then
                        ' Without any user intervention (e.g., pressing a "DontShowThisAgain" button, display the warning screen since we are within intDontShowDuration days of expiration.
                        Dim frmTemporaryLicenseWarning As New TemporaryLicenseWarning
                        frmTemporaryLicenseWarning.DontShowAgainUntil = strDontShowAgainUntil
                        frmTemporaryLicenseWarning.ExpirationDate = dtmExpirationDate.ToString
                        frmTemporaryLicenseWarning.NumberOfDaysLeft = tsDateDifference.Days.ToString
                        ' The handler is attached only for the life of the modal dialog, which
                        ' lets the warning form set properties on this control while it is open.
                        AddHandler frmTemporaryLicenseWarning.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_TemporaryLicenseWarning
                        frmTemporaryLicenseWarning.ShowDialog()
                        RemoveHandler frmTemporaryLicenseWarning.SetEZPCBQuoteProperty_Event, AddressOf Me.SetEZPCBQuoteProperty_EventRaised_From_TemporaryLicenseWarning
                      End If
                    Catch ex As Exception

                    End Try
                  Case Else
                    MessageBox.Show("Additional cases need to be handled in MainForm; AssignHeaderInfo;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select 'Select Case xmlSubNode.Name
              Next 'For Each xmlSubNode As Xml.XmlNode In xmlNode.ChildNodes
            End If 'If xmlNode.HasChildNodes Then
            ' Done with the contents of the "header".
          Case "DFMRules"
            ' Don't need to do anything with these nodes in AssignHeaderInfo().
          Case "DFMParameters"
            ' Don't need to do anything with these nodes in AssignHeaderInfo().
          Case Else
            MessageBox.Show("Additional cases need to be handled in MainForm; AssignHeaderInfo;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select 'Select Case xmlNode.Name
      Next 'For Each xmlNode In xmlHeaderInfo("DFMRuleSet")
    End If 'If strXMLData <> "" Then
    Return strReturnStatus
  End Function
#End Region

#End Region

End Class
