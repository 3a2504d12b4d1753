Imports System.IO
Imports System.Net
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Security.Cryptography

Public Class DataTransfer

    ''' <summary>
    ''' Returns "OK" on success or "Source File Not Found". Read or network failures throw instead
    ''' of returning text.
    ''' </summary>
    Private Function SendDataViaFTP(ByVal strSourceFileName As String, ByVal strDestinationFileName As String) As String
        Dim strResults As String = "OK"
        Dim request As FtpWebRequest = DirectCast(WebRequest.Create("ftp://203.0.113.10/" & strDestinationFileName), FtpWebRequest)
        request.Credentials = New NetworkCredential("<ftp-user>", "<ftp-password>")
        request.Method = WebRequestMethods.Ftp.UploadFile

        ' Creating the request opens no connection, so returning here sends nothing to the server.
        If IO.File.Exists(strSourceFileName) = False Then
            Return "Source File Not Found"
        End If


        'Read the file to be uploaded as bytes
        Dim fileBytes As Byte() = File.ReadAllBytes(strSourceFileName)
        'Obtain the stream used to upload files
        Dim fileStream As Stream = request.GetRequestStream()

        Try
            'Write the file to be uploaded to the request stream
            fileStream.Write(fileBytes, 0, fileBytes.Length)
        Finally
            ' Cleanup
            fileStream.Close()
            fileStream.Dispose()
        End Try
        Return strResults
    End Function


End Class
