''' <summary>
''' Starts the program as its host does: the host stand-in's window, the plug-in in it, Initialize
''' run once the window shows. Each start begins from a machine the program has never run on.
''' </summary>
Public NotInheritable Class Program

    ''' <summary>The sample replies of the host stand-in (a small 4-layer board).</summary>
    Public Shared ReadOnly SampleReplies As String = Path.Combine(Application.StartupPath, "replies")

    Public Shared ReadOnly Property DataDirectory As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "TeldeVan", "SmartDFM")
        End Get
    End Property

    Public Shared ReadOnly Property LocalDirectory As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TeldeVan", "SmartDFM")
        End Get
    End Property

    ''' <summary>Removes everything the program wrote on earlier starts.</summary>
    Public Shared Sub Forget()
        For Each strDirectory As String In {DataDirectory, LocalDirectory}
            If Directory.Exists(strDirectory) Then Directory.Delete(strDirectory, True)
        Next
    End Sub

    ''' <summary>Shows the host window and waits until Initialize has finished.</summary>
    Public Shared Function Start(Optional ByVal strFileName As String = "", Optional ByVal strReplies As String = Nothing) As HostWindow
        Dim host As New HostWindow(If(strReplies, SampleReplies), strFileName)
        host.Show()
        Assert.True(UI.WaitFor(Function() host.EZPCBQuote.pnlBottom.Enabled, 120000), "Initialize did not finish")
        Return host
    End Function

    ''' <summary>Every control of a type under a root, depth first.</summary>
    Public Shared Function Find(Of T As Control)(ByVal root As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each ctl As Control In root.Controls
            If TypeOf ctl Is T Then found.Add(DirectCast(ctl, T))
            found.AddRange(Find(Of T)(ctl))
        Next
        Return found
    End Function

    ''' <summary>The .xmz recipe of EZPCBQuote.EncryptionAndRegions.vb: Rijndael, key and IV from Rfc2898DeriveBytes of a passphrase and eight zero bytes.</summary>
    Public Shared Function Encrypt(ByVal abytData As Byte(), Optional ByVal strKey As String = "YOUR-ENCRYPTION-PASSPHRASE", Optional ByVal blnDecrypt As Boolean = False) As Byte()
        Using rijndael As New Security.Cryptography.RijndaelManaged
            Dim keyGenerator As New Security.Cryptography.Rfc2898DeriveBytes(strKey, New Byte(7) {})
            rijndael.Key = keyGenerator.GetBytes(rijndael.LegalKeySizes(0).MinSize \ 8)
            rijndael.IV = keyGenerator.GetBytes(rijndael.LegalBlockSizes(0).MinSize \ 8)
            Dim transform As Security.Cryptography.ICryptoTransform = If(blnDecrypt, rijndael.CreateDecryptor(), rijndael.CreateEncryptor())
            Return transform.TransformFinalBlock(abytData, 0, abytData.Length)
        End Using
    End Function

    ''' <summary>Reads the form report as the program does: TempDirectory\EZPCBQuoteForms.xmz, decrypted with its passphrase.</summary>
    Public Shared Function FormReport(ByVal host As HostWindow) As Xml.XmlDocument
        Dim abytXML As Byte() = Encrypt(File.ReadAllBytes(host.EZPCBQuote.TempDirectory & "\EZPCBQuoteForms.xmz"), blnDecrypt:=True)
        Dim doc As New Xml.XmlDocument
        doc.LoadXml(System.Text.Encoding.UTF8.GetString(abytXML).Trim().Trim(ChrW(0)))
        Return doc
    End Function

End Class
