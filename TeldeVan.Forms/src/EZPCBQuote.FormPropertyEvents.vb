' Applies string-keyed requests that child forms and dialogs raise through their
' SetEZPCBQuoteProperty events to this quote control. Each handler reads a property name and a
' value from the event arguments, and a Select Case on the name stores settings, saves the config
' file, opens dialogs, or reads and writes encrypted XMZ and binary files. Some requests return a
' result by writing it into a property of the sender, so the sender must be of the type each case
' casts it to. The handlers share fields such as strJobName, JobNumber and the quote flags, so
' order matters: JobName must come before SaveMasterBinFile, and JobNumber before
' QuoteParametersToSave. A name that no case handles brings up a stop message box and changes
' nothing.
Imports TeldeVan.PLLib
Imports TeldeVan.DFMControls
Imports System.Xml
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Collections.Generic

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Event Handlers"
    ''' <summary>
    ''' Main router for requests from the Analyze My Design screen. Most cases are independent, but
    ''' GetAQuote and DisplayShowBudgetaryQuoteOnly both set the flag that decides whether a quote
    ''' follows once that screen closes.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign(ByVal sender As Object, ByVal e As AnalyzeMyDesign.SetEZPCBQuoteProperty_EventArgs)

        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        ' The names are compared as exact strings, so a name with different spelling or spacing
        ' falls through to Case Else.
        Select Case strPropertyToSet
            Case "QuoteWebBrowser_Location"
                ' The browser location and size are kept as text and written to the settings file
                ' right away, so they are remembered after a restart.
                strQuoteBrowserLocation = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "QuoteWebBrowser_Size"
                strQuoteBrowserSize = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "AddToPostEventCollection"
                ' Each value is appended, and repeated values are kept as separate entries.
                cstrPostEventCollection.Add(strPropertyValue)
            Case "PostEvent"

              
            Case "RunDFMRule"

                lblDFMTitle.Text = strPropertyValue

                ' Only this exact rule title sets the flag that makes Minimum Trace Width results
                ' come from the XMZ file. Other titles leave the flag as it was.
                If strPropertyValue = "Minimum Trace Width" Then
                    blnGetMTWResultsFromXMZFile = True
                End If

                'This case is only used when Analyze My Design
                'is run in the VMEZcode subrouting of the same name.
                'It checks to see if there is a second tvDFM node based on the name
                'strPropertyValue
                'If there is, it will manually check the second node,
                'which will then cause the DFMSpecific control to show.
                Try
                    For Each tnDFM As TreeNode In tvDFM.Nodes
                        If tnDFM.Parent Is Nothing Then
                            ' The Integer count is used as a Boolean, so any nonzero count passes
                            ' and an empty top-level node is skipped.
                            If tnDFM.Nodes.Count Then
                                For Each lrDFM As TreeNode In tnDFM.Nodes
                                    If lrDFM.Name = strPropertyValue Then
                                        ' AutoOrManual is set before the selection changes, so
                                        ' anything that reacts to the change already sees
                                        ' "Manual". If more than one child has the same name, the
                                        ' last match stays selected.
                                        AutoOrManual = "Manual"
                                        tvDFM.SelectedNode = lrDFM
                                    End If
                                Next
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try


            Case "ReviewDFMReport"
                ' The value is a comma-separated list, and only its first item, trimmed, is used
                ' as the summary data source. For example, "Summary, x" gives "Summary". An empty
                ' value still splits into one empty item, so index 0 always exists.
                astrNextParts = strPropertyValue.Split(","c)
                DFMSummaryDataSource = astrNextParts(0).Trim

                Dim objGenerateReports As New TeldeVan.DFMControls.GenerateReports()
                ' The handlers are attached before ShowDialog, so the dialog's requests reach this
                ' control while it is modal. They are detached after it returns, so a closed
                ' dialog no longer calls back.
                AddHandler objGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
                AddHandler objGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports

                With objGenerateReports
                    .XMZFormName = strXMZFormFileName
                    .TempDirectory = Me.TempDirectory
                    .DataDirectory = Me.strDataDirectory
                    .ReportDirectory = Me.strReportDirectory
                    .DFMRuleSetCultureName = m_DFMRuleSetCultureName
                    .RuleSetName = m_SelectedDFMRuleSetName
                    .VendorName = Me.SelectedPCBVendor.Name
                    .GraphicSketchLayerNumbers = strGraphicsSketchLayerNumbers
                    .GraphicSketchParameters = strGraphicSketchParameters
                    .ExcelQuoteParametersFileName = Me.strExcelQuoteParametersFileName

                End With

                ' The field keeps a reference to the dialog after it closes, and nothing here
                ' disposes it.
                DFMGenerateReports = objGenerateReports

                objGenerateReports.ShowDialog()

                RemoveHandler objGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
                RemoveHandler objGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports

                ' The temporary parameters file is removed after the dialog closes. A failed
                ' delete only shows its message, and the case carries on.
                If File.Exists(TempDirectory & "\XMLParameters.xml") Then
                    Try
                        File.Delete(TempDirectory & "\XMLParameters.xml")
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If

            Case "GetAQuote"
                Select Case SelectedPCBVendor.ID
                    ' This vendor skips the review dialog: quotes are requested from the favorite
                    ' PCB manufacturers, and the Request Quote node is selected. No job number is
                    ' assigned here, and settings are not saved.
                    Case "300"
                        CType(sender, AnalyzeMyDesign).RequestQuoteFromMyFavoritePCBManufacturers()

                        For Each tnDFM As TreeNode In tvDFM.Nodes
                            If tnDFM.Nodes.Count > 0 Then
                                For Each tnChild As TreeNode In tnDFM.Nodes
                                    If tnChild.Name = "Request Quote" Then tvDFM.SelectedNode = tnChild
                                Next
                            End If
                        Next

                    Case Else
                        ' The value is stored as the quote parameters file name, and on OK it is
                        ' also passed on to AssignNewJobNumber.
                        strQuoteParametersFileName = strPropertyValue


                        Dim objDFMReviewCompleted As New DFMReviewCompleted()
                        ' The Boolean is passed as its text form, "True" or "False".
                        objDFMReviewCompleted.OKToUploadFilesToTeldeVan = blnOKToUploadFilesToTeldeVan.ToString

                        AddHandler objDFMReviewCompleted.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted

                        ' The dialog's own property requests arrive while it is open. The handler
                        ' is removed and the form disposed as soon as it returns.
                        Dim dlgResult As DialogResult = objDFMReviewCompleted.ShowDialog()

                        RemoveHandler objDFMReviewCompleted.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted
                        objDFMReviewCompleted.Dispose()

                        ' Only OK and Cancel change the instant-quote flag. Any other result
                        ' leaves the earlier value in place, and that value is still saved and
                        ' acted on below.
                        Select Case dlgResult
                            Case DialogResult.OK
                                blnAutomaticallyGetAnInstantQuote = True
                                AssignNewJobNumber(strPropertyValue)

                            Case DialogResult.Cancel
                                blnAutomaticallyGetAnInstantQuote = False
                        End Select

                        SaveConfigFile(strSavedSettingsFileName, False)

                        ' The after-close flag copies the instant-quote flag, which OK or Cancel
                        ' has just set.
                        Select Case blnAutomaticallyGetAnInstantQuote
                            Case True
                                blnGetAQuoteAfterAnalyzeMyDesignCloses = True
                            Case False
                                blnGetAQuoteAfterAnalyzeMyDesignCloses = False
                        End Select
                End Select

                ' Both vendor paths end by sending this command to DoDFM. The command and its
                ' argument go in one comma-separated string.
                DoDFM("ShowVMEZScreen, True")


            Case "DisplayShowBudgetaryQuoteOnly"
                Dim objAnalyzeMyDesignSender As AnalyzeMyDesign = CType(sender, AnalyzeMyDesign)
                ' The field is read only after DisplayBudgetaryQuoteOnlyForm returns, so the
                ' sender gets whatever value it holds at that point.
                DisplayBudgetaryQuoteOnlyForm()
                objAnalyzeMyDesignSender.DontShowBugetaryQuoteOnly = strDontShowBudgetaryQuoteOnly


                Select Case SelectedPCBVendor.ID
                    Case "300"
                        objAnalyzeMyDesignSender.RequestQuoteFromMyFavoritePCBManufacturers()

                        For Each tnDFM As TreeNode In tvDFM.Nodes
                            If tnDFM.Nodes.Count > 0 Then
                                For Each tnChild As TreeNode In tnDFM.Nodes
                                    If tnChild.Name = "Request Quote" Then tvDFM.SelectedNode = tnChild
                                Next
                            End If
                        Next


                    ' Unlike GetAQuote, no review dialog is shown here. The flag already in place
                    ' decides whether a quote follows once Analyze My Design closes.
                    Case Else
                        strQuoteParametersFileName = strPropertyValue

                        If blnAutomaticallyGetAnInstantQuote Then
                            blnGetAQuoteAfterAnalyzeMyDesignCloses = True
                        Else
                            blnGetAQuoteAfterAnalyzeMyDesignCloses = False
                        End If
                End Select


                DoDFM("ShowVMEZScreen, True")


            Case "SaveData"
                'I am assuming that strPropertyValue = OutputFilePath
                SaveDecryptedBinFileFromAnalyzeMyDesign(strPropertyValue)

            Case "SendToTeldeVan"
                ' Sends a file to technical support. No value from the event is used.
                SendFileToTeldeVanTechSupport()
            Case "StartNewJob"
                ' Starts a new quote. No value from the event is used.
                StartNewQuote()

            Case "CreateExcelXMLFile"

                Dim NewJobForm As New EZQJob
                AddHandler NewJobForm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob

                With NewJobForm

                    .TopCopperAndBoardOutlineBitmapString = Me.strTopCopperAndBoardOutlineBitmapString
                    .VMEZ_VersionNumber = Me.strVMEZVersionNumber
                    .TempDirectory = Me.TempDirectory
                    .DFMRuleSetCultureName = m_DFMRuleSetCultureName
                    .RuleSetName = m_SelectedDFMRuleSetName
                    .VendorName = SelectedPCBVendor.Name
                    .QuoteWindowWidth = Me.strQuoteWindowWidth

                    'Specific Parameters.
                    .XMZFormName = strXMZFormFileName
                    .ExcelXMLParametersFileName = strExcelQuoteParametersFileName
                    .CreateMyExcelXMLFile = "True"
                End With
                RemoveHandler NewJobForm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob

            Case "FavoritePCBManufacturerIDs"
                ' These two settings are only stored on the control here. No save is made at this
                ' point.
                Me.FavoritePCBManufacturerIDs = strPropertyValue
            Case "MyQuoteReturnEmailAddresses"
                MyQuoteReturnEmailAddresses = strPropertyValue
            Case "SaveXMZFile"
                ' The value must have the form file name|content. The text before the first pipe
                ' is the file name, and everything after it is what gets written. For
                ' "job.xmz|abc" the file is "job.xmz" and the content is "abc". Without a pipe,
                ' IndexOf gives -1 and Substring throws before the Try below is reached.
                Dim index As Integer = strPropertyValue.IndexOf("|"c)
                Dim strXMZFileName As String = strPropertyValue.Substring(0, index)
                Dim strXMLString As String = strPropertyValue.Substring(index + 1)
                Try
                    ' Encryption errors are shown in a message box and are not passed back to the
                    ' sender.
                    EncryptXMLString(strXMLString, strXMZFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "GetXMLString"
                Try
                    ' The decrypted XML is returned by setting the sender's XML_String. A sender
                    ' of another type fails the cast inside the Try, so the user sees a message
                    ' instead of an unhandled error.
                    Dim objAnalyzeMyDesign As AnalyzeMyDesign = CType(sender, AnalyzeMyDesign)
                    'strPropertyValue is the EncryptedInputFileName
                    objAnalyzeMyDesign.XML_String = DecryptXMZFile(strPropertyValue)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "Update Status"
                ' Only the text "True" starts the status update. Any other value does nothing.
                If strPropertyValue = "True" Then
                    UpdateStatusFromXMLFile()
                End If
            Case "RFQDefaultBoardQty_0"
                ' The first three RFQ defaults are only stored here. They reach the settings file
                ' with the next save, such as the one that follows RFQDefaultDelivery_1.
                m_RFQDefaultBoardQty_0 = strPropertyValue
            Case "RFQDefaultBoardQty_1"
                m_RFQDefaultBoardQty_1 = strPropertyValue
            Case "RFQDefaultDelivery_0"
                m_RFQDefaultDelivery_0 = strPropertyValue
            Case "RFQDefaultDelivery_1"
                m_RFQDefaultDelivery_1 = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "ReturnQuoteVia"
                m_ReturnQuoteVia = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "DontShowQuoteProcessMessage", "QuoteProcessMessage_FileOptions"
                ' AnalyzeMyDesign keeps these for the quote requests made while it is open; no
                ' setting of this control holds them.

            Case "JobNumber"
                ' This assigns the JobNumber property, not the m_JobNumber field directly.
                JobNumber = strPropertyValue
            Case "JobName"
                strJobName = strPropertyValue
            Case "SaveMasterBinFile"

                Try
                    ' The master file is saved under the current strJobName, so a JobName request
                    ' must arrive first or the previous name is used.
                    SaveMasterBinaryFile(strJobName, strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case "SaveTempBinFile"
                ' The path is added after "SaveBinFile, ". For example, "C:\t\a.bin" becomes
                ' "SaveBinFile, C:\t\a.bin".
                DoDFM("SaveBinFile, " & strPropertyValue)
            Case "PrintedReportStyle"
                strPrintedReportStyle = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

    ''' <summary>
    ''' Handles the smaller set of requests from the job form. The shared cases behave as in the
    ''' Analyze My Design handler but return results to an EZQJob sender.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_EZQJob(ByVal sender As Object, ByVal e As EZQJob.SetEZPCBQuoteProperty_EventArgs)

        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "CreateTopCopperAndBoardOutlineBitmapString"
                Dim objEZQJob2 As EZQJob
                objEZQJob2 = CType(sender, EZQJob)
                ' The bitmap string is rebuilt into the field and then copied onto the requesting
                ' form, so the form gets the fresh value and not a cached one.
                CreateTopCopperAndBoardOutlineBitmapString()
                objEZQJob2.TopCopperAndBoardOutlineBitmapString = strTopCopperAndBoardOutlineBitmapString

            Case "GetXMLString"
                Try
                    Dim objEZQJob As EZQJob = CType(sender, EZQJob)
                    'strPropertyValue is the EncryptedInputFileName
                    objEZQJob.XMLString = DecryptXMZFile(strPropertyValue)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "SaveXMZFile"
                ' This uses the same file name|content split as the AnalyzeMyDesign handler. A
                ' value without a pipe throws here, outside the Try.
                Dim index As Integer = strPropertyValue.IndexOf("|"c)
                Dim strXMZFileName As String = strPropertyValue.Substring(0, index)
                Dim strXMLString As String = strPropertyValue.Substring(index + 1)
                Try
                    EncryptXMLString(strXMLString, strXMZFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "JobNumber"
                ' These two cases match the Analyze My Design handler, and the job name set here
                ' is the one SaveMasterBinFile uses.
                JobNumber = strPropertyValue
            Case "JobName"
                strJobName = strPropertyValue
            Case "SaveMasterBinFile"

                Try
                    SaveMasterBinaryFile(strJobName, strPropertyValue)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

            Case "SaveTempBinFile"
                ' The same DoDFM command format is used as for the Analyze My Design request.
                DoDFM("SaveBinFile, " & strPropertyValue)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_EZQJob;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub
    ''' <summary>
    ''' Takes the whole color preference string from the preferences dialog and saves it to the
    ''' settings file at once.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_ColorPreferences(ByVal sender As Object, ByVal e As ColorPreferences.SetEZPCBQuoteProperty_EventArgs)

        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "UpdateColorPreferences"
                Me.ColorPreferences = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_ColorPreferences;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

    ''' <summary>
    ''' Handles requests from the embedded web browser, which can set the job number and save quote
    ''' parameters.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_MyWebBrowser(ByVal sender As Object, ByVal e As MyWebBrowser.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet

            Case "JobNumber"
                JobNumber = strPropertyValue

            Case "QuoteParametersToSave"
                strQuoteParameters = strPropertyValue
                ' The parameters are stored under the m_JobNumber field, so a JobNumber request
                ' must come first for them to go to the right job.
                StoreQuoteParametersOnServer(m_JobNumber, strQuoteParameters)


            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Select
    End Sub


    ''' <summary>
    ''' Handles login results. The user name is saved, and a numeric value switches menu items and
    ''' the login and logout commands between two states.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_LoginForm(ByVal sender As Object, ByVal e As LoginForm.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "UserName"
                strSmartDFMUserName = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "MyNumber"
                Dim MyNumber As Integer
                ' A value that is not a whole number makes this conversion throw, and no Try in
                ' this handler catches it.
                MyNumber = CType(strPropertyValue, Integer)
                ' Only numbers that divide evenly by 131 take the first branch. For example, 262
                ' Mod 131 = 0 shows the retrieve and unlock items, while 263 gives 1 and hides
                ' them.
                If MyNumber Mod 131 = 0 Then
                    ToolStripSeparator11.Visible = True
                    tsmiQuote_RetrieveFromServer.Enabled = True
                    tsmiQuote_RetrieveFromServer.Visible = True
                    tsmiQuote_UnlockJob.Enabled = True
                    tsmiQuote_UnlockJob.Visible = True
                    ' In both branches the Ignore DFM Errors tool button stays visible but
                    ' disabled, and the Ignore Errors button stays disabled.
                    tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                    tsbDFMCheckList_IgnoreDFMErrors.Visible = True
                    btnIgnoreErrors.Enabled = False
                    ' In beta mode the welcome control's launch-beta setting is left as it is.
                    ' Outside beta mode it is set to the text "True" here and "False" in the other
                    ' branch.
                    If blnBetaMode Then
                        'Do nothing
                    Else
                        DFMWelcomeControl.ShowLaunchBetaButton = "True"
                    End If

                    ' Login and logout are always enabled in opposite states, so exactly one of
                    ' them can be used.
                    ctsmiLogOut.Enabled = True
                    ctsmiLogIn.Enabled = False
                Else
                    ToolStripSeparator11.Visible = False
                    tsmiQuote_RetrieveFromServer.Enabled = False
                    tsmiQuote_RetrieveFromServer.Visible = False
                    tsmiQuote_UnlockJob.Enabled = False
                    tsmiQuote_UnlockJob.Visible = False
                    tsbDFMCheckList_IgnoreDFMErrors.Enabled = False
                    tsbDFMCheckList_IgnoreDFMErrors.Visible = True
                    btnIgnoreErrors.Enabled = False


                    If blnBetaMode Then
                        'Do nothing
                    Else
                        DFMWelcomeControl.ShowLaunchBetaButton = "False"
                    End If

                    ctsmiLogIn.Enabled = True
                    ctsmiLogOut.Enabled = False
                End If

            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_LoginForm_StageOne;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        End Select
    End Sub

    ''' <summary>
    ''' Handles requests tied to the startup vendor display, report layer and sketch settings, and
    ''' XML decryption.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_ShowVendorsAtStartUp(ByVal sender As Object, ByVal e As ShowVendorsAtStartUp.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "Close"
                ' The panel is only taken out of pnlMiddle, not disposed. If it is Nothing, this
                ' does nothing.
                If pnlDisplayVendorsAtStartup Is Nothing = False Then
                    pnlMiddle.Controls.Remove(pnlDisplayVendorsAtStartup)
                End If
            Case "GraphicsSketchLayerNumbers"
                strGraphicsSketchLayerNumbers = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GraphicSketchParameters"
                strGraphicSketchParameters = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "strExcelQuoteParametersFileName"
                strExcelQuoteParametersFileName = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GetXMLString"
                Try
                    ' This case casts the sender to GenerateReports, so only a request raised from
                    ' a GenerateReports instance gets the decrypted XML. Any other sender fails
                    ' the cast inside the Try, and a message is shown.
                    Dim objGenerateReports As TeldeVan.DFMControls.GenerateReports = CType(sender, TeldeVan.DFMControls.GenerateReports)
                    'strPropertyValue is the EncryptedInputFileName
                    objGenerateReports.XML_String = DecryptXMZFile(strPropertyValue)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "PrintedReportStyle"
                ' The report style is stored and saved the same way as in the Analyze My Design
                ' handler, so either source updates the one saved setting.
                strPrintedReportStyle = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_GenerateReports;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Select

    End Sub

#End Region



End Class
