' Stand-in for the maker's upload client TeldeVan.Comm.WebFile.WebFileTransfer (not available here).
' UploadFile copies the file into the Uploads folder of the web-service stand-in's data folder.
Namespace WebFile

    Public Class WebFileTransfer

        Private m_Owner As System.Windows.Forms.Form

        Public Sub New(ByVal Owner As System.Windows.Forms.Form, ByVal ShowProgress As Boolean)
            m_Owner = Owner
        End Sub

        Public Sub UploadFile(ByVal FileName As String, ByVal RemoteName As String)
            Dim strDir As String = Path.Combine(WebComm.WebServices.DataDirectory, "Uploads")
            Directory.CreateDirectory(strDir)
            If RemoteName = "" Then RemoteName = Path.GetFileName(FileName.Replace("\", "/"))
            File.Copy(FileName, Path.Combine(strDir, RemoteName), True)
        End Sub

    End Class

End Namespace
