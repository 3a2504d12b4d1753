Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Xml
Imports Ionic.Zip
Imports WebComm
Imports TeldeVan.DFMControls


Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl


#Region "Private Methods"
    Private Sub ProcessDFMRuleSetChange(ByVal NewDFMRuleSet As DFMRuleSet)
        DoDFM("GetUserID")
        DoDFM("GetDongleLockingCode")

        SelectedDFMRuleSetName = NewDFMRuleSet.RuleSetName
        strSelectedDFMRuleSetID = NewDFMRuleSet.RuleSetID

        ' CheckIfVersionIsIncorrect returns True when the running assembly is older than the rule set's
        ' MinimumDLLVersion, so True here means "stop". The user has already been told inside that
        ' call, and no rule controls, file or promotion content are loaded.
        blnIncorrectEZPCBQuoteVersionNumber = CheckIfVersionIsIncorrect()
        If blnIncorrectEZPCBQuoteVersionNumber Then
            Exit Sub
        End If

        Dim GetDFMRuleControls As New TeldeVan.DFMControls.BuildDFMRuleControlsCollection

        Dim colDFMSubFolderPath As New Collection(Of String)

        Dim strDFMCommonSubFolderPath As String
        Dim strXMZFileToOpenName As String
        Dim strDFMRuleSetXML As String

        ' Builds the list of folders handed to ReturnDFMRuleControls. The "All MFG" vendors
        ' contribute a folder only for Standard and Extended. Any other vendor name V with rule
        ' set R adds "V.R", then "V.Common", then the default-users folder if V is in that list.
        Select Case SelectedPCBVendor.Name
            Case "All MFG - USA Culture"
                Select Case m_SelectedDFMRuleSetName
                    Case "Standard", "Extended"
                        colDFMSubFolderPath.Add("All Manufacturers.USA")
                    Case Else
                        'Do Nothing
                End Select
            Case "All MFG - German Culture"
                Select Case m_SelectedDFMRuleSetName
                    Case "Standard", "Extended"
                        colDFMSubFolderPath.Add("All Manufacturers.Europe")
                    Case Else
                        'Do Nothing
                End Select
            Case "Test"
                colDFMSubFolderPath.Add("DFM.Test")
            Case Else
                Dim strDFMSubFolderPath As String = SelectedPCBVendor.Name & "." & m_SelectedDFMRuleSetName
                colDFMSubFolderPath.Add(strDFMSubFolderPath)

                strDFMSubFolderPath = SelectedPCBVendor.Name & ".Common"
                colDFMSubFolderPath.Add(strDFMSubFolderPath)

                Dim strDFMUsersDefaultSubFolderPath As String = "EZPCBQuote MFG Default Users" & "." & "Common"
                ' Contains uses exact string equality, so the vendor name must match an entry
                ' character for character.
                If cstrEZPCBQuoteManufacturerDefaultUsersNames.Contains(SelectedPCBVendor.Name) Then
                    colDFMSubFolderPath.Add(strDFMUsersDefaultSubFolderPath)
                End If
        End Select


        strDFMCommonSubFolderPath = ""
        ' "Common.Standard" is appended last, and only for the rule set names listed. This
        ' includes the Test vendor when its rule set name is in this list.
        Select Case m_SelectedDFMRuleSetName
            Case "Analyze My Design", "QuickTurn", "Standard", "Extended", "Advanced", "Beta", _
                 "Standard_USA", "Extended_USA", "Standard_Europe", "Extended_Europe", _
                 "AskExpert", "BannerAd", "USA Express"
                strDFMCommonSubFolderPath = "Common.Standard"
                colDFMSubFolderPath.Add(strDFMCommonSubFolderPath)
        End Select

        DFMRuleControls = GetDFMRuleControls.ReturnDFMRuleControls(colDFMSubFolderPath)

        ' Same path rule as in StartNewQuote: <rules directory>\<vendor name>\<rule set name>.xmz.
        ' Both places must be changed together.
        strXMZFileToOpenName = strDFMRulesDirectory & "\" & SelectedPCBVendor.Name & "\" & m_SelectedDFMRuleSetName & ".xmz"

        strDFMRuleSetXML = DecryptXMZFile(strXMZFileToOpenName)

        Dim strHeaderAssembly As String = AssignHeaderInfo(strDFMRuleSetXML)

        ' Only the exact string "OK" continues. Any other result restores factory defaults and
        ' skips parameters, the tree view and the promotion panel.
        If strHeaderAssembly <> "OK" Then
            RestoreFactoryDefaults()
            Exit Sub
        End If

        AssignDFMParameters(strDFMRuleSetXML)

        Dim strBuildTreeView As String = BuildDFMTreeView(strDFMRuleSetXML, strXMZFileToOpenName)
        ' A tree-view failure cancels through DoDFM, but execution still falls through to the
        ' promotion panel below.
        If strBuildTreeView <> "OK" Then
            DoDFM("DFMCancel")
        End If



