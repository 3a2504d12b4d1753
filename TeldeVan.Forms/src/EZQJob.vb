Imports System.Data.SqlClient
Imports System.Text
Imports System.Security.Cryptography
Imports System.Reflection
Imports System.IO
Imports System.Xml
Imports Ionic.Zip
Imports TeldeVan.Comm
Imports TeldeVan.DFMControls

''' <summary>
''' Packages a circuit-board quote job for the web server and unpacks returned job files. Callers
''' set the properties, then start each step by assigning any value to a write-only property.
''' CreateMyExcelXMLFile writes the quote parameter XML, BuildWebUserData fills the request,
''' RetrieveWebJobData gets a job number plus key and IV, SaveMasterBinFile encrypts the job into a
''' .ezj file, and UploadEZQFileToServer sends it. Each step reads state left by the earlier ones,
''' and outcomes land in the matching results properties as "OK" or "Error". The host application
''' does file saves and supplies report and bitmap text through SetEZPCBQuoteProperty_Event.
''' </summary>
Friend Class EZQJob
  ''' <summary>
  ''' Web service client shared by BuildMyWebUserData, which asks IsVendorLockCode, and
  ''' RetrieveMyWebJobData, which calls RequestJobNumberV2.
  ''' </summary>
  Private MyWebComm As New WebComm.WebServices
  ''' <summary>
  ''' Built by BuildMyWebUserData and read later by RetrieveMyWebJobData, SaveMasterBinFile
  ''' (JobName) and TransferFileToWebServer (UserCatagory); it stays Nothing until BuildWebUserData
  ''' has been triggered.
  ''' </summary>
  Private MyWebUserData As WebComm.WebServices.WebUserData
  ''' <summary>
  ''' Server reply kept by RetrieveMyWebJobData; its JobNumber names the .ezj file in both
  ''' SaveMasterBinFile and TransferFileToWebServer, so both need that call to have succeeded first.
  ''' </summary>
  Private MyWebJobData As WebComm.WebServices.WebJobData
  Private MyWebFileTransfer As WebFile.WebFileTransfer

  ''' <summary>
  ''' Key and IV received from the server in RetrieveMyWebJobData and handed to
  ''' SaveEncodedMasterFile; the same pair must later be supplied through MySymKey and MySymIV to
  ''' open the resulting .ezj file.
  ''' </summary>
  Private MySymmetricKey As Byte()
  Private MySymmetricIV As Byte()
  ''' <summary>
  ''' Turns the decrypted bytes from DecryptXMZFile into text; the decoded bytes are assumed to be
  ''' UTF-8 XML.
  ''' </summary>
  Private encoding As System.Text.Encoding = System.Text.Encoding.UTF8

  ''' <summary>
  ''' Folder for the intermediate "Temp" file that DecryptEZJFile writes and deletes, so it must be
  ''' set before DecryptMyEZJFile is triggered.
  ''' </summary>
  Private m_TempDirectory As String = ""

  ''' <summary>
  ''' Must be assigned before BuildWebUserData; if it is Nothing, the first field read throws, and
  ''' the outer handler in BuildMyWebUserData reports "Error".
  ''' </summary>
  Private m_MyQuoteRequestInfo As QuoteRequestInfo = Nothing
  ''' <summary>
  ''' The directory of this path is where the .ezj file is written and then read back for upload;
  ''' the full path is also sent to the host as the JobName property.
  ''' </summary>
  Private m_EZPCBQuoteFileName As String = ""

  Private m_ActiveDFMRuleName As String = ""

  ''' <summary>
  ''' Path of the encrypted job parameter file; BuildMyWebUserData both decrypts it into
  ''' JobParameters and hashes its raw bytes, and CreateExcelXMLFile passes it to the host with
  ''' GetXMLString.
  ''' </summary>
  Private m_XMZFormName As String = ""
  ''' <summary>
  ''' CreateExcelXMLFile hands this path to the host with SaveXMZFile, and BuildMyWebUserData later
  ''' decrypts the file at the same path into QuoteParameters.
  ''' </summary>
  Private m_ExcelXMLParametersFileName As String = ""

  Private m_QuoteWindowWidth As String = ""
  Private m_VMEZ_VersionNumber As String = ""
  Private m_DFMRuleSetCultureName As String = ""
  Private m_VendorName As String = ""
  Private m_RuleSetName As String = ""

  ''' <summary>
  ''' Shared scratch text: the host fills it (through XMLString) before CreateExcelXMLFile parses
  ''' it, and BuildMyWebUserData overwrites it twice with decrypted file contents.
  ''' </summary>
  Private m_xmlString As String = ""
  Private m_TopCopperAndBoardOutlineBitmapString As String = ""
  ''' <summary>
  ''' Has no initial value, so it reads Nothing until BuildWebUserData has run once.
  ''' </summary>
  Private m_BuildMyWebUserDataResults As String
  Private m_NewJobNumber As String = ""
  Private m_RetrieveMyWebJobDataResults As String = ""
  Private m_RetrieveWebFileTransferResults As String = ""

  ''' <summary>
  ''' Inputs for DecryptMyEZJFile; all five must be set before that trigger is assigned, since it
  ''' reads them all in one call.
  ''' </summary>
  Private m_EZJFileNameToDecrypt As String = ""
  Private m_MySymKey As Byte() = Nothing
  Private m_MySymIV As Byte() = Nothing
  Private m_MyDecryptionDirectory As String = ""
  Private m_MyJobNumber As String = ""
  Private m_DecryptMyEZJFileResults As String = ""


  Public Sub New()

  End Sub

  Public Property TempDirectory() As String
    Get
      Return m_TempDirectory
    End Get
    Set(ByVal Value As String)
      m_TempDirectory = Value
    End Set
  End Property

#Region "CommToServer Properties"

  Friend Property MyQuoteRequestInfo() As QuoteRequestInfo
    Get
      Return m_MyQuoteRequestInfo
    End Get
    Set(ByVal value As QuoteRequestInfo)
      m_MyQuoteRequestInfo = value
    End Set
  End Property

  Friend Property EZPCBQuoteFileName() As String
    Get
      Return m_EZPCBQuoteFileName
    End Get
    Set(ByVal value As String)
      m_EZPCBQuoteFileName = value
    End Set
  End Property

  Friend Property ActiveDFMRuleName() As String
    Get
      Return m_ActiveDFMRuleName
    End Get
    Set(ByVal value As String)
      m_ActiveDFMRuleName = value
    End Set
  End Property

  Friend Property XMZFormName() As String
    Get
      Return m_XMZFormName
    End Get
    Set(ByVal value As String)
      m_XMZFormName = value
    End Set
  End Property

  Friend Property ExcelXMLParametersFileName() As String
    Get
      Return m_ExcelXMLParametersFileName
    End Get
    Set(ByVal value As String)
      m_ExcelXMLParametersFileName = value
    End Set
  End Property

  Friend Property QuoteWindowWidth() As String
    Get
      Return m_QuoteWindowWidth
    End Get
    Set(ByVal value As String)
      m_QuoteWindowWidth = value
    End Set
  End Property

  Friend Property VMEZ_VersionNumber() As String
    Get
      Return m_VMEZ_VersionNumber
    End Get
    Set(ByVal value As String)
      m_VMEZ_VersionNumber = value
    End Set
  End Property

  Friend Property DFMRuleSetCultureName() As String
    Get
      Return m_DFMRuleSetCultureName
    End Get
    Set(ByVal value As String)
      m_DFMRuleSetCultureName = value
    End Set
  End Property

  Friend Property VendorName() As String
    Get
      Return m_VendorName
    End Get
    Set(ByVal value As String)
      m_VendorName = value
    End Set
  End Property

  Friend Property RuleSetName() As String
    Get
      Return m_RuleSetName
    End Get
    Set(ByVal value As String)
      m_RuleSetName = value
    End Set
  End Property

  Friend Property XMLString() As String
    Get
      Return m_xmlString
    End Get
    Set(ByVal value As String)
      m_xmlString = value
    End Set
  End Property

  Friend Property TopCopperAndBoardOutlineBitmapString() As String
    Get
      Return m_TopCopperAndBoardOutlineBitmapString
    End Get
    Set(ByVal value As String)
      m_TopCopperAndBoardOutlineBitmapString = value
    End Set
  End Property

  ''' <summary>
  ''' The assigned value is ignored; assignment only runs CreateExcelXMLFile, which reports no
  ''' result, so errors appear only as message boxes or as exceptions thrown back to the caller.
  ''' </summary>
  Friend WriteOnly Property CreateMyExcelXMLFile() As String
    Set(ByVal value As String)
      'Create Excel XML File
      CreateExcelXMLFile()
    End Set
  End Property

  ''' <summary>
  ''' The assigned value is ignored; the return value of BuildMyWebUserData is dropped, so callers
  ''' must read BuildMyWebUserDataResults afterwards.
  ''' </summary>
  Friend WriteOnly Property BuildWebUserData() As String
    Set(ByVal value As String)
      BuildMyWebUserData()
    End Set
  End Property

  Friend ReadOnly Property BuildMyWebUserDataResults() As String
    Get
      Return m_BuildMyWebUserDataResults
    End Get
  End Property

  ''' <summary>
  ''' Empty until RetrieveWebJobData succeeds; it then holds the server's job number as text.
  ''' </summary>
  Friend ReadOnly Property NewJobNumber() As String
    Get
      Return m_NewJobNumber
    End Get
  End Property

  ''' <summary>
  ''' Needs BuildWebUserData to have run first, because RetrieveMyWebJobData sends MyWebUserData to
  ''' the server.
  ''' </summary>
  Friend WriteOnly Property RetrieveWebJobData() As String
    Set(ByVal value As String)
      RetrieveMyWebJobData()
    End Set
  End Property

  Friend ReadOnly Property RetrieveMyWebJobDataResults() As String
    Get
      Return m_RetrieveMyWebJobDataResults
    End Get
  End Property

  ''' <summary>
  ''' Needs SaveMasterBinFile to have produced the .ezj file beforehand; the outcome is read back
  ''' through RetrieveWebFileTransferResults.
  ''' </summary>
  Friend WriteOnly Property UploadEZQFileToServer() As String
    Set(ByVal value As String)
      TransferFileToWebServer()
    End Set
  End Property

  Friend ReadOnly Property RetrieveWebFileTransferResults() As String
    Get
      Return m_RetrieveWebFileTransferResults
    End Get
  End Property
