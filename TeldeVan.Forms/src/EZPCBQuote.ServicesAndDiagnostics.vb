Imports System
Imports System.IO
Imports System.ComponentModel.Design
Imports System.Collections.specialized
Imports System.Diagnostics
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports TeldeVan.DFMControls
Imports System.Text
Imports System.Data.OleDb
Imports Ionic.Zip
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Xml
Imports System.Xml.Schema

Partial Public Class EZPCBQuote
    Inherits UserControl

#Region " Private Sub UpdateStatusFromXMLFile() "
    ''' <summary>
    ''' Refreshes the DFM status icons in tvDFM from the DFMResults section of the decrypted XMZ
    ''' file, using only the rule set whose Name matches SelectedDFMRuleSet.RuleSetName.
    ''' </summary>
    Private Sub UpdateStatusFromXMLFile()
        ' This procedure updates the DFM status of the Treenodes in tvDFM from the DFMResults section in the XMZ file
        Dim docDFM As XmlDocument = New XmlDocument
        Dim strXMLResults As String
        Try
            ' If the XML fails to parse, the message is shown and docDFM stays empty, so the
            ' lookup below works on an empty document.
            strXMLResults = DecryptXMZFile(strXMZFormFileName)
            docDFM.LoadXml(strXMLResults)  'Refresh the XMLDocument 
        Catch objXmlException As XmlException
            MessageBox.Show(objXmlException.Message)
        End Try

        Dim rootnodeDFM As XmlNode
        rootnodeDFM = Nothing

        'Attempt to get a node named "DFMResults".
        Dim eleDFMResults As XmlNode
        ' The path is passed as one comma-separated string of element names, outermost first.
        eleDFMResults = XMLReportFile.GetXMLNode(docDFM, "AnalyzeMyDesign, DFMResults")

        'If and only if the XmlNode named "DFMResults" has children, then do the following
        If Not eleDFMResults Is docDFM.DocumentElement Then
            ' All the work is skipped unless the lookup returned a node other than the document
            ' element and that node has children.
            If eleDFMResults.HasChildNodes Then

                For Each chdDFMResults As XmlNode In eleDFMResults.ChildNodes
                    ' Only the first Name child of a DFMRuleSet decides whether it matches,
                    ' because both branches exit the inner loop. The outer loop keeps going, so if
                    ' several rule sets share the selected name, the last one wins.
                    If chdDFMResults.Name = "DFMRuleSet" Then
                        If chdDFMResults.HasChildNodes Then
                            For Each childNode As XmlNode In chdDFMResults.ChildNodes
                                Select Case childNode.Name
                                    Case "Name"
                                        If childNode.InnerText = SelectedDFMRuleSet.RuleSetName Then
                                            rootnodeDFM = chdDFMResults
                                            Exit For
                                        Else
                                            Exit For
                                        End If
                                End Select
                            Next

                        End If

                    End If

                Next chdDFMResults

                Dim DFMResultsSection As XmlNode = rootnodeDFM
                ' No rule set matched the selected name, so the tree is left unchanged.
                If DFMResultsSection Is Nothing Then Exit Sub

                ' These three values carry over from one DFMRule to the next. A rule with no Name
                ' reuses the previous rule's name, and an unrecognised Status text keeps the
                ' previous icon index (the first one is -1).
                Dim strDFMName As String = ""
                Dim intDFMStatus As Integer = -1
                Dim blnFoundDFM As Boolean = False
                For Each DFMResult As XmlNode In DFMResultsSection.ChildNodes
                    Select Case DFMResult.Name
                        ' The rule set's own Name was already used for matching above, so it is
                        ' ignored here.
                        Case "Name"
                        Case "DFMRule"
                            If DFMResult.HasChildNodes Then
                                For Each DFMResultsSettings As XmlNode In DFMResult.ChildNodes
                                    Select Case DFMResultsSettings.Name
                                        Case "Name"
                                            strDFMName = DFMResultsSettings.InnerText
                                        ' The tree is updated when Status is read, so within each
                                        ' DFMRule the Name element must come before Status.
                                        ' Otherwise the icon lands on the previous rule's node.
                                        Case "Status"
                                            Select Case DFMResultsSettings.InnerText 'Status can be OK, Warning, or Error
                                                Case "OK"
                                                    ' The DFM_Item values are used directly as
                                                    ' ImageIndex and SelectedImageIndex, so they must
                                                    ' match the order of images in the tree's image
                                                    ' list.
                                                    intDFMStatus = DFM_Item.Check_OK
                                                Case "Warning"
                                                    intDFMStatus = DFM_Item.Warning
                                                Case "Error"
                                                    intDFMStatus = DFM_Item.Cross_Error
                                            End Select

                                            ' Only second-level nodes are searched: each top-level
                                            ' node's children are compared by Name. The search
                                            ' stops at the first node whose Name equals
                                            ' strDFMName, even if the same key also appears under
                                            ' a later top-level node.
                                            For Each tnCustomer As TreeNode In tvDFM.Nodes
                                                If tnCustomer.Nodes.Count > 0 Then
                                                    blnFoundDFM = False
                                                    For Each tnDFMRuleSet As TreeNode In tnCustomer.Nodes
                                                        If tnDFMRuleSet.Name = strDFMName Then
                                                            tnDFMRuleSet.ImageIndex = intDFMStatus
                                                            tnDFMRuleSet.SelectedImageIndex = intDFMStatus
                                                            blnFoundDFM = True
                                                            Exit For
                                                        End If
                                                    Next
                                                    If blnFoundDFM = True Then Exit For
                                                End If
                                            Next tnCustomer

                                        ' The count elements are recognised but ignored here; this
                                        ' method only updates tree icons.
                                        Case "ErrorQty"

                                        Case "WarningQty"

                                        Case "ErrorQty_LowestCost"

                                        Case "ErrorQty_MediumCost"

                                        Case "ErrorQty_HighestCost"

                                        Case "WarningQty_LowestCost"

                                        Case "WarningQty_MediumCost"

                                        Case "WarningQty_HighestCost"

                                    End Select

                                Next
                            End If
                    End Select
                Next DFMResult

                ' Called once after all rule icons are set, so the folder images are based on the
                ' updated child icons.
                SetTreeViewFolderImage()

                ' Every branch of this Select is empty, so calling GetDFMStatus here has no effect
                ' beyond whatever that call itself does.
                Select Case GetDFMStatus()
                    Case "OK"

                    Case "Warning"

                    Case "Question"

                    Case "Error"

                End Select
            End If
        End If
    End Sub