#Region " Add Promotional Controls to Promotion Panel in DFMCustomerAdvisor "

        ' The promotion panel is changed for one vendor name only. For every other vendor,
        ' whatever the panel already holds stays as it is.
        Select Case SelectedPCBVendor.Name

            Case "RalneRio"

                Select Case m_SelectedDFMRuleSetName
                    Case "AskExpert"
                        AddWebBrowser()
                        '--------------------------------------------------------------------------------------------------------
                    Case "BannerAd"
                        AddBannerAdPictureBox()
                        ' Bitmap(Type, String) loads an embedded resource named with this type's
                        ' namespace as a prefix, so the gif must be embedded under that namespace.
                        Dim bmBannerAd As Image = New Bitmap(Me.GetType(), "YourPCBPartner.gif")
                        ChangeBannerAd(bmBannerAd)
                        '--------------------------------------------------------------------------------------------------------
                    Case "HelpfulHints"
                        AddHelpfulHints()
                        '--------------------------------------------------------------------------------------------------------
                    Case "ShowVendorsAtStart"
                        DisplayVendorsAtStartup()
                        '--------------------------------------------------------------------------------------------------------
                    Case Else
                        ' Rule sets without promotion content empty the panel, so content from an
                        ' earlier selection does not remain.
                        If pnlPromotion.Controls.Count <> 0 Then
                            For i As Integer = pnlPromotion.Controls.Count - 1 To 0 Step -1
                                pnlPromotion.Controls(i).Dispose()
                            Next
                            pnlPromotion.Controls.Clear()
                        End If
                End Select
        End Select

#End Region


    End Sub