#End Region

#Region "DecryptEZJFile Properties"

  Friend Property EZJFileNameToDecrypt() As String
    Get
      Return m_EZJFileNameToDecrypt
    End Get
    Set(ByVal value As String)
      m_EZJFileNameToDecrypt = value
    End Set
  End Property

  Friend Property MySymKey() As Byte()
    Get
      Return m_MySymKey
    End Get
    Set(ByVal value As Byte())
      m_MySymKey = value
    End Set
  End Property

  Friend Property MySymIV() As Byte()
    Get
      Return m_MySymIV
    End Get
    Set(ByVal value As Byte())
      m_MySymIV = value
    End Set
  End Property

  Friend Property MyDecryptionDirectory() As String
    Get
      Return m_MyDecryptionDirectory
    End Get
    Set(ByVal value As String)
      m_MyDecryptionDirectory = value
    End Set
  End Property

  Friend Property MyJobNumber() As String
    Get
      Return m_MyJobNumber
    End Get
    Set(ByVal value As String)
      m_MyJobNumber = value
    End Set
  End Property

  ''' <summary>
  ''' Passes the five decryption properties to DecryptEZJFile; its returned path is dropped, so
  ''' success is read from DecryptMyEZJFileResults instead.
  ''' </summary>
  Friend WriteOnly Property DecryptMyEZJFile() As String
    Set(ByVal value As String)
      DecryptEZJFile(EZJFileNameToDecrypt, MySymKey, MySymIV, MyJobNumber, MyDecryptionDirectory)
    End Set
  End Property

  ''' <summary>
  ''' Settable because DecryptEZJFile records its outcome through this property; every run ends with
  ''' it set to "OK" or "Error".
  ''' </summary>
  Friend Property DecryptMyEZJFileResults() As String
    Get
      Return m_DecryptMyEZJFileResults
    End Get
    Set(ByVal value As String)
      m_DecryptMyEZJFileResults = value
    End Set
  End Property

#End Region