#End Region

#Region " Private Sub SavePostEventCollectionToFile() "
    ''' <summary>
    ''' Persists the pending post events as a single encrypted file, EZSystem.bin, in the data
    ''' directory. PopulatePostEventCollectionFromFile reads it back with the same key derivation.
    ''' </summary>
    Private Sub SavePostEventCollectionToFile()
        'This procedure takes the cstrPostEventCollection each string gets added to the strToSave separated by a|
        'The strToSave string gets encrypted and output to a file called EZSystem.bin
        Dim strOutFileName As String = strDataDirectory & "\EZSystem.bin"
        Dim strToSave As String = ""
        'Concatenate all the postevents into one string that will be encrypted.
        If cstrPostEventCollection.Count <> 0 Then
            ' Items are joined with "| ", so {"A","B","C"} becomes "A| B| C". The loader splits on
            ' "|" and trims each piece, which restores the items, so no item may itself contain
            ' "|". An empty collection writes nothing and leaves any earlier file untouched.
            strToSave = cstrPostEventCollection.Item(0)
            If cstrPostEventCollection.Count > 1 Then
                For intLoop = 1 To cstrPostEventCollection.Count - 1
                    strToSave = strToSave + "| " + cstrPostEventCollection.Item(intLoop)
                Next intLoop
            End If
        Else
            Exit Sub
        End If

        ' Key and IV derivation must stay the same as in PopulatePostEventCollectionFromFile: same
        ' password, same salt, same lengths, and key requested before IV. Otherwise the saved file
        ' cannot be decrypted.
        Dim objRijndaelManaged As SymmetricAlgorithm = New RijndaelManaged
        Dim strEncryptionKey As String = "REPLACE_WITH_ENCRYPTION_KEY"
        Dim bytEncryptionSalt As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0} 'Replace with the salt of this installation
        Dim pwdEZPCBQuote As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(strEncryptionKey, bytEncryptionSalt)
        Dim bKeyLength As Integer = 0
        Dim bBlockLength As Integer = 0

        Try
            ' RijndaelManaged's smallest legal key and block size is 128 bits, so both lengths
            ' come out as 128 / 8 = 16 bytes. The IV is the 16 bytes that follow the key in the
            ' same derived-byte stream.
            bKeyLength = CInt(objRijndaelManaged.LegalKeySizes(0).MinSize / 8)
            bBlockLength = CInt(objRijndaelManaged.LegalBlockSizes(0).MinSize / 8)
            objRijndaelManaged.Key = pwdEZPCBQuote.GetBytes(bKeyLength)
            objRijndaelManaged.IV = pwdEZPCBQuote.GetBytes(bBlockLength)
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try

        Dim fstreEZPCBQuote As FileStream = Nothing
        Try
            Dim bytOutput() As Byte = encoding.GetBytes(strToSave)
            ' FileMode.Create truncates an existing file, so each save replaces the previous
            ' contents rather than appending.
            fstreEZPCBQuote = New FileStream(strOutFileName, FileMode.Create)
            fstreEZPCBQuote.SetLength(0)
            Dim cryptostream As CryptoStream = New CryptoStream(fstreEZPCBQuote, objRijndaelManaged.CreateEncryptor, CryptoStreamMode.Write)
            cryptostream.Write(bytOutput, 0, bytOutput.Length)
            ' Closing the CryptoStream flushes the final padded block. It has to happen before the
            ' FileStream is closed, or the last block would be missing and decryption would fail.
            If (Not cryptostream Is Nothing) Then cryptostream.Close()
            fstreEZPCBQuote.Close()
        Catch expError As Exception
            MessageBox.Show(expError.Message)
            If Not fstreEZPCBQuote Is Nothing Then fstreEZPCBQuote.Close()
        End Try

    End Sub