#Region "LogIn to SmartDFM"

    Private Function CheckIfVersionIsIncorrect() As Boolean

        'This sub routine reads the Assembly information from the executing assembly, and the requested DFM Rule Set
        'it then compares the current executing assembly number of the minimum DLL version of the selected DFM Rule Set.
        'If the executing assembly version number is greater than or equal to the minimum DLL version, it assigns an OK
        'status, otherwise it assigns a mismatch.

        'Bring back the current executing Version number
        Dim assy As Assembly = Assembly.GetExecutingAssembly
        Dim strVersion As String = assy.FullName
        astrNextParts = strVersion.Split(New Char() {","c})
        strVersion = astrNextParts(1).Trim
        astrNextParts = strVersion.Split(New Char() {"="c})
        strVersion = astrNextParts(1).Trim
        '1.7.8.0
        Dim strMyVersionMajorNumber As String = ""
        Dim intMyVersionMajorNumber As Integer = -1
        Dim strMyVersionMinorNumber As String = ""
        Dim intMyVersionMinorNumber As Integer = -1
        Dim strMySubMinorNumber As String = ""
        Dim intMySubMinorNumber As Integer = -1
        Dim strMyBuildNumber As String = ""
        Dim intMyBuildNumber As Integer = -1

        astrNextParts = strVersion.Split(New Char() {"."c})
        ' A missing or non-numeric part shows the exception text and leaves that field and every
        ' later one at -1. For example, "1.7" gives major 1, minor 7, sub-minor -1 and build -1.
        Try
            strMyVersionMajorNumber = astrNextParts(0).Trim
            intMyVersionMajorNumber = CInt(strMyVersionMajorNumber)
            strMyVersionMinorNumber = astrNextParts(1).Trim
            intMyVersionMinorNumber = CInt(strMyVersionMinorNumber)
            strMySubMinorNumber = astrNextParts(2).Trim
            intMySubMinorNumber = CInt(strMySubMinorNumber)
            strMyBuildNumber = astrNextParts(3).Trim
            intMyBuildNumber = CInt(strMyBuildNumber)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try


        Dim strMinimumDLLVersionMajorNumber As String = ""
        Dim intMinimumDLLVersionMajorNumber As Integer = -1
        Dim strMinimumDLLVersionMinorNumber As String = ""
        Dim intMinimumDLLVersionMinorNumber As Integer = -1
        Dim strMinimumDLLVersionSubMinorNumber As String = ""
        Dim intMinimumDLLVersionSubMinorNumber As Integer = -1
        Dim strMinimumDLLVersionBuildNumber As String = ""
        Dim intMinimumDLLVersionBuildNumber As Integer = -1

        Dim strMinimumDLLVersion As String = ""

        strMinimumDLLVersion = SelectedDFMRuleSet.MinimumDLLVersion

        '1.7.8.0
        astrNextParts = strMinimumDLLVersion.Split(New Char() {"."c})
        ' Fields that fail to parse stay at -1 here as well. When both sides are -1 the comparison
        ' treats them as equal and moves on to the next field.
        Try
            strMinimumDLLVersionMajorNumber = astrNextParts(0).Trim
            intMinimumDLLVersionMajorNumber = CInt(strMinimumDLLVersionMajorNumber)
            strMinimumDLLVersionMinorNumber = astrNextParts(1).Trim
            intMinimumDLLVersionMinorNumber = CInt(strMinimumDLLVersionMinorNumber)
            strMinimumDLLVersionSubMinorNumber = astrNextParts(2).Trim
            intMinimumDLLVersionSubMinorNumber = CInt(strMinimumDLLVersionSubMinorNumber)
            strMinimumDLLVersionBuildNumber = astrNextParts(3).Trim
            intMinimumDLLVersionBuildNumber = CInt(strMinimumDLLVersionBuildNumber)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        ' The caller also writes the returned value into this field, so the result of this
        ' function is what it finally holds.
        blnIncorrectEZPCBQuoteVersionNumber = False

        If intMyVersionMajorNumber > intMinimumDLLVersionMajorNumber Then
            Return False
        ElseIf intMyVersionMajorNumber < intMinimumDLLVersionMajorNumber Then
            InformUserOfIncorrectVersionNumber(strVersion, strMinimumDLLVersion)
            Return True
        ElseIf intMyVersionMinorNumber > intMinimumDLLVersionMinorNumber Then
            Return False
        ElseIf intMyVersionMinorNumber < intMinimumDLLVersionMinorNumber Then
            InformUserOfIncorrectVersionNumber(strVersion, strMinimumDLLVersion)
            Return True
        ElseIf intMySubMinorNumber > intMinimumDLLVersionSubMinorNumber Then
            Return False
        ElseIf intMySubMinorNumber < intMinimumDLLVersionSubMinorNumber Then
            InformUserOfIncorrectVersionNumber(strVersion, strMinimumDLLVersion)
            Return True
        ElseIf intMyBuildNumber > intMinimumDLLVersionBuildNumber Then
            Return False
        ElseIf intMyBuildNumber < intMinimumDLLVersionBuildNumber Then
            InformUserOfIncorrectVersionNumber(strVersion, strMinimumDLLVersion)
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub ctsmiLogIn_ItemClick(ByVal sender As Object, ByVal tsicea As System.Windows.Forms.ToolStripItemClickedEventArgs)

        Select Case tsicea.ClickedItem.Name
            Case "ctsmiLogIn"
                Dim LoginForm As New LoginForm

                AddHandler LoginForm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_LoginForm

                LoginForm.UserName = strSmartDFMUserName

                ' The handler is attached only while the dialog is open, so the login form can set
                ' properties during login. It is detached after the dialog closes on every path.
                Dim DialogResult As DialogResult = LoginForm.ShowDialog
                Select Case DialogResult
                    Case DialogResult.OK 'LogIn was successful, so enable all the services
                        ctsmiLogIn.Enabled = False
                        ctsmiLogOut.Enabled = True

                    Case Else 'LogIn was Cancelled
                        ' A cancelled login turns beta mode off.
                        blnBetaMode = False
                End Select

                RemoveHandler LoginForm.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_LoginForm
                LoginForm.Dispose()

            Case "ctsmiLogOut"
                ToolStripSeparator11.Visible = False
                tsmiQuote_RetrieveFromServer.Enabled = False
                tsmiQuote_RetrieveFromServer.Visible = False
                tsmiQuote_UnlockJob.Enabled = False
                tsmiQuote_UnlockJob.Visible = False

                blnBetaMode = False

                AddDFMWelcomeControl()
                ' The flag is held True only while the vendor and editor names are pushed into the
                ' welcome control, then cleared again.
                DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = True
                DFMWelcomeControl.SelectedPCBVendorName = m_SelectedPCBVendorName
                DFMWelcomeControl.EditorName = strEditorName
                DFMWelcomeControl.DontRespondToComboBoxSelectedIndexChanged = False

                PopulateDFMRuleSetComboBox()

                'do this so that the WelcomeForm is brought to the
                'front, even if a userscontrol was on top

                DFMWelcomeControl.SendToBack()
                DFMWelcomeControl.SelectedDFMRuleSetName = m_SelectedDFMRuleSetName
                DFMWelcomeControl.BringToFront()

                ' blnBetaMode was set False a few lines above, so this always takes the Else
                ' branch and hides the beta button. The property takes the string "False", not a
                ' Boolean.
                If blnBetaMode = True Then
                Else
                    DFMWelcomeControl.ShowLaunchBetaButton = "False"
                End If

                ctsmiLogIn.Enabled = True
                ctsmiLogOut.Enabled = False

        End Select
    End Sub

    ''' <summary>
    ''' Always returns "OK".
    ''' </summary>
    Private Function LogInToSmartDFM() As String
        Dim strResult As String = "OK"

        Return strResult

    End Function

#End Region

#Region "Form Load"

    Private Sub Quote_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'The operations here now need to use the Installation directory.
        AddEventHandlers()

        ' All folders below are resolved relative to the folder holding this assembly, not the
        ' working directory.
        strMyInstallationDirectory = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        strHelpFilesDirectory = strMyInstallationDirectory & "\" & "Help Files"
        strDefaultDFMRuleSetsDirectory = strMyInstallationDirectory & "\" & "Default DFM Rule Sets"

        ' File.Exists returns False for a Nothing path. A failed delete only shows a message, and
        ' loading continues.
        If File.Exists(strEZQDiagnosticFileName) Then
            Try
                File.Delete(strEZQDiagnosticFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
        LoadForm()

    End Sub

    Private Sub LoadForm()
        'hide controls
        ToolStripSeparator11.Visible = False
        tsbDFMCheckList_SendMyFileToTeldeVan.Enabled = False
        btnSendToTeldeVan.Enabled = False

        tsmiQuote_RetrieveFromServer.Enabled = False
        tsmiQuote_RetrieveFromServer.Visible = False
        tsmiQuote_UnlockJob.Enabled = False
        tsmiQuote_UnlockJob.Visible = False

    End Sub

#End Region


    Private Function ChangeSelectedPCBVendor(ByVal strNewSelectedPCBVendorName As String) As String
        'This method should receive the Name of the PCBVendor component that the user has selected.  The SelectedPCBVendor Property is 
        'set to the actual component once an appropriate matching name is found in the PCB Manufacturer Collection.  This keeps the 
        'SelectedPCBVendor synchronized with the Name of the PCBVendor that is currently selected.

        Dim strResult As String = "OK"
        Dim blnFoundPCBVendor As Boolean = False

        ' With an empty collection this message is replaced by the "not found" text below, because
        ' the found flag is still False. The first vendor whose Name matches wins.
        ' SelectedPCBVendor is left unchanged when nothing matches.
        If m_PCBVendors.Count = 0 Then
            strResult = "No PCB Vendors were found in the PCB Vendors collection."
        Else
            For Each PCBVendor As PCBVendor In m_PCBVendors
                If PCBVendor.Name = strNewSelectedPCBVendorName Then
                    SelectedPCBVendor = PCBVendor
                    blnFoundPCBVendor = True
                    Exit For
                End If
            Next
        End If

        If blnFoundPCBVendor = False Then
            strResult = strNewSelectedPCBVendorName & " was not found in the PCB Vendor Collection."
        End If

        Return strResult
    End Function

#Region "StartNewQuote"
    Private Sub StartNewQuote()

        'These procedures rely on the Manufacture and Manufacturer ComboBoxes to be set for the file to open
        'This sub routine opens the default stackup stored in the DFM Rules xml file.

#Region "Determine if the User wants to save the existing quote"

        ' The prompt appears only when the quote is flagged unsaved and Save is enabled. Cancel
        ' leaves before any data is deleted. A failed save shows its message and also leaves
        ' before any data is deleted.
        If blnQuoteFileSaved = False Then
            'check menu save state to determine if the current quote has been saved
            If tsmiQuote_Save.Enabled = True Then
                'if the quote file has not been saved, ask the user if they would like to
                Select Case MessageBox.Show("Do you want to save the changes you've made to " & _
                                        Path.GetFileName(m_QuoteFileName) & "?", "File Not Saved", _
                                        MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                    Case Windows.Forms.DialogResult.Yes
                        Try
                            SaveMasterBinaryFile(m_QuoteFileName, lblDFMTitle.Text)
                            ' SaveMasterBinaryFile shows its own errors and sets the flag only
                            ' when the file was written.
                            If Not blnQuoteFileSaved Then Exit Sub
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                            Exit Sub
                        End Try
                    Case Windows.Forms.DialogResult.No
                        'do nothing
                    Case Windows.Forms.DialogResult.Cancel
                        'exit the sub
                        Exit Sub
                End Select
            End If
        End If

#End Region

        'clear the existing controls prior to loading new ones
        DoDFM("DeleteData, All")

        Dim strXMZFileToOpen As String = strDFMRulesDirectory & "\" & SelectedPCBVendor.Name & "\" & m_SelectedDFMRuleSetName & _
                                         ".xmz"
        Dim strDFMRuleSetXML As String = ""
        ' Decrypt and tree-view errors are only shown. InitializeQuote and NewQuote still run
        ' afterward.
        Try
            strDFMRuleSetXML = DecryptXMZFile(strXMZFileToOpen)
            BuildDFMTreeView(strDFMRuleSetXML, strXMZFileToOpen)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        'Initialize the Quote
        InitializeQuote()

        'Call DoDFM for NewQuote, which will instantiate an instance of dfmControl and do other necessary initializations for the application. 
        DoDFM("NewQuote")

    End Sub

#End Region


    Private Function ReadDFMResultsFile(ByVal strData As String) As Collection(Of String)

        Dim colDFMResults As New Collection(Of String)

        ' Splits on LF only. Trim removes a trailing CR, so "a\r\nb\r\n" yields "a", "b". Only the
        ' final empty entry is dropped; blank lines in the middle are kept. Empty input yields an
        ' empty collection.
        Dim strArray() As String = strData.Split(New Char() {Chr(10)})

        Dim intUpperBound As Integer = strArray.GetUpperBound(0)

        Dim intii As Integer

        For intii = 0 To intUpperBound
            colDFMResults.Add(strArray(intii).Trim)
        Next

        If colDFMResults.Count > 0 Then
            Dim intRemoveIndex As Integer = colDFMResults.Count - 1
            If colDFMResults.Item(intRemoveIndex) = "" Then
                colDFMResults.RemoveAt(intRemoveIndex)
            End If
        End If


        Return colDFMResults

    End Function

    Private Sub AddItemToDebugLog(ByVal strItemToAdd As String)
        ' The StreamWriter opens outside the Try, so a failure to open the file goes to the
        ' caller. Each call appends one line.
        Dim strFileName As String = "C:\Debug.txt"
        'Add an item to the debug log.
        Dim ostream As StreamWriter = New StreamWriter(strFileName, True)

        Try
            ostream.WriteLine(strItemToAdd)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ostream.Close()
        End Try

    End Sub

    Private Sub LoadDFMRuleSet()
#Region " Allows the User to Select a New DFM Rule Set "
        'This sub allows the user to select a new DFM Rule Set to load on this computer, and
        'allows it to be a default DFM Rule Set.
#Region " Get the File Names for the DFM Rule Sets to Open "

        Dim opfdDFMRuleSet As New OpenFileDialog
        With opfdDFMRuleSet
            .InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            .Filter = "DFM Rule Set Files (*.xmz)|*.xmz|All Files (*.*)|*.*"
            .Multiselect = True
        End With

        Dim dlgResult As DialogResult = opfdDFMRuleSet.ShowDialog

        Select Case dlgResult
            Case Windows.Forms.DialogResult.OK
                'Do Stuff
            Case Windows.Forms.DialogResult.Cancel
                Exit Sub
            Case Else
                Exit Sub
        End Select

#End Region
#Region "Copy DFM Rule Set Files to the RTF Files Directory"

        Dim strFileNames() As String = opfdDFMRuleSet.FileNames
        Dim strNamesOfDFMRuleSetFiles As String = ""

        Try

            For Each strFileName As String In strFileNames
                'Get the File Name Extension
                Select Case Path.GetExtension(strFileName)
                    Case ".xmz"
                        'do nothing to allow more above these
                    Case Else
                        MessageBox.Show("You can only load DFM Rule Set files with a "".xmz"" extension.", _
                                        "Invalid Extension", MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                        Exit Sub
                End Select
                'Check to see if objects in installation directories' DFM Rules directory exist.  If not, create them.
                'Create the new File path for each file (for each Manufacturer), and create a subdirectory in next if one is not already present.
                Dim strVendorName As String = GetPCBVendorNameFromXMZFile(strFileName)
                If strVendorName = "" Then
                    Exit Sub
                End If
                Dim strDefaultDFMRulesVendorDirectory As String = strDFMRulesDirectory & "\" & strVendorName
                If (Directory.Exists(strDefaultDFMRulesVendorDirectory) = False) Then
                    Try
                        Directory.CreateDirectory(strDefaultDFMRulesVendorDirectory)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        Exit Sub
                    End Try

                End If

                Dim strOfflineDFMRuleSetsVendorDirectory As String = strOfflineDFMRuleSets & "\" & strVendorName
                If (Directory.Exists(strOfflineDFMRuleSetsVendorDirectory) = False) Then
                    Try
                        Directory.CreateDirectory(strOfflineDFMRuleSetsVendorDirectory)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                        Exit Sub
                    End Try

                End If

#End Region
#Region "Determine if the DFM Rule Set file already exists in RTF Files directory; if not, copy it there"
                Dim strNewFileLocationAndName As String = ""

                'Get the File Name and Path to the new location; see if it exists
                strNewFileLocationAndName = strDefaultDFMRulesVendorDirectory & "\" & Path.GetFileName(strFileName)
                ' The copy into the rules directory happens only when the file is absent or the
                ' user agrees to overwrite it.
                If File.Exists(strNewFileLocationAndName) = False Then
                    'if RTF file does not exist at this location, copy the file to this location
                    File.Copy(strFileName, strNewFileLocationAndName)
                    'add the RTF Rule Set file name to a list for display at the end of this sub
                    If strNamesOfDFMRuleSetFiles = "" Then
                        ' Each loaded file adds one "Vendor; file.xmz" line to the summary, with
                        ' lines separated by CRLF.
                        strNamesOfDFMRuleSetFiles = strNamesOfDFMRuleSetFiles & strVendorName & "; " & Path.GetFileName(strNewFileLocationAndName)
                    Else
                        strNamesOfDFMRuleSetFiles = strNamesOfDFMRuleSetFiles & vbCrLf & strVendorName & "; " & Path.GetFileName(strNewFileLocationAndName)
                    End If
                Else
                    'if RTF Rule Set file already exists at this location, Ask if the user wants to overwrite it
                    Select Case MessageBox.Show("The file " & strNewFileLocationAndName & _
                                                " already exists." & vbCrLf & vbCrLf & "Do you want to " & _
                                                "overwrite it?", "File Already Exists", _
                                                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            'User wants to overwrite the old file
                            File.Copy(strFileName, strNewFileLocationAndName, True)
                            'add the RTF Rule Set file name to a list for display at the end of this sub
                            If strNamesOfDFMRuleSetFiles = "" Then
                                strNamesOfDFMRuleSetFiles = strNamesOfDFMRuleSetFiles & strVendorName & "; " & Path.GetFileName(strNewFileLocationAndName)
                            Else
                                strNamesOfDFMRuleSetFiles = strNamesOfDFMRuleSetFiles & vbCrLf & _
                                                            strVendorName & "; " & Path.GetFileName(strNewFileLocationAndName)
                            End If
                        Case Windows.Forms.DialogResult.No
                            'User does not want to overwrite the old file
                    End Select
                End If

                'Now the User will know that the file will exist in the RTF Rule Sets Directory, regardless of what they did above.

#End Region

#Region "Create an Offline Stackup File for the new Stackup if one does not exist."

                'Create an Empty Quote.xyz file for this Stackup if one does not exist
                strNewFileLocationAndName = strOfflineDFMRuleSetsVendorDirectory & "\" & Path.GetFileName(strFileName)
                ' The offline copy always overwrites, whatever the user answered above.
                File.Copy(strFileName, strNewFileLocationAndName, True)

#End Region
            Next

            MessageBox.Show("The following DFM Rule Set files were loaded:" & ControlChars.CrLf & _
                            ControlChars.CrLf & strNamesOfDFMRuleSetFiles & ControlChars.CrLf & _
                            ControlChars.CrLf & _
                            "EZPCBQuote must be restarted to use the new" & ControlChars.CrLf & _
                            "DFM Rule Sets." & ControlChars.CrLf & _
                            ControlChars.CrLf & "Please restart EZPCBQuote after it closes.", _
                            "DFM Rule Sets Loaded", MessageBoxButtons.OK, MessageBoxIcon.Information)

            DoDFM("DFMCancel")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
#End Region
    End Sub

    Private Function GetPCBVendorNameFromXMZFile(ByVal strXMZFileName As String) As String
        'This file assumes that the XMZ file has an encrypted header file.  If it does not then I am in trouble here.
        Dim strPCBVendorName As String = ""

        ' Decryption runs outside this Try, so its exceptions go to the caller. Parse errors
        ' inside show a message and return "".
        Dim strData As String = DecryptXMZFile(strXMZFileName)
        Try
            Dim xdocDFMParameters As New XmlDocument

            xdocDFMParameters.LoadXml(strData)

            Dim xnodeDFMHeader As XmlNode = XMLReportFile.GetXMLNode(xdocDFMParameters, "DFMHeader")

            ' A result equal to the document element is treated as "no DFMHeader", and the name
            ' stays "".
            If xnodeDFMHeader IsNot xdocDFMParameters.DocumentElement Then
                If xnodeDFMHeader.HasChildNodes = True Then

                    Dim childnode As XmlNode
                    For Each childnode In xnodeDFMHeader.ChildNodes
                        Select Case childnode.Name

                            ' Only the first PCBVendorName child is used.
                            Case "PCBVendorName"
                                strPCBVendorName = childnode.InnerText
                                Exit For
                            Case Else
                                'No other names w/ elements
                        End Select
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strPCBVendorName

    End Function


    Private Function OpenCheckMyDesignFile(ByVal strFileNameToOpen As String) As String

        Dim strResult As String = "OK"

        Dim DFMReportViewerAndPrinter As New DFMReportViewerAndPrinter

        '10.35.1 - Fake out the DFMReportViewerAndPrinter into treating the file as
        'an Analze My Design file, when it is loaded.
        DFMReportViewerAndPrinter.DataSource = "AnalyzeMyDesign"
        DFMReportViewerAndPrinter.TempDirectory = TempDirectory
        '10.22 - Used for Serial Number printing
        DFMReportViewerAndPrinter.XMZFormName = strXMZFormFileName
        '10.23 - Pass the XMLString (of the dlls) to the viewer
        DFMReportViewerAndPrinter.XMLString = DecryptXMZFile(strXMZFormFileName)
        DFMReportViewerAndPrinter.DFMRuleSetCultureName = m_DFMRuleSetCultureName

        AddHandler DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter

        ' Working areas wider than 850 pixels get a width of 750; narrower ones keep their own
        ' width. For example, 1920 becomes 750 and 800 stays 800. The height is always the full
        ' working-area height.
        Dim sizeScreenResolution As New Size(My.Computer.Screen.WorkingArea.Width, My.Computer.Screen.WorkingArea.Height)

        If sizeScreenResolution.Width > 850 Then
            sizeScreenResolution.Width = 750
        End If

        DFMReportViewerAndPrinter.Size = sizeScreenResolution
        DFMReportViewerAndPrinter.Location = New Point(50, 50)
        ' This is modal. The handler is removed and the Analyze My Design step runs only after the
        ' viewer closes, on every path.
        DFMReportViewerAndPrinter.ShowDialog()

        RemoveHandler DFMReportViewerAndPrinter.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_DFMReportViewerAndPrinter
        DFMReportViewerAndPrinter.Dispose()

        'OpenAnalyzeMyDesign is the same for all users, as far as I know.  It does not how the user will deal with the ReportViewer.
        OpenAnalyzeMyDesignFromCheckMyDesign()

        ' Always "OK"; failures inside the viewer are not reported through this value.
        Return strResult
    End Function
#End Region


End Class
