Imports WebCommSOAPex
Imports System.IO
Imports WebFileTransfer
Imports Microsoft.Win32
Imports TeldeVan.DFMControls
Imports System.Windows.Forms
Imports System.Collections.ObjectModel
Imports Ionic.Zip

Partial Public Class EZPCBQuote
    Inherits UserControl

#Region "======================   Handle the Two Types of DFMWelcomeControls    ================================="
    '=============  Handle the Two Types of DFMWelcomeControls   ===========================


    '================================================================================
    ' Sub Name: SetEZPCBQuoteProperty_EventRaised_From_Welcome
    '   Inputs: sender: the object that raised the event
    '           e: the argument of the property to set, a string value 
    ' Purpose:  the event "RaiseSetEZPCBQuotePropertyEvent" can be raised 
    '           by many objects loaded into frmMain. To handle this, the argument
    '           of the event contains a "PropertyToSet" and a "PropertyValue".
    '           When the EZPCBQuote class receives the event, the "Select Case"
    '           statement determines which property to set and what value to set it to
    ' Called From:  interactive control on frmMain raises "RaiseSetEZPCBQuotePropertyEvent"
    ' Calls: process to set the desired value 
    ' Modification history:
    ' 
    ' Date      Reason
    ' 04/22/13  Written
    '================================================================================

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_Welcome(sender As Object, e As Welcome.SetEZPCBQuoteProperty_EventArgs)
        ' PropertyToSet selects the case below, and PropertyValue is always carried as a string,
        ' even for flags.
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "LaunchBeta"
                ' Only the exact strings "True" and "False" change the flag; any other value
                ' leaves it as it was.
                If strPropertyValue = "True" Then
                    blnBetaMode = True

                    Try
                        Me.Cursor = Cursors.WaitCursor
                        ' Initialize runs before the beta control is added. The Finally block
                        ' restores the default cursor and enables Log Out whether or not these
                        ' steps succeed.
                        Initialize("")
                        Me.Cursor = Cursors.WaitCursor
                        AddBetaDFMWelcomeControl()
                        With DFMWelcomeControl_Beta
                            ' The flag is raised only around the vendor name and editor
                            ' assignments. It is cleared before the rule-set combo box is
                            ' populated and the rule-set name is set.
                            .DontRespondToComboBoxSelectedIndexChanged = True
                            .SelectedPCBVendorName = m_SelectedPCBVendorName
                            .EditorName = strEditorName
                            .DontRespondToComboBoxSelectedIndexChanged = False
                        End With
                        PopulateDFMRuleSetComboBox()
                        DFMWelcomeControl_Beta.SendToBack()
                        DFMWelcomeControl_Beta.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName
                        DFMWelcomeControl_Beta.BringToFront()
                    Catch ex As Exception
                    Finally
                        Me.Cursor = Cursors.Default
                        ctsmiLogOut.Enabled = True
                    End Try
                ElseIf strPropertyValue = "False" Then
                    blnBetaMode = False
                End If

            Case "DisplayHelp"
                strHelpTopic = strPropertyValue
                DisplayHelp()
            Case "AutoOrManual"
                AutoOrManual = strPropertyValue
                ' Each setting change is written to the configuration file at once, so the file
                ' follows the panel state. SaveConfigFile is always called with False here.
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "AnalyzeMyDesign"
                If strPropertyValue = "True" Then
                    blnAnalyzeMyDesign = True
                ElseIf strPropertyValue = "False" Then
                    blnAnalyzeMyDesign = False
                End If
                ' The file is saved even when the value was neither "True" nor "False" and the
                ' flag did not change.
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "StopAfter"
                strStopAfter = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "SelectedPCBVendorName"
                SetSelectedVendorName = strPropertyValue

            Case "SelectedDFMRuleSetName"
                Dim blnFoundIt As Boolean = False
                ' Only the rule sets of the currently selected vendor are searched, and the first
                ' exact name match wins. With no vendor, no rule sets or no match, nothing changes
                ' and no message is shown.
                If Not IsNothing(m_SelectedPCBVendor) Then
                    Dim oDFMRuleSet As DFMRuleSet = Nothing
                    If m_SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
                        For Each oDFMRuleSet In m_SelectedPCBVendor.RuleSetCollection
                            If oDFMRuleSet.RuleSetName = strPropertyValue Then
                                SelectedDFMRuleSet = oDFMRuleSet
                                blnFoundIt = True
                                Exit For
                            End If
                        Next
                        If blnFoundIt = True Then
                            ' This handler toggles the flag on DFMWelcomeControl, while the beta
                            ' handler toggles DFMWelcomeControl_Beta. Each handler touches only
                            ' its own control.
                            DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = True
                            ProcessDFMRuleSetChange(m_SelectedDFMRuleSet)
                            DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = False
                        End If
                    End If
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_Welcome;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    '================================================================================
    ' Sub Name: SetEZPCBQuoteProperty_EventRaised_From_Welcome_Beta
    '   Inputs: sender: the object that raised the event
    '           e: the argument of the property to set, a string value 
    ' Purpose:  the event "RaiseSetEZPCBQuotePropertyEvent" can be raised 
    '           by many objects loaded into frmMain. To handle this, the argument
    '           of the event contains a "PropertyToSet" and a "PropertyValue".
    '           When the EZPCBQuote class receives the event, the "Select Case"
    '           statement determines which property to set and what value to set it to
    ' Called From:  interactive control on frmMain raises "RaiseSetEZPCBQuotePropertyEvent"
    ' Calls: process to set the desired value 
    ' Modification history:
    ' 
    ' Date      Reason
    ' 04/22/13  Written
    '================================================================================

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_Welcome_Beta(sender As Object, e As Welcome_Beta.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        ' There is no "LaunchBeta" case here, so that property falls through to Case Else.
        Select Case strPropertyToSet
            Case "DisplayHelp"
                strHelpTopic = strPropertyValue
                DisplayHelp()
            Case "AutoOrManual"
                AutoOrManual = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "AnalyzeMyDesign"
                If strPropertyValue = "True" Then
                    blnAnalyzeMyDesign = True
                ElseIf strPropertyValue = "False" Then
                    blnAnalyzeMyDesign = False
                End If
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "StopAfter"
                strStopAfter = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)

            Case "SelectedPCBVendorName"
                SetSelectedVendorName = strPropertyValue

            Case "SelectedDFMRuleSetName"
                Dim blnFoundIt As Boolean = False
                If Not IsNothing(m_SelectedPCBVendor) Then
                    Dim oDFMRuleSet As DFMRuleSet = Nothing
                    If m_SelectedPCBVendor.RuleSetCollection.Count <> 0 Then
                        For Each oDFMRuleSet In m_SelectedPCBVendor.RuleSetCollection
                            If oDFMRuleSet.RuleSetName = strPropertyValue Then
                                SelectedDFMRuleSet = oDFMRuleSet
                                blnFoundIt = True
                                Exit For
                            End If
                        Next
                        If blnFoundIt = True Then
                            DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = True
                            ProcessDFMRuleSetChange(m_SelectedDFMRuleSet)
                            DFMWelcomeControl_Beta.DontRespondToComboBoxSelectedIndexChanged = False
                        End If
                    End If
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_Welcome;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub


#End Region

#Region "Wire handlers for events raised from DFM Panel"

    '================================================================================
    ' Sub Name: SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted
    '   Inputs: sender: the object that raised the event
    '           e: the argument of the property to set, a string value 
    ' Purpose:  the event "RaiseSetEZPCBQuotePropertyEvent" can be raised 
    '           by many objects loaded into frmMain. To handle this, the argument
    '           of the event contains a "PropertyToSet" and a "PropertyValue".
    '           When the EZPCBQuote class receives the event, the "Select Case"
    '           statement determines which property to set and what value to set it to
    ' Called From:  interactive control on frmMain raises "RaiseSetEZPCBQuotePropertyEvent"
    ' Calls: process to set the desired value 
    ' Modification history:
    ' 
    ' Date      Reason
    ' 04/22/13  Written
    '================================================================================

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_DFMReviewCompleted(sender As Object, e As DFMReviewCompleted.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "DisplayHelp"
                strHelpTopic = strPropertyValue
                DisplayHelp()
            Case "OKToUploadFilesToTeldeVan"
                If strPropertyValue = "True" Then
                    blnOKToUploadFilesToTeldeVan = True
                ElseIf strPropertyValue = "False" Then
                    blnOKToUploadFilesToTeldeVan = False
                End If
                ' The file is saved even when the value was neither "True" nor "False" and the
                ' flag did not change.
                SaveConfigFile(strSavedSettingsFileName, False)
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_Welcome;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    '================================================================================
    ' Sub Name: SetEZPCBQuoteProperty_EventRaised_From_SendMyFileToTeldeVan
    '   Inputs: sender: the object that raised the event
    '           e: the argument of the property to set, a string value 
    ' Purpose:  the event "RaiseSetEZPCBQuotePropertyEvent" can be raised 
    '           by many objects loaded into frmMain. To handle this, the argument
    '           of the event contains a "PropertyToSet" and a "PropertyValue".
    '           When the EZPCBQuote class receives the event, the "Select Case"
    '           statement determines which property to set and what value to set it to
    ' Called From:  interactive control on frmMain raises "RaiseSetEZPCBQuotePropertyEvent"
    ' Calls: process to set the desired value 
    ' Modification history:
    ' 
    ' Date      Reason
    ' 04/22/13  Written
    '================================================================================

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_SendMyFileToTeldeVan(sender As Object, e As SendMyFileToTeldeVan.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "Email Address"
                strSmartDFMEmailAddress = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SaveEZQFile"
                ' QuoteFileName must be set before SaveEZQFile, which takes no arguments.
                QuoteFileName = strPropertyValue
                SaveEZQFile()
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_Welcome;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    '================================================================================
    ' Sub Name: SetEZPCBQuoteProperty_EventRaised_From_BudgetaryQuoteOnly
    '   Inputs: sender: the object that raised the event
    '           e: the argument of the property to set, a string value 
    ' Purpose:  the event "RaiseSetEZPCBQuotePropertyEvent" can be raised 
    '           by many objects loaded into frmMain. To handle this, the argument
    '           of the event contains a "PropertyToSet" and a "PropertyValue".
    '           When the EZPCBQuote class receives the event, the "Select Case"
    '           statement determines which property to set and what value to set it to
    ' Called From:  interactive control on frmMain raises "RaiseSetEZPCBQuotePropertyEvent"
    ' Calls: process to set the desired value 
    ' Modification history:
    ' 
    ' Date      Reason
    ' 04/22/13  Written
    '================================================================================

    Private Sub SetEZPCBQuoteProperty_EventRaised_From_BudgetaryQuoteOnly(sender As Object, e As BudgetaryQuoteOnly.SetEZPCBQuoteProperty_EventArgs)
        Dim strPropertyToSet As String = e.PropertyToSet
        Dim strPropertyValue As String = e.PropertyValue

        Select Case strPropertyToSet
            Case "DontShowBudgetaryQuoteOnly"
                strDontShowBudgetaryQuoteOnly = strPropertyValue
                SaveConfigFile(strSavedSettingsFileName, False)
            Case "SendMyFileToTeldeVan"
                ' The property value is ignored for this case.
                SendFileToTeldeVanTechSupport()
            Case Else
                MessageBox.Show("Additional cases need to be handled in frmMain; SetDirectToFloorProperty_EventRaised_From_Welcome;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub


#End Region

#Region "====================  Code for menu options ============================"

#Region "Handlers for menu items file and settings"

    ''' <summary>
    ''' HandleDestroyed also occurs when the handle is recreated, so this save can run more than
    ''' once during the control's life.
    ''' </summary>
    Private Sub EZPCBQuote_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
        SaveConfigFile(strSavedSettingsFileName, False)
    End Sub

#End Region


#Region "   New methods for N-Settings for N-Vendors   "
    '================================================================================
    ' Function Name: RetrieveSavedSettingsCollection
    ' Inputs: None
    ' Return: a collection of strings, each element containing a line for a text file, 
    '           strSavedSettingsFileName , which is retrieved 
    '               or created if there was no file to retrieve.
    ' Called from: Loadoptions during LoadControl 
    ' Calls: SaveConfigFile
    ' Purpose: to load the setting stored in the file defined by strSavedSettingsFileName,
    '          or to create a text file with default settings if 
    '          strSavedSettingsFileName does not exist or was deleted.
    ' Mods:
    '  Date       Reason
    ' 04/03/13    rename & modify from RetrieveQuoteCollection
    '================================================================================
    Private Function RetrieveSavedSettingsCollection() As Collection(Of String)
        Dim cstrRetrievedCollection As New Collection(Of String)
        ' A missing file is written with defaults first, so the read below always has a file to
        ' open.
        If Not File.Exists(strSavedSettingsFileName) Then
            SaveConfigFile(strSavedSettingsFileName, False)
        End If
        Try
            Dim oTextReader As New StreamReader(strSavedSettingsFileName)

            ' Every line is kept as-is, blank ones included, so positions in the collection match
            ' line positions in the file. ExtractApplicationSettings depends on this.
            Do While oTextReader.Peek <> -1
                cstrRetrievedCollection.Add(oTextReader.ReadLine)
            Loop
            oTextReader.Close()
        Catch ex As Exception
            ' Read errors are shown and swallowed. Lines read before the error stay in the
            ' collection, and a non-empty partial read skips the rebuild below.
            MessageBox.Show(ex.Message)
        End Try
        ' An empty result, from an empty file or a failed read, triggers one delete, a rewrite of
        ' the default file and a second read. If that also yields nothing, the empty collection is
        ' returned; there is no further retry.
        If cstrRetrievedCollection.Count = 0 Then       'the collection should not be zero, so 
            Try
                File.Delete(strSavedSettingsFileName)           'delete the file
                SaveConfigFile(strSavedSettingsFileName, False)        'have config file save a default file
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
            Try
                Dim oTextReader As New StreamReader(strSavedSettingsFileName)

                Do While oTextReader.Peek <> -1
                    cstrRetrievedCollection.Add(oTextReader.ReadLine)
                Loop
                oTextReader.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
        Return cstrRetrievedCollection
    End Function

    ' Sub Name: CheckConfigFileVersion
    '   Inputs: rach-string form of the current EZPCBQuote version 
    '   Return: a string value either Error, a valid EZQuote Version Number, or "OK"
    '           indicating that the file found with the same name was OK.
    ' Purpose:  does two things. For um EZPCBQuote was developed before I set up the 
    '           automatic numbering of successive EZPCBQuote releases. This turned out
    '           to be a problem for older releases, because EZQuote solely depended 
    '           upon the version numbers to determine which folder to use for EZQReciprocal
    '           and ActiveTemplates.
    '   Rather than get bogged down to get version numbers for the older releases, I 
    '           chose the expedient of looking for the name of the EZPCBQuote template
    '           that the version number implies.
    '           For example, for version 01.34, there should be a template folder named
    '           EZQuoteTemplates_Aurora_20130122. this has proven enough to ward off 
    '           most of the problems tecHnicians have with EZQuote.

    '   The main purpose of this sub is to:
    '       
    '       1)  do what the purpose of this sub (see above)
    '  revision for new file name CfgEZPCBQuote.txt from CfgEZQuote.txt
    Private Function CheckConfigFileVersion(ByVal strEZQVersionNumber As String) As String
        Dim strOK As String = "OK"
        Dim intThisMajor As Integer = -1
        Dim intThisMinor As Integer = -1
        Dim intThisBuild As Integer = -1
        Dim intThisRevision As Integer = -1
        Dim intFileMajor As Integer = -1
        Dim intFileMinor As Integer = -1
        Dim intFileBuild As Integer = -1
        Dim intFileRevision As Integer = -1
        Dim strFileVersion As String
        Dim strThisVersion As String

        Try
            ' The running version must have at least four dot-separated numeric parts; any parts
            ' after the fourth are ignored. Too few parts or a non-numeric part shows a message
            ' and returns "Error". astrNextParts is a class field reused here as scratch space.
            astrNextParts = strEZQVersionNumber.Split(New Char() {"."c})
            intThisMajor = CType(astrNextParts(0).Trim, Int32)
            intThisMinor = CType(astrNextParts(1).Trim, Int32)
            intThisBuild = CType(astrNextParts(2).Trim, Int32)
            intThisRevision = CType(astrNextParts(3).Trim, Int32)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error"
        End Try

        strFileVersion = ""

        ' When no "EZPCBQuote Version" line is found, all four file parts stay -1. Each becomes
        ' "0-1" below, the file version compares as older than the running version, and "OK" is
        ' returned.
        For Each strNext In cstrSavedSettings
            If strNext.IndexOf("="c) <> -1 Then
                ' Only the text between the first and second "=" is taken as the value. Key and
                ' value are trimmed, so spaces around "=" are allowed. The loop stops at the first
                ' version line whose four parts all parse.
                astrNextParts = strNext.Split(New Char() {"="c})
                If astrNextParts(0).Trim = "EZPCBQuote Version" Then
                    strFileVersion = astrNextParts(1).Trim
                    astrNextParts = strFileVersion.Split(New Char() {"."c})
                    Try
                        intFileMajor = CType(astrNextParts(0).Trim, Int32)
                        intFileMinor = CType(astrNextParts(1).Trim, Int32)
                        intFileBuild = CType(astrNextParts(2).Trim, Int32)
                        intFileRevision = CType(astrNextParts(3).Trim, Int32)
                        Exit For
                    Catch ex As Exception
                        ' A malformed version in the file returns "Error" without a message,
                        ' unlike a malformed running version.
                        Return "Error"
                    End Try
                End If
            End If
        Next

        'if you have come this far, the version numbers of the two files were found.
        'next, compare the version numbers

        '   For the sub discussion about the way the version information is compared and why this method
        '       is used to compare the two version numbers, see Sub EZPCBQuote.SaveEZQFile()

        strFileVersion = ""
        If intFileMajor < 10 Then
            strFileVersion = strFileVersion & "0" & intFileMajor.ToString
        Else : strFileVersion = strFileVersion & intFileMajor.ToString
        End If
        If intFileMinor < 10 Then
            strFileVersion = strFileVersion & "0" & intFileMinor.ToString
        Else : strFileVersion = strFileVersion & intFileMinor.ToString
        End If
        If intFileBuild < 10 Then
            strFileVersion = strFileVersion & "0" & intFileBuild.ToString
        Else : strFileVersion = strFileVersion & intFileBuild.ToString
        End If
        If intFileRevision < 10 Then
            strFileVersion = strFileVersion & "0" & intFileRevision.ToString
        Else : strFileVersion = strFileVersion & intFileRevision.ToString
        End If

        strThisVersion = ""
        If intThisMajor < 10 Then
            strThisVersion = strThisVersion & "0" & intThisMajor.ToString
        Else : strThisVersion = strThisVersion & intThisMajor.ToString
        End If
        If intThisMinor < 10 Then
            strThisVersion = strThisVersion & "0" & intThisMinor.ToString
        Else : strThisVersion = strThisVersion & intThisMinor.ToString
        End If
        If intThisBuild < 10 Then
            strThisVersion = strThisVersion & "0" & intThisBuild.ToString
        Else : strThisVersion = strThisVersion & intThisBuild.ToString
        End If
        If intThisRevision < 10 Then
            strThisVersion = strThisVersion & "0" & intThisRevision.ToString
        Else : strThisVersion = strThisVersion & intThisRevision.ToString
        End If

        Try
            ' The padded digit string is returned, not the dotted form, and only when the file is
            ' newer than the running program. Equal or older versions return "OK". The parts are
            ' compared as numbers, major first, so parts of any width are ordered correctly.
            Dim intCompare As Integer = intFileMajor.CompareTo(intThisMajor)
            If intCompare = 0 Then intCompare = intFileMinor.CompareTo(intThisMinor)
            If intCompare = 0 Then intCompare = intFileBuild.CompareTo(intThisBuild)
            If intCompare = 0 Then intCompare = intFileRevision.CompareTo(intThisRevision)
            If intCompare > 0 Then
                Return strFileVersion
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        Return strOK
    End Function

    '================================================================================
    ' Function Name: ExtractApplicationSettings
    ' Inputs: no input variables passed. access to the collection that stores all 
    '           saved Settings, cstrSavedSettings, should allow the desired setting
    '           to be found, once the search command is found.
    ' Return: a Collection(Of String). Each element collection contains  
    '           a line between "Start, Application Settings" and 
    '           "End, Application Settings", exkulsove, or an error code. If the function
    '           encounters an error, an element consisting of an error Code string, either
    '           "intStart Error" or "intEnd Error" alerts the calling sub that the file 
    '           contained a fatal error and needs to be repaired before continuing.
    ' Called from: LoadOptions (frmMain)
    ' Calls: nothing but access to cstrSavedSettings
    ' Purpose: this is not a true extraction function. It uses cstrSavedSettings,
    '           a collection of the lines that are in the text file 
    '           "CfgEZPCBQuote.txt". It returns a Collection(Of String) of all the 
    '           settings between Start , Application Settings And End, Application Settings
    ' Assumptions: the text file "CfgEZPCBQuote.txt" exists, has been corrected for
    '               all fatal errors before this method is called.
    ' Mods:
    '  Date       Reason
    ' 04/03/13    Modify to accomodate selection of a target PCB VendorFriendryName
    '================================================================================
    Private Function ExtractApplicationSettings() As Collection(Of String)
        Dim cstrExtractedInfo As New Collection(Of String)
        Dim strStartApplicationSettings As String = "Start, Application Settings"
        Dim strEndApplicationSettings As String = "End, Application Settings"
        ' IndexOf needs an exact whole-line match, so a marker line with extra spaces is not
        ' found. Only the first occurrence of each marker is used.
        Dim intStart As Integer = cstrSavedSettings.IndexOf(strStartApplicationSettings)
        Dim intEnd As Integer = cstrSavedSettings.IndexOf(strEndApplicationSettings)
        ' Callers detect the failure by the single error element. The start marker is checked
        ' first, so when both markers are missing only "intStart Error" is returned. The dialog
        ' has only an OK button, and its result is not used.
        If intStart = -1 Then
            cstrExtractedInfo.Add("intStart Error")
            Dim oDialogResult As DialogResult = MessageBox.Show("Could not extract application settings." & vbCrLf + vbCrLf + _
                            "This is a fatal error." & vbCrLf + vbCrLf + _
                            "EZPCBQuote will try to create a default Connfiguration File." + vbCrLf + _
                            "This will restore Factory Default settings and should allow you to continue." + vbCrLf + vbCrLf + _
                            "Click on ""OK"" to create the default Configuration File.", "Corrupt Configuration File", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Return cstrExtractedInfo
        End If
        If intEnd = -1 Then
            cstrExtractedInfo.Add("intEnd Error")
            Dim dr As DialogResult = MessageBox.Show("Could not extract application settings." & vbCrLf + vbCrLf + _
                            "This is a fatal error." & vbCrLf + vbCrLf + _
                            "EZPCBQuote will try to create a default Connfiguration File." + vbCrLf + _
                            "This will restore Factory Default settings and should allow you to continue." + vbCrLf + vbCrLf + _
                            "Click on ""OK"" to create the default Configuration File.", "Corrupt Configuration File", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Return cstrExtractedInfo
        End If

        For i As Int32 = intStart + 1 To intEnd - 1
            cstrExtractedInfo.Add(cstrSavedSettings(i))
        Next i
        Return cstrExtractedInfo
    End Function
#End Region

#End Region

End Class