#End Region

#Region " Private Function PopulatePostEventCollectionFromFile() "
    ''' <summary>
    ''' Rebuilds cstrPostEventCollection from EZSystem.bin. It returns True only when the decrypted
    ''' text is longer than 1000 characters, and False when the file is absent or smaller.
    ''' </summary>
    Private Function PopulatePostEventCollectionFromFile() As Boolean
        'This procedure deserailizes an encrypted string of delimited commands
        'These commands are then added one by one to the cstrPostEventCollection
        Dim blnFileWasTooBig As Boolean = False
        Dim strInFileName As String = strDataDirectory & "\EZSystem.bin"
        Dim strPostEventCollectionContents As String = ""
        If File.Exists(strInFileName) Then
            ' The collection is cleared only when the file exists, so a missing file leaves the
            ' in-memory events as they were.
            If cstrPostEventCollection.Count <> 0 Then cstrPostEventCollection.Clear()
            Dim objRijndaelManaged As SymmetricAlgorithm = New RijndaelManaged
            Dim strEncryptionKey As String = "REPLACE_WITH_ENCRYPTION_KEY"
            Dim bytEncryptionSalt As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0} 'Replace with the salt of this installation
            Dim pwdEZPCBQuote As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(strEncryptionKey, bytEncryptionSalt)
            Dim bKeyLength As Integer = 0
            Dim bBlockLength As Integer = 0
            Dim cryptostream As CryptoStream

            Try
                bKeyLength = CInt(objRijndaelManaged.LegalKeySizes(0).MinSize / 8)
                bBlockLength = CInt(objRijndaelManaged.LegalBlockSizes(0).MinSize / 8)
                objRijndaelManaged.Key = pwdEZPCBQuote.GetBytes(bKeyLength)
                objRijndaelManaged.IV = pwdEZPCBQuote.GetBytes(bBlockLength)
            Catch expError As Exception
                MessageBox.Show(expError.Message)
            End Try

            Dim fstreEZPCBQuote As FileStream = Nothing
            Try
                fstreEZPCBQuote = New FileStream(strInFileName, FileMode.Open)
                ' VB array bounds are inclusive, so the buffer holds Length + 1 bytes. Decrypted
                ' plaintext is never longer than the ciphertext, so this is enough.
                Dim bytOutput(0 To CInt(fstreEZPCBQuote.Length)) As Byte
                cryptostream = New CryptoStream(fstreEZPCBQuote, objRijndaelManaged.CreateDecryptor, CryptoStreamMode.Read)
                Dim intTotalRead As Integer = 0
                ' CryptoStream can return fewer bytes than requested, so reading repeats until
                ' Read returns 0. Each read appends at intTotalRead.
                Dim intRead As Integer = cryptostream.Read(bytOutput, 0, CInt(fstreEZPCBQuote.Length))
                While intRead > 0
                    intTotalRead += intRead
                    intRead = cryptostream.Read(bytOutput, intTotalRead, bytOutput.Length - intTotalRead)
                End While
                strPostEventCollectionContents = encoding.GetString(bytOutput, 0, intTotalRead)
                ' The 1000 limit counts characters of decoded text, not bytes in the file.
                If strPostEventCollectionContents.Length > 1000 Then blnFileWasTooBig = True
                If (Not cryptostream Is Nothing) Then cryptostream.Close()
                fstreEZPCBQuote.Close()
            Catch expError As Exception
                MessageBox.Show(expError.Message)
                If Not fstreEZPCBQuote Is Nothing Then fstreEZPCBQuote.Close()
            End Try

            ' If decryption failed, the contents are still "", so Split yields one empty string
            ' and the collection gets a single "" item.
            astrNextParts = strPostEventCollectionContents.Split(CType("|", Char()))
            For intLoop = 0 To astrNextParts.GetUpperBound(0)
                cstrPostEventCollection.Add(astrNextParts(intLoop).Trim())
            Next
        End If
        Return blnFileWasTooBig
    End Function
