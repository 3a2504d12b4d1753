' Build tool: writes <destination>\<Vendor>\<RuleSet>.xmz for every <source>\<Vendor>\<RuleSet>.xml,
' encrypted the way EZPCBQuote.EncryptionAndRegions.vb's EncryptXMLString writes rule sets and DecryptXMZFile reads
' them: the UTF-8 text of the XML, Rijndael with the 128-bit block, key and IV from
' Rfc2898DeriveBytes of the passphrase and eight zero bytes.
'
' Usage: EncryptDFMRuleSets <source folder> <destination folder> <passphrase>
Module EncryptDFMRuleSets

    Function Main(ByVal astrArguments As String()) As Integer
        If astrArguments.Length <> 3 Then
            Console.Error.WriteLine("Usage: EncryptDFMRuleSets <source folder> <destination folder> <passphrase>")
            Return 1
        End If
        Dim strSourceDirectory As String = Path.GetFullPath(astrArguments(0))
        For Each strXMLFileName As String In Directory.GetFiles(strSourceDirectory, "*.xml", SearchOption.AllDirectories)
            Dim strXMZFileName As String = Path.ChangeExtension(Path.Combine(astrArguments(1), Path.GetRelativePath(strSourceDirectory, strXMLFileName)), ".xmz")
            Directory.CreateDirectory(Path.GetDirectoryName(strXMZFileName))
            EncryptXMLString(File.ReadAllText(strXMLFileName), strXMZFileName, astrArguments(2))
        Next
        Return 0
    End Function

    Private Sub EncryptXMLString(ByVal strXMLString As String, ByVal strXMZFileName As String, ByVal PrivateKeyString As String)
        ' AES is Rijndael with the 128-bit block, the smallest that EncryptXMLString's RijndaelManaged takes.
        Using EDOKey As SymmetricAlgorithm = Aes.Create()
            Dim KeyGenerator As New Rfc2898DeriveBytes(PrivateKeyString, New Byte() {0, 0, 0, 0, 0, 0, 0, 0})
            EDOKey.Key = KeyGenerator.GetBytes(EDOKey.LegalKeySizes(0).MinSize \ 8)
            EDOKey.IV = KeyGenerator.GetBytes(EDOKey.LegalBlockSizes(0).MinSize \ 8)
            Dim Msg As Byte() = Encoding.UTF8.GetBytes(strXMLString)
            Using FileStr As New FileStream(strXMZFileName, FileMode.Create),
                  EDOstr As New CryptoStream(FileStr, EDOKey.CreateEncryptor(), CryptoStreamMode.Write)
                EDOstr.Write(Msg, 0, Msg.Length)
            End Using
        End Using
    End Sub

End Module
