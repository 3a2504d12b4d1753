' Stand-in for the maker's SOAP client TeldeVan.Comm.WebComm.WebServices (not available here).
' It does the service's work locally, in the folder that the setting TELDEVAN_COMM_DIR names
' (default: LocalAppData\TeldeVan\CommStandIn): job numbers, job data, the event log. Like the
' service, it also enters each new job with its keys in dbo.Jobs of the MyPCBQuote catalog (the SQL
' stand-in), where the plug-in then stores the job's password.
' IsVendorLockCode checks a lock code, so like a licence server it always answers False.
Namespace WebComm

    Public Class WebServices

        Public Enum UserType
            CommonUser = 0
            TeldeVanUser = 0
            EndUser = 0
            Untrusted = 0
            Customer = 0
            TeldevanCustomer = 0
            LockCodeUser = 1
            VendorUser = 1
            Manufacturer = 1
            Vendor = 1
            BoardShopCustomer = 1
        End Enum

        Public Enum KeyStatus
            Invalid = 0
            Valid = 1
        End Enum

        Public Class WebUserData
            Public UserID As String
            Public UserCatagory As UserType
            Public JobName As String
            Public JobFileName As String
            Public JobRev As String
            Public VendorRuleSetID As Integer
            Public DLLVersion As String
            Public JobParameters As String
            Public QuoteParameters As String
            Public JobFileHashCode As Byte()
        End Class

        Public Class WebJobData
            Public JobNumber As Integer
            Public SymmetricKey As Byte()
            Public SymmetricIV As Byte()
        End Class

        Public Class WebRuleSetData
        End Class

        ''' <summary>The folder this stand-in keeps its data in.</summary>
        Public Shared ReadOnly Property DataDirectory As String
            Get
                Dim strDir As String = Environment.GetEnvironmentVariable("TELDEVAN_COMM_DIR")
                If String.IsNullOrEmpty(strDir) Then
                    strDir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TeldeVan", "CommStandIn")
                End If
                Directory.CreateDirectory(strDir)
                Return strDir
            End Get
        End Property

        Public ReadOnly Property OrderWebSiteURL As String
            Get
                Return "http://127.0.0.1"
            End Get
        End Property

        Public Sub PostEvent(ByVal UserID As String, ByVal Events As String(), ByVal SendEmail As Boolean)
            File.AppendAllText(Path.Combine(DataDirectory, "PostEvent.log"),
                               Date.Now.ToString("s") & " " & UserID & " email=" & SendEmail.ToString & vbLf & String.Join(vbLf, Events) & vbLf)
        End Sub

        Public Function IsVendorLockCode(ByVal LockCode As String, ByRef Status As KeyStatus) As Boolean
            Status = KeyStatus.Invalid
            Return False
        End Function

        Public Function RequestJobNumberV2(ByVal UserData As WebUserData) As WebJobData
            Dim strCounter As String = Path.Combine(DataDirectory, "LastJobNumber.txt")
            Dim intJobNumber As Integer = 100000
            If File.Exists(strCounter) Then intJobNumber = CInt(File.ReadAllText(strCounter).Trim)
            intJobNumber += 1
            File.WriteAllText(strCounter, intJobNumber.ToString)

            Dim JobData As New WebJobData
            JobData.JobNumber = intJobNumber
            Using rm As New System.Security.Cryptography.RijndaelManaged
                rm.GenerateKey()
                rm.GenerateIV()
                JobData.SymmetricKey = rm.Key
                JobData.SymmetricIV = rm.IV
            End Using

            Dim doc As New Xml.XmlDocument
            Dim job As Xml.XmlElement = doc.CreateElement("Job")
            doc.AppendChild(job)
            Dim add = Sub(strName As String, strValue As String)
                          Dim el As Xml.XmlElement = doc.CreateElement(strName)
                          el.InnerText = If(strValue, "")
                          job.AppendChild(el)
                      End Sub
            add("JobNumber", intJobNumber.ToString)
            add("UserID", UserData.UserID)
            add("UserCatagory", CInt(UserData.UserCatagory).ToString)
            add("JobName", UserData.JobName)
            add("JobFileName", UserData.JobFileName)
            add("JobRev", UserData.JobRev)
            add("VendorRuleSetID", UserData.VendorRuleSetID.ToString)
            add("DLLVersion", UserData.DLLVersion)
            add("JobParameters", UserData.JobParameters)
            add("QuoteParameters", UserData.QuoteParameters)
            add("JobFileHashCode", If(UserData.JobFileHashCode Is Nothing, "", Convert.ToBase64String(UserData.JobFileHashCode)))
            add("SymmetricKey", Convert.ToBase64String(JobData.SymmetricKey))
            add("SymmetricIV", Convert.ToBase64String(JobData.SymmetricIV))
            doc.Save(Path.Combine(DataDirectory, intJobNumber.ToString & ".job.xml"))

            Dim builder As New SqlClient.SqlConnectionStringBuilder With {.DataSource = "sql.quoteserver.example", .InitialCatalog = "MyPCBQuote", .UserID = "service", .Password = "service"}
            ' A folder started afresh numbers its jobs again from the start: its job replaces the old row.
            Using cn As New SqlClient.SqlConnection(builder.ConnectionString),
                  del As New SqlClient.SqlCommand("DELETE FROM dbo.Jobs WHERE JobNumber = @JobNumber", cn),
                  cmd As New SqlClient.SqlCommand("INSERT INTO dbo.Jobs (JobNumber, SymKey, SymIV, SymKeyLen, SymIVLen) VALUES (@JobNumber, @SymKey, @SymIV, @SymKeyLen, @SymIVLen)", cn)
                cmd.Parameters.AddWithValue("@JobNumber", intJobNumber)
                cmd.Parameters.AddWithValue("@SymKey", Convert.ToBase64String(JobData.SymmetricKey))
                cmd.Parameters.AddWithValue("@SymIV", Convert.ToBase64String(JobData.SymmetricIV))
                cmd.Parameters.AddWithValue("@SymKeyLen", JobData.SymmetricKey.Length)
                cmd.Parameters.AddWithValue("@SymIVLen", JobData.SymmetricIV.Length)
                del.Parameters.AddWithValue("@JobNumber", intJobNumber)
                cn.Open()
                del.ExecuteNonQuery()
                cmd.ExecuteNonQuery()
            End Using
            Return JobData
        End Function

    End Class

End Namespace
