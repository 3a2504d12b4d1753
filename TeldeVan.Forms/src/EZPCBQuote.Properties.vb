' Holds the quote control's state in properties over private m_ fields. Most properties simply
' pass values through, but a few setters have side effects that callers rely on. Setting the
' selected vendor name runs a vendor change with a fallback, and assigning a vendor object
' rebuilds the rule-set combo box and one welcome control unless initialization is running. Button
' status strings drive the Next, Back and Float controls, status text is passed to the quote log,
' and the quote file name is sent to the window title through DoDFM. Several user settings save
' the settings file each time they are assigned.
Imports System.Collections.ObjectModel

Imports Ionic.Zip
Imports System.Web.Services
Imports TeldeVan.Forms.TeldeVanConstants

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    'Create a BackgroundWorkerObject to run tasks in the background.

    Sub DoDFM(ByVal DFMRule As String)
        ' Marks this control as the origin before raising the event, so a handler reading
        ' DFMSourceControl can tell which control asked. The rule string travels unchanged inside
        ' DoDFMEventArgs, for example "SetWindowTitle, Board.ezq - Smart DFM" from QuoteFileName.
        m_DFMSourceControl = "EZPCBQuote"
        Dim args As New DoDFMEventArgs(DFMRule)
        ' RaiseEvent runs the handlers synchronously before DoDFM returns, and does nothing when
        ' no handler is attached.
        RaiseEvent DoDFM_Event(Me, args)
    End Sub

    ''' <summary>
    ''' Stores the name before trying it, because ChangeSelectedPCBVendor is handed the field. Any
    ''' status other than "OK" counts as a failure. After a failure the user is told and "RalneRio"
    ''' is tried in its place. If that fails too, the name ends up as "Error", so callers
    ''' reading m_SelectedPCBVendorName must be ready for that value.
    ''' </summary>
    Private WriteOnly Property SetSelectedVendorName As String
        Set(value As String)
            m_SelectedPCBVendorName = value

            Dim strStatus As String = ChangeSelectedPCBVendor(m_SelectedPCBVendorName)

            ' Only a returned status of "OK" ends the setter here. Any other text becomes the body
            ' of the message box below, with the failed name in its caption.
            If strStatus = "OK" Then Exit Property

            MessageBox.Show(strStatus, "An error occurred while trying to select " & m_SelectedPCBVendorName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' Fallback maker used whenever the requested one cannot be selected. Even if the
            ' requested name was "RalneRio", it is retried once more here.
            m_SelectedPCBVendorName = "RalneRio"
            ' The fallback goes through the same ChangeSelectedPCBVendor call, so its result is
            ' judged by the same "OK" rule.
            strStatus = ChangeSelectedPCBVendor(m_SelectedPCBVendorName)

            If strStatus = "OK" Then Exit Property
            MessageBox.Show("An error occurred while trying to select ""RalneRio""." & vbCrLf & vbCrLf &
                            "This is a fatal error.  Please contact TeldeVan Technical Support.", "Error retrieving Selected Vendor.",
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            m_SelectedPCBVendorName = "Error"
        End Set
    End Property

    Private Property SelectedDFMRuleSetName() As String
        Get
            Return m_SelectedDFMRuleSetName
        End Get
        Set(ByVal value As String)
            m_SelectedDFMRuleSetName = value
        End Set
    End Property

    Private Property VendorID() As String
        Get
            Return m_VendorID
        End Get
        Set(ByVal value As String)
            m_VendorID = value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the collection leaves m_SelectedPCBVendor untouched, so the selection can still
    ''' point at a vendor from the previous collection.
    ''' </summary>
    Private Property PCBVendors() As Collection(Of PCBVendor)
        Get
            Return m_PCBVendors
        End Get
        Set(ByVal value As Collection(Of PCBVendor))
            m_PCBVendors = value
        End Set
    End Property

    ''' <summary>
    ''' Has no setter, so its value changes only through code that writes m_QuotePlayerStatus
    ''' directly.
    ''' </summary>
    ReadOnly Property QuotePlayerStatus() As String
        Get
            Return m_QuotePlayerStatus
        End Get
    End Property

    Property DFMResults() As String
        Get
            Return m_DFMResults
        End Get
        Set(ByVal value As String)
            m_DFMResults = value
        End Set
    End Property

    Private Property SelectedPCBVendor() As PCBVendor
        Get
            Return m_SelectedPCBVendor
        End Get
        Set(ByVal value As PCBVendor)

            ' The field is stored before the checks below. A Nothing vendor, or one with no rule
            ' sets, is still kept as the selection; only the UI refresh is skipped.
            m_SelectedPCBVendor = value

            If m_SelectedPCBVendor Is Nothing Then Exit Property

            If m_SelectedPCBVendor.RuleSetCollection.Count = 0 Then Exit Property

            ' While initialization is running, the combo box and welcome controls are left alone.
            ' Otherwise the combo box is rebuilt and the welcome control shows the vendor's rule
            ' set at index 0, which the Count check above guarantees exists.
            If blnInitilizeInProgress = False Then
                PopulateDFMRuleSetComboBox()
                ' Exactly one of the two welcome controls is updated.
                Select Case blnBetaMode
                Case False
                    DFMWelcomeControl.SelectedDFMRuleSetName = m_SelectedPCBVendor.RuleSetCollection(0).RuleSetName
                Case True
                    DFMWelcomeControl_Beta.SelectedDFMRuleSetName = m_SelectedPCBVendor.RuleSetCollection(0).RuleSetName
                End Select
            End If
        End Set
    End Property

    Private Property SelectedDFMRuleSet() As DFMRuleSet
        Get
            Return m_SelectedDFMRuleSet
        End Get
        Set(ByVal value As DFMRuleSet)
            m_SelectedDFMRuleSet = value
            ' Keeps the name property in step with the object. The value must not be Nothing,
            ' because its RuleSetName is read at once.
            SelectedDFMRuleSetName = m_SelectedDFMRuleSet.RuleSetName
        End Set
    End Property

    ''' <summary>
    ''' Like OriginalCustomerDataDirectory below, it has no setter, so the path can only change
    ''' where the m_ field is written directly.
    ''' </summary>
    ReadOnly Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
    End Property

    ReadOnly Property OriginalCustomerDataDirectory() As String
        Get
            Return m_OriginalCustomerDataDirectory
        End Get
    End Property

    Property OriginalCustomerBinFile() As String
        Get
            Return m_OriginalCustomerBinFile
        End Get
        Set(ByVal value As String)
            m_OriginalCustomerBinFile = value
        End Set
    End Property

    Property StatusText() As String
        Get
            Return m_StatusText
        End Get
        Set(ByVal value As String)
            m_StatusText = value
            ' Every assignment goes to AddItemToQuoteLog, including a repeat of the current text,
            ' so setting the same status twice logs it twice.
            AddItemToQuoteLog(m_StatusText)
        End Set
    End Property

    Property NextButtonStatus() As String
        Get
            Return m_NextButtonStatus
        End Get
        Set(ByVal value As String)
            'Used to enable or disable the Next button
            m_NextButtonStatus = value

            ' Only the exact strings "Enabled" and "Disabled" change the controls. Any other value
            ' is stored and returned by the getter but leaves the button and menu item as they
            ' were.
            Select Case m_NextButtonStatus
            Case "Enabled"
                btnNext.Enabled = True
                tsmiShow_NextRule.Enabled = True

            Case "Disabled"
                btnNext.Enabled = False
                tsmiShow_NextRule.Enabled = False
                ' Disabling Next also writes the string "False" into Advance. Enabling does not
                ' touch Advance, so re-enabling Next does not restore it.
                Advance = "False"
            End Select
        End Set
    End Property

    Property BackButtonStatus() As String
        Get
            Return m_BackButtonStatus
        End Get
        Set(ByVal value As String)
            'Used to enable or disable the Back button
            m_BackButtonStatus = value

            ' Back and its menu item change together, as with Next, but disabling Back does not
            ' touch Advance.
            Select Case m_BackButtonStatus
            Case "Enabled"
                btnBack.Enabled = True
                tsmiShow_PrevioiusRule.Enabled = True

            Case "Disabled"
                btnBack.Enabled = False
                tsmiShow_PrevioiusRule.Enabled = False
            End Select
        End Set
    End Property

    Property FloatButtonStatus() As String
        Get
            Return m_FloatButtonStatus
        End Get
        Set(ByVal value As String)
            'Used to enable or disable the Float button
            m_FloatButtonStatus = value

            ' Only the Float button's Enabled flag follows the string; there is no menu item to
            ' keep in step.
            Select Case m_FloatButtonStatus
            Case "Enabled"
                btnFloat.Enabled = True

            Case "Disabled"
                btnFloat.Enabled = False
            End Select
        End Set
    End Property

    Property AutoOrManual() As String
        Get
            Return m_AutoOrManual
        End Get
        Set(ByVal value As String)
            m_AutoOrManual = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a string rather than a Boolean. NextButtonStatus writes "False" here whenever Next
    ''' is disabled.
    ''' </summary>
    Property Advance() As String
        Get
            Return m_Advance
        End Get
        Set(ByVal value As String)
            m_Advance = value
        End Set
    End Property

    Property ControlShouldBeSkipped() As Boolean
        Get
            Return m_ControlShouldBeSkipped
        End Get
        Set(ByVal value As Boolean)
            m_ControlShouldBeSkipped = value
        End Set
    End Property

    ''' <summary>
    ''' DoDFM overwrites this with "EZPCBQuote" each time it runs, so a value set from outside lasts
    ''' only until the next DoDFM call.
    ''' </summary>
    Property DFMSourceControl() As String
        Get
            Return m_DFMSourceControl
        End Get
        Set(ByVal value As String)
            m_DFMSourceControl = value
        End Set
    End Property

    ''' <summary>
    ''' These option setters, down to AutomaticallyMaximizeQuoteWindow, only store the string.
    ''' Unlike the region and account settings further down, they do not save the config file.
    ''' </summary>
    Property StopOnSilkScreenWarnings() As String
        Get
            Return m_StopOnSilkScreenWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSilkScreenWarnings = value
        End Set
    End Property

    Property StopOnSolderMaskWarnings() As String
        Get
            Return m_StopOnSolderMaskWarnings
        End Get
        Set(ByVal value As String)
            m_StopOnSolderMaskWarnings = value
        End Set
    End Property

    Property AutoSaveEZPCBQuoteFile() As String
        Get
            Return m_AutoSaveEZPCBQuoteFile
        End Get
        Set(ByVal value As String)
            m_AutoSaveEZPCBQuoteFile = value
        End Set
    End Property

    Property AutoLoadLastLoadedEZPCBQuoteFile() As String
        Get
            Return m_AutoLoadLastLoadedEZPCBQuoteFile
        End Get
        Set(ByVal value As String)
            m_AutoLoadLastLoadedEZPCBQuoteFile = value
        End Set
    End Property

    Property AutoCorrectDrillVoids() As String
        Get
            Return m_AutoCorrectDrillVoids
        End Get
        Set(ByVal value As String)
            m_AutoCorrectDrillVoids = value
        End Set
    End Property

    Property AutomaticallyMaximizeQuoteWindow() As String
        Get
            Return m_AutomaticallyMaximizeQuoteWindow
        End Get
        Set(ByVal value As String)
            m_AutomaticallyMaximizeQuoteWindow = value
        End Set
    End Property

    Property LastLoadedEZPCBQuoteFileName() As String
        Get
            Return m_LastLoadedEZPCBQuoteFileName
        End Get
        Set(ByVal value As String)
            m_LastLoadedEZPCBQuoteFileName = value
        End Set
    End Property

    Property DFMReviewResults() As String
        Get
            Return m_DFMReviewResults
        End Get
        Set(ByVal value As String)
            m_DFMReviewResults = value
        End Set
    End Property

    Private Property WhatToDoAfterOpeningQuoteFile() As String
        Get
            Return m_WhatToDoAfterOpeningQuoteFile
        End Get
        Set(ByVal value As String)
            m_WhatToDoAfterOpeningQuoteFile = value
        End Set
    End Property

    Private Property QuoteFileName() As String
        Get
            Return m_QuoteFileName
        End Get
        Set(ByVal value As String)
            m_QuoteFileName = value
            ' Only the file-name part of the path is kept for the title. For example, a path
            ' ending in \Jobs\Board.ezq gives Board.ezq and the rule "SetWindowTitle, Board.ezq -
            ' Smart DFM".
            m_QuoteName = System.IO.Path.GetFileName(m_QuoteFileName)
            DoDFM("SetWindowTitle, " & m_QuoteName & " - Smart DFM")
        End Set
    End Property

    Private Property DFMSummaryDataSource() As String
        Get
            Return m_DFMSummaryDataSource
        End Get
        Set(ByVal value As String)
            m_DFMSummaryDataSource = value
        End Set
    End Property

    Private Property EZQOpenMode() As String
        Get
            Return m_EZQOpenMode
        End Get
        Set(ByVal value As String)
            m_EZQOpenMode = value
        End Set
    End Property

    Private Property SelectedGeographicRegion() As String
        Get
            Return m_SelectedGeographicRegion
        End Get
        Set(ByVal value As String)
            m_SelectedGeographicRegion = value
            ' Each assignment calls SaveConfigFile with strSavedSettingsFileName and False.
            ' Setting several of these settings in a row, as the setters below also do, saves the
            ' file once per assignment.
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    Private Property ColorPreferences() As String
        Get
            Return m_ColorPreferences
        End Get
        Set(ByVal value As String)
            m_ColorPreferences = value

            ' Before the form has finished loading, the preference is only stored. SetLayerColors
            ' runs only for assignments made after blnFormLoaded becomes True.
            If blnFormLoaded = False Then Exit Property

            SetLayerColors(m_ColorPreferences)
        End Set
    End Property


    Private Property TimeToUpdateStatus() As String
        Get
            Return m_TimeToUpdateStatus
        End Get
        Set(ByVal value As String)
            m_TimeToUpdateStatus = value
        End Set
    End Property

    Private Property FloatingDialogLocation() As String
        Get
            Return m_FloatingDialogLocation
        End Get
        Set(ByVal value As String)
            m_FloatingDialogLocation = value
        End Set
    End Property

    Private Property ElitePartnerUserName() As String
        Get
            Return m_ElitePartnerUserName
        End Get
        Set(ByVal value As String)
            m_ElitePartnerUserName = value
            ' Saves the settings file on every assignment, the same way SelectedGeographicRegion
            ' does.
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    Private Property EZQMFG_ID() As String
        Get
            Return m_EZQMFG_ID
        End Get
        Set(ByVal value As String)
            m_EZQMFG_ID = value
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    Private Property FavoritePCBManufacturerIDs() As String
        Get
            Return m_FavoritePCBManufacturerIDs
        End Get
        Set(ByVal value As String)
            m_FavoritePCBManufacturerIDs = value
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    Private Property MyQuoteReturnEmailAddresses() As String
        Get
            Return m_MyQuoteReturnEmailAddresses
        End Get
        Set(ByVal value As String)
            m_MyQuoteReturnEmailAddresses = value
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    ''' <summary>
    ''' The RFQ defaults come in _0 and _1 pairs for board quantity and delivery. Their setters only
    ''' store the value and never save the config file.
    ''' </summary>
    Private Property RFQDefaultBoardQty_0() As String
        Get
            Return m_RFQDefaultBoardQty_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_0 = value
        End Set
    End Property
    Private Property RFQDefaultBoardQty_1() As String
        Get
            Return m_RFQDefaultBoardQty_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_1 = value
        End Set
    End Property

    Private Property RFQDefaultDelivery_0() As String
        Get
            Return m_RFQDefaultDelivery_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_0 = value
        End Set
    End Property
    Private Property RFQDefaultDelivery_1() As String
        Get
            Return m_RFQDefaultDelivery_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_1 = value
        End Set
    End Property

    Friend Property ReturnQuoteVia() As String
        Get
            Return m_ReturnQuoteVia
        End Get
        Set(ByVal value As String)
            m_ReturnQuoteVia = value
        End Set
    End Property

    Friend Property AnalyzeMyDesignSaveDirectory() As String
        Get
            Return m_AnalyzeMyDesignSaveDirectory
        End Get
        Set(ByVal value As String)
            m_AnalyzeMyDesignSaveDirectory = value
            ' Declared Friend, so other code in the assembly can change it, and like the region
            ' setting it saves the config file on every assignment.
            SaveConfigFile(strSavedSettingsFileName, False)
        End Set
    End Property

    Friend Property JobNumber() As String
        Get
            Return m_JobNumber
        End Get
        Set(ByVal value As String)
            m_JobNumber = value
        End Set
    End Property

    Private Property QuoteMode() As String
        Get
            Return m_QuoteMode
        End Get
        Set(ByVal value As String)
            m_QuoteMode = value
        End Set
    End Property

End Class