#Region "CommToServer Methods"

  ''' <summary>
  ''' Fills a fresh WebUserData from MyQuoteRequestInfo, two decrypted XML files and a SHA-512 hash,
  ''' stopping at the first failure with "Error" stored in m_BuildMyWebUserDataResults and returned.
  ''' </summary>
  Private Function BuildMyWebUserData() As String
    MyWebUserData = New WebComm.WebServices.WebUserData
    Try
      ' A missing QuoteRequestInfo throws here and is caught by the outer handler, which yields
      ' "Error".
      MyWebUserData.UserID = MyQuoteRequestInfo.EZPCBQuoteUserID
      MyWebUserData.JobName = MyQuoteRequestInfo.JobName
      MyWebUserData.JobFileName = MyQuoteRequestInfo.JobName
      Try
        ' CInt accepts numeric text and rounds halves to even, so "12" gives 12 and "12.5" gives
        ' 12; text such as "abc" throws, is shown, and ends the method with "Error".
        MyWebUserData.VendorRuleSetID = CInt(MyQuoteRequestInfo.RuleSetID)
      Catch ex As Exception
        MessageBox.Show(ex.Message & vbNewLine & vbNewLine & "Error occurred in EZQJob; " & System.Reflection.MethodBase.GetCurrentMethod.Name, "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        m_BuildMyWebUserDataResults = "Error"
        Return "Error"
      End Try

      'Usercategory 0 is NOT a vendor
      If MyQuoteRequestInfo.EZPCBQuoteUserID.Substring(0, 3) = "100" Then 'TeldeVan master vendor
        'Usercategory identifies the type of user the webserver is communicatming with from the client side. 
        'Currently, 0 indicates a common user. 1 indicates a vendor utilizing Viewmaster.
        Dim withLockCode As WebComm.WebServices.KeyStatus
        Dim check_VendorLockCode As Boolean
        ' A True answer from the server marks the user as a lock-code user, which later makes
        ' TransferFileToWebServer skip the upload.
        check_VendorLockCode = MyWebComm.IsVendorLockCode(MyQuoteRequestInfo.EZPCBQuoteUserID, withLockCode)
        If check_VendorLockCode = True Then
          MyWebUserData.UserCatagory = WebComm.WebServices.UserType.LockCodeUser
        Else
          MyWebUserData.UserCatagory = WebComm.WebServices.UserType.CommonUser
        End If

      Else
        MyWebUserData.UserCatagory = WebComm.WebServices.UserType.CommonUser
      End If


      MyWebUserData.JobRev = MyQuoteRequestInfo.JobRevision


      Try
        MyWebUserData.VendorRuleSetID = CInt(MyQuoteRequestInfo.RuleSetID)
      Catch ex As Exception
        MessageBox.Show(ex.Message & vbNewLine & vbNewLine & "Error occurred in EZQJob; " & System.Reflection.MethodBase.GetCurrentMethod.Name, "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        m_BuildMyWebUserDataResults = "Error"
        Return "Error"
      End Try

      MyWebUserData.DLLVersion = MyQuoteRequestInfo.EZPCBQuoteVersion

      'Get Job Parameters
      m_xmlString = DecryptXMZFile(XMZFormName)
      Dim doc As New XmlDocument
      Try
        ' Parsing proves the decrypted text is well-formed XML before its InnerXml is sent as
        ' JobParameters.
        doc.LoadXml(m_xmlString)
      Catch ex As Exception
        MessageBox.Show(ex.Message)
        m_BuildMyWebUserDataResults = "Error"
        Return "Error"
      End Try
      MyWebUserData.JobParameters = doc.InnerXml


      ' The quote parameters are read from the file that CreateExcelXMLFile asked the host to
      ' save, so that step normally comes first.
      m_xmlString = DecryptXMZFile(m_ExcelXMLParametersFileName)
      doc = New XmlDocument
      Try
        doc.LoadXml(m_xmlString)
        MyWebUserData.QuoteParameters = doc.InnerXml
        ' After this line XMLString holds the quote parameters, replacing the job report text it
        ' held during CreateExcelXMLFile.
        XMLString = doc.InnerXml
      Catch ex As Exception
        MessageBox.Show(ex.Message)
        m_BuildMyWebUserDataResults = "Error"
        Return "Error"
      End Try

    Catch ex As Exception
      MessageBox.Show(ex.Message)
      m_BuildMyWebUserDataResults = "Error"
      Return "Error"
    Finally

    End Try

    Dim SHA512 As System.Security.Cryptography.HashAlgorithm = Nothing
    SHA512 = New System.Security.Cryptography.SHA512Managed
    ' The hash covers the file bytes as stored on disk, which is the encrypted form, and not the
    ' decrypted XML; SHA-512 always yields 64 bytes. A missing file throws and returns "Error".
    Try
      ' Open file stream 
      Dim fs As New System.IO.FileStream(XMZFormName, System.IO.FileMode.Open)
      ' Calculate has out of file 
      Dim data As Byte() = SHA512.ComputeHash(fs)
      ' Close file stream 
      fs.Close()

      MyWebUserData.JobFileHashCode = New Byte(data.GetUpperBound(0)) {}
      MyWebUserData.JobFileHashCode = data

    Catch ex As Exception
      MessageBox.Show(ex.Message)
      m_BuildMyWebUserDataResults = "Error"
      Return "Error"
    Finally

    End Try

    ' "OK" is reached only when every field, both XML documents and the hash were filled without
    ' an exception.
    m_BuildMyWebUserDataResults = "OK"
    Return "OK"

  End Function

  ''' <summary>
  ''' Sends the prepared user data and keeps the reply; "Error" is stored in
  ''' m_RetrieveMyWebJobDataResults and returned on any exception.
  ''' </summary>
  Private Function RetrieveMyWebJobData() As String
    MyWebJobData = New WebComm.WebServices.WebJobData
    Try
      ' The placeholder made on the previous line is replaced by the server's own object.
      MyWebJobData = MyWebComm.RequestJobNumberV2(MyWebUserData)
      ' Key and IV are kept in fields because SaveMasterBinFile, called later by the host, needs
      ' them to encrypt the job files.
      MySymmetricKey = MyWebJobData.SymmetricKey
      MySymmetricIV = MyWebJobData.SymmetricIV
      ' A Nothing reply makes this line throw, so the job number is only set when the whole reply
      ' was read.
      m_NewJobNumber = MyWebJobData.JobNumber.ToString
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      m_RetrieveMyWebJobDataResults = "Error"
      Return "Error"
    End Try


    m_RetrieveMyWebJobDataResults = "OK"
    Return "OK"
  End Function

  ''' <summary>
  ''' Called directly, not through a trigger property. It first has the host record the job number
  ''' and name and save the master file, then encrypts. Only exceptions that escape
  ''' SaveEncodedMasterFile turn the result into "Error"; failures it catches itself leave "OK".
  ''' </summary>
  Friend Function SaveMasterBinFile() As String
    Dim results As String = "OK"

    Dim strJobnumber As String = MyWebJobData.JobNumber.ToString
    ' The label joins number and name with one space, for example job 1234 and name "Board1" give
    ' "1234 Board1".
    SetEZPCBQuoteProperty("JobNumber", strJobnumber & " " & MyWebUserData.JobName)
    SetEZPCBQuoteProperty("JobName", m_EZPCBQuoteFileName)
    SetEZPCBQuoteProperty("SaveMasterBinFile", m_ActiveDFMRuleName)

    Try
      SaveEncodedMasterFile(MySymmetricKey, MySymmetricIV, EZPCBQuoteFileName, strJobnumber)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      results = "Error"
    End Try
    Return results
  End Function

  ''' <summary>
  ''' The parameters share names with the fields and hide them here. The method serializes the
  ''' master file and a host-made temp file into one blob, encrypts the blob with the server key
  ''' into "&lt;job&gt;.ezj", and deletes the plain files it made.
  ''' </summary>
  Private Sub SaveEncodedMasterFile(ByVal MySymmetricKey As Byte(), ByVal MySymmetricIV As Byte(), ByVal strMasterFileName As String, ByVal strJobNumber As String)
    Dim strMasterFileDirectory As String = ""
    Dim strEZJFileNameAndPath As String = ""
    Try
      strMasterFileDirectory = System.IO.Path.GetDirectoryName(strMasterFileName)
      ' For master file "C:\Jobs\Board1.ezq" and job 1234 this gives "C:\Jobs\1234", which holds
      ' the unencrypted blob.
      strEZJFileNameAndPath = strMasterFileDirectory & "\" & strJobNumber
      ' Despite its name, the variable now holds the final encrypted path, "C:\Jobs\1234.ezj" in
      ' the example.
      strMasterFileDirectory = strEZJFileNameAndPath & ".ezj"
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try


    Dim strTempFileAndPath As String = System.IO.Path.GetDirectoryName(strMasterFileName) & "\ihadigaern"
    SetEZPCBQuoteProperty("SaveTempBinFile", strTempFileAndPath & ", All, False, All")

    ' Order matters: item 0 is the master file and item 1 is the temp file, and DecryptEZJFile
    ' writes them back out as .ezq and .bin in that same order.
    Dim binaryContent As New Collections.ObjectModel.Collection(Of Byte())

    ' File.Create sits outside any Try, so a failure here goes straight to SaveMasterBinFile,
    ' which reports "Error".
    Dim fs As System.IO.FileStream = System.IO.File.Create(strEZJFileNameAndPath)
    Try
      Dim formatter As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
      Dim fileBits As Byte() = System.IO.File.ReadAllBytes(strMasterFileName)
      binaryContent.Add(fileBits)
      Dim tempFileBits As Byte() = System.IO.File.ReadAllBytes(strTempFileAndPath)
      binaryContent.Add(tempFileBits)

      ' The whole collection of byte arrays is written as one BinaryFormatter graph, which
      ' DecryptEZJFile reads back with Deserialize.
      formatter.Serialize(fs, binaryContent)
    Finally
      fs.Close()
    End Try

    Try
      If System.IO.File.Exists(strTempFileAndPath) Then System.IO.File.Delete(strTempFileAndPath)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try

    ' RijndaelManaged uses a 128-bit block with CBC and PKCS7 padding by default; setting a key
    ' that is not 16, 24 or 32 bytes, or an IV that is not 16 bytes, throws, and the exception
    ' reaches SaveMasterBinFile.
    Dim sessionKey As New RijndaelManaged
    sessionKey.Key = MySymmetricKey
    sessionKey.IV = MySymmetricIV

    Dim xKeyStream As FileStream = Nothing
    Try
      ' OpenOrCreate keeps an existing file, so the SetLength(0) that follows is what stops bytes
      ' from an older, longer .ezj remaining after the new data.
      xKeyStream = New FileStream(strMasterFileDirectory, FileMode.OpenOrCreate)
    Catch ex As Exception
      MessageBox.Show("Could not open Master File", "Failed to Open File", MessageBoxButtons.OK, MessageBoxIcon.Error)
      If xKeyStream IsNot Nothing Then xKeyStream.Close()
      Return
    End Try
    xKeyStream.SetLength(0)

    Dim xEncryptedStream As CryptoStream = Nothing
    Try
      ' The blob is read fully into memory and written through the encryptor in one call.
      xEncryptedStream = New CryptoStream(xKeyStream, sessionKey.CreateEncryptor(), CryptoStreamMode.Write)
      Dim ezjFileBits As Byte() = System.IO.File.ReadAllBytes(strEZJFileNameAndPath)
      xEncryptedStream.Write(ezjFileBits, 0, ezjFileBits.Length)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      ' Closing the CryptoStream writes the final padded block, so the .ezj file is complete only
      ' after this Close.
      If Not (xEncryptedStream Is Nothing) Then
        xEncryptedStream.Close()
        xKeyStream.Close()
      End If
    End Try

    Try
      ' Removing the plain blob leaves only the encrypted .ezj beside the master file, which is
      ' what TransferFileToWebServer looks for.
      If System.IO.File.Exists(strEZJFileNameAndPath) Then System.IO.File.Delete(strEZJFileNameAndPath)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds the same .ezj path that SaveEncodedMasterFile used and uploads it for common users
  ''' only; the outcome is stored in m_RetrieveWebFileTransferResults.
  ''' </summary>
  Private Function TransferFileToWebServer() As String
    Dim results As String = "OK"

    Dim strJobNumber As String = ""
    Dim strDistrib As String = ""
    Dim strJobDirectory As String = ""

    Try

      Dim strEZJFileName As String = System.IO.Path.GetDirectoryName(m_EZPCBQuoteFileName)
      ' With "C:\Jobs\Board1.ezq" and job 1234 this is "C:\Jobs\1234.ezj", so EZPCBQuoteFileName
      ' must not have changed since SaveMasterBinFile ran.
      strEZJFileName = strEZJFileName & "\" & MyWebJobData.JobNumber.ToString & ".ezj"

      'Initiate file transfer, according to UserCatagory setting (0 = Common User, 1 = Vendor utilizing ViewMaster)
      Dim strMessage As String = ""
      ' Lock-code users take the empty Else branch: nothing is sent, and the result is still "OK".
      If MyWebUserData.UserCatagory = WebComm.WebServices.UserType.CommonUser Then
        Try

          Dim myForm As New Form
          myForm.Width = 400
          myForm.Height = 400
          myForm.Left = 200
          myForm.Top = 200
          ' The new form is passed to WebFileTransfer as its first argument, with its size and
          ' position set here.
          Dim myfiletransfer As New WebFile.WebFileTransfer(myForm, True)
          myfiletransfer.UploadFile(strEZJFileName, "")
          strMessage = "Job details successfully submitted to TeldeVan."
          MessageBox.Show(strMessage, "Job Details OK", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
          ' Upload errors are shown, but results is not changed here, so the method still returns
          ' "OK".
          MessageBox.Show(ex.Message)
        End Try
      Else
      End If
    Catch ex As Exception
      ' Reached mainly when MyWebJobData or MyWebUserData is Nothing, meaning the earlier steps
      ' did not run.
      MessageBox.Show(ex.Message)
      m_RetrieveWebFileTransferResults = "Error"
      Return "Error"
    End Try

    m_RetrieveWebFileTransferResults = results
    Return results
  End Function

  ''' <summary>
  ''' Creates an EZPCBQuote excel xml run time paramters file on the Web Server System
  ''' This file is used to provide parameter data that is considered "blind data" to Excel
  ''' </summary>
  Private Sub CreateExcelXMLFile()

    ' These two events ask the host for the bitmap text and the job report; the code reads
    ' m_xmlString on the next lines and m_TopCopperAndBoardOutlineBitmapString near the end, so
    ' both must be filled while the events are handled.
    SetEZPCBQuoteProperty("CreateTopCopperAndBoardOutlineBitmapString", "True") 'Create BMP string representing the top copper of the board
    SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
    'Load the job specific xml report information
    Dim JobReportDoc As XmlDocument = Nothing
    JobReportDoc = New XmlDocument
    Try   'Load the DFM CAM and related data and analysis results into the XmlDocument
      ' After a failed parse the method keeps going with an empty document rather than stopping.
      JobReportDoc.LoadXml(m_xmlString)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try


    'Load the job specific html template
    Dim TemplateDoc As New System.Xml.XmlDocument
    Dim node As XmlDeclaration
    ' The declaration is appended before the root so it comes first in InnerXml; the root itself
    ' is added only once every child is built.
    node = TemplateDoc.CreateXmlDeclaration("1.0", "UTF-8", "yes")
    TemplateDoc.AppendChild(node)

    'Create and append a block for DFM  parameters to the cam pcb node before accessing data
    Dim RootElement As XmlElement = TemplateDoc.CreateElement("EZPCBQuoteExcelQuoteParameters") 'File version Information
    Dim dt As Date = Now
    ' The creation time is written in the local-time XML form made by GetXMLFormattedDateAndTime.
    Dim strFormattedDate As String = GetXMLFormattedDateAndTime(dt)
    Dim FileCreatedElement As XmlElement = TemplateDoc.CreateElement("FileCreated")
    FileCreatedElement.InnerText = strFormattedDate
    RootElement.AppendChild(FileCreatedElement)

    Dim VersionInfoElement As XmlElement = TemplateDoc.CreateElement("VersionInfo")
    RootElement.AppendChild(VersionInfoElement)

    Dim DFMReportFile_VersionNumberElement As XmlElement = TemplateDoc.CreateElement("DFMReportFile_VersionNumber")
    ' This fixed "1" sits directly under the root, while the version numbers that follow go under
    ' VersionInfo.
    DFMReportFile_VersionNumberElement.InnerText = "1"
    RootElement.AppendChild(DFMReportFile_VersionNumberElement)

    Dim ViewMasterEZ_VersionNumberElement As XmlElement = TemplateDoc.CreateElement("ViewMasterEZ_VersionNumber")
    ViewMasterEZ_VersionNumberElement.InnerText = m_VMEZ_VersionNumber
    VersionInfoElement.AppendChild(ViewMasterEZ_VersionNumberElement)

    Dim ca As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
    Dim assemblyName As String = ca.FullName
    ' FullName has the form "Name, Version=a.b.c.d, Culture=..., PublicKeyToken=...", so the
    ' second comma part is " Version=a.b.c.d", and splitting that on "=" leaves just "a.b.c.d".
    Dim arr As String() = assemblyName.Split(CChar(","))
    assemblyName = arr(1).Trim
    arr = assemblyName.Split(CChar("="))
    assemblyName = arr(1).Trim

    Dim TeldeVan_DFMControls_dll_VersionNumberElement As XmlElement = TemplateDoc.CreateElement("TeldeVan.DFMControls.dll_VersionNumber")
    ' Both version elements get the version of the assembly that contains this class.
    TeldeVan_DFMControls_dll_VersionNumberElement.InnerText = assemblyName
    VersionInfoElement.AppendChild(TeldeVan_DFMControls_dll_VersionNumberElement)

    Dim TeldeVan_Forms_dll_VersionNumberElement As XmlElement = TemplateDoc.CreateElement("TeldeVan.Forms.dll_VersionNumber")
    TeldeVan_Forms_dll_VersionNumberElement.InnerText = assemblyName
    VersionInfoElement.AppendChild(TeldeVan_Forms_dll_VersionNumberElement)

    ' Unlike the other sections, SelectedSpec is appended only when the rule node has a
    ' SelectedSpec child, so it can be missing from the output; only the first one is used.
    Dim SelectedSpecElement As XmlElement = TemplateDoc.CreateElement("SelectedSpec")
    Dim SelectSpecsNode As XmlNode = GetDFM_RuleNode(JobReportDoc, "DFMRules, Select_Specs")
    If SelectSpecsNode IsNot Nothing Then
      If SelectSpecsNode.HasChildNodes Then 'RuleSet Selected
        For Each child As XmlNode In SelectSpecsNode.ChildNodes
          Dim strChildName As String = child.Name
          Select Case strChildName
            Case "SelectedSpec"
              SelectedSpecElement.InnerText = child.InnerText
              RootElement.AppendChild(SelectedSpecElement)
              Exit For
            Case Else
          End Select
        Next
      End If
    End If

    Dim CopperThicknessUnitsHash As New Collections.ObjectModel.Collection(Of String)
    CopperThicknessUnitsHash.Add("NumberOfBoardLayers")
    CopperThicknessUnitsHash.Add("BoardWidth")
    CopperThicknessUnitsHash.Add("BoardHeight")
    CopperThicknessUnitsHash.Add("BoardArea")
    CopperThicknessUnitsHash.Add("SurfaceFinish")
    CopperThicknessUnitsHash.Add("BoardThickness")
    CopperThicknessUnitsHash.Add("CopperThicknessInner")
    CopperThicknessUnitsHash.Add("CopperThicknessOuter")
    CopperThicknessUnitsHash.Add("SilkScreenColorTop")
    CopperThicknessUnitsHash.Add("SilkScreenColorBottom")
    CopperThicknessUnitsHash.Add("SolderMaskTop")
    CopperThicknessUnitsHash.Add("SolderMaskBottom")

    'Write the Excel XML File
    Dim strNumberOfBoardLayers As String = ""
    Dim strBoardWidth As String = ""
    Dim strBoardHeight As String = ""
    Dim BoardArea As String = ""
    Dim BoardWidth_Units As String = ""
    Dim strSurfaceFinish As String = ""
    Dim strBoardThickness As String = ""
    Dim strBoardThicknessUnits As String = ""
    Dim strCopperThicknessInner As String = ""
    Dim strCopperThicknessOuter As String = ""
    Dim strCopperThicknessUnits As String = ""
    Dim strSilkScreenColorTop As String = ""
    Dim strSilkScreenColorBottom As String = ""
    Dim strSolderMaskTop As String = ""
    Dim strSolderMaskBottom As String = ""

    Dim CultureInfoElement As XmlElement = TemplateDoc.CreateElement("CultureInfo")
    CultureInfoElement.InnerText = m_DFMRuleSetCultureName
    RootElement.AppendChild(CultureInfoElement)

    Dim PCBSourceElement As XmlElement = TemplateDoc.CreateElement("PCBSource")
    ' Each vendor name listed maps to one region label; any other name leaves PCBSource empty, but
    ' the element is still appended.
    Select Case m_VendorName
      Case "LeitOn GmbH"
        PCBSourceElement.InnerText = "Germany"
      Case "RalneRio"
        PCBSourceElement.InnerText = "China"
      Case "Advanced Circuits"
        PCBSourceElement.InnerText = "US"
      Case "RB Design"
        PCBSourceElement.InnerText = "USQuickTurn"
    End Select
    RootElement.AppendChild(PCBSourceElement)

    Dim QuoteWindowWidthElement As XmlElement = TemplateDoc.CreateElement("QuoteWindowWidth")
    QuoteWindowWidthElement.InnerText = m_QuoteWindowWidth.ToString
    RootElement.AppendChild(QuoteWindowWidthElement)

    Dim PCBVendorNameElement As XmlElement = TemplateDoc.CreateElement("PCBVendorName")
    PCBVendorNameElement.InnerText = m_VendorName
    RootElement.AppendChild(PCBVendorNameElement)

    Dim DFMRuleSetNameElement As XmlElement = TemplateDoc.CreateElement("DFMRuleSetName")
    DFMRuleSetNameElement.InnerText = m_RuleSetName
    RootElement.AppendChild(DFMRuleSetNameElement)

    'Get Board Specs


    Dim BoardSizeNode As XmlNode = GetDFM_RuleNode(JobReportDoc, "Board Dimensions")
    If BoardSizeNode IsNot Nothing Then
      If BoardSizeNode.HasChildNodes Then 'RuleSet Selected
        For Each child As XmlNode In BoardSizeNode.ChildNodes
          Dim strChildName As String = child.Name
          Select Case strChildName
            Case "DFMValues"
              If child.HasChildNodes Then
                For Each grandchild As XmlNode In child.ChildNodes
                  Dim strSplit() As String = grandchild.InnerText.Split(CChar(" "))
                  Dim strGrandChild As String = grandchild.Name
                  Select Case strGrandChild
                    Case "Width"
                      strBoardWidth = strSplit(0).Trim
                      BoardWidth_Units = strSplit(1).Trim
                    Case "Height"
                      strBoardHeight = strSplit(0).Trim
                    Case "Area"
                      BoardArea = strSplit(0).Trim
                  End Select
                Next
              End If
              ' Only the first DFMValues child is read; later ones are ignored.
              Exit For
            Case Else
          End Select
        Next
      End If
    End If


    ' This lookup and GetDFM_RuleNode treat a result equal to the document element as "not found",
    ' so that is checked instead of Nothing.
    Dim GeneralPCBInfo_Node As XmlNode = XMLReportFile.GetXMLNode(JobReportDoc, "DFMRules, General_PCB_Info")
    If Not GeneralPCBInfo_Node Is JobReportDoc.DocumentElement Then  'Found node
      If GeneralPCBInfo_Node.HasChildNodes Then
        For Each child As XmlNode In GeneralPCBInfo_Node.ChildNodes
          Dim ChildName As String = child.Name
          Select Case ChildName
            Case "NumberOfBoardLayers"
              strNumberOfBoardLayers = child.InnerText
            Case "SurfaceFinish"
              strSurfaceFinish = child.InnerText
            Case "BoardThickness"
              Dim strSplit() As String = child.InnerText.Split(CChar(" "))
              strBoardThickness = strSplit(0).Trim
              strBoardThicknessUnits = strSplit(1).Trim
            ' CopperWeight such as "1 oz" sets inner and outer to "1" and units to "oz". Children
            ' are handled in document order, so a later CopperWeight_Inner or CopperWeight_Outer
            ' replaces just its own side, while a later CopperWeight replaces both.
            Case "CopperWeight"
              Dim strSplit() As String = child.InnerText.Split(CChar(" "))
              strCopperThicknessInner = strSplit(0).Trim
              strCopperThicknessOuter = strCopperThicknessInner
              strCopperThicknessUnits = strSplit(1).Trim
            Case "CopperWeight_Outer"
              Dim strSplit() As String = child.InnerText.Split(CChar(" "))
              strCopperThicknessOuter = strSplit(0).Trim
              strCopperThicknessUnits = strSplit(1).Trim
            ' Inner copper units are dropped; the single units value comes from CopperWeight or
            ' CopperWeight_Outer.
            Case "CopperWeight_Inner"
              Dim strSplit() As String = child.InnerText.Split(CChar(" "))
              strCopperThicknessInner = strSplit(0).Trim
            Case "SilkScreenColorTop"
              strSilkScreenColorTop = child.InnerText
            Case "SilkScreenColorBottom"
              strSilkScreenColorBottom = child.InnerText
            Case "SolderMaskTop"
              strSolderMaskTop = child.InnerText
            Case "SolderMaskBottom"
              strSolderMaskBottom = child.InnerText
            Case Else
              ' Each unknown child name raises its own message box and the loop goes on.
              MessageBox.Show("Additional cases need to be handled in EZQJob; InitializeExcelXMLFile.", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
          End Select
        Next
      End If
    End If

    'Board Specs
    Dim GeneralPCBInfoElement As XmlElement = TemplateDoc.CreateElement("GeneralPCBInfo")
    RootElement.AppendChild(GeneralPCBInfoElement)

    'General PCB Info
    Dim NumberOfBoardLayersElement As XmlElement = TemplateDoc.CreateElement("NumberOfBoardLayers")
    NumberOfBoardLayersElement.InnerText = strNumberOfBoardLayers
    GeneralPCBInfoElement.AppendChild(NumberOfBoardLayersElement)

    Dim BoardWidthElement As XmlElement = TemplateDoc.CreateElement("BoardWidth")
    BoardWidthElement.InnerText = strBoardWidth
    GeneralPCBInfoElement.AppendChild(BoardWidthElement)

    Dim BoardHeightElement As XmlElement = TemplateDoc.CreateElement("BoardHeight")
    BoardHeightElement.InnerText = strBoardHeight
    GeneralPCBInfoElement.AppendChild(BoardHeightElement)

    Dim BoardAreaElement As XmlElement = TemplateDoc.CreateElement("BoardArea")
    BoardAreaElement.InnerText = BoardArea
    GeneralPCBInfoElement.AppendChild(BoardAreaElement)

    Dim BoardSize_UnitsElement As XmlElement = TemplateDoc.CreateElement("BoardSize_Units")
    BoardSize_UnitsElement.InnerText = BoardWidth_Units
    GeneralPCBInfoElement.AppendChild(BoardSize_UnitsElement)

    Dim SurfaceFinishElement As XmlElement = TemplateDoc.CreateElement("SurfaceFinish")
    SurfaceFinishElement.InnerText = strSurfaceFinish
    GeneralPCBInfoElement.AppendChild(SurfaceFinishElement)

    Dim BoardThicknessElement As XmlElement = TemplateDoc.CreateElement("BoardThickness")
    BoardThicknessElement.InnerText = strBoardThickness
    GeneralPCBInfoElement.AppendChild(BoardThicknessElement)

    Dim BoardThickness_UnitsElement As XmlElement = TemplateDoc.CreateElement("BoardThickness_Units")
    BoardThickness_UnitsElement.InnerText = strBoardThicknessUnits
    GeneralPCBInfoElement.AppendChild(BoardThickness_UnitsElement)

    Dim CopperThicknessInnerElement As XmlElement = TemplateDoc.CreateElement("CopperThicknessInner")
    CopperThicknessInnerElement.InnerText = strCopperThicknessInner
    GeneralPCBInfoElement.AppendChild(CopperThicknessInnerElement)

    Dim CopperThicknessOuterElement As XmlElement = TemplateDoc.CreateElement("CopperThicknessOuter")
    CopperThicknessOuterElement.InnerText = strCopperThicknessOuter
    GeneralPCBInfoElement.AppendChild(CopperThicknessOuterElement)

    Dim CopperThickness_UnitsElement As XmlElement = TemplateDoc.CreateElement("CopperThickness_Units")
    CopperThickness_UnitsElement.InnerText = strCopperThicknessUnits
    GeneralPCBInfoElement.AppendChild(CopperThickness_UnitsElement)

    Dim SilkScreenColorTopElement As XmlElement = TemplateDoc.CreateElement("SilkScreenColorTop")
    SilkScreenColorTopElement.InnerText = strSilkScreenColorTop
    GeneralPCBInfoElement.AppendChild(SilkScreenColorTopElement)

    Dim SilkScreenColorBottomElement As XmlElement = TemplateDoc.CreateElement("SilkScreenColorBottom")
    SilkScreenColorBottomElement.InnerText = strSilkScreenColorBottom
    GeneralPCBInfoElement.AppendChild(SilkScreenColorBottomElement)

    Dim SolderMaskTopElement As XmlElement = TemplateDoc.CreateElement("SolderMaskTop")
    SolderMaskTopElement.InnerText = strSolderMaskTop
    GeneralPCBInfoElement.AppendChild(SolderMaskTopElement)

    Dim SolderMaskBottomElement As XmlElement = TemplateDoc.CreateElement("SolderMaskBottom")
    SolderMaskBottomElement.InnerText = strSolderMaskBottom
    GeneralPCBInfoElement.AppendChild(SolderMaskBottomElement)

    'Get Minimum Trace Width Data
    Dim MinimumTraceWidthElement As XmlElement = TemplateDoc.CreateElement("MinimumTraceWidth")
    RootElement.AppendChild(MinimumTraceWidthElement)

    Dim MTW_Node As XmlNode = GetDFM_RuleNode(JobReportDoc, "Minimum Trace Width")
    If MTW_Node IsNot Nothing Then
      If MTW_Node.HasChildNodes Then 'RuleSet Selected
        For Each child As XmlNode In MTW_Node.ChildNodes
          Dim strChildName As String = child.Name
          ' These are reset per child of the rule node, not per NewLayer, so a NewLayer lacking
          ' LayerName or MTW carries over the previous layer's value.
          Dim strLayerName As String = ""
          Dim strMTW As String = ""
          Dim strMTW_Units As String = ""
          Select Case strChildName
            Case "DFMValues"
              If child.HasChildNodes Then
                For Each grandchild As XmlNode In child.ChildNodes
                  Dim strGrandChild As String = grandchild.Name
                  Select Case strGrandChild
                    Case "NewLayer"
                      If grandchild.HasChildNodes Then
                        For Each grandgrandchild As XmlNode In grandchild.ChildNodes
                          Dim strGrandGrandChild As String = grandgrandchild.Name
                          Select Case strGrandGrandChild
                            Case "LayerName"
                              strLayerName = grandgrandchild.InnerText
                            Case "MTW"
                              ' "5 mil" gives width "5" and units "mil"; each layer overwrites the
                              ' units, so the single MTW_Units written after the loop holds the
                              ' last layer's units.
                              Dim strSplit() As String = grandgrandchild.InnerText.Split(CChar(" "))
                              strMTW = strSplit(0).Trim
                              strMTW_Units = strSplit(1).Trim
                          End Select
                        Next
                        ' One NewLayer with LayerName and MTW is emitted for each source NewLayer
                        ' that has children; the width units are kept out of it.
                        Dim NewLayerElement As XmlElement = TemplateDoc.CreateElement("NewLayer")
                        MinimumTraceWidthElement.AppendChild(NewLayerElement)

                        Dim LayerNameElement As XmlElement = TemplateDoc.CreateElement("LayerName")
                        LayerNameElement.InnerText = strLayerName
                        NewLayerElement.AppendChild(LayerNameElement)

                        Dim MTWElement As XmlElement = TemplateDoc.CreateElement("MTW")
                        MTWElement.InnerText = strMTW
                        NewLayerElement.AppendChild(MTWElement)
                      End If
                  End Select
                Next

                ' The units element follows all NewLayer elements, within the same parent.
                Dim MTW_Units_Element As XmlElement = TemplateDoc.CreateElement("MTW_Units")
                MTW_Units_Element.InnerText = strMTW_Units
                MinimumTraceWidthElement.AppendChild(MTW_Units_Element)
              End If

              Exit For
            Case Else
          End Select
        Next
      End If
    End If


    'Get Minimum Spacing Data
    Dim MinimumSpacingElement As XmlElement = TemplateDoc.CreateElement("MinimumSpacing")
    RootElement.AppendChild(MinimumSpacingElement)

    ' Same structure as the trace width section: per-layer values under NewLayer, then one
    ' MS_Units taken from the last layer seen.
    Dim MS_Node As XmlNode = GetDFM_RuleNode(JobReportDoc, "Minimum Spacing")
    If MS_Node IsNot Nothing Then
      If MS_Node.HasChildNodes Then 'RuleSet Selected
        For Each child As XmlNode In MS_Node.ChildNodes
          Dim strChildName As String = child.Name
          Dim strLayerName As String = ""
          Dim strMS As String = ""
          Dim strMS_Units As String = ""
          Select Case strChildName
            Case "DFMValues"
              If child.HasChildNodes Then
                For Each grandchild As XmlNode In child.ChildNodes
                  Dim strGrandChild As String = grandchild.Name
                  Select Case strGrandChild
                    Case "NewLayer"
                      If grandchild.HasChildNodes Then
                        For Each grandgrandchild As XmlNode In grandchild.ChildNodes
                          Dim strGrandGrandChild As String = grandgrandchild.Name
                          Select Case strGrandGrandChild
                            Case "LayerName"
                              strLayerName = grandgrandchild.InnerText
                            Case "MS"
                              ' "6 mil" gives spacing "6" and units "mil"; text with no space
                              ' throws out of this method.
                              Dim strSplit() As String = grandgrandchild.InnerText.Split(CChar(" "))
                              strMS = strSplit(0).Trim
                              strMS_Units = strSplit(1).Trim
                          End Select
                        Next
                        Dim NewLayerElement As XmlElement = TemplateDoc.CreateElement("NewLayer")
                        MinimumSpacingElement.AppendChild(NewLayerElement)

                        Dim LayerNameElement As XmlElement = TemplateDoc.CreateElement("LayerName")
                        LayerNameElement.InnerText = strLayerName
                        NewLayerElement.AppendChild(LayerNameElement)

                        Dim MSElement As XmlElement = TemplateDoc.CreateElement("MS")
                        MSElement.InnerText = strMS
                        NewLayerElement.AppendChild(MSElement)
                      End If
                  End Select

                Next
                Dim MS_Units_Element As XmlElement = TemplateDoc.CreateElement("MS_Units")
                MS_Units_Element.InnerText = strMS_Units
                MinimumSpacingElement.AppendChild(MS_Units_Element)
              End If

              Exit For
            Case Else
          End Select

        Next
      End If
    End If


    'Get Drill Data
    'Plated Drills
    Dim PlatedDrillsElement As XmlElement = TemplateDoc.CreateElement("PlatedDrills")
    RootElement.AppendChild(PlatedDrillsElement)


    Dim PlatedDrills_Units_Element As XmlElement = TemplateDoc.CreateElement("PlatedDrills_Units") 'Empty placeholder. Units info is incorporated into tool size
    PlatedDrillsElement.AppendChild(PlatedDrills_Units_Element)


    Dim PlatedDrillsToolListElement As XmlElement = TemplateDoc.CreateElement("ToolList")
    PlatedDrillsElement.AppendChild(PlatedDrillsToolListElement)

    Dim PlatedDrills_TotalPlatedDrillsHoleCountElement As XmlElement = TemplateDoc.CreateElement("TotalPlatedDrillsHoleCount")
    PlatedDrillsElement.AppendChild(PlatedDrills_TotalPlatedDrillsHoleCountElement)

    Dim PlatedDrills_SmallestPlatedDrillSizeElement As XmlElement = TemplateDoc.CreateElement("SmallestPlatedDrillSize")
    PlatedDrillsElement.AppendChild(PlatedDrills_SmallestPlatedDrillSizeElement)

    'Non-Plated Drills
    Dim NonPlatedDrillsElement As XmlElement = TemplateDoc.CreateElement("NonPlatedDrills")
    RootElement.AppendChild(NonPlatedDrillsElement)

    ' Filled later with the same units as the plated drills, taken from the last tool diameter
    ' read.
    Dim NonPlatedDrills_Units_Element As XmlElement = TemplateDoc.CreateElement("NonPlatedDrills_Units")
    NonPlatedDrillsElement.AppendChild(NonPlatedDrills_Units_Element)

    Dim NonPlatedDrillsToolListElement As XmlElement = TemplateDoc.CreateElement("ToolList")
    NonPlatedDrillsElement.AppendChild(NonPlatedDrillsToolListElement)

    Dim NonPlatedDrills_TotalNonPlatedDrillsHoleCountElement As XmlElement = TemplateDoc.CreateElement("TotalNonPlatedDrillsHoleCount")
    NonPlatedDrillsElement.AppendChild(NonPlatedDrills_TotalNonPlatedDrillsHoleCountElement)

    Dim NonPlatedDrills_SmallestNonPlatedDrillSizeElement As XmlElement = TemplateDoc.CreateElement("SmallestNonPlatedDrillSize")
    NonPlatedDrillsElement.AppendChild(NonPlatedDrills_SmallestNonPlatedDrillSizeElement)

    ' Totals are summed from each tool's HoleCount instead of copied from the report's total
    ' elements.
    Dim TotalPlatedDrillsHoleCount As Integer = 0
    Dim TotalNonPlatedDrillsHoleCount As Integer = 0
    ' The drill rule is found by its exact Name text, and only its first DFMValues child is
    ' processed.
    Dim DrillData_Node As XmlNode = GetDFM_RuleNode(JobReportDoc, "Only Drill Tools On Drill Layers")
    If DrillData_Node IsNot Nothing Then
      If DrillData_Node.HasChildNodes Then 'RuleSet Selected
        For Each child As XmlNode In DrillData_Node.ChildNodes
          Dim strChildName As String = child.Name
          Select Case strChildName
            Case "DFMValues"
              If child.HasChildNodes Then
                Dim strToolType As String = ""
                Dim strToolCodeNumber As String = ""
                Dim strToolDiameter As String = ""
                Dim strToolDiameterUnits As String = ""
                Dim strHoleCount As String = ""
                Dim strToolTypeName As String = ""
                Dim strTotalDrillsHoleCount As String = ""
                Dim strSmallestDrillSize As String = ""
                For Each grandchild As XmlNode In child.ChildNodes
                  Dim strGrandChild As String = grandchild.Name
                  Select Case strGrandChild
                    Case "ToolCodes"
                      If grandchild.HasChildNodes Then
                        For Each grandgrandchild As XmlNode In grandchild.ChildNodes
                          Dim strGrandGrandChild As String = grandgrandchild.Name
                          Select Case strGrandGrandChild
                            Case "NewToolCode"
                              If grandgrandchild.HasChildNodes Then

                                For Each GreatGrandChild As XmlNode In grandgrandchild.ChildNodes
                                  Dim strGreatGrandChild As String = GreatGrandChild.Name
                                  Select Case strGreatGrandChild
                                    Case "LayerType"
                                      ' The tool's section is chosen by this text; only
                                      ' "PlatedDrills" and "NonPlatedDrills" are recognized below.
                                      strToolType = GreatGrandChild.InnerText 'Plated or Non-Plated
                                    Case "ToolCodeNumber"
                                      strToolCodeNumber = GreatGrandChild.InnerText
                                    Case "ToolDiameter"
                                      Dim strSplit() As String = GreatGrandChild.InnerText.Split(CChar(" "))
                                      strToolDiameter = strSplit(0).Trim
                                      strToolDiameterUnits = strSplit(1).Trim
                                    Case "HoleCount"
                                      strHoleCount = GreatGrandChild.InnerText
                                      ' The count is added to the total for the LayerType already
                                      ' read, so LayerType must come before HoleCount within
                                      ' NewToolCode; plated tools with 12 and 30 holes give a
                                      ' plated total of 42.
                                      Select Case strToolType
                                        Case "PlatedDrills"
                                          Try
                                            ' A count that is not numeric is shown and left out of
                                            ' the total.
                                            TotalPlatedDrillsHoleCount = TotalPlatedDrillsHoleCount + CInt(strHoleCount)
                                          Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                          End Try

                                        Case "NonPlatedDrills"
                                          Try
                                            TotalNonPlatedDrillsHoleCount = TotalNonPlatedDrillsHoleCount + CInt(strHoleCount)
                                          Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                          End Try

                                      End Select
                                    Case "ToolType"
                                      strToolTypeName = GreatGrandChild.InnerText
                                  End Select
                                Next

                                Dim NewToolCodeElement As XmlElement = TemplateDoc.CreateElement("NewToolCode")
                                ' This element carries the tool number, diameter without units,
                                ' hole count and tool type name; LayerType only decides where it
                                ' is placed.
                                Dim ToolCodeElement As XmlElement = TemplateDoc.CreateElement("NewToolCode")

                                Dim ToolCodeNumberElement As XmlElement = TemplateDoc.CreateElement("ToolCodeNumber")
                                ToolCodeNumberElement.InnerText = strToolCodeNumber
                                ToolCodeElement.AppendChild(ToolCodeNumberElement)

                                Dim ToolDiameterElement As XmlElement = TemplateDoc.CreateElement("ToolDiameter")
                                ToolDiameterElement.InnerText = strToolDiameter
                                ToolCodeElement.AppendChild(ToolDiameterElement)

                                Dim HoleCountElement As XmlElement = TemplateDoc.CreateElement("HoleCount")
                                HoleCountElement.InnerText = strHoleCount
                                ToolCodeElement.AppendChild(HoleCountElement)

                                Dim ToolTypeElement As XmlElement = TemplateDoc.CreateElement("ToolType")
                                ToolTypeElement.InnerText = strToolTypeName
                                ToolCodeElement.AppendChild(ToolTypeElement)

                                ' A tool whose LayerType matches neither case is built but never
                                ' attached, so it is left out of the output.
                                Select Case strToolType
                                  Case "PlatedDrills"
                                    PlatedDrillsToolListElement.AppendChild(ToolCodeElement)
                                  Case "NonPlatedDrills"
                                    NonPlatedDrillsToolListElement.AppendChild(ToolCodeElement)
                                End Select

                              End If
                          End Select
                        Next
                      End If

                      ' Both units elements take the units of the last tool diameter parsed, so
                      ' mixed units across tools collapse to one.
                      PlatedDrills_Units_Element.InnerText = strToolDiameterUnits
                      NonPlatedDrills_Units_Element.InnerText = strToolDiameterUnits

                    Case "TotalPlatedDrillsHoleCount"
                      strTotalDrillsHoleCount = grandchild.InnerText
                      ' The computed sum is written, not the report's own total text, so this
                      ' child must follow ToolCodes in the source for the sum to be complete.
                      PlatedDrills_TotalPlatedDrillsHoleCountElement.InnerText = TotalPlatedDrillsHoleCount.ToString
                    Case "SmallestPlatedDrillSize"
                      Dim strSplit() As String = grandchild.InnerText.Split(CChar(" "))
                      ' The smallest size keeps just the number; "0.3 mm" becomes "0.3".
                      strSmallestDrillSize = strSplit(0).Trim
                      PlatedDrills_SmallestPlatedDrillSizeElement.InnerText = strSmallestDrillSize
                    Case "TotalNonPlatedDrillsHoleCount"
                      strTotalDrillsHoleCount = grandchild.InnerText
                      NonPlatedDrills_TotalNonPlatedDrillsHoleCountElement.InnerText = TotalNonPlatedDrillsHoleCount.ToString
                    Case "SmallestNonPlatedDrillSize"
                      Dim strSplit() As String = grandchild.InnerText.Split(CChar(" "))
                      strSmallestDrillSize = strSplit(0).Trim
                      NonPlatedDrills_SmallestNonPlatedDrillSizeElement.InnerText = strSmallestDrillSize

                  End Select
                Next
              End If
              Exit For
            Case Else
          End Select

        Next
      End If
    End If


    'Rout Data
    Dim RoutInformationElement As XmlElement = TemplateDoc.CreateElement("RoutInformation")
    RootElement.AppendChild(RoutInformationElement)
    Dim ToolInfo_DefaultSizeElement As XmlElement = TemplateDoc.CreateElement("ToolInfo_DefaultSize")
    RoutInformationElement.AppendChild(ToolInfo_DefaultSizeElement)
    Dim ToolInfo_DefaultSize_ToolSizeElement As XmlElement = TemplateDoc.CreateElement("ToolSize")
    ToolInfo_DefaultSizeElement.AppendChild(ToolInfo_DefaultSize_ToolSizeElement)
    Dim ToolInfo_DefaultSize_ToolSize_UnitsElement As XmlElement = TemplateDoc.CreateElement("ToolSize_Units")
    ToolInfo_DefaultSizeElement.AppendChild(ToolInfo_DefaultSize_ToolSize_UnitsElement)

    Dim ToolInfo_SmallestSizeElement As XmlElement = TemplateDoc.CreateElement("ToolInfo_SmallestSize")
    RoutInformationElement.AppendChild(ToolInfo_SmallestSizeElement)
    Dim ToolInfo_SmallestSize_ToolSizeElement As XmlElement = TemplateDoc.CreateElement("ToolSize")
    ToolInfo_SmallestSizeElement.AppendChild(ToolInfo_SmallestSize_ToolSizeElement)
    Dim ToolInfo_SmallestSize_ToolSize_UnitsElement As XmlElement = TemplateDoc.CreateElement("ToolSize_Units")
    ToolInfo_SmallestSizeElement.AppendChild(ToolInfo_SmallestSize_ToolSize_UnitsElement)

    ' Declared once for the whole rout section, so a LayerInfo missing a field reuses the value
    ' from the previous LayerInfo.
    Dim strToolInfo As String = ""
    Dim strName As String = ""
    Dim strToolSize As String = ""
    Dim strToolSize_Units As String = ""
    Dim strPathLength As String = ""
    Dim strNumberOfPaths As String = ""
    Dim strNumberOfWarnings As String = ""

    Dim RoutDataNode As XmlNode = GetDFM_RuleNode(JobReportDoc, "Format Rout Data")
    If RoutDataNode IsNot Nothing Then
      If RoutDataNode.HasChildNodes Then 'RuleSet Selected
        ' Unlike the earlier sections there is no Exit For, so every DFMValues child of the rout
        ' rule is processed.
        For Each child As XmlNode In RoutDataNode.ChildNodes
          Dim strChildName As String = child.Name
          Select Case strChildName
            Case "DFMValues"
              If child.HasChildNodes Then
                For Each grandchild As XmlNode In child.ChildNodes
                  Dim firstChildName As String = grandchild.Name
                  Select Case firstChildName
                    Case "RoutInfo"
                      If grandchild.HasChildNodes Then
                        For Each secondChildRoutInfo As XmlNode In grandchild.ChildNodes
                          If secondChildRoutInfo.HasChildNodes Then
                            ' The element name chooses which output branch the following ToolSize
                            ' and LayerInfo values go to.
                            strToolInfo = secondChildRoutInfo.Name '(ToolInfo_DefaultSize or ToolInfo_SmallestSize)
                            For Each thirdChild As XmlNode In secondChildRoutInfo.ChildNodes
                              Dim strThirdChild As String = thirdChild.Name
                              Select Case strThirdChild
                                Case "ToolSize"
                                  Dim strSplit() As String = thirdChild.InnerText.Split(CChar(" "))
                                  ' "2 mm" splits into size "2" and units "mm"; a later ToolSize
                                  ' for the same branch overwrites both.
                                  strToolSize = strSplit(0).Trim
                                  strToolSize_Units = strSplit(1).Trim
                                  Select Case strToolInfo
                                    Case "ToolInfo_DefaultSize"
                                      ToolInfo_DefaultSize_ToolSizeElement.InnerText = strToolSize
                                      ToolInfo_DefaultSize_ToolSize_UnitsElement.InnerText = strToolSize_Units
                                    Case "ToolInfo_SmallestSize"
                                      ToolInfo_SmallestSize_ToolSizeElement.InnerText = strToolSize
                                      ToolInfo_SmallestSize_ToolSize_UnitsElement.InnerText = strToolSize_Units
                                  End Select
                                Case "LayerInfo"
                                  If thirdChild.HasChildNodes Then
                                    For Each fourthChild As XmlNode In thirdChild.ChildNodes
                                      Dim strFourthChild As String = fourthChild.Name
                                      Select Case strFourthChild
                                        Case "Name"
                                          strName = fourthChild.InnerText
                                        Case "NumberOfPaths"
                                          strNumberOfPaths = fourthChild.InnerText
                                        Case "PathLength"
                                          Dim strSplit() As String = fourthChild.InnerText.Split(CChar(" "))
                                          ' Path length units are dropped; only the number is
                                          ' kept.
                                          strPathLength = strSplit(0).Trim
                                        Case "NumberOfWarnings"
                                          strNumberOfWarnings = fourthChild.InnerText
                                      End Select

                                    Next
                                    Dim LayerInfoElement As XmlElement = TemplateDoc.CreateElement("LayerInfo")
                                    Dim NameElement As XmlElement = TemplateDoc.CreateElement("Name")
                                    NameElement.InnerText = strName
                                    LayerInfoElement.AppendChild(NameElement)

                                    Dim NumberOfPathsElement As XmlElement = TemplateDoc.CreateElement("NumberOfPaths")
                                    NumberOfPathsElement.InnerText = strNumberOfPaths
                                    LayerInfoElement.AppendChild(NumberOfPathsElement)

                                    Dim PathLengthElement As XmlElement = TemplateDoc.CreateElement("PathLength")
                                    PathLengthElement.InnerText = strPathLength
                                    LayerInfoElement.AppendChild(PathLengthElement)

                                    Dim NumberOfWarningsElement As XmlElement = TemplateDoc.CreateElement("NumberOfWarnings")
                                    NumberOfWarningsElement.InnerText = strNumberOfWarnings
                                    LayerInfoElement.AppendChild(NumberOfWarningsElement)

                                    ' A LayerInfo under any other element name is built but not
                                    ' attached.
                                    Select Case strToolInfo
                                      Case "ToolInfo_DefaultSize"
                                        ToolInfo_DefaultSizeElement.AppendChild(LayerInfoElement)
                                      Case "ToolInfo_SmallestSize"
                                        ToolInfo_SmallestSizeElement.AppendChild(LayerInfoElement)
                                    End Select
                                  End If
                              End Select
                            Next
                          End If

                        Next
                      End If
                  End Select
                Next
              End If
          End Select
        Next
      End If
    End If

    Dim ElectricalTestPointsElement As XmlElement = TemplateDoc.CreateElement("ElectricalTestPoints")
    RootElement.AppendChild(ElectricalTestPointsElement)

    Dim TopCopperQtyElement As XmlElement = TemplateDoc.CreateElement("TopCopperQty")
    ' Both test point quantities are written as constant text rather than taken from the report.
    TopCopperQtyElement.InnerText = "25"
    ElectricalTestPointsElement.AppendChild(TopCopperQtyElement)

    Dim BottomCopperQtyElement As XmlElement = TemplateDoc.CreateElement("BottomCopperQty")
    BottomCopperQtyElement.InnerText = "25"
    ElectricalTestPointsElement.AppendChild(BottomCopperQtyElement)
    Dim TopCopperImageElement As XmlElement = TemplateDoc.CreateElement("TopCopperImage")
    ' The bitmap text supplied by the host earlier in this method goes directly under the root,
    ' not inside ElectricalTestPoints.
    TopCopperImageElement.InnerText = m_TopCopperAndBoardOutlineBitmapString
    RootElement.AppendChild(TopCopperImageElement)


    ' Appending the finished root last keeps the declaration first and lets every section above be
    ' filled before it joins the document.
    TemplateDoc.AppendChild(RootElement)
    ' The event carries only one value, so the target path and the XML text are joined with "|"
    ' for the host to save.
    SetEZPCBQuoteProperty("SaveXMZFile", m_ExcelXMLParametersFileName & "|" & TemplateDoc.InnerXml)

  End Sub

#End Region

#Region "Methods"

  ''' <summary>
  ''' Scans each child of the AnalyzeMyDesign node for a Name child whose text equals the rule name
  ''' exactly, with case counted, and returns that whole child; for example "Minimum Spacing"
  ''' returns the rule element whose DFMValues the caller then reads. Nothing means no rule matched.
  ''' </summary>
  Private Function GetDFM_RuleNode(ByVal xmlDoc As XmlDocument, ByVal strDFMRuleName As String) As XmlNode
    Dim AnalyzeMyDesignRootNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "AnalyzeMyDesign")
    Dim child As XmlNode = Nothing
    If AnalyzeMyDesignRootNode IsNot xmlDoc.DocumentElement Then  'Found node
      If AnalyzeMyDesignRootNode.HasChildNodes Then
        For Each child In AnalyzeMyDesignRootNode.ChildNodes
          If child.HasChildNodes Then
            For Each grandchild As XmlNode In child.ChildNodes
              Select Case grandchild.Name
                Case "Name"
                  If grandchild.InnerText = strDFMRuleName Then
                    ' The rule element is returned instead of its Name child, so callers loop over
                    ' its children to find DFMValues.
                    Return child
                  End If
                Case Else
              End Select
            Next
          End If
        Next
      End If
    End If
    Return Nothing
  End Function

  ''' <summary>
  ''' Decrypts an XMZ file with a key and IV derived from constant inputs, so every call gets the
  ''' same pair and can read files made with that pair. It returns the UTF-8 text, or an empty
  ''' string after a shown error.
  ''' </summary>
  Private Function DecryptXMZFile(ByVal strXMZFileName As String) As String
    Dim strReturnValue As String
    strReturnValue = ""

    ' Choose an intelligent password...Secure against Rainbow tables...
    Dim sessionKey As SymmetricAlgorithm = New RijndaelManaged
    Dim pwd As String = "YOUR-ENCRYPTION-PASSPHRASE"
    Dim salt As Byte() = {0, 0, 0, 0, 0, 0, 0, 0}
    ' Rfc2898DeriveBytes is PBKDF2, using HMAC-SHA1 and 1000 iterations by default.
    Dim key As New Rfc2898DeriveBytes(pwd, salt)

    ' Get sizes for key and IV
    Dim keySize As Integer = 0
    Dim BlockSize As Integer = 0
    Try
      ' Rijndael's smallest legal key and block sizes are both 128 bits, so 128 / 8 gives 16 bytes
      ' each. GetBytes continues one derived stream, so reading the key before the IV fixes which
      ' bytes each one gets.
      keySize = CInt(sessionKey.LegalKeySizes(0).MinSize / 8)
      BlockSize = CInt(sessionKey.LegalBlockSizes(0).MinSize / 8)
      sessionKey.Key = key.GetBytes(keySize)
      sessionKey.IV = key.GetBytes(BlockSize)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try

    Dim xKeyStream As FileStream = Nothing
    Dim xEncryptedStream As CryptoStream = Nothing
    Try
      xKeyStream = New FileStream(strXMZFileName, FileMode.Open)
      ' The buffer holds Length + 1 bytes; padding makes the plaintext shorter than the file, so
      ' the unread tail stays zero.
      Dim AllBytes() As Byte = New Byte(CInt(xKeyStream.Length)) {}
      xEncryptedStream = New CryptoStream(xKeyStream, sessionKey.CreateDecryptor(), CryptoStreamMode.Read)
      xEncryptedStream.Read(AllBytes, 0, CInt(xKeyStream.Length))
      ' All bytes are decoded, trailing zeros too, so the text ends in NUL characters.
      strReturnValue = encoding.GetString(AllBytes, 0, AllBytes.Length)
      If (Not (xEncryptedStream Is Nothing)) Then
        xEncryptedStream.Close()
      End If
      xKeyStream.Close()
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      Try
        If xEncryptedStream IsNot Nothing Then xEncryptedStream.Close()
      Catch ex As Exception
      Finally
        If xKeyStream IsNot Nothing Then xKeyStream.Close()
      End Try
    End Try
    ' Trim() first drops only leading white space, because the tail is NUL characters;
    ' Trim(Chr(0)) then removes those, giving clean XML for LoadXml.
    strReturnValue = strReturnValue.Trim.Trim(Chr(0))

    Return strReturnValue

  End Function


  ''' <summary>
  ''' Given the name of an encrypted ezj file,
  ''' the users decryption keys, and the JobNumber, 
  ''' this method decrypts the ezj file and write the resulting ezq and bin files to disk.
  ''' </summary>
  ''' <returns>String. The results of the decryption operation.</returns>
  ''' <remarks>May be upgraded to handle decryption of other file types in the future.</remarks>
  Private Function DecryptEZJFile(ByVal strFileNameToRead As String, ByVal SymKey As Byte(), ByVal SymIV As Byte(), ByVal strJobNumber As String, ByVal strWriteDirectory As String) As String
    Dim strReturnValue As String = ""

    ' The intermediate file has a fixed name under TempDirectory, is overwritten on each run, and
    ' is deleted at the end.
    Dim strTempFileNameAndPath As String = TempDirectory & "\Temp"

    'Read in encrypted file into a FileStream in preparation to decrypt
    Dim xKeyStream As FileStream = Nothing
    Dim xEncryptedStream As CryptoStream = Nothing
    Try

      'Prepare to decrypt the master file
      Dim sessionKey As New RijndaelManaged
      ' These must be the key and IV the server returned when the .ezj file was created; the wrong
      ' pair makes decryption or deserialization throw, which leads to "Error".
      sessionKey.Key = SymKey
      sessionKey.IV = SymIV

      'Decrypt ezj file and write it out to temp location
      If System.IO.File.Exists(strFileNameToRead) Then
        xKeyStream = New FileStream(strFileNameToRead, FileMode.Open)
        xEncryptedStream = New CryptoStream(xKeyStream, sessionKey.CreateDecryptor(), CryptoStreamMode.Read)
        ' As in DecryptXMZFile, the buffer is one byte longer than the file and keeps zero bytes
        ' after the plaintext; these are written into the temp file after the serialized data.
        Dim Filebits As Byte() = New Byte(CInt(xKeyStream.Length)) {}
        xEncryptedStream.Read(Filebits, 0, CInt(xKeyStream.Length))
        'write out encrypted bits to temp file for intermediate store
        Try
          System.IO.File.WriteAllBytes(strTempFileNameAndPath, Filebits)
          ' The return value becomes the input path only once the temp file is written, and it is
          ' cleared again if deserialization fails.
          strReturnValue = strFileNameToRead
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    Finally
      If Not (xKeyStream Is Nothing) Then
        xKeyStream.Close()
      End If
    End Try

    '***********************************************************
    'Time to de-serialize the data blob into its component pieces
    '***********************************************************

    Dim fs As System.IO.FileStream = Nothing
    Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
    ' Type names in the serialized data are resolved through this binder during Deserialize.
    formatter.Binder = New EZPCBQuote.MasterBinFileSerializationBinder()

    Try
      fs = New System.IO.FileStream(strTempFileNameAndPath, System.IO.FileMode.Open)

      Dim binaryContents As New Collections.ObjectModel.Collection(Of Byte())
      ' The blob must be the Collection(Of Byte()) written by SaveEncodedMasterFile; any other
      ' type makes DirectCast throw, giving "Error".
      binaryContents = DirectCast(formatter.Deserialize(fs), Collections.ObjectModel.Collection(Of Byte()))

      Dim ezqbits As Byte() = binaryContents.Item(0)
      ' Item 0 becomes "<dir>\<job>.ezq" and item 1 "<dir>\<job>.bin"; job 1234 in "C:\Out" gives
      ' "C:\Out\1234.ezq" and "C:\Out\1234.bin".
      Dim strEzqName As String = strWriteDirectory & "\" & strJobNumber & ".ezq"
      Try
        System.IO.File.WriteAllBytes(strEzqName, ezqbits)
      Catch ex As Exception
        ' Rethrown so the outer handler shows the message and records "Error".
        Throw
      End Try

      ' A collection with just one item throws here after the .ezq file has already been written.
      Dim binbits As Byte() = binaryContents.Item(1)
      Dim strbinName As String = strWriteDirectory & "\" & strJobNumber & ".bin"
      System.IO.File.WriteAllBytes(strbinName, binbits)

      MessageBox.Show(IO.Path.GetFileName(strFileNameToRead) & " has been unlocked." & vbNewLine & vbNewLine & "The resulting files have been saved to: " & vbNewLine & vbNewLine & strWriteDirectory & ".", "Unlock Successful", MessageBoxButtons.OK, MessageBoxIcon.Information)
      DecryptMyEZJFileResults = "OK"

    Catch ex As Exception
      MessageBox.Show(ex.Message)
      DecryptMyEZJFileResults = "Error"
      strReturnValue = ""
    Finally
      If Not (fs Is Nothing) Then
        fs.Close()
      End If
    End Try

    ' The plain temp file is removed whether or not unpacking succeeded.
    If System.IO.File.Exists(strTempFileNameAndPath) Then
      Try
        System.IO.File.Delete(strTempFileNameAndPath)
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
    End If

    Return strReturnValue
  End Function

  ''' <summary>
  ''' Only "MyPCBQuote" gives a connection, built with SQL Server authentication from constant
  ''' settings and the passed name as catalog; any other name shows a message and returns Nothing.
  ''' The connection is returned unopened.
  ''' </summary>
  Friend Function GetConnection(ByVal strDatabaseName As String) As SqlConnection
    Dim cnTeldeVanDatabase As SqlConnection = Nothing
    Select Case strDatabaseName
      Case "MyPCBQuote"

        Try

          Dim sqlConnectionStringBuilder As New Data.SqlClient.SqlConnectionStringBuilder

          sqlConnectionStringBuilder.DataSource = "sql.quoteserver.example"
          sqlConnectionStringBuilder.UserID = "database"
          sqlConnectionStringBuilder.Password = "YOUR_DB_PASSWORD"
          sqlConnectionStringBuilder.InitialCatalog = strDatabaseName
          sqlConnectionStringBuilder.IntegratedSecurity = False

          cnTeldeVanDatabase = New SqlConnection(sqlConnectionStringBuilder.ConnectionString)

        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try
      Case Else
        MessageBox.Show("Additional cases need to be handled in Form1; GetConnectionString", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return cnTeldeVanDatabase
    End Select

    Return cnTeldeVanDatabase
  End Function

  ''' <summary>
  ''' Builds a local-time string in the form yyyy-MM-ddTHH:mm:ss.fff by padding each part; 9:05:03
  ''' with 7 milliseconds gives "09:05:03.007" after the date part.
  ''' </summary>
  Private Function GetXMLFormattedDateAndTime(ByVal dt As Date) As String
    Dim strFormattedDate As String

    Dim strYear As String = dt.Year.ToString
    Dim strMonth As String = dt.Month.ToString
    Dim strDay As String = dt.Day.ToString
    Dim strHour As String = dt.Hour.ToString
    Dim strMinute As String = dt.Minute.ToString
    Dim strSecond As String = dt.Second.ToString
    Dim strMillisecond As String = dt.Millisecond.ToString

    If strMonth.Length < 2 Then strMonth = "0" & strMonth
    If strDay.Length < 2 Then strDay = "0" & strDay
    If strHour.Length < 2 Then strHour = "0" & strHour
    If strMinute.Length < 2 Then strMinute = "0" & strMinute
    If strSecond.Length < 2 Then strSecond = "0" & strSecond
    ' Milliseconds need three digits, so PadLeft turns "7" into "007" and "45" into "045".
    strMillisecond = strMillisecond.PadLeft(3, "0"c)

    strFormattedDate = ""
    strFormattedDate = strYear & "-" & strMonth & "-" & strDay & "T" & strHour & ":" & strMinute & ":" & strSecond & "." & strMillisecond

    Try
      ' The parse only checks the string; the parsed date is discarded, and on failure the message
      ' is shown but the same string is still returned.
      Dim tmpDate As Date = XmlConvert.ToDateTime(strFormattedDate, XmlDateTimeSerializationMode.Local)
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Error Occurred in EZPCBQuote.GetXMLFormattedDateAndTime")
    End Try

    Return strFormattedDate

  End Function

#End Region

#Region "EZQJob_Event"

  ''' <summary>
  ''' Carries one host command: a property name such as "SaveXMZFile" and its single text value.
  ''' </summary>
  Public Class SetEZPCBQuoteProperty_EventArgs
    Inherits System.ComponentModel.CancelEventArgs
    Private m_PropertyToSet As String
    Private m_PropertyValue As String

    Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
      m_PropertyToSet = PropertyToSet
      m_PropertyValue = PropertyValue
    End Sub

    Public ReadOnly Property PropertyToSet() As String
      Get
        Return m_PropertyToSet
      End Get
    End Property

    Public ReadOnly Property PropertyValue() As String
      Get
        Return m_PropertyValue
      End Get
    End Property
  End Class

  Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

  ''' <summary>
  ''' The only channel to the host; with no handler attached RaiseEvent does nothing, and steps that
  ''' need host output, such as reading the temp file in SaveEncodedMasterFile, then fail.
  ''' </summary>
  Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

  ''' <summary>
  ''' Raises the event synchronously, so every handler has finished when this returns;
  ''' SaveEncodedMasterFile and CreateExcelXMLFile depend on that.
  ''' </summary>
  Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
    Dim e As SetEZPCBQuoteProperty_EventArgs = New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
    RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
  End Sub

#End Region

#Region "QuoteRequestInfo"

  ''' <summary>
  ''' Plain holder for quote request data; this class reads only the user ID, job name, revision,
  ''' rule set ID and version, and the two address collections stay Nothing until assigned.
  ''' </summary>
  Friend Class QuoteRequestInfo
    Friend EZPCBQuoteUserFirstName As String = ""
    Friend EZPCBQuoteUserLastName As String = ""
    Friend SendReturnQuotationVia As String = ""
    Friend JobName As String = ""
    Friend JobRevision As String = ""
    Friend JobNumber As String = ""
    ''' <summary>
    ''' Needs at least three characters, since BuildMyWebUserData compares its first three with
    ''' "100".
    ''' </summary>
    Friend EZPCBQuoteUserID As String = ""
    ''' <summary>
    ''' Kept as text but must convert with CInt, or BuildMyWebUserData reports "Error".
    ''' </summary>
    Friend RuleSetID As String = ""
    Friend EZPCBQuoteVersion As String = ""
    Friend BoardQuantity_0 As String = ""
    Friend BoardQuantity_1 As String = ""
    Friend DeliveryDate_0 As String = ""
    Friend DeliveryDate_1 As String = ""
    Friend QuoteNotes As String = ""
    Friend EmailRecipients As Collections.ObjectModel.Collection(Of String)
    Friend ReturnQuotesToTheseEmailAddresses As Collections.ObjectModel.Collection(Of String)
  End Class

#End Region

End Class
