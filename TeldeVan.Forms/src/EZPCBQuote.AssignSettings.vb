Imports TeldeVan.DFMControls
Imports System.Drawing.Drawing2D
Imports System.Web.Services.Protocols
Imports System.IO
Imports TeldeVan.QMFG
Imports TeldeVan.Utilities
Imports HTML = TeldeVan.HTML

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Declarations"

#End Region
    ''' <summary>
    ''' Applies each "name = value" entry in cstrSavedSettings in file order, so a later entry can
    ''' overwrite an earlier one. An empty value usually selects a default, but some keys keep the
    ''' field's current value instead.
    ''' </summary>
    Private Sub AssignSettings()
        Dim strLine As String = ""
        Dim strArray() As String
        Dim strType As String = ""
        Dim strDetail As String = ""

        For Each strLine In cstrSavedSettings
            ' Each entry must contain "=", or reading strArray(1) throws. Only the text between
            ' the first and second "=" is kept, so a value that itself contains "=" is cut short.
            strArray = strLine.Split(New Char() {"="c})
            ' Both sides are trimmed, so "name=value" and "name = value" are read the same way.
            strType = strArray(0).Trim
            strDetail = strArray(1).Trim
            Select Case strType
                Case "strTempDirectory"
                    If strDetail <> "" Then
                        strTempDirectory = strDetail
                    End If
                    ' The existence check runs even when the value is empty, so a previously set
                    ' folder is kept if it exists. Otherwise the folder under LocalApplicationData
                    ' is used. That folder is not created here.
                    If Not System.IO.Directory.Exists(strTempDirectory) Then
                        strTempDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\Temp"
                    End If

                Case "strDFMBinFilesDirectory"
                    If strDetail <> "" Then
                        strDFMBinFilesDirectory = strDetail
                    End If
                    If Not System.IO.Directory.Exists(strDFMBinFilesDirectory) Then
                        ' This fallback uses whatever strTempDirectory holds right now. If the
                        ' strTempDirectory entry comes later in the file, the fallback is built
                        ' from the value it had before that entry was applied.
                        strDFMBinFilesDirectory = strTempDirectory & "\DFM Bin Files"
                    End If
                ' There is no existence check or fallback here. An empty value keeps the current
                ' folder, whether or not it exists.
                Case "strDirectToFloor_LockedFilesDirectory"
                    If strDetail <> "" Then
                        strDirectToFloor_LockedFilesDirectory = strDetail
                    End If

                Case "strDFMRulesDirectory"
                    If strDetail <> "" Then
                        strDFMRulesDirectory = strDetail
                    End If
                    If Not System.IO.Directory.Exists(strDFMRulesDirectory) Then
                        strDFMRulesDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\TeldeVan\SmartDFM\DFM Rules"
                    End If
                Case "strMyQuoteFilesDirectory"
                    If strDetail <> "" Then
                        strMyQuoteFilesDirectory = strDetail
                    End If
                    If Not System.IO.Directory.Exists(strMyQuoteFilesDirectory) Then
                        ' strDataDirectory is not set in this method, so it must already hold its
                        ' value before this runs.
                        strMyQuoteFilesDirectory = strDataDirectory & "\MyQuoteFiles"
                    End If
                Case "strMyBinFilesDirectory"
                    If strDetail <> "" Then
                        strMyBinFilesDirectory = strDetail
                    End If
                    If Not System.IO.Directory.Exists(strMyBinFilesDirectory) Then
                        strMyBinFilesDirectory = strDataDirectory & "\MyBinFiles"
                    End If
                ' An empty value keeps the current folder. There is no existence check.
                Case "strReportDirectory"
                    If strDetail <> "" Then
                        strReportDirectory = strDetail
                    End If
                Case "tsmiQuote_WorkOffline"
                    ' When blnIgnoreSavedWorkOfflineSetting is set, the saved state is skipped
                    ' entirely and the menu item keeps its current check state.
                    If Not blnIgnoreSavedWorkOfflineSetting Then
                        If strDetail <> String.Empty Then
                            ' Values other than "Checked" or "Unchecked" leave the check state
                            ' unchanged. Only an empty value forces it off.
                            Select Case strDetail
                                Case "Checked"
                                    tsmiQuote_WorkOffline.Checked = True

                                Case "Unchecked"
                                    tsmiQuote_WorkOffline.Checked = False
                            End Select
                        Else
                            tsmiQuote_WorkOffline.Checked = False
                        End If
                    End If
                Case "AnalyzeMyDesign"
                    If strDetail <> String.Empty Then
                        ' Values other than "True" or "False" leave blnAnalyzeMyDesign at its
                        ' previous value. Only an empty value forces the default of True.
                        Select Case strDetail
                            Case "True"
                                blnAnalyzeMyDesign = True
                            Case "False"
                                blnAnalyzeMyDesign = False
                        End Select
                    Else
                        blnAnalyzeMyDesign = True
                    End If
                Case "DontShowAgainUntil"
                    If strDetail <> String.Empty Then
                        Try
                            strDontShowAgainUntil = strDetail
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        strDontShowAgainUntil = "90"
                    End If

                Case "blnShowInsertEdgeClearanceWarning"
                    If strDetail <> String.Empty Then
                        Try
                            ' CBool accepts "True", "False" or a number, where zero is False. Any
                            ' other text throws, shows the message and leaves the previous value.
                            blnShowInsertEdgeClearanceWarning = CBool(strDetail)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    Else
                        blnShowInsertEdgeClearanceWarning = True
                    End If
                Case "optAutoOrManual"
                    AutoOrManual = strDetail
                    ' Anything other than exactly "Auto", including an empty value, becomes
                    ' "Manual".
                    Select Case AutoOrManual
                        Case "Auto"
                            AutoOrManual = "Auto"
                        Case Else
                            AutoOrManual = "Manual"
                    End Select
                Case "StopAfterXErrors"
                    If strDetail <> String.Empty Then
                        strStopAfterXErrors = strDetail
                    Else
                        strStopAfterXErrors = "5000"
                    End If
                    ' The setting is sent as one comma-separated command. With an empty value it
                    ' is "StopAfterXErrors, 5000, False". The command runs every time this entry
                    ' is read.
                    DoDFM("StopAfterXErrors, " & strStopAfterXErrors & ", False")
                Case "strStopAfter"
                    ' An empty value keeps the current strStopAfter.
                    If strDetail <> String.Empty Then
                        strStopAfter = strDetail
                    End If
                Case "StopOnSilkScreenWarnings"
                    If strDetail <> String.Empty Then
                        m_StopOnSilkScreenWarnings = strDetail
                    Else
                        m_StopOnSilkScreenWarnings = "No"
                    End If
                Case "StopOnSolderMaskWarnings"
                    If strDetail <> String.Empty Then
                        StopOnSolderMaskWarnings = strDetail
                    Else
                        StopOnSolderMaskWarnings = "No"
                    End If
                Case "AutoCorrectDrillVoids"
                    If strDetail <> String.Empty Then
                        AutoCorrectDrillVoids = strDetail
                    Else
                        AutoCorrectDrillVoids = "No"
                    End If
                Case "AutomaticallyMaximizeQuoteWindow"
                    If strDetail <> String.Empty Then
                        AutomaticallyMaximizeQuoteWindow = strDetail
                    Else
                        AutomaticallyMaximizeQuoteWindow = "Yes"
                    End If
                Case "AutoSaveEZPCBQuoteFile"
                    If strDetail <> String.Empty Then
                        AutoSaveEZPCBQuoteFile = strDetail
                    Else
                        AutoSaveEZPCBQuoteFile = "No"
                    End If
                Case "AutoLoadLastLoadedEZPCBQuoteFile"
                    If strDetail <> String.Empty Then
                        AutoLoadLastLoadedEZPCBQuoteFile = strDetail
                    Else
                        AutoLoadLastLoadedEZPCBQuoteFile = "No"
                    End If
                Case "LastLoadedEZPCBQuoteFileName"
                    If strDetail <> String.Empty Then
                        LastLoadedEZPCBQuoteFileName = strDetail
                    Else
                        LastLoadedEZPCBQuoteFileName = ""
                    End If

                Case "SelectedVendorName"
                    If strDetail <> String.Empty Then
                        m_SelectedPCBVendorName = strDetail
                    Else
                        m_SelectedPCBVendorName = "RalneRio"
                    End If

                Case "SelectedDFMRuleSetName"
                    If strDetail <> String.Empty Then
                        m_SelectedDFMRuleSetName = strDetail
                    Else
                        m_SelectedDFMRuleSetName = "Standard"
                    End If
                Case "strLayerReviewLocation"
                    ' An empty value keeps the current location. Unlike the other window
                    ' positions, there is no default here.
                    If strDetail <> String.Empty Then
                        strLayerReviewLocation = strDetail
                    End If
                Case "strQuoteBrowserLocation"
                    If strDetail <> String.Empty Then
                        strQuoteBrowserLocation = strDetail
                    Else
                        strQuoteBrowserLocation = "100 | 100"
                    End If
                Case "strQuoteBrowserSize"
                    If strDetail <> String.Empty Then
                        strQuoteBrowserSize = strDetail
                    Else
                        strQuoteBrowserSize = "400 | 600"
                    End If

                Case "SelectedGeographicRegion"
                    If strDetail <> String.Empty Then
                        SelectedGeographicRegion = strDetail
                    Else
                        SelectedGeographicRegion = "North America, United States, Canada, Mexico| South America| Europe, Eastern Europe, Northern Europe, Southern Europe, Western Europe| Africa| Asia| Australia"
                    End If
                    UpdateGeographicRegionLabel(SelectedGeographicRegion)

                Case "ColorPreferences"
                    If strDetail <> String.Empty Then
                        Me.ColorPreferences = strDetail
                    Else
                        ' An empty value restores the built-in colours instead of assigning an
                        ' empty string.
                        AssignDefaultColorPreferences()
                    End If
                Case "TimeToUpdateStatus"
                    ' An empty value keeps the current m_TimeToUpdateStatus.
                    If strDetail <> String.Empty Then
                        Try
                            m_TimeToUpdateStatus = strDetail
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                    End If

                Case "FloatingDialogLocation"
                    If strDetail <> String.Empty Then
                        FloatingDialogLocation = strDetail
                    Else
                        FloatingDialogLocation = "100 | 100"
                    End If
                Case "VendorID"
                    If strDetail <> String.Empty Then
                        VendorID = strDetail
                    Else
                        Dim ci As Globalization.CultureInfo
                        ci = Globalization.CultureInfo.CurrentCulture
                        ' Name is in "ll-CC" form, for example "de-DE" becomes "DE-DE". Only DE-DE
                        ' gets the second default; every other culture, including other German
                        ' regions, gets the EN-US one.
                        Select Case ci.Name.ToUpper
                            Case "EN-US"
                                VendorID = "630"
                            Case "DE-DE"
                                VendorID = "300"
                            Case Else
                                VendorID = "630"
                        End Select
                    End If

                ' This writes the same field as SelectedVendorName. Whichever of the two entries
                ' comes later in the file decides the vendor name, and their empty-value defaults
                ' differ.
                Case "VendorName"
                    If strDetail <> String.Empty Then
                        m_SelectedPCBVendorName = strDetail
                    Else
                        Dim ci As Globalization.CultureInfo
                        ci = Globalization.CultureInfo.CurrentCulture
                        Select Case ci.Name.ToUpper
                            Case "EN-US"
                                m_SelectedPCBVendorName = "TeldeVan LLC"
                            Case "DE-DE"
                                m_SelectedPCBVendorName = "Muster Platinen AG"
                            Case Else
                                m_SelectedPCBVendorName = "TeldeVan LLC"
                        End Select
                    End If

                Case "ElitePartnerUserName"
                    If strDetail <> String.Empty Then
                        ElitePartnerUserName = strDetail
                    Else
                        Dim ci As Globalization.CultureInfo
                        ci = Globalization.CultureInfo.CurrentCulture
                        Select Case ci.Name.ToUpper
                            Case "EN-US"
                                ElitePartnerUserName = "TeldeVan LLC"
                            Case "DE-DE"
                                ElitePartnerUserName = "Muster Platinen AG"
                            Case Else
                                ElitePartnerUserName = "TeldeVan LLC"
                        End Select
                    End If

                Case "EZQMFG_ID"
                    ' Assigned as is, so an empty value clears the ID.
                    EZQMFG_ID = strDetail
                Case "FavoritePCBManufacturerIDs"
                    If strDetail <> String.Empty Then
                        FavoritePCBManufacturerIDs = strDetail
                    Else
                        FavoritePCBManufacturerIDs = "300 | 000 | 000"
                    End If
                Case "MyQuoteReturnEmailAddresses"
                    ' Assigned as is, so an empty value clears the list.
                    MyQuoteReturnEmailAddresses = strDetail
                Case "RFQDefaultBoardQty_0"
                    If strDetail <> String.Empty Then
                        RFQDefaultBoardQty_0 = strDetail
                    Else
                        RFQDefaultBoardQty_0 = "5"
                    End If
                Case "RFQDefaultBoardQty_1"
                    If strDetail <> String.Empty Then
                        RFQDefaultBoardQty_1 = strDetail
                    Else
                        RFQDefaultBoardQty_1 = "25"
                    End If
                Case "RFQDefaultDelivery_0"
                    If strDetail <> String.Empty Then
                        RFQDefaultDelivery_0 = strDetail
                    Else
                        RFQDefaultDelivery_0 = "5 Business Days from Today"
                    End If
                Case "RFQDefaultDelivery_1"
                    If strDetail <> String.Empty Then
                        RFQDefaultDelivery_1 = strDetail
                    Else
                        RFQDefaultDelivery_1 = "2 Weeks from Today"
                    End If
                Case "ReturnQuoteVia"
                    If strDetail <> String.Empty Then
                        ReturnQuoteVia = strDetail
                    Else
                        ReturnQuoteVia = "Email"
                    End If
                Case "AnalyzeMyDesignSaveDirectory"
                    If strDetail <> String.Empty Then
                        AnalyzeMyDesignSaveDirectory = strDetail
                    Else
                        ' This falls back to the current strMyBinFilesDirectory, so the result
                        ' depends on whether that entry was applied earlier in the file.
                        AnalyzeMyDesignSaveDirectory = strMyBinFilesDirectory
                    End If
                Case "strGraphicsSketchLayerNumbers"
                    If strDetail <> String.Empty Then
                        strGraphicsSketchLayerNumbers = strDetail
                    Else
                        strGraphicsSketchLayerNumbers = "All"
                    End If
                Case "strGraphicSketchParameters"
                    If strDetail <> String.Empty Then
                        strGraphicSketchParameters = strDetail
                    Else
                        strGraphicSketchParameters = "Screen Colors"
                    End If
                Case "strExcelQuoteParametersFileName"
                    ' An empty value keeps the current file name.
                    If strDetail <> String.Empty Then
                        strExcelQuoteParametersFileName = strDetail
                    End If
                Case "strPrintedReportStyle"
                    If strDetail <> String.Empty Then
                        strPrintedReportStyle = strDetail
                    Else
                        strPrintedReportStyle = "Default Style"
                        ' The config is saved while the loop is still running, so entries after
                        ' this one have not been applied when it is written.
                        SaveConfigFile(strSavedSettingsFileName, False)
                    End If
                Case "strUploadJobToTeldeVan"
                    If strDetail <> String.Empty Then
                        strUploadJobToTeldeVan = strDetail
                    Else
                        strUploadJobToTeldeVan = "Checked"
                    End If
                Case "strSmartDFMUserName"
                    If strDetail <> String.Empty Then
                        strSmartDFMUserName = strDetail
                    Else
                        strSmartDFMUserName = ""
                    End If
                Case "strSmartDFMEmailAddress"
                    ' Assigned as is, so an empty value clears the address.
                    strSmartDFMEmailAddress = strDetail
                Case "strDontShowBudgetaryQuoteOnly"
                    If strDetail <> String.Empty Then
                        strDontShowBudgetaryQuoteOnly = strDetail
                    Else
                        strDontShowBudgetaryQuoteOnly = "False"
                    End If
                Case "blnOKToUploadFilesToTeldeVan"
                    If strDetail <> String.Empty Then
                        ' Values other than "True" or "False" leave the previous setting. Only an
                        ' empty value defaults to allowing uploads.
                        Select Case strDetail
                            Case "True"
                                blnOKToUploadFilesToTeldeVan = True
                            Case "False"
                                blnOKToUploadFilesToTeldeVan = False
                        End Select
                    Else
                        blnOKToUploadFilesToTeldeVan = True
                    End If
                Case "blnAutomaticallyGetAnInstantQuote"
                    If strDetail <> String.Empty Then
                        ' Values other than "True" or "False" leave the previous setting. Only an
                        ' empty value defaults to True.
                        Select Case strDetail
                            Case "True"
                                blnAutomaticallyGetAnInstantQuote = True
                            Case "False"
                                blnAutomaticallyGetAnInstantQuote = False
                        End Select
                    Else
                        blnAutomaticallyGetAnInstantQuote = True
                    End If

                ' Every unrecognised key shows its own modal error box. Renaming a key in the
                ' settings file without adding a case here triggers this on every load.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in EZPCBQuote; AssignSettings;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Next
    End Sub
End Class
