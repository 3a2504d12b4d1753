Imports System.Xml
Imports System.Text
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports TeldeVan.DFMControls
Imports System.Collections.ObjectModel
Partial Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Checks the original customer data directory. With two or more files it shows an error and
    ''' returns "Error". Otherwise it stores the full path of the one file in
    ''' OriginalCustomerBinFile and returns "OK". An empty directory also returns "OK" and leaves
    ''' OriginalCustomerBinFile as it was. A missing directory makes GetFiles throw, and nothing
    ''' here catches that.
    ''' </summary>
    Private Function PlaceOriginalDataFileIntoOriginalCustomerDataDirectory() As String
        'If they attach more than 1 file then it is possibly due to a mistake on their part.
        Dim ODataDirectoryInfo As DirectoryInfo
        ODataDirectoryInfo = New DirectoryInfo(OriginalCustomerDataDirectory)
        Dim astrFileNames As FileInfo()
        astrFileNames = ODataDirectoryInfo.GetFiles
        ' GetUpperBound(0) is the file count minus one, so this is true for two or more files; an
        ' empty array gives -1 and passes.
        If astrFileNames.GetUpperBound(0) >= 1 Then
            System.Windows.Forms.MessageBox.Show("More than one file found in Original Customer Data Directory. Cannot open file.", "Too Many Files Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error"
        End If
        ' After the check above, this loop runs at most once.
        For Each FileName As FileInfo In astrFileNames
            Try
                OriginalCustomerBinFile = FileName.FullName
            Catch ex As Exception
                System.Windows.Forms.MessageBox.Show(ex.Message)
            End Try
        Next
        Return "OK"
    End Function

    ''' <summary>
    ''' Builds a fresh DFMUserControl and gives it the temp directory, report directory and form
    ''' file name. It then assigns RAVMEZD while this control's handlers are attached.
    ''' </summary>
    Private Sub LoadFilesFromDFMBinFilesDirectory()
        'Step 5 - Open up each file in the DFM Bin Files directory and save to DFMImportFiles directory.

        'we don't call this new DFMUserControl () horse shit, we need to call it with properties so that we can do dynamic loading
        Dim ADFMUserControl As DFMUserControl = New DFMUserControl()
        ' These three values are set before any handler is attached and before RAVMEZD is
        ' assigned.
        ADFMUserControl.TempDirectory = Me.TempDirectory
        ADFMUserControl.ReportDirectory = strReportDirectory
        ADFMUserControl.XMZFormName = strXMZFormFileName

        DFMUserControlThatRaisedDoDFM_Event = ADFMUserControl

        ' The handlers are attached only around the RAVMEZD assignment. Events the control raises
        ' during that setter reach SetEZPCBQuoteProperty_EventRaised and WF_DFMResults_EventRaised
        ' here.
        AddHandler ADFMUserControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
        AddHandler ADFMUserControl.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
        ADFMUserControl.RAVMEZD = "OK"
        ' Removing the handlers right after the assignment means later events from this instance
        ' are not routed to this control.
        RemoveHandler ADFMUserControl.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised
        RemoveHandler ADFMUserControl.WF_DFMResults_Event, AddressOf WF_DFMResults_EventRaised
    End Sub

    Private Sub GenerateDecryptedBinFile(ByVal strFileName As String)

    End Sub

    ''' <summary>
    ''' Encrypts the XML text with Rijndael and writes it to the given file, replacing any file
    ''' already there. Errors are shown as messages, not thrown. DecryptXMZFile must derive its key
    ''' and IV from the same passphrase and salt in the same order, or files written here cannot be
    ''' read back.
    ''' </summary>
    Private Sub EncryptXMLString(ByVal strXMLString As String, ByVal strXMZFileName As String)
        Dim EDOKey As SymmetricAlgorithm = New RijndaelManaged()
        Dim PrivateKeyString As String = "YOUR-ENCRYPTION-PASSPHRASE"
        Dim EDOSalt As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
        ' Key and IV are taken one after the other from one derived byte stream. Changing the
        ' passphrase, the salt or the order on only one side makes existing files unreadable.
        Dim KeyGenerator As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(PrivateKeyString, EDOSalt)
        Dim KeySize As Integer = 0
        Dim BlockSize As Integer = 0
        Try
            ' LegalKeySizes(0).MinSize and LegalBlockSizes(0).MinSize are in bits. For
            ' RijndaelManaged both minimums are 128, so dividing by 8 gives a 16-byte key and a
            ' 16-byte IV.
            KeySize = CInt(EDOKey.LegalKeySizes(0).MinSize / 8)
            BlockSize = CInt(EDOKey.LegalBlockSizes(0).MinSize / 8)
            ' The key is drawn before the IV; DecryptXMZFile draws in the same order.
            EDOKey.Key = KeyGenerator.GetBytes(KeySize)
            EDOKey.IV = KeyGenerator.GetBytes(BlockSize)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
        Dim Msg As Byte()
        Dim FileStr As FileStream
        Dim EDOstr As CryptoStream
        Try
            ' The text becomes bytes through the class's encoding member, which DecryptXMZFile
            ' also uses to turn bytes back into text.
            Msg = encoding.GetBytes(strXMLString)
            ' FileMode.Create creates the file or truncates an existing one.
            FileStr = New FileStream(strXMZFileName, FileMode.Create)
            FileStr.SetLength(0)
            ' RijndaelManaged defaults to CBC mode with PKCS7 padding, so the file length is the
            ' message rounded up to the next multiple of 16. A 20-byte message gives 32 bytes, and
            ' a 32-byte message gives 48.
            EDOstr = New CryptoStream(FileStr, EDOKey.CreateEncryptor(), CryptoStreamMode.Write)
            EDOstr.Write(Msg, 0, Msg.Length)
            ' Closing the CryptoStream writes the final padded block, so it must happen before the
            ' file is closed; without it the file would be missing its last block.
            If Not EDOstr Is Nothing Then
                EDOstr.Close()
            End If
            FileStr.Close()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            ' On the failure path this closes the file. On the success path the file is already
            ' closed, and a second Close is harmless.
            If Not FileStr Is Nothing Then
                FileStr.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads and decrypts an encrypted file with the same derived key and IV as EncryptXMLString,
    ''' and returns the text trimmed of whitespace and null characters. It serves
    ''' GetGeographicRegionFromDFMRuleSet and the GetXMLString requests from the summary and layer
    ''' review windows. Any failure is shown as a message and gives an empty string.
    ''' </summary>
    Private Function DecryptXMZFile(ByVal strXMZFileName As String) As String
        Dim m_strDecryptedXMLString As String = ""
        Dim m_RinjdaelAlgorithm As SymmetricAlgorithm = New RijndaelManaged()
        Dim m_strEncryptionHash As String = "YOUR-ENCRYPTION-PASSPHRASE"
        Dim m_abytSalt As Byte() = New Byte() {0, 0, 0, 0, 0, 0, 0, 0}
        Dim m_DeriveBytes As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(m_strEncryptionHash, m_abytSalt)
        Dim lintKeySize As Integer = 0
        Dim lintBlockSize As Integer = 0
        Try
            ' This repeats the derivation in EncryptXMLString exactly: same sizes, and the key
            ' before the IV.
            lintKeySize = CInt(m_RinjdaelAlgorithm.LegalKeySizes(0).MinSize / 8)
            lintBlockSize = CInt(m_RinjdaelAlgorithm.LegalBlockSizes(0).MinSize / 8)
            m_RinjdaelAlgorithm.Key = m_DeriveBytes.GetBytes(lintKeySize)
            m_RinjdaelAlgorithm.IV = m_DeriveBytes.GetBytes(lintBlockSize)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        Dim m_CryptoStream As CryptoStream
        Dim abytData As FileStream = Nothing

        Try
            ' FileMode.Open throws when the file is missing. That lands in the Catch below, so the
            ' result is an empty string.
            abytData = New FileStream(strXMZFileName, FileMode.Open)
            ' A VB array bound is the last index, so the buffer holds the file length plus one
            ' byte. The decrypted message is 1 to 16 padding bytes shorter than the file, so the
            ' tail stays zero. A 32-byte file holding a 20-byte message fills 20 of the 33 bytes.
            Dim abytReadingBuffer As Byte() = New Byte(CInt(abytData.Length)) {}

            m_CryptoStream = New CryptoStream(abytData, m_RinjdaelAlgorithm.CreateDecryptor(), CryptoStreamMode.Read)
            ' The request is for as many bytes as the file holds; the decryptor returns only the
            ' message bytes, without padding.
            m_CryptoStream.Read(abytReadingBuffer, 0, CInt(abytData.Length))
            ' The whole buffer is decoded, zero tail included. That tail is the trailing Chr(0)
            ' run that the trim below removes.
            m_strDecryptedXMLString = encoding.GetString(abytReadingBuffer, 0, abytReadingBuffer.Length)
            If Not m_CryptoStream Is Nothing Then
                m_CryptoStream.Close()
            End If
            abytData.Close()
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        Finally
            If Not abytData Is Nothing Then
                abytData.Close()
            End If
        End Try

        'Chr(0) was being appended to the end of the string because of something unknown to usto address
        'Lets trim out both whitespaces and the null character
        m_strDecryptedXMLString = m_strDecryptedXMLString.Trim.Trim(Chr(0))

        ' Whitespace is trimmed first, then null characters. On any failure above, this returns an
        ' empty string.
        Return m_strDecryptedXMLString

    End Function

    ''' <summary>
    ''' Rebuilds a string from groups of six decimal digits. The first three digits are c1 and the
    ''' next three are c2, and each group gives the character code c2 * 127 + c1 - k * y, where y is
    ''' the group's position. Digits past the last full group of six are ignored. A non-digit group
    ''' makes CInt throw.
    ''' </summary>
    Private Function DecryptVLC(ByVal strEncodedVLC As String) As String
        Dim strLocalVLC As String = ""
        Dim intK As Integer = 0
        Dim intC1 As Integer = 0
        Dim intC2 As Integer = 0
        Dim intC3 As Integer = 0
        Dim intY As Integer = 0

        ' Integer division drops any remainder, so a 14-digit input yields two characters.
        Dim intNumberOfChars As Integer = strEncodedVLC.Length \ 6
        Dim intStringIndex As Integer = 0
        For intY = 0 To intNumberOfChars - 1
            intC1 = CInt(strEncodedVLC.Substring(intStringIndex, 3))
            intC2 = CInt(strEncodedVLC.Substring(intStringIndex + 3, 3))
            ' k alternates between 5 at even positions and 2 at odd positions.
            Select Case intY Mod 2
                Case 0
                    intK = 5
                Case Else
                    intK = 2
            End Select
            ' Worked example: "065000066000" gives 0*127+65-5*0 = 65 at position 0 and
            ' 0*127+66-2*1 = 64 at position 1. ChrW throws for codes outside -32768 to 65535,
            ' which groups with a large c2 can reach.
            intC3 = (intC2 * 127) + intC1 - (intK * intY)
            strLocalVLC += ChrW(intC3)
            intStringIndex = intStringIndex + 6
        Next
        Return strLocalVLC
    End Function

    ''Manually updates the aspects of the GeographicRegionLabel
    Private Sub UpdateGeographicRegionLabel(ByVal strGrapicRegions As String)
        Dim intTemp As Integer = 0
        ' A bar anywhere in the text is tested first, so it wins over any commas: "Asia | Europe,
        ' Northern Europe" shows "Multiple" with the Multiple flag, whatever the parts name.
        If Not strGrapicRegions.IndexOf("|"c) = -1 Then
            'Then there are multiple separate regions
            lblGeographicRegion_Name.Text = "Multiple"
            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Multiple
        Else
            ' With commas but no bar, the text is split into the shared astrNextParts field,
            ' overwriting whatever it held.
            If Not strGrapicRegions.IndexOf(","c) = -1 Then
                'Then there are multiple Factories in different regions, but this is going to work for the pcb vendor case
                astrNextParts = strGrapicRegions.Split(","c)
                ' Three or more parts name the continent, so "Europe, Northern Europe, Western
                ' Europe" shows Europe. Exactly two parts fall to the branch below.
                If astrNextParts.GetUpperBound(0) > 1 Then
                    Select Case astrNextParts(0).Trim()
                        Case "North America"
                            lblGeographicRegion_Name.Text = "North America"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.North_America
                        Case "South America"
                            lblGeographicRegion_Name.Text = "South America"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.South_America
                        Case "Europe"
                            lblGeographicRegion_Name.Text = "Europe"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Europe
                        Case "Africa"
                            lblGeographicRegion_Name.Text = "Africa"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Africa
                        Case "Asia"
                            lblGeographicRegion_Name.Text = "Asia"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Asia
                        Case "Australia"
                            lblGeographicRegion_Name.Text = "Australia"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Australia
                        Case Else
                            ' An unrecognised name only raises the alert and leaves the label and
                            ' flag as they were.
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in EZPCBQuote; UpdateGeographicRegionLabel;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Else
                    ' With exactly two parts only the second one is matched: "North America,
                    ' United States" shows "USA" and ignores the continent.
                    Select Case astrNextParts(1).Trim()
                        Case "United States"
                            lblGeographicRegion_Name.Text = "USA"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.USA
                        Case "Canada"
                            lblGeographicRegion_Name.Text = "Canada"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Canada
                        Case "Mexico"
                            lblGeographicRegion_Name.Text = "Mexico"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Mexico
                        Case "Southern Europe"
                            lblGeographicRegion_Name.Text = "Southern Europe"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Southern_Europe
                        Case "Northern Europe"
                            lblGeographicRegion_Name.Text = "Northern Europe"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Northern_Europe
                        Case "Eastern Europe"
                            lblGeographicRegion_Name.Text = "Eastern Europe"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Eastern_Europe
                        Case "Western Europe"
                            lblGeographicRegion_Name.Text = "Western Europe"
                            lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Western_Europe
                        Case Else
                            System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in EZPCBQuote; UpdateGeographicRegionLabel;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                End If
            Else
                'Then there is just a single factory location where pcb of the part number will be manufacturered; could also be only a single sales region
                Select Case strGrapicRegions.Trim()
                    Case "North America"
                        lblGeographicRegion_Name.Text = "North America"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.North_America
                    Case "South America"
                        lblGeographicRegion_Name.Text = "South America"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.South_America
                    Case "Europe"
                        lblGeographicRegion_Name.Text = "Europe"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Europe
                    Case "Africa"
                        lblGeographicRegion_Name.Text = "Africa"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Africa
                    Case "Asia"
                        lblGeographicRegion_Name.Text = "Asia"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Asia
                    Case "Australia"
                        lblGeographicRegion_Name.Text = "Australia"
                        lblGeographicRegion_Flag.ImageIndex = GeographicRegionFlags.Australia
                    Case Else
                        System.Windows.Forms.MessageBox.Show("Additional cases need to be handled in EZPCBQuote; UpdateGeographicRegionLabel;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decrypts a vendor's rule set file and reads its GeographicRegions section into two tagged
    ''' lists, one for factory locations and one for sales regions. It then joins the requested
    ''' lists into one string of "Continent, Region" groups separated by bars. A missing file
    ''' returns "File Does Not Exist". An unknown mode or a missing section returns an empty string.
    ''' </summary>
    Private Function GetGeographicRegionFromDFMRuleSet(ByVal RuleSet As DFMRuleSet, ByVal strFactoryLocationsOrSalesRegionsOrBoth As String) As String
        Dim ColFactoryLocations As New Collection(Of String)
        Dim ColSalesRegions As New Collection(Of String)
        Dim strTemp As String = ""

        ' For vendor V and rule set R, this is strDFMRulesDirectory\V\R.xmz.
        Dim RuleSetFileName As String = strDFMRulesDirectory & "\" & RuleSet.PCBVendorName & "\" & RuleSet.RuleSetName & ".xmz"
        If Not System.IO.File.Exists(RuleSetFileName) Then
            Return "File Does Not Exist"
        End If

        ' If decryption fails, the empty string makes LoadXml fail too. Its message is shown, and
        ' the method goes on with an empty document.
        Dim strDecryptedXMLString As String = DecryptXMZFile(RuleSetFileName)
        Dim XMLDFMRuleSetDoc As New XmlDocument
        Try
            XMLDFMRuleSetDoc.LoadXml(strDecryptedXMLString)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try

        ' The search path is given as comma-separated element names. The block below runs only
        ' when the node returned is not the document element.
        Dim GeographicRegionsNode As XmlNode = XMLReportFile.GetXMLNode(XMLDFMRuleSetDoc, "DFMHeader, GeographicRegions")
        Dim strFactoryOrSalesRegion As String = ""
        Dim strContinent As String = ""
        Dim strRegion As String = ""
        If Not GeographicRegionsNode Is XMLDFMRuleSetDoc.DocumentElement Then
            ' Expected shape: GeographicRegions, then FactoryLocations or SalesRegions, then entry
            ' elements holding a Name (the continent) and Region elements. Second-level elements
            ' with other names add nothing.
            If GeographicRegionsNode.HasChildNodes Then
                Dim a_XMLNode As XmlNode
                For Each a_XMLNode In GeographicRegionsNode.ChildNodes
                    strFactoryOrSalesRegion = a_XMLNode.Name
                    If a_XMLNode.HasChildNodes Then
                        Dim b_XMLNode As XmlNode
                        For Each b_XMLNode In a_XMLNode.ChildNodes
                            If b_XMLNode.HasChildNodes Then
                                Dim c_XMLNode As XmlNode
                                For Each c_XMLNode In b_XMLNode.ChildNodes
                                    Select Case c_XMLNode.Name
                                        ' Entries are tagged and kept in document order, so the
                                        ' builder below can attach each region to the continent
                                        ' read before it.
                                        Case "Name"
                                            strContinent = c_XMLNode.InnerText
                                            Select Case strFactoryOrSalesRegion
                                                Case "FactoryLocations"
                                                    ColFactoryLocations.Add("Continent = " & strContinent)
                                                Case "SalesRegions"
                                                    ColSalesRegions.Add("Continent = " & strContinent)
                                            End Select
                                        Case "Region"
                                            If c_XMLNode.HasChildNodes Then
                                                ' Only the first child of a Region element is read,
                                                ' so each Region element adds one region.
                                                strRegion = c_XMLNode.ChildNodes.Item(0).InnerText
                                                Select Case strFactoryOrSalesRegion
                                                    Case "FactoryLocations"
                                                        ColFactoryLocations.Add("Region = " & strRegion)
                                                    Case "SalesRegions"
                                                        ColSalesRegions.Add("Region = " & strRegion)
                                                End Select
                                            End If
                                    End Select
                                Next
                            End If
                        Next
                    End If
                Next
                'Now that we have the two collections lets find out which to add to the return string's value
                Select Case strFactoryLocationsOrSalesRegionsOrBoth
                    ' The tagged list "Continent = Asia", "Region = East", "Continent = Europe"
                    ' becomes "Asia, East | Europe".
                    Case "FactoryLocations"
                        For Each strNext In ColFactoryLocations
                            ' The split is on "=", so a name that itself contains "=" is cut at
                            ' that sign.
                            astrNextParts = strNext.Split("="c)
                            Select Case astrNextParts(0).Trim()
                                Case "Continent"
                                    If strTemp = "" Then
                                        strTemp = astrNextParts(1).Trim()
                                    Else
                                        strTemp &= " | " & astrNextParts(1).Trim()
                                    End If
                                Case "Region"
                                    ' A region listed before any continent leaves a leading ", "
                                    ' in the result.
                                    strTemp &= ", " & astrNextParts(1).Trim()
                            End Select
                        Next
                    Case "SalesRegions"
                        For Each strNext In ColSalesRegions
                            astrNextParts = strNext.Split("="c)
                            Select Case astrNextParts(0).Trim()
                                Case "Continent"
                                    If strTemp = "" Then
                                        strTemp = astrNextParts(1).Trim()
                                    Else
                                        strTemp &= " | " & astrNextParts(1).Trim()
                                    End If
                                Case "Region"
                                    strTemp &= ", " & astrNextParts(1).Trim()
                            End Select
                        Next
                    ' This builds labelled sections, such as "Factory Locations | Asia, East |
                    ' Sales Regions | Europe". MyPCBVendorsRegionMatchesMyGeographicRegion parses
                    ' this layout back into separate lists.
                    Case "Both"
                        strTemp = "Factory Locations"
                        For Each strNext In ColFactoryLocations
                            astrNextParts = strNext.Split("="c)
                            Select Case astrNextParts(0).Trim()
                                Case "Continent"
                                    strTemp &= " | " & astrNextParts(1).Trim()
                                Case "Region"
                                    strTemp &= ", " & astrNextParts(1).Trim()
                            End Select
                        Next
                        strTemp &= " | Sales Regions"
                        For Each strNext In ColSalesRegions
                            astrNextParts = strNext.Split("="c)
                            Select Case astrNextParts(0).Trim()
                                Case "Continent"
                                    strTemp &= " | " & astrNextParts(1).Trim()
                                Case "Region"
                                    strTemp &= ", " & astrNextParts(1).Trim()
                            End Select
                        Next
                End Select
            End If

        End If

        ' An empty string means the section was missing or empty, or the mode was not one of the
        ' three handled.
        Return strTemp
    End Function

    ''' <summary>
    ''' Splits the selected region into continents and regions, then reads each rule set's labelled
    ''' region string into factory and sales lists. It returns True as soon as any factory continent
    ''' matches a selected continent, and False otherwise. An empty selection or a vendor with no
    ''' rule sets always gives False.
    ''' </summary>
    Private Function MyPCBVendorsRegionMatchesMyGeographicRegion(ByVal PCBVendorToCheck As PCBVendor) As Boolean
        Dim blnRegionsMatch As Boolean = False
        Dim SelectedGeographicRegionContinent As New Collection(Of String)
        Dim SelectedGeographicRegionRegion As New Collection(Of String)
        If m_SelectedGeographicRegion <> "" Then
            ' "Asia, East | Europe" gives the continents Asia and Europe and the region East. In
            ' each bar-separated part, the first comma piece is the continent.
            If Not m_SelectedGeographicRegion.IndexOf("|"c) = -1 Then
                astrNextParts = m_SelectedGeographicRegion.Split("|"c)
                For Each strRegionPart As String In astrNextParts
                    If Not strRegionPart.IndexOf(","c) = -1 Then
                        Dim APartToAdd As String() = strRegionPart.Split(","c)
                        SelectedGeographicRegionContinent.Add(APartToAdd(0).Trim())
                        For intLoop = 1 To APartToAdd.GetUpperBound(0)
                            SelectedGeographicRegionRegion.Add(APartToAdd(intLoop).Trim())
                        Next
                    Else
                        SelectedGeographicRegionContinent.Add(strRegionPart.Trim())
                    End If
                Next
            Else
                ' With no bar, "Asia, East, West" gives the continent Asia and the regions East
                ' and West; plain text with no commas is taken as a single continent.
                If Not m_SelectedGeographicRegion.IndexOf(","c) = -1 Then
                    astrNextParts = m_SelectedGeographicRegion.Split(","c)
                    SelectedGeographicRegionContinent.Add(astrNextParts(0).Trim())
                    For intLoop = 1 To astrNextParts.GetUpperBound(0)
                        SelectedGeographicRegionRegion.Add(astrNextParts(intLoop).Trim())
                    Next
                Else
                    SelectedGeographicRegionContinent.Add(m_SelectedGeographicRegion.Trim())
                End If

            End If
        End If
        Dim ColFactoryLocationsContinent As New Collection(Of String)
        Dim ColFactoryLocationsRegion As New Collection(Of String)
        Dim ColSalesRegionsContinent As New Collection(Of String)
        Dim ColSalesRegionsRegion As New Collection(Of String)
        Dim strTemp As String = ""
        Dim strTempFactoryOrSales As String = ""
        'Do we have anything in PCBVendorToCheck.RuleSetCollection
        If Not PCBVendorToCheck.RuleSetCollection.Count = 0 Then
            For Each RuleSet As DFMRuleSet In PCBVendorToCheck.RuleSetCollection
                blnRegionsMatch = False
                strTemp = RuleSet.GeographicRegion
                Dim astrGeographicRegionParts As String()
                ' Segments equal to "Factory Locations" or "Sales Regions" only switch which lists
                ' the following segments fill. Segments before either label match no case and are
                ' dropped.
                astrGeographicRegionParts = strTemp.Split("|"c)
                For intLoop = 0 To astrGeographicRegionParts.GetUpperBound(0)
                    strNext = astrGeographicRegionParts(intLoop)
                    Select Case strNext.Trim()
                        Case "Factory Locations", "Sales Regions"
                            strTempFactoryOrSales = strNext.Trim()
                            Continue For
                    End Select
                    ' A segment with commas supplies a continent followed by its regions, just as
                    ' the selected region is split above.
                    If Not strNext.IndexOf(","c) = -1 Then
                        astrNextParts = strNext.Split(","c)
                        Select Case strTempFactoryOrSales
                            Case "Factory Locations"
                                ColFactoryLocationsContinent.Add(astrNextParts(0).Trim())
                                For intGeoRegions As Integer = 1 To astrNextParts.GetUpperBound(0)
                                    ColFactoryLocationsRegion.Add(astrNextParts(intGeoRegions).Trim())
                                Next
                            Case "Sales Regions"
                                ColSalesRegionsContinent.Add(astrNextParts(0).Trim())
                                For intGeoRegions As Integer = 1 To astrNextParts.GetUpperBound(0)
                                    ColSalesRegionsRegion.Add(astrNextParts(intGeoRegions).Trim())
                                Next
                        End Select
                    Else 'No comma; must be just a Continent
                        Select Case strTempFactoryOrSales
                            Case "Factory Locations"
                                ColFactoryLocationsContinent.Add(strNext.Trim())
                            Case "Sales Regions"
                                ColSalesRegionsContinent.Add(strNext.Trim())
                        End Select
                    End If
                Next
                'We need to check the factory locations to check and see if we have a match...
                'We will go continent by continent though
                Dim strTempContinent1 As String = ""
                Dim strTempContinent2 As String = ""
                ' Matching is an exact, case-sensitive string comparison of factory continents
                ' against the selected continents. Sales regions take no part in the result.
                If ColFactoryLocationsContinent.Count <> 0 Then
                    For Each strTempContinent2 In ColFactoryLocationsContinent
                        If SelectedGeographicRegionContinent.Contains(strTempContinent2) Then
                            ' The first match ends the whole search, so later rule sets are not
                            ' read.
                            Return True
                        End If
                    Next
                End If
            Next
        End If
        ' This is reached only when no rule set produced a factory continent match, so it returns
        ' False.
        Return blnRegionsMatch
    End Function
End Class