#End Region

#Region " Private Sub IfNecessarySendPostEventCollection() "
    ''' <summary>
    ''' Sends post events only when the restored contents exceeded the 1000-character threshold; a
    ''' smaller file is still loaded into the collection but not sent.
    ''' </summary>
    Private Sub IfNecessarySendPostEventCollection()
        'If necessary, check for old postevents and if found, then send the postevent collection
        'Note - the collection will be encrypted before saving to a file.
        'First the collection will be deserialized. Then after everything is online, then send the collection
        If PopulatePostEventCollectionFromFile() Then
            'Send the cstrPostEventCollection to the web server
            PostWebCommEvent(True) 'Always send asynchronously.    
        End If
    End Sub
#End Region

#Region " Private Sub ShowFloatingErrorDialog(ByVal blnOpenExpanded As Boolean) "
    ''' <summary>
    ''' Opens frmShowNextError without blocking, pre-filled from UC and the current dialog location.
    ''' blnOpenExpanded is passed through to the form unchanged.
    ''' </summary>
    Private Sub ShowFloatingErrorDialog(ByVal blnOpenExpanded As Boolean)
        'Show a rule and it's errors in a floating non-modal dialog
        Dim frmDFMErrors As New frmShowNextError
        ' Both events are subscribed before Show so that anything the dialog raises from its first
        ' moment reaches this control.
        AddHandler frmDFMErrors.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromfrmShowNextError
        AddHandler frmDFMErrors.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_FloatingErrorDialog
        frmDFMErrors.Text = "DFM Errors - " & lblDFMTitle.Text
        frmDFMErrors.SelectedDFMRuleName = UC.Name
        frmDFMErrors.ErrorCount = UC.ErrorQty
        frmDFMErrors.ErrorCount_LowestCost = UC.ErrorQty_LowestCost
        frmDFMErrors.ErrorCount_MediumCost = UC.ErrorQty_MediumCost
        frmDFMErrors.ErrorCount_HighestCost = UC.ErrorQty_HighestCost
        frmDFMErrors.WarningCount = UC.WarningQty
        frmDFMErrors.WarningCount_LowestCost = UC.WarningQty_LowestCost
        frmDFMErrors.WarningCount_MediumCost = UC.WarningQty_MediumCost
        frmDFMErrors.WarningCount_HighestCost = UC.WarningQty_HighestCost
        frmDFMErrors.ErrorMarkersCollection = UC.ErrorMarkers
        frmDFMErrors.LabelDetailsCollection = UC.LabelDetails
        frmDFMErrors.TempDirectory = TempDirectory
        frmDFMErrors.OpenExpanded = blnOpenExpanded
        frmDFMErrors.MyLocation = FloatingDialogLocation
        frmDFMErrors.SelectedCostType = UC.SelectedCostType
        ' DFMErrors is overwritten on each call, so only the most recently opened dialog stays
        ' reachable through it.
        DFMErrors = frmDFMErrors 'Hold a reference so other functions in EZPCBQuote can directly access the dialog's methods and properties
        frmDFMErrors.Show() 'Must be Show; not ShowDialog() so the formclosing event can be seen by EZPCBQuote.

    End Sub
#End Region

