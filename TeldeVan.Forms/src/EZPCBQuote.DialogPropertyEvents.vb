' Routes property-change requests from the quote's child dialogs into this control: setup options,
' the quote-open dialog, the floating error dialog, the DFM summary, the report viewer and layer
' review. Each handler reads a property name and a string value from its event args and branches
' on the name. Depending on the name, it updates a field, pushes the value to the standard or beta
' welcome control, issues a DoDFM command, or persists settings through SaveConfigFile. Some
' requests are really queries: the handler writes its answer back into the sender after casting it
' to its concrete type. A name with no matching case raises a programmer alert box.
Option Explicit On
Imports System.Windows
Imports System.Web
Imports System.Web.Services
Imports System.IO
Imports System.IO.Compression
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports Ionic.Zip
Imports System.Security.Cryptography
Imports TeldeVan.PCBOrdering
Imports TeldeVan.DFMControls


Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region "Events"
#Region "Setup_Options"

    ''' <summary>
    ''' Applies a setup option by name. Only the StopAfter, AutoOrManual and AnalyzeMyDesign cases
    ''' also reach the active welcome control, and only AutoOrManual and AnalyzeMyDesign save the
    ''' config file immediately.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_FromSetupOptions(ByVal sender As Object, ByVal e As Setup_Options.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "AutoSaveEZPCBQuoteFile"
                Me.AutoSaveEZPCBQuoteFile = strValueToSet
            Case "AutoLoadLastLoadedEZPCBQuoteFile"
                Me.AutoLoadLastLoadedEZPCBQuoteFile = strValueToSet
            Case "AutoCorrectDrillVoids"
                Me.AutoCorrectDrillVoids = strValueToSet
            Case "AutomaticallyMaximizeQuoteWindow"
                Me.AutomaticallyMaximizeQuoteWindow = strValueToSet
            Case "StopAfterXErrors"
                strStopAfterXErrors = strValueToSet
                ' The DFM engine gets a command string such as "StopAfterXErrors, 5, False", and
                ' the same value is copied to UC only when UC exists.
                DoDFM("StopAfterXErrors, " & strStopAfterXErrors & ", False")
                If UC IsNot Nothing Then UC.StopAfterXErrors = strStopAfterXErrors
            Case "StopAfter"
                strStopAfter = strValueToSet
                ' blnBetaMode chooses which welcome control gets the value, so exactly one of the
                ' two controls is updated.
                If Not blnBetaMode Then
                    DFMWelcomeControl.StopAfter = strValueToSet
                ElseIf blnBetaMode = True Then
                    DFMWelcomeControl_Beta.StopAfter = strValueToSet
                End If
            Case "AutoOrManual"
                Me.AutoOrManual = strValueToSet
                If Not blnBetaMode Then
                    DFMWelcomeControl.AutoOrManual = strValueToSet
                ElseIf blnBetaMode = True Then
                    DFMWelcomeControl_Beta.AutoOrManual = strValueToSet
                End If
                ' Persists the settings straight away, so the chosen mode survives a restart
                ' without a separate save step.
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "AnalyzeMyDesign"
                ' Only the exact strings "True" and "False" change the flag; any other value keeps
                ' the previous setting, yet that setting is still pushed and saved below.
                If strValueToSet = "True" Then
                    blnAnalyzeMyDesign = True
                ElseIf strValueToSet = "False" Then
                    blnAnalyzeMyDesign = False
                End If
                If Not blnBetaMode Then
                    DFMWelcomeControl.AnalyzeMyDesign = blnAnalyzeMyDesign
                ElseIf blnBetaMode = True Then
                    DFMWelcomeControl_Beta.AnalyzeMyDesign = blnAnalyzeMyDesign
                End If
                SaveConfigFile(strSavedSettingsFileName, False)

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_FromSetupOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "OpenEZPCBQuote"
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_OpenEZPCBQuote(ByVal sender As Object, ByVal e As OpenEZPCBQuote.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue
        Select Case strPropertyToSet
            ' Stores the open dialog's instruction for later use; nothing is acted on at this
            ' point.
            Case "What To Do With Opened Quote File"
                WhatToDoAfterOpeningQuoteFile = strValueToSet
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_FromSetupOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "FloatingErrorDialog"

    ''' <summary>
    ''' Handles requests from the floating error dialog, which refer to the DFM step currently held
    ''' in UC.
    ''' </summary>
    Private Sub SetEZPCBQuoteProperty_EventRaised_From_FloatingErrorDialog(ByVal sender As Object, ByVal e As TeldeVan.DFMControls.frmShowNextError.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "SelectedDFMRuleName"
                ' The dialog names the rule it is showing; if that name differs from UC's, nothing
                ' is recounted, so stale counts are not paired with the wrong step.
                If UC.Name <> strValueToSet Then
                    MessageBox.Show("An error occurred while trying to update errors.", "Error while updating errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                ' Re-runs the current DFM step, then copies every total, marker and label
                ' collection into DFMErrors before it refreshes its display, so the display
                ' reflects the rerun.
                UC.StartDFMStep(AutoOrManual, strStopAfter, lblDFMTitle.Text)
                DFMErrors.ErrorCount = UC.ErrorQty
                DFMErrors.ErrorCount_LowestCost = UC.ErrorQty_LowestCost
                DFMErrors.ErrorCount_MediumCost = UC.ErrorQty_MediumCost
                DFMErrors.ErrorCount_HighestCost = UC.ErrorQty_HighestCost
                DFMErrors.WarningCount = UC.WarningQty
                DFMErrors.ErrorMarkersCollection = UC.ErrorMarkers
                DFMErrors.LabelDetailsCollection = UC.LabelDetails
                DFMErrors.UpdateErrorAndWarningCountAndContinue()

            Case "Location"
                FloatingDialogLocation = strValueToSet

            Case "RecalculateErrorMargins"
                ' Syntax is "LayerName | Side"
                astrNextParts = strValueToSet.Split(New Char() {"|"c})
                UC.RecalculateErrorMargins(astrNextParts(1).Trim)
                ' Margins change the label details, so the refreshed collection is handed back to
                ' DFMErrors.
                DFMErrors.LabelDetailsCollection = UC.LabelDetails

            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_FromSetupOptions;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "DFMSummary"

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_DFMSummary(ByVal sender As Object, ByVal e As DFMSummary.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "ShowVMEZScreen"
                DoDFM("ShowVMEZScreen, " & strValueToSet)
            Case "LaunchLayerReviewForm"
                LaunchLayerReviewForm()
            ' Query case: the value is an XMZ file name, and the decrypted XML is written into the
            ' requesting DFMSummary; on failure the message is shown and XML_String is left as it
            ' was.
            Case "GetXMLString"
                Try
                    With DirectCast(sender, DFMSummary)
                        .XML_String = DecryptXMZFile(strValueToSet)
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_DFMSummary;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region

#Region "DFMReportViewerAndPrinter"

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter(ByVal sender As Object, ByVal e As TeldeVan.DFMControls.DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "PrintedReportStyle"
                strPrintedReportStyle = strValueToSet
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "GetTopCopperAndBoardOutlineBitmap"
                With DirectCast(sender, TeldeVan.DFMControls.DFMReportViewerAndPrinter)
                    ' The bitmap string is built first, then the image is fetched and handed back
                    ' to the requesting viewer.
                    CreateTopCopperAndBoardOutlineBitmapString()
                    .TopCopperAndBoardOutlineImage = GetTopCopperAndBoardOutlineImage()
                End With
            Case "SaveDFMReportFile"
                ' Saved as the viewer opened from GenerateReports saves it.
                SetEZPCBQuoteProperty_EventRaised_From_GenerateReports(sender, New GenerateReports.SetEZPCBQuoteProperty_EventArgs(strPropertyToSet, strValueToSet))
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_From_DFMSummary;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

#End Region

#Region "LayerReviewForm"

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_LayerReviewForm(ByVal sender As Object, ByVal e As TeldeVan.DFMControls.LayerReview.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strValueToSet As String = e.PropertyValue
        Select Case strPropertyToSet
            Case "ShowVMEZScreen"
                DoDFM("ShowVMEZScreen, " & strValueToSet)
            Case "SetLayerVisibility"
                ' Sends a DFM command of the form "SetLayerVisibility, Only, <value>".
                DoDFM("SetLayerVisibility, Only, " & strValueToSet)
            Case "LayerReviewLocation"
                strLayerReviewLocation = strValueToSet
            Case "SaveXMZFile"
                Dim intIndexOfBar As Integer = strValueToSet.IndexOf("|"c)
                Dim strXMZFileName As String = strValueToSet.Substring(0, intIndexOfBar)
                Dim strXMLString As String = strValueToSet.Substring(intIndexOfBar + 1)
                Try
                    ' Encryption errors are reported in a message box instead of propagating to
                    ' the layer review form.
                    EncryptXMLString(strXMLString, strXMZFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "GetXMLString"
                Try
                    With DirectCast(sender, TeldeVan.DFMControls.LayerReview)
                        ' Same query pattern as in DFMSummary: the decrypted XML of the named file
                        ' goes back into the requesting LayerReview.
                        .XML_String = DecryptXMZFile(strValueToSet)
                    End With
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else
                MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised_FromLayerReviewForm;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
#End Region
#End Region

#Region "Properties"
#Region "DFM Options"

#End Region

#End Region
End Class
