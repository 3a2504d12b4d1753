' Holds the AnalyzeMyDesign form's settings and the tree-view selection handling. Most properties
' only store and return a private field, with no checks. Four setters do more: DFMRuleSetNames
' enables rule-set panels and fills the rule-set labels, DFMRulesTitle updates its label,
' DFMRulesToAnalyze adds a required rule and rebuilds the tree, and DFMRuleSetCultureName builds a
' CultureInfo. AddEventHandlers wires the controls to their handlers. tvDFM_BeforeSelect then
' restyles the node being left once the DFM checks have started.
#Region " Imports "

Imports TeldeVan.PCB.GenericUtilities

#End Region

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Public Member Variables and Properties "

    ''' <summary>
    ''' This and the other plain properties store the value as given, so Nothing, empty or badly
    ''' formed text passes through unchanged to whatever reads it later.
    ''' </summary>
    Public Property EZQOpenMode() As String
        Get
            Return m_EZQOpenMode
        End Get
        Set(ByVal strEZQOpenMode As String)
            m_EZQOpenMode = strEZQOpenMode
        End Set
    End Property
    ''' <summary>
    ''' Holds a String, not a Boolean, so any code that reads it must parse the text itself.
    ''' </summary>
    Friend Property DontShowBugetaryQuoteOnly() As String
        Get
            Return m_DontShowBudgetaryQuoteOnly
        End Get
        Set(ByVal strDontShowBudgetaryQuoteOnly As String)
            m_DontShowBudgetaryQuoteOnly = strDontShowBudgetaryQuoteOnly
        End Set
    End Property
    Friend Property AutoStart() As Boolean
        Get
            Return m_AutoStart
        End Get
        Set(ByVal blnAutoStart As Boolean)
            m_AutoStart = blnAutoStart
        End Set
    End Property
    Friend Property VMEZ_VersionNumber() As String
        Get
            Return m_VMEZ_VersionNumber
        End Get
        Set(ByVal strVMEZVersionNumber As String)
            m_VMEZ_VersionNumber = strVMEZVersionNumber
        End Set
    End Property
    Friend Property TopCopperAndBoardOutlineBitmapString() As String
        Get
            Return m_TopCopperAndBoardOutlineBitmapString
        End Get
        Set(ByVal strBitmapString As String)
            m_TopCopperAndBoardOutlineBitmapString = strBitmapString
        End Set
    End Property
    Friend Property EZPCBQuoteFileName() As String
        Get
            Return m_EZPCBQuoteFileName
        End Get
        Set(ByVal strEZPCBQuoteFileName As String)
            m_EZPCBQuoteFileName = strEZPCBQuoteFileName
        End Set
    End Property
    Friend Property ActiveDFMRuleName() As String
        Get
            Return m_ActiveDFMRuleName
        End Get
        Set(ByVal strActiveDFMRuleName As String)
            m_ActiveDFMRuleName = strActiveDFMRuleName
        End Set
    End Property
    Friend Property RFQDefaultBoardQty_0() As String
        Get
            Return m_RFQDefaultBoardQty_0
        End Get
        Set(ByVal strRFQDefaultBoardQty_0 As String)
            m_RFQDefaultBoardQty_0 = strRFQDefaultBoardQty_0
        End Set
    End Property
    Friend Property RFQDefaultBoardQty_1() As String
        Get
            Return m_RFQDefaultBoardQty_1
        End Get
        Set(ByVal strRFQDefaultBoardQty_1 As String)
            m_RFQDefaultBoardQty_1 = strRFQDefaultBoardQty_1
        End Set
    End Property
    Friend Property RFQDefaultDelivery_0() As String
        Get
            Return m_RFQDefaultDelivery_0
        End Get
        Set(ByVal strRFQDefaultDelivery_0 As String)
            m_RFQDefaultDelivery_0 = strRFQDefaultDelivery_0
        End Set
    End Property
    Friend Property RFQDefaultDelivery_1() As String
        Get
            Return m_RFQDefaultDelivery_1
        End Get
        Set(ByVal strRFQDefaultDelivery_1 As String)
            m_RFQDefaultDelivery_1 = strRFQDefaultDelivery_1
        End Set
    End Property
    Friend Property ReturnQuoteVia() As String
        Get
            Return m_ReturnQuoteVia
        End Get
        Set(ByVal strReturnQuoteVia As String)
            m_ReturnQuoteVia = strReturnQuoteVia
        End Set
    End Property
    Friend Property DataDirectory() As String
        Get
            Return m_DataDirectory
        End Get
        Set(ByVal strDataDirectory As String)
            m_DataDirectory = strDataDirectory
        End Set
    End Property
    Friend Property QuoteDirectory() As String
        Get
            Return m_QuoteDirectory
        End Get
        Set(ByVal strQuoteDirectory As String)
            m_QuoteDirectory = strQuoteDirectory
        End Set
    End Property
    Public Property EZQMFG_ID() As String
        Get
            Return m_EZQMFG_ID
        End Get
        Set(ByVal strEZQMFG_ID As String)
            m_EZQMFG_ID = strEZQMFG_ID
        End Set
    End Property
    Friend Property EZPCBQuoteUserID() As String
        Get
            Return m_EZPCBQuoteUserID
        End Get
        Set(ByVal strEZPCBQuoteUserID As String)
            m_EZPCBQuoteUserID = strEZPCBQuoteUserID
        End Set
    End Property
    Friend Property RuleSetID() As String
        Get
            Return m_RuleSetID
        End Get
        Set(ByVal strRuleSetID As String)
            m_RuleSetID = strRuleSetID
        End Set
    End Property
    Public Property AnalyzeMyDesignSaveDirectory() As String
        Get
            Return m_AnalyzeMyDesignSaveDirectory
        End Get
        Set(ByVal strSaveDir As String)
            m_AnalyzeMyDesignSaveDirectory = strSaveDir
        End Set
    End Property
    Public Property DFMRuleSetUnits_Size() As String
        Get
            Return m_DFMRuleSetUnits_Size
        End Get
        Set(ByVal strDFMRuleSetUnits_Size As String)
            m_DFMRuleSetUnits_Size = strDFMRuleSetUnits_Size
        End Set
    End Property
    Public Property DFMRuleSetUnits_Geometry() As String
        Get
            Return m_DFMRuleSetUnits_Geometry
        End Get
        Set(ByVal strDFMRuleSetUnits_Geometry As String)
            m_DFMRuleSetUnits_Geometry = strDFMRuleSetUnits_Geometry
        End Set
    End Property
    Public Property DFMRuleSetUnits_Drill() As String
        Get
            Return m_DFMRuleSetUnits_Drill
        End Get
        Set(ByVal strDFMRuleSetUnits_Drill As String)
            m_DFMRuleSetUnits_Drill = strDFMRuleSetUnits_Drill
        End Set
    End Property
    Public Property DFMRuleSetUnits_Rout() As String
        Get
            Return m_DFMRuleSetUnits_Rout
        End Get
        Set(ByVal strDFMRuleSetUnits_Rout As String)
            m_DFMRuleSetUnits_Rout = strDFMRuleSetUnits_Rout
        End Set
    End Property
    Public Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal strTempDirectory As String)
            m_TempDirectory = strTempDirectory
        End Set
    End Property
    Public Property DFMRulesDirectory() As String
        Get
            Return m_DFMRulesDirectory
        End Get
        Set(ByVal strDFMRulesDirectory As String)
            m_DFMRulesDirectory = strDFMRulesDirectory
        End Set
    End Property
    Public Property SelectedPCBVendorName() As String
        Get
            Return m_SelectedPCBVendorName
        End Get
        Set(ByVal strSelectedPCBVendorName As String)
            m_SelectedPCBVendorName = strSelectedPCBVendorName
        End Set
    End Property
    Public Property SelectedDFMRuleSetName() As String
        Get
            Return m_SelectedDFMRuleSetName
        End Get
        Set(ByVal strSelectedDFMRuleSetName As String)
            m_SelectedDFMRuleSetName = strSelectedDFMRuleSetName
        End Set
    End Property
    ''' <summary>
    ''' Stores the caller's collection by reference, not a copy. The Remove below therefore also
    ''' takes the selected name out of the caller's own collection.
    ''' </summary>
    Public Property DFMRuleSetNames() As ObjectModel.Collection(Of String)
        Get
            Return m_cstrDFMRuleSetNames
        End Get
        Set(ByVal cstrDFMRuleSetNames As ObjectModel.Collection(Of String))
            ' A Nothing collection fails at the first Count below, after the field has already
            ' been overwritten. Set SelectedDFMRuleSetName before this property, because the
            ' setter reads it for the Remove and for the labels.
            m_cstrDFMRuleSetNames = cstrDFMRuleSetNames

            ' Enables all three panels first, so a second assignment with fewer names starts again
            ' from a fully enabled state.
            pnlDFMRuleSet0.Enabled = True
            pnlDFMRuleSet1.Enabled = True
            pnlDFMRuleSet2.Enabled = True

            ' Panels are chosen from the count before the selected name is removed. Counts of 0 or
            ' above 3 match no case, so all three panels stay enabled.
            Select Case m_cstrDFMRuleSetNames.Count
                Case 1
                    '** This DFM Rule Set will be active, but the label for this
                    '** Rule Set won't be able to change.
                    pnlDFMRuleSet1.Enabled = False
                    pnlDFMRuleSet2.Enabled = False
                Case 2
                    pnlDFMRuleSet2.Enabled = False
                Case 3
                    '** Don't disable any of the DFM Rule Set panels.
            End Select

            ' Removes only the first matching entry, and the match is case-sensitive. If the
            ' selected name is absent, nothing is removed and the count stays the same, which
            ' changes which case applies below.
            m_cstrDFMRuleSetNames.Remove(m_SelectedDFMRuleSetName)

            ' The selected rule set always takes the label after the other names. For example,
            ' names {A, B, C} with C selected leave {A, B}, which is Case 2: label0 = A, label1 =
            ' B, label2 = C.
            Select Case m_cstrDFMRuleSetNames.Count
                ' Reached when the list held only the selected name, or was empty; an empty list
                ' also leaves panels 1 and 2 enabled.
                Case 0
                    '** No other DFM Rule Sets were selected, so we display
                    '** our defaults for the second and third DFM Rule Set.
                    lblRuleSetName0.Text = m_SelectedDFMRuleSetName
                ' For example, {A, B} with B selected gives label0 = A and label1 = B, and panel 2
                ' was disabled above.
                Case 1
                    lblRuleSetName0.Text = m_cstrDFMRuleSetNames(0)
                    lblRuleSetName1.Text = m_SelectedDFMRuleSetName
                    '** The other names remain the same ("SELECTED RULE #2 NAME", and
                    '** "SELECTED RULE #3 NAME").
                Case 2
                    lblRuleSetName0.Text = m_cstrDFMRuleSetNames(0)
                    lblRuleSetName1.Text = m_cstrDFMRuleSetNames(1)
                    lblRuleSetName2.Text = m_SelectedDFMRuleSetName
                ' Reached with three or more names left after removal. This includes three names
                ' that do not contain the selected one, because then nothing was removed. Names
                ' from index 2 onward get no label and are left out of the analysis.
                Case Else
                    lblRuleSetName0.Text = m_cstrDFMRuleSetNames(0)
                    lblRuleSetName1.Text = m_cstrDFMRuleSetNames(1)
                    lblRuleSetName2.Text = m_SelectedDFMRuleSetName
                    ' Shows a modal box from inside the setter, so the assignment does not return
                    ' until the user clicks OK.
                    MessageBox.Show("More than 3 DFM Rule Sets found.  Only the selected DFM Rule Set and two additional DFM Rule Sets will be included in the DFM Analysis.", _
                                    "Too Many DFM Rule Sets", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Select
        End Set
    End Property
    Public Property XMZFormName() As String
        Get
            Return m_strXMZFormName
        End Get
        Set(ByVal strFormName As String)
            m_strXMZFormName = strFormName
        End Set
    End Property
    Friend Property ExcelXMLParametersFilename() As String
        Get
            Return m_ExcelXMLParametersFilename
        End Get
        Set(ByVal strExcelXMLParametersFilename As String)
            m_ExcelXMLParametersFilename = strExcelXMLParametersFilename
        End Set
    End Property
    Public Property DFMRulesTitle() As String
        Get
            Return m_DFMRulesTitle
        End Get
        Set(ByVal value As String)
            ' The label always gets " DFM Rules" added after the title, so an empty title shows
            ' just that suffix.
            m_DFMRulesTitle = value
            lblDFMRulesTitle.Text = m_DFMRulesTitle & " DFM Rules"
        End Set
    End Property
    Public Property DFMRulesToAnalyze() As ObjectModel.Collection(Of String)
        Get
            Return m_DFMRulesToAnalyze
        End Get
        Set(ByVal cstrDFMRulesToAnalyze As ObjectModel.Collection(Of String))
            ' Stores the caller's collection by reference. Adding "Format Rout Data" therefore
            ' changes the caller's list too.
            m_DFMRulesToAnalyze = cstrDFMRulesToAnalyze

            ' The Contains check is case-sensitive, so a differently cased entry leads to a second
            ' copy being added. When added, the entry goes at the end of the list before the tree
            ' is built.
            If Not m_DFMRulesToAnalyze.Contains("Format Rout Data") Then
                m_DFMRulesToAnalyze.Add("Format Rout Data")
            End If
            ' The tree is rebuilt on every assignment, using the list with the added entry.
            BuildTreeView(m_DFMRulesToAnalyze)
        End Set
    End Property
    Public Property StopOnSilkScreenWarnings() As String
        Get
            Return m_StopOnSilkScreenWarnings
        End Get
        Set(ByVal strStopOnSilkScreenWarnings As String)
            m_StopOnSilkScreenWarnings = strStopOnSilkScreenWarnings
        End Set
    End Property
    Public Property StopOnSolderMaskWarnings() As String
        Get
            Return m_StopOnSolderMaskWarnings
        End Get
        Set(ByVal strStopOnSolderMaskWarnings As String)
            m_StopOnSolderMaskWarnings = strStopOnSolderMaskWarnings
        End Set
    End Property
    ''' <summary>
    ''' Write-only, so the stored XML can only be read inside the form.
    ''' </summary>
    Public WriteOnly Property XML_String() As String
        Set(ByVal strXML_String As String)
            m_XMLString = strXML_String
        End Set
    End Property
    Public Property GetMTWResultsFromXMZFile() As Boolean
        Get
            Return m_GetMTWResultsFromXMZFile
        End Get
        Set(ByVal blnGetMTWResultsFromXMZFile As Boolean)
            m_GetMTWResultsFromXMZFile = blnGetMTWResultsFromXMZFile
        End Set
    End Property
    Public Property DFMRuleSetCultureName() As String
        Get
            ' Returns an empty string until the setter has run at least once.
            If m_DFMRuleSetCulture IsNot Nothing Then
                Return m_DFMRuleSetCulture.Name
            Else
                Return ""
            End If
        End Get
        Set(ByVal strDFMRuleSetCulture As String)
            ' The CultureInfo constructor throws for Nothing or an unknown culture name, and then
            ' the previous culture is kept. Only the culture's Name is returned by the getter.
            m_DFMRuleSetCulture = New System.Globalization.CultureInfo(strDFMRuleSetCulture)
        End Set
    End Property
    Public Property QuoteName() As String
        Get
            Return m_QuoteName
        End Get
        Set(ByVal strQuoteName As String)
            m_QuoteName = strQuoteName
        End Set
    End Property
    Friend Property QuoteMode() As String
        Get
            Return m_QuoteMode
        End Get
        Set(ByVal strQuoteMode As String)
            m_QuoteMode = strQuoteMode
        End Set
    End Property
    Friend Property MyQuoteReturnEmailAddresses() As String
        Get
            Return m_MyQuoteReturnEmailAddresses
        End Get
        Set(ByVal strMyQuoteReturnEmailAddresses As String)
            m_MyQuoteReturnEmailAddresses = strMyQuoteReturnEmailAddresses
        End Set
    End Property
    Friend Property FavoritePCBManufacturerIDs() As String
        Get
            Return m_FavoritePCBManufacturerIDs
        End Get
        Set(ByVal strFavoritePCBManufacturerIDs As String)
            m_FavoritePCBManufacturerIDs = strFavoritePCBManufacturerIDs
        End Set
    End Property
    Public Property PrintedReportStyle() As String
        Get
            Return m_PrintedReportStyle
        End Get
        Set(ByVal strPrintedReportStyle As String)
            m_PrintedReportStyle = strPrintedReportStyle
        End Set
    End Property
    Public Property QuoteBrowser_Location() As String
        Get
            Return m_QuoteBrowser_Location
        End Get
        Set(ByVal strQuoteBrowser_Location As String)
            m_QuoteBrowser_Location = strQuoteBrowser_Location
        End Set
    End Property
    Public Property QuoteBrowser_Size() As String
        Get
            Return m_QuoteBrowser_Size
        End Get
        Set(ByVal strQuoteBrowser_Size As String)
            m_QuoteBrowser_Size = strQuoteBrowser_Size
        End Set
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Each call adds another set of handlers. Calling it twice makes every event run its handler
    ''' twice, so it must run exactly once. The three check boxes share one handler, as do five of
    ''' the buttons; each shared handler receives the raising control as sender.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler tvDFM.BeforeSelect, AddressOf tvDFM_BeforeSelect
        AddHandler tvDFM.AfterSelect, AddressOf tvDFM_AfterSelect
        AddHandler chkShow0.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkShow1.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkShow2.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler btnStart.Click, AddressOf btnStart_Click
        AddHandler btnRunSelectedDFMRule.Click, AddressOf btnButton_Click
        AddHandler btnGenerateReports.Click, AddressOf btnButton_Click
        AddHandler btnGetAQuote.Click, AddressOf btnButton_Click
        AddHandler btnSendToTeldeVan.Click, AddressOf btnButton_Click
        AddHandler btnStartNewJob.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' BeforeSelect fires before the selection moves, so SelectedNode here is still the node being
    ''' left. That node's image is changed to show the current DFM stage, while the new node is not
    ''' touched. The event args are never used to cancel the selection.
    ''' </summary>
    Private Sub tvDFM_BeforeSelect(ByVal sender As Object, ByVal tvea As TreeViewCancelEventArgs)
        ' Does nothing until the form has loaded and the DFM checks have started, so selections
        ' made during setup leave the images as they are.
        If Not blnMeLoadedAlready Then Exit Sub
        If Not blnDFMChecksStarted Then Exit Sub

        ' With no node selected yet, there is no node being left to restyle.
        If Me.tvDFM.SelectedNode Is Nothing Then Exit Sub
        ' The last top-level node is never restyled. Index is the node's position among its
        ' siblings, so a child node whose index happens to equal the top-level count minus one is
        ' also skipped.
        If Me.tvDFM.SelectedNode.Index = Me.tvDFM.Nodes.Count - 1 Then Exit Sub

        ' Only these two state strings change the image, and the match is case-sensitive. Any
        ' other state leaves the node as it is.
        Select Case strDFMState
            Case "Collect DFM Info"
                ' ImageIndex and SelectedImageIndex are both set so the node shows the same image
                ' whether or not it is selected.
                tvDFM.SelectedNode.ImageIndex = DFM_Item.Analyze
                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Analyze

            Case "Calculate DFM Results"
                ' The Calculate image replaces whatever image the node had before, including one
                ' set earlier in the Collect stage.
                tvDFM.SelectedNode.ImageIndex = DFM_Item.Calculate
                tvDFM.SelectedNode.SelectedImageIndex = DFM_Item.Calculate

        End Select

    End Sub

#End Region

End Class