#Region " Private Function ConnectToQuoteService() As String "
    ''' <summary>
    ''' Updates the stored quote parameters for the selected vendor, encrypts them back to disk,
    ''' then opens the vendor's web page. It returns "OK" regardless of what happened along the way.
    ''' </summary>
    Private Function ConnectToQuoteService() As String
        Dim docQuoteParameters As XmlDocument = New XmlDocument
        Dim strQuoteParametersXML As String
        Select Case SelectedPCBVendor.Name
            ' For this vendor no parameter file is read or rewritten; control goes straight to
            ' ConnectToServer.
            Case "LeitOn GmbH"

            Case Else
                Try
                    ' Only XmlException is caught here. A failure to parse leaves
                    ' docQuoteParameters empty, and the rewrite block below is then skipped.
                    strQuoteParametersXML = DecryptXMZFile(strQuoteParametersFileName)
                    docQuoteParameters.LoadXml(strQuoteParametersXML)  'Refresh the XMLDocument
                Catch objXmlException As XmlException
                    MessageBox.Show(objXmlException.Message)
                End Try
        End Select
        Select Case SelectedPCBVendor.Name
            Case "LeitOn GmbH"

            Case Else
                Dim eleQuoteParameters As XmlNode = Nothing
                If docQuoteParameters.HasChildNodes Then
                    For Each nodRoot As XmlNode In docQuoteParameters.ChildNodes
                        Select Case nodRoot.Name
                            ' Either root element name is accepted.
                            Case "QuoteParameters", "EZPCBQuoteExcelQuoteParameters"
                                If nodRoot.HasChildNodes Then
                                    For Each chdQuoteParameterSetting As XmlNode In nodRoot.ChildNodes
                                        Select Case chdQuoteParameterSetting.Name
                                            Case "QuoteWindowWidth"
                                                ' Only QuoteWindowWidth and PCBSource are rewritten;
                                                ' other settings are kept as loaded.
                                                chdQuoteParameterSetting.InnerText = ""
                                                chdQuoteParameterSetting.InnerText = strQuoteWindowWidth
                                            Case "PCBSource"
                                                chdQuoteParameterSetting.InnerText = ""

                                                ' The source is chosen from m_SelectedPCBVendorName,
                                                ' not SelectedPCBVendor.Name as above. An unknown
                                                ' name shows the alert and leaves the element empty,
                                                ' so strPCBSource becomes "".
                                                Select Case m_SelectedPCBVendorName
                                                    Case "LeitOn GmbH"
                                                        chdQuoteParameterSetting.InnerText = "Germany"
                                                    Case "RalneRio"
                                                        chdQuoteParameterSetting.InnerText = "China"
                                                    Case "Advanced Circuits"
                                                        chdQuoteParameterSetting.InnerText = "US"
                                                    Case "RB Design"
                                                        chdQuoteParameterSetting.InnerText = "USQuickTurn"
                                                    Case Else
                                                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; ConnectToQuoteService", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                End Select
                                                ' strPCBSource is read later by ConnectToServer when
                                                ' it builds the vendor URL, so it must be set before
                                                ' that call.
                                                strPCBSource = chdQuoteParameterSetting.InnerText
                                        End Select
                                    Next
                                    strQuoteParameters = docQuoteParameters.InnerXml 'Save the updated QuoteParameters for future postevent collection
                                    Try
                                        EncryptXMLString(docQuoteParameters.InnerXml, strQuoteParametersFileName)
                                        ' The loop stops after the first root that is written
                                        ' successfully. If encryption throws, the loop moves on to
                                        ' any later root node.
                                        Exit For
                                    Catch expError As Exception
                                        MessageBox.Show(expError.Message)
                                    End Try
                                End If
                        End Select
                    Next
                End If
        End Select
        ConnectToServer(SelectedPCBVendor.ID)
        Return "OK"
    End Function
#End Region

#Region " Private Sub ConnectToServer(ByVal strVendorID as String) "
    ''' <summary>
    ''' Opens the vendor's quote page in the default browser through the shell. Vendor IDs other
    ''' than those listed do nothing.
    ''' </summary>
    Private Sub ConnectToServer(ByVal strVendorID As String)
        Select Case strVendorID
            Case "300"
                'Prompt to login to web server in impersonation of an unknown user.
                'This will build a URL on the new site and allow browsing to the customer's data without logging into the web site.
                If m_JobNumber <> "" Then
                    ' With a job number, the encrypted job string is URL-escaped into the login
                    ' URL so the site can open that job directly. The resulting Uri is kept in
                    ' myLoginWithJobNumberURL.
                    Dim strEncryptedJobNumberString As String = Me.GetEncryptedJobNumberString(Me.JobNumber)
                    Dim strLoginURL As String = strRootURL & "/quote/login/login.aspx?hdr=no&encargs=" & Uri.EscapeDataString(strEncryptedJobNumberString)
                    myLoginWithJobNumberURL = New Uri(strLoginURL)
                    Try
                        Dim wbTest As Process = Process.Start(strLoginURL)
                    Catch expError As Exception
                        MessageBox.Show(expError.Message)
                    End Try
                Else
                    Try
                        ' Without a job number, the generic myLoginURL is opened instead.
                        Dim wbTest As Process = System.Diagnostics.Process.Start(myLoginURL.ToString)
                    Catch expError As Exception
                        MessageBox.Show(expError.Message)
                    End Try
                End If
            Case "790", "820", "850" 'EZPCB Vendors
                Dim strWebsiteInExcelURL As String = ""
                strWebsiteInExcelURL = "https://shop.quoteportal.example/pl_quote.php"
                'Add job number as a parameter to the URL for future processing
                strWebsiteInExcelURL &= "?job="
                ' Both query values are escaped with Uri.EscapeDataString, so spaces or "&" in the
                ' job number or source cannot break the query string.
                strWebsiteInExcelURL &= Uri.EscapeDataString(m_JobNumber)
                strWebsiteInExcelURL &= "&PCBSource="
                strWebsiteInExcelURL &= Uri.EscapeDataString(strPCBSource)
                Try
                    ' The parameters are stored on the server before the page opens. If storing
                    ' throws, the browser is not launched and the error is shown.
                    StoreQuoteParametersOnServer(m_JobNumber, strQuoteParameters)

                    Dim objPopup As Process = Process.Start(strWebsiteInExcelURL)
                Catch expError As Exception
                    MessageBox.Show(expError.Message)
                End Try

        End Select
    End Sub
#End Region

#Region " Private Sub SaveDecryptedBinFile(ByVal strFileNameToSave As String) "
    ''' <summary>
    ''' Lets the user pick a .bin path, then asks DoDFM to write it. The suggested name is the given
    ''' file's base name with .bin, and the chosen folder becomes the next default.
    ''' </summary>
    Private Sub SaveDecryptedBinFile(ByVal strFileNameToSave As String)
        Try
            Dim ofdMyFileDialog As New SaveFileDialog
            ofdMyFileDialog.InitialDirectory = strMyBinFilesDirectory
            ofdMyFileDialog.Filter = "TeldeVan bin file (*.bin)|*.bin|All Files (*.*)|*.*"
            ofdMyFileDialog.FileName = Path.GetFileNameWithoutExtension(strFileNameToSave) & ".bin"
            Select Case ofdMyFileDialog.ShowDialog()
                Case DialogResult.OK
                    ' The command is a comma-separated string: the operation name, the chosen
                    ' path, then the fixed options "All, False, All".
                    DoDFM("SaveBinFile, " & ofdMyFileDialog.FileName & ", All, False, All")
                    strMyBinFilesDirectory = Path.GetDirectoryName(ofdMyFileDialog.FileName)
                    ' Persisting the config file keeps the remembered folder across sessions.
                    SaveConfigFile(strSavedSettingsFileName, False) 'Save the config file but without the popup menu
                    If EZQMFG_ID <> "" Then
                    End If
                Case DialogResult.Cancel
            End Select
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try
    End Sub
#End Region

#Region " Private Sub SaveDecryptedBinFileFromAnalyzeMyDesign(ByVal strFileNameToSave As String) "
    ''' <summary>
    ''' Same flow as SaveDecryptedBinFile, but it remembers the folder in
    ''' AnalyzeMyDesignSaveDirectory and does not write the config file.
    ''' </summary>
    Private Sub SaveDecryptedBinFileFromAnalyzeMyDesign(ByVal strFileNameToSave As String)
        Try
            Dim ofdMyFileDialog As New SaveFileDialog
            ofdMyFileDialog.InitialDirectory = AnalyzeMyDesignSaveDirectory
            ofdMyFileDialog.Filter = "TeldeVan bin file (*.bin)|*.bin|All Files (*.*)|*.*"
            ofdMyFileDialog.FileName = Path.GetFileNameWithoutExtension(strFileNameToSave) & ".bin"
            Select Case ofdMyFileDialog.ShowDialog()
                Case DialogResult.OK
                    DoDFM("SaveBinFile, " & ofdMyFileDialog.FileName & ", All, False, All")
                    AnalyzeMyDesignSaveDirectory = Path.GetDirectoryName(ofdMyFileDialog.FileName)
                Case DialogResult.Cancel
            End Select
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try
    End Sub
#End Region

#Region " Private Sub SaveEZQDiagnosticFile(ByVal strNewOrAppend as String) "
    'Each time a pcb is loaded, saves the diagnostic messages of the previous file (if any) and the current config settings to an EZQ Diagnostic File for future review
    Private Sub SaveEZQDiagnosticFile(ByVal strNewOrAppend As String)
        'strNewOrAppend is either New or Append and depending upon it's value, will either open a new file or append to an existing file
        'If strNewOrAppend = New then open a new file and write the diagnostics array.
        'If strNewOrAppend = Append then append the diagnostics array.
        Dim blnAppend As Boolean = False
        ' Any value other than "New" or "Append" falls through with blnAppend False, so the file
        ' is overwritten.
        Select Case strNewOrAppend
            Case "New"
                blnAppend = False
            Case "Append"
                blnAppend = True
        End Select
        Dim strm As StreamWriter
        ' The writer is opened outside the Try, so a failure to open the diagnostic file is not
        ' caught here.
        strm = New StreamWriter(strEZQDiagnosticFileName, blnAppend)
        Dim strmConfig As StreamReader = Nothing
        Try
            strmConfig = New StreamReader(strSavedSettingsFileName)
            strm.WriteLine("TeldeVan EZQ Diagnostic File")
            strm.WriteLine("")
            strm.WriteLine("**********************Begin Diagnostic Contents**********************")
            strm.WriteLine("")
            ' Each message is indented by three spaces, so messages stand apart from the banner
            ' lines.
            For Each strDiagnosticMessage As String In cstrEZQDiagnosticContents
                strm.WriteLine("   " & strDiagnosticMessage)
            Next
            strm.WriteLine("***********************End Diagnostic Contents***********************")
            strm.WriteLine("")
            strm.WriteLine("")
            strm.WriteLine("")
            strm.WriteLine("**********************Begin Configfile Contents**********************")
            ' The saved settings file is copied line by line after the diagnostics, so each record
            ' holds both the messages and the config in force.
            While strmConfig.Peek <> -1
                strm.WriteLine(strmConfig.ReadLine())
            End While
            strmConfig.Close()
            strm.WriteLine("***********************End Configfile Contents***********************")

            strm.Close()
        Catch expError As Exception
            MessageBox.Show(expError.Message)
            If Not strmConfig Is Nothing Then strmConfig.Close()
            If Not strm Is Nothing Then strm.Close()
        End Try
    End Sub
#End Region

#Region " Private Sub ShowDiagnosticFile() "
    ''' <summary>
    ''' Asks for a password and, only if it equals strActivateTestRulesPassword, opens a modal
    ''' viewer on strEZQDiagnosticFileName. Cancelling the input box returns "", which fails the
    ''' comparison.
    ''' </summary>
    Private Sub ShowDiagnosticFile()
        'Show a dialog which shows the most recent Diagnostic file
        Dim strUserEnteredPassword As String = InputBox("Please enter password", "Show Diagnostic File", "******")
        If strUserEnteredPassword <> strActivateTestRulesPassword Then
            MessageBox.Show("Incorrect password.  This menu is intended for diagnostic purposes.  For further information, please contact TeldeVan Technical Support.", "Invalid Password", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Try
            Dim frmDiagnosticFileViewer As New ShowDiagnosticFile
            frmDiagnosticFileViewer.EZQDiagnosticFileName = strEZQDiagnosticFileName
            frmDiagnosticFileViewer.ShowDialog()
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try
    End Sub
#End Region

#Region " Private Function DecryptED(ByVal strEncryptedExpirationDate As String) As String "
    ''' <summary>
    ''' Decodes a Base64 string and decrypts it with its own key derivation, separate from the
    ''' post-event file's. It returns "" if decoding or decryption throws.
    ''' </summary>
    Private Function DecryptED(ByVal strEncryptedExpirationDate As String) As String
        Dim strReturn As String = ""

        Dim objRijndaelManaged As SymmetricAlgorithm = New RijndaelManaged
        Dim strEncryptionKey As String = "REPLACE_WITH_EXPIRATION_KEY"
        Dim bytEncryptionSalt As Byte() = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0} 'Replace with the salt of this installation
        Dim pwdEZQ As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(strEncryptionKey, bytEncryptionSalt)
        Dim bKeyLength As Integer = 0
        Dim bBlockLength As Integer = 0

        Try
            ' As in the post-event methods, key and IV are 16 bytes each, taken in that order from
            ' one derived-byte stream.
            bKeyLength = CInt(objRijndaelManaged.LegalKeySizes(0).MinSize / 8)
            bBlockLength = CInt(objRijndaelManaged.LegalBlockSizes(0).MinSize / 8)
            objRijndaelManaged.Key = pwdEZQ.GetBytes(bKeyLength)
            objRijndaelManaged.IV = pwdEZQ.GetBytes(bBlockLength)
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try
        Try
            Dim bytInput() As Byte = Convert.FromBase64String(strEncryptedExpirationDate)
            Dim memstreEZQ As MemoryStream = New MemoryStream
            memstreEZQ.Seek(0, SeekOrigin.Begin)
            memstreEZQ.Write(bytInput, 0, bytInput.Length)

            ' The stream is rewound after writing; otherwise the CryptoStream would start reading
            ' at the end and decrypt nothing.
            memstreEZQ.Seek(0, SeekOrigin.Begin)
            'Reset the stream to the beginning
            Dim bytOutput(0 To Convert.ToInt32(memstreEZQ.Length)) As Byte
            Dim cryptostream As CryptoStream
            'Open the encrypted stream for reading

            cryptostream = New CryptoStream(memstreEZQ, objRijndaelManaged.CreateDecryptor, CryptoStreamMode.Read)
            ' A single Read is issued, and the whole buffer is decoded rather than just the bytes
            ' read. The Trim calls then strip surrounding whitespace and the NUL characters coming
            ' from the unfilled zero bytes.
            cryptostream.Read(bytOutput, 0, Convert.ToInt32(memstreEZQ.Length))
            strReturn = encoding.GetString(bytOutput, 0, bytOutput.Length).Trim.Trim(CType("" & Chr(0), Char()))
            If (Not cryptostream Is Nothing) Then cryptostream.Close()
            memstreEZQ.Close()
        Catch expError As Exception
            MessageBox.Show(expError.Message)
        End Try
        Return strReturn
    End Function
#End Region

#Region " Private Function GetTopCopperAndBoardOutlineImage() As Image "
    ''' <summary>
    ''' Creates a GenerateReports instance, stores it in DFMGenerateReports, and listens to its
    ''' events only while it builds the image.
    ''' </summary>
    Private Function GetTopCopperAndBoardOutlineImage() As Image
        Dim myImage As Image = Nothing
        Dim objDFMGenerateReports As New GenerateReports
        objDFMGenerateReports.TempDirectory = TempDirectory
        AddHandler objDFMGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
        AddHandler objDFMGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports
        DFMGenerateReports = objDFMGenerateReports
        myImage = objDFMGenerateReports.GetTopCopperAndBoardOutlineImage()
        ' Handlers are detached after the call, so later events from the instance still held in
        ' DFMGenerateReports no longer reach this control.
        RemoveHandler objDFMGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
        RemoveHandler objDFMGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports
        Return myImage
    End Function
#End Region

#Region " Private Sub CreateTopCopperAndBoardOutlineBitmapString() "
    ''' <summary>
    ''' Same setup as GetTopCopperAndBoardOutlineImage, but it stores the string form of the image
    ''' in strTopCopperAndBoardOutlineBitmapString instead of returning an image.
    ''' </summary>
    Private Sub CreateTopCopperAndBoardOutlineBitmapString()
        Dim myImage As Image = Nothing
        Dim objDFMGenerateReports As New GenerateReports
        objDFMGenerateReports.TempDirectory = TempDirectory
        AddHandler objDFMGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
        AddHandler objDFMGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports
        DFMGenerateReports = objDFMGenerateReports
        Me.strTopCopperAndBoardOutlineBitmapString = objDFMGenerateReports.GetTopCopperAndBoardOutlineImageString()
        RemoveHandler objDFMGenerateReports.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_GenerateReports
        RemoveHandler objDFMGenerateReports.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised_FromGenerateReports
    End Sub
#End Region

#Region " Private Sub AddWebBrowser() "
    Private Sub AddWebBrowser()
        ' Disposing a child removes it from the panel's Controls, which shifts the later indexes.
        ' Walking from the end keeps every index valid.
        For i As Integer = Me.pnlPromotion.Controls.Count - 1 To 0 Step -1
            Me.pnlPromotion.Controls(i).Dispose()
        Next
        If Me.pnlPromotion.Controls.Count <> 0 Then Me.pnlPromotion.Controls.Clear()
        wbPromotion = New WebBrowser
        ' Setting Parent adds the browser to pnlPromotion, and Dock Fill makes it take the whole
        ' panel.
        wbPromotion.Parent = Me.pnlPromotion
        wbPromotion.Dock = DockStyle.Fill
        wbPromotion.Navigate(myPromotionURL)
    End Sub
#End Region

#Region " Private Sub AddBannerAdPictureBox() "
    ''' <summary>
    ''' Replaces whatever is in pnlPromotion with an empty, zooming PictureBox. ChangeBannerAd needs
    ''' this to have run first so pboxPromotion exists.
    ''' </summary>
    Private Sub AddBannerAdPictureBox()
        If Me.pnlPromotion.Controls.Count <> 0 Then
            For i As Integer = Me.pnlPromotion.Controls.Count - 1 To 0 Step -1
                Me.pnlPromotion.Controls(i).Dispose()
            Next
            Me.pnlPromotion.Controls.Clear()
        End If
        Me.pboxPromotion = New PictureBox
        Me.pboxPromotion.Dock = DockStyle.Fill
        Me.pboxPromotion.SizeMode = PictureBoxSizeMode.Zoom
        pboxPromotion.Parent = Me.pnlPromotion
    End Sub
#End Region

#Region " Private Sub ChangeBannerAd(ByVal imgPromotion as Image) "
    Private Sub ChangeBannerAd(ByVal imgPromotion As Image)
        ' The image is shown by pboxPromotion, so the picture box created by AddBannerAdPictureBox
        ' must still be in the panel.
        pboxPromotion.Image = imgPromotion
        pnlPromotion.BringToFront()
    End Sub
#End Region

End Class
