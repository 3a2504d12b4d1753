''' <summary>Get a quote, request quotes from favourite manufacturers, budgetary quote, send my file, unlock a job.</summary>
Public Class QuoteTests

#Region "Helpers"

    ''' <summary>The folder of the server stand-ins (test.sh sets it).</summary>
    Private Shared ReadOnly Property ServicesDirectory As String
        Get
            Return Environment.GetEnvironmentVariable("TELDEVAN_SERVICES")
        End Get
    End Property

    Private Shared ReadOnly Property QuoteFilesDirectory As String
        Get
            Return Path.Combine(Program.DataDirectory, "MyQuoteFiles")
        End Get
    End Property

    ''' <summary>The first row a query returns from a catalog of the SQL stand-in, or Nothing.</summary>
    Private Shared Function QueryRow(ByVal strCatalog As String, ByVal strSql As String, ByVal objJobNumber As Object) As Object()
        Dim builder As New SqlConnectionStringBuilder With {.DataSource = "sql.example", .InitialCatalog = strCatalog, .UserID = "test", .Password = "test"}
        Using cn As New SqlConnection(builder.ConnectionString), cmd As New SqlCommand(strSql, cn)
            cmd.Parameters.AddWithValue("@JobNumber", objJobNumber)
            cn.Open()
            Using reader As SqlDataReader = cmd.ExecuteReader()
                If Not reader.Read() Then Return Nothing
                Dim aobjRow(reader.FieldCount - 1) As Object
                reader.GetValues(aobjRow)
                Return aobjRow
            End Using
        End Using
    End Function

    ''' <summary>The mails the SMTP stand-in received since a time, as their text.</summary>
    Private Shared Function MailsSince(ByVal dtStart As Date) As List(Of String)
        Dim strDir As String = Path.Combine(ServicesDirectory, "mail", "new")
        Return Directory.GetFiles(strDir).Where(Function(f) File.GetLastWriteTime(f) >= dtStart.AddSeconds(-1)).Select(Function(f) File.ReadAllText(f)).ToList()
    End Function

    ''' <summary>Clicks a control that has no PerformClick (a label or a picture), as the mouse does.</summary>
    Private Shared Sub Click(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {EventArgs.Empty})
    End Sub

    Private Shared Function Named(Of T As Control)(ByVal root As Control, ByVal strName As String) As T
        Return Program.Find(Of T)(root).Single(Function(ctl) ctl.Name = strName)
    End Function

    ''' <summary>Mono's open and save dialogs: the file name box is filled (or left as suggested) and the dialog accepted.</summary>
    Private Shared ReadOnly FileDialogForm As Type = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)

    Private Shared Sub AcceptFileDialog(ByVal frm As Form, ByVal strFileName As String)
        Dim cboFileName As ComboBox = frm.Controls.OfType(Of ComboBox)().First(Function(cbo) cbo.GetType() Is GetType(ComboBox) AndAlso cbo.DropDownStyle = ComboBoxStyle.DropDown)
        If strFileName IsNot Nothing Then cboFileName.Text = strFileName
        frm.Controls.OfType(Of Button)().First(Function(btn) btn.Text = "Open" OrElse btn.Text = "Save").PerformClick()
    End Sub

    ''' <summary>
    ''' Answers dialogs the way a user works through them: a dialog whose type has an action gets it once, run
    ''' from the dialog's own message loop; every other dialog gets the default answer.
    ''' </summary>
    Private Shared Function Acting(ByVal actions As Dictionary(Of Type, Action(Of Form))) As Func(Of Form, String, DialogResult?)
        Dim acted As New HashSet(Of Form)
        Return Function(frm, strText)
                   Dim act As Action(Of Form) = Nothing
                   If Not actions.TryGetValue(frm.GetType(), act) Then Return Dialogs.DefaultAnswer(frm)
                   If acted.Add(frm) Then frm.BeginInvoke(New MethodInvoker(Sub() act(frm)))
                   Return Nothing
               End Function
    End Function

    ''' <summary>Rewrites the value of a key in SmartDFM.cfg, as an earlier session of the program saved it.</summary>
    Private Shared Sub SetConfigValue(ByVal strKey As String, ByVal strValue As String)
        Dim strConfig As String = Path.Combine(Program.DataDirectory, "SmartDFM.cfg")
        File.WriteAllLines(strConfig, File.ReadAllLines(strConfig).Select(Function(strLine) If(strLine.StartsWith(strKey & " ="), strKey & " = " & strValue, strLine)).ToArray())
    End Sub

    ''' <summary>
    ''' An earlier session chose "Get An Instant Quote": starts with that setting saved, starts the quote and
    ''' steps to the pages whose results the quote parameters carry.
    ''' </summary>
    Private Shared Function StartWithInstantQuotes() As HostWindow
        Program.Forget()
        Program.Start().Close()
        SetConfigValue("blnAutomaticallyGetAnInstantQuote", "True")
        Dim host As HostWindow = Program.Start()
        host.EZPCBQuote.btnStart.PerformClick()
        For Each strRule As String In {"General PCB Info", "Board Dimensions", "Minimum Trace Width", "Minimum Spacing"}
            host.EZPCBQuote.tvDFM.SelectedNode = host.EZPCBQuote.tvDFM.Nodes.Find(strRule, True).Single()
        Next
        Return host
    End Function

    ''' <summary>Gets the instant quote from the Review DFM Results page; returns the job number it was given.</summary>
    Private Shared Function GetInstantQuote(ByVal host As HostWindow) As String
        host.EZPCBQuote.tvDFM.SelectedNode = host.EZPCBQuote.tvDFM.Nodes.Find("Review DFM Results", True).Single()
        Return Path.GetFileNameWithoutExtension(Directory.GetFiles(QuoteFilesDirectory, "*.zip").Single())
    End Function

    ''' <summary>
    ''' Opens the DFM Rule Analyzer for the vendor of a Welcome choice ("Analyze Design and Report Errors", then
    ''' Board Dimensions), starts the analysis and presses Get a Quote.
    ''' </summary>
    Private Shared Sub AnalyzeAndGetAQuote(ByVal host As HostWindow, ByVal optVendor As Func(Of Welcome, RadioButton), ByVal actions As Dictionary(Of Type, Action(Of Form)))
        actions(GetType(AnalyzeMyDesign)) = Sub(frm)
                                                Dim analyzer As AnalyzeMyDesign = DirectCast(frm, AnalyzeMyDesign)
                                                analyzer.btnStart.PerformClick()
                                                analyzer.btnGetAQuote.PerformClick()
                                            End Sub
        Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
        optVendor(welcome).PerformClick()
        welcome.optAnalyzeMyDesign.PerformClick()
        host.EZPCBQuote.btnStart.PerformClick()
        host.EZPCBQuote.tvDFM.SelectedNode = host.EZPCBQuote.tvDFM.Nodes.Find("Board Dimensions", True).Single()
    End Sub

    ''' <summary>Fills in the Send My File dialog as a user does, with a comment of its own, and sends it.</summary>
    Private Shared Function SendMyFile(ByVal strComment As String) As Action(Of Form)
        Return Sub(frm)
                   Dim send As SendMyFileToTeldeVan = DirectCast(frm, SendMyFileToTeldeVan)
                   send.txtReturnEmailAddress.Text = "me@designer.example"
                   send.txtEnterYourCommentsHere.Text = strComment
                   send.btnSend.PerformClick()
               End Sub
    End Function

    ''' <summary>
    ''' The mail to support with a comment that the Send My File dialog sent since a time, to the user with a blind copy to support;
    ''' returns the names of the files in its zip attachment.
    ''' </summary>
    Private Shared Function SupportMailSince(ByVal dtStart As Date, ByVal strComment As String) As List(Of String)
        Dim strMail As String = MailsSince(dtStart).Single(Function(m) m.Contains("Subject: Smart DFM File From Customer") AndAlso m.Contains(strComment))
        Assert.Contains("X-RcptTo: me@designer.example, support@company.example", strMail)
        Dim intAttachment As Integer = strMail.IndexOf("filename=""New Quote_FromSmartDFMCustomer.zip""")
        Assert.NotEqual(-1, intAttachment)
        Dim intBody As Integer = strMail.IndexOf(vbLf & vbLf, intAttachment) + 2
        Dim strBase64 As String = strMail.Substring(intBody, strMail.IndexOf("--", intBody) - intBody)
        Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(New MemoryStream(Convert.FromBase64String(strBase64)))
            Return zip.EntryFileNames.ToList()
        End Using
    End Function

#End Region

    ''' <summary>The instant quote gets a job number from dbo.NewJobs, stores its hash and quote parameters and uploads the zipped quote.</summary>
    <Fact>
    Public Sub GetAQuoteAssignsAJobNumberStoresTheJobAndUploadsIt()
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartWithInstantQuotes()
                       ' Another client creates a job at the same moment: a trigger of the SQL stand-in adds its row.
                       QueryRow("SmartDFM", "CREATE TRIGGER OtherClient AFTER INSERT ON NewJobs WHEN NEW.CreatedByUserID <> 'OtherClient' BEGIN INSERT INTO NewJobs (CreatedByUserID, DateAndTimeCreated) VALUES ('OtherClient', NEW.DateAndTimeCreated); END", 0)
                       Dim strJobNumber As String = Nothing
                       Try
                           strJobNumber = GetInstantQuote(host)
                       Finally
                           QueryRow("SmartDFM", "DROP TRIGGER OtherClient", 0)
                       End Try

                       Assert.True(dialogs.SeenText("was successfully uploaded"))
                       Dim strUploaded As String = Path.Combine(ServicesDirectory, "ftp", strJobNumber & ".zip")
                       Dim strHashCode As String
                       Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(strUploaded), stream As New MemoryStream, sha As New Security.Cryptography.SHA512Managed
                           zip(strJobNumber & ".ezq").Extract(stream)
                           strHashCode = Convert.ToBase64String(sha.ComputeHash(stream.ToArray()))
                       End Using
                       Dim aobjJob As Object() = QueryRow("SmartDFM", "SELECT [CreatedByUserID], [JobHashCode], [QuoteParameters] FROM dbo.NewJobs WHERE JobNumber = @JobNumber", CInt(strJobNumber))
                       Assert.Equal("HostViewerUser", aobjJob(0))
                       Assert.Equal(strHashCode, aobjJob(1))
                       ' What the quote page of RalneRio is opened with: the parameters of this job, for PCBs from China.
                       Dim strQuoteParameters As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(aobjJob(2))))
                       Assert.Contains("<PCBSource>China</PCBSource>", strQuoteParameters)
                       Assert.Contains("<JobNumber>" & strJobNumber & "</JobNumber>", strQuoteParameters)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Quote → Unlock Job (the menu item login shows) checks the job file's hash against dbo.NewJobs and the
    ''' locking code against dbo.LogInRights; the host has no dongle, so the job is refused and nothing is unlocked.
    ''' </summary>
    <Fact>
    Public Sub UnlockJobRefusesAJobWithoutARegisteredLockingCode()
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartWithInstantQuotes()
                       Dim strJobNumber As String = GetInstantQuote(host)
                       Dim actions As New Dictionary(Of Type, Action(Of Form))
                       actions(FileDialogForm) = Sub(frm) AcceptFileDialog(frm, Path.Combine(QuoteFilesDirectory, strJobNumber & ".zip"))
                       dialogs.Answer = Acting(actions)

                       ' The item is enabled and shown only after a login whose number passes the login's rule; the
                       ' test clicks it as that login leaves it, without logging in.
                       host.EZPCBQuote.tsmiQuote_UnlockJob.Enabled = True
                       host.EZPCBQuote.tsmiQuote_UnlockJob.PerformClick()

                       Assert.True(dialogs.SeenText("Your locking code is invalid."))
                       Assert.False(dialogs.SeenText("Job File Does Not Match Original File"))
                       Assert.True(File.Exists(Path.Combine(QuoteFilesDirectory, strJobNumber & ".ezq")))
                       Assert.Null(QueryRow("SmartDFM", "SELECT [JobNumber] FROM dbo.UnlockedJobs WHERE JobNumber = @JobNumber", CInt(strJobNumber)))
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Get a Quote from the analyzer for LeitOn GmbH (300) requests quotes from the favourite manufacturers:
    ''' favourites edited (one from dbo.Vendors, one unlisted), return address and options set, contact info given,
    ''' and the request sent: a job number from the web-service stand-in, its password in dbo.Jobs, the job file
    ''' uploaded, and one mail per favourite with the Excel parameters.
    ''' </summary>
    <Fact>
    Public Sub RequestQuotesFromFavouriteManufacturersMailsEachFavourite()
        UI.Run(Sub()
                   Program.Forget()
                   Dim dtStart As Date = Date.Now
                   Dim strJobName As String = "Board " & Guid.NewGuid().ToString("N").Substring(0, 8)
                   Dim strJobNumber As String = "", strPassword As String = "", strEliteClicked As String = ""
                   Using dialogs As New Dialogs
                       Dim actions As New Dictionary(Of Type, Action(Of Form))
                       actions(GetType(BudgetaryQuoteOnly)) = Sub(frm) DirectCast(frm, BudgetaryQuoteOnly).btnQuoteOnly.PerformClick()
                       actions(GetType(RequestQuoteFromFavoritePCBManufacturers)) =
                           Sub(frm)
                               Dim request As RequestQuoteFromFavoritePCBManufacturers = DirectCast(frm, RequestQuoteFromFavoritePCBManufacturers)
                               request.btnEditMyFavorites.PerformClick()
                               request.btnEditEmailList.PerformClick()
                               request.btnRequestQuotes.PerformClick()
                               request.btnOK.PerformClick()
                           End Sub
                       actions(GetType(EditMyFavoritePCBManufacturers)) =
                           Sub(frm)
                               Dim edit As EditMyFavoritePCBManufacturers = DirectCast(frm, EditMyFavoritePCBManufacturers)
                               Click(edit.pboxMyFavoritePCBManufacturer_1)
                               Click(Named(Of PictureBox)(edit, "pboxHeader_Elite_300"))
                               strEliteClicked = edit.txtReplaceFavoriteWithThis.Text
                               Click(Named(Of Label)(edit, "lblHeader_Classic_910"))
                               edit.btnReplaceFavoriteFromList.PerformClick()
                               edit.btnAddNewFavorite.PerformClick()
                               Click(edit.pboxMyFavoritePCBManufacturer_2)
                               Click(Named(Of Label)(edit, "lblHeader_Unlisted_1"))
                               edit.btnReplaceFavoriteFromList.PerformClick()
                               edit.btnOK.PerformClick()
                           End Sub
                       actions(GetType(GetMyUnlistedPCBManufacturer)) =
                           Sub(frm)
                               Dim unlisted As GetMyUnlistedPCBManufacturer = DirectCast(frm, GetMyUnlistedPCBManufacturer)
                               unlisted.txtCompanyName.Text = "Local Boards"
                               unlisted.txtContactName.Text = "Lee Local"
                               unlisted.txtSendQuoteToThisEmailAddress.Text = "rfq@localboards.example"
                               unlisted.OK_Button.PerformClick()
                           End Sub
                       actions(GetType(EditEmailAddresses)) =
                           Sub(frm)
                               Dim emails As EditEmailAddresses = DirectCast(frm, EditEmailAddresses)
                               emails.txtEmailAddress.Text = "me@designer.example"
                               emails.OK_Button.PerformClick()
                           End Sub
                       actions(GetType(PrepareRequestForQuote)) =
                           Sub(frm)
                               Dim prepare As PrepareRequestForQuote = DirectCast(frm, PrepareRequestForQuote)
                               ' Refused for the missing details: nothing is sent, so a new job asks first (answered No).
                               prepare.btnSendQuoteRequest.PerformClick()
                               prepare.btnStartNewJob.PerformClick()
                               prepare.txtFirstName_Germany.Text = "Dana"
                               prepare.txtLastName_Germany.Text = "Designer"
                               prepare.txtStreetAddress_Germany.Text = "Hauptstrasse 1"
                               prepare.txtCity_Germany.Text = "Berlin"
                               prepare.txtZipPostalCode_Germany.Text = "10115"
                               prepare.txtTelephoneAreaCode_Germany.Text = "030"
                               prepare.txtTelephoneNumber_Germany.Text = "1234567"
                               prepare.cboCountry_Germany.SelectedItem = "Germany"
                               prepare.btnEditHideInfo.PerformClick()
                               prepare.txtMyJobName.Text = strJobName
                               prepare.txtMyJobRevision.Text = "A"
                               prepare.btnOptions.PerformClick()
                               prepare.btnSendQuoteRequest.PerformClick()
                               strJobNumber = prepare.lblQuoteNumber.Text
                               prepare.btnCancel.PerformClick()
                           End Sub
                       actions(GetType(RequestQuoteOptions)) =
                           Sub(frm)
                               Dim options As RequestQuoteOptions = DirectCast(frm, RequestQuoteOptions)
                               options.txtBoardQty_0.Text = "10"
                               options.OK_Button.PerformClick()
                           End Sub
                       actions(GetType(QuoteProcessMessage)) =
                           Sub(frm)
                               Dim message As QuoteProcessMessage = DirectCast(frm, QuoteProcessMessage)
                               message.optBoth.Checked = True
                               message.chkDontShowAgain.Checked = True
                               message.OK_Button.PerformClick()
                           End Sub
                       actions(GetType(SaveJobNumberAndPassword)) =
                           Sub(frm)
                               strPassword = DirectCast(frm, SaveJobNumberAndPassword).txtPassword.Text
                               DirectCast(frm, SaveJobNumberAndPassword).OK_Button.PerformClick()
                           End Sub
                       actions(FileDialogForm) = Sub(frm) AcceptFileDialog(frm, Nothing)
                       Dim answerActing As Func(Of Form, String, DialogResult?) = Acting(actions)
                       dialogs.Answer = Function(frm, strText) If(strText.StartsWith("Quote Request not sent."), DialogResult.No, answerActing(frm, strText))

                       Dim host As HostWindow = Program.Start()
                       AnalyzeAndGetAQuote(host, Function(welcome) welcome.optEurope, actions)
                       ' The copper's narrowest trace (0.0035 in on top) read back in the rule set's culture.
                       Assert.Equal("0,090 mm", Program.FormReport(host).SelectSingleNode("//MyBoardParameters/NewParameter[Name='my_MinimumTraceWidth']/DFMValue").InnerText)

                       ' No relay dropped a setting on its way to the host.
                       Assert.False(dialogs.SeenText("SetEZPCBQuoteProperty_EventRaised_From_AnalyzeMyDesign"))
                       Assert.True(dialogs.SeenText("You have not yet sent the Quote Request"))
                       Assert.True(dialogs.SeenText("Job details successfully submitted"))
                       ' An Elite vendor's logo in the list selects it, as its name does.
                       Assert.Equal("LeitOn GmbH", strEliteClicked)
                   End Using

                   Dim strFavourites As String
                   Using fs As New FileStream(Path.Combine(Program.DataDirectory, "FV.bin"), FileMode.Open)
                       strFavourites = Text.Encoding.UTF8.GetString(DirectCast(New BinaryFormatter().Deserialize(fs), Byte()))
                   End Using
                   Dim astrFavourites As String() = strFavourites.Split("|"c).Select(Function(strField) strField.Trim).ToArray()
                   Assert.Equal({"LeitOn GmbH", "Example Boards Ltd", "Local Boards"}, {astrFavourites(1), astrFavourites(9), astrFavourites(17)})
                   Assert.Equal("True", astrFavourites(22))
                   Assert.True(File.Exists(Path.Combine(Program.DataDirectory, "MCI.bin")))

                   Assert.True(File.Exists(Path.Combine(TeldeVan.Comm.WebComm.WebServices.DataDirectory, "Uploads", strJobNumber & ".ezj")))
                   Assert.Equal(strPassword, QueryRow("MyPCBQuote", "SELECT [Password] FROM dbo.Jobs WHERE JobNumber = @JobNumber", CInt(strJobNumber))(0))
                   Assert.Contains(strPassword, File.ReadAllText(Path.Combine(QuoteFilesDirectory, strJobNumber & ".xml")))

                   Dim mails As List(Of String) = MailsSince(dtStart).Where(Function(strMail) strMail.Contains(strJobName)).ToList()
                   For Each strTo As String In {"quotes@leiton.example", "quotes@exampleboards.example", "rfq@localboards.example"}
                       Dim strMail As String = mails.Single(Function(m) m.Contains("To: " & strTo))
                       Assert.Contains("Cc: me@designer.example", strMail)
                       Assert.Contains("filename=ExcelXMLParameters.xml", strMail)
                       Assert.Contains("10 boards", strMail)
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' With errors in the design (a board larger than RalneRio makes) Get a Quote shows Budgetary Quote Only;
    ''' its "Send To TeldeVan" sends the zipped quote to support, and the choice is saved.
    ''' </summary>
    <Fact>
    Public Sub BudgetaryQuoteOnlySendsTheFileToSupport()
        UI.Run(Sub()
                   Program.Forget()
                   Dim dtStart As Date = Date.Now
                   Dim strComment As String = "Please check board " & Guid.NewGuid().ToString("N")
                   Dim strReplies As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "oversized-board")
                   Directory.CreateDirectory(strReplies)
                   For Each strFile As String In Directory.GetFiles(Program.SampleReplies)
                       File.Copy(strFile, Path.Combine(strReplies, Path.GetFileName(strFile)), True)
                   Next
                   File.WriteAllText(Path.Combine(strReplies, "GetDimensions.txt"), "1, 0.0000, 0.0000, 40.0000, 30.0000")
                   Using dialogs As New Dialogs
                       Dim actions As New Dictionary(Of Type, Action(Of Form))
                       actions(GetType(BudgetaryQuoteOnly)) = Sub(frm) DirectCast(frm, BudgetaryQuoteOnly).btnSendToTeldeVan.PerformClick()
                       actions(GetType(SendMyFileToTeldeVan)) = SendMyFile(strComment)
                       dialogs.Answer = Acting(actions)

                       AnalyzeAndGetAQuote(Program.Start("", strReplies), Function(welcome) welcome.optChina, actions)

                       Assert.True(dialogs.SeenText("was successfully sent to TeldeVan Technical Support"))
                   End Using
                   Assert.Equal({"New Quote.ezq"}, SupportMailSince(dtStart, strComment))
                   Dim astrConfig As String() = File.ReadAllLines(Path.Combine(Program.DataDirectory, "SmartDFM.cfg"))
                   Assert.Contains("strDontShowBudgetaryQuoteOnly = False", astrConfig)
                   Assert.Contains("strSmartDFMEmailAddress = me@designer.example", astrConfig)
               End Sub)
    End Sub

    ''' <summary>The checklist toolbar's Send My File To TeldeVan zips the saved quote and mails it to support.</summary>
    <Fact>
    Public Sub SendMyFileFromTheToolbarMailsTheZippedQuote()
        UI.Run(Sub()
                   Program.Forget()
                   Dim dtStart As Date = Date.Now
                   Dim strComment As String = "Please check board " & Guid.NewGuid().ToString("N")
                   Using dialogs As New Dialogs
                       Dim actions As New Dictionary(Of Type, Action(Of Form))
                       actions(GetType(SendMyFileToTeldeVan)) = SendMyFile(strComment)
                       dialogs.Answer = Acting(actions)
                       Dim host As HostWindow = Program.Start()
                       host.EZPCBQuote.btnStart.PerformClick()
                       ' A page of the rules that may be saved enables sending.
                       host.EZPCBQuote.tvDFM.SelectedNode = host.EZPCBQuote.tvDFM.Nodes.Find("Outline Is Unbroken Path", True).Single()

                       host.EZPCBQuote.tsbDFMCheckList_SendMyFileToTeldeVan.PerformClick()

                       Assert.True(dialogs.SeenText("was successfully sent to TeldeVan Technical Support"))
                   End Using
                   Assert.Equal({"New Quote.ezq"}, SupportMailSince(dtStart, strComment))
               End Sub)
    End Sub

    ''' <summary>A job file changed since its quote no longer has the hash dbo.NewJobs holds, and is refused for that.</summary>
    <Fact>
    Public Sub UnlockJobRefusesAJobFileChangedSinceItsQuote()
        UI.Run(Sub()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = StartWithInstantQuotes()
                       Dim strJobFile As String = Path.Combine(QuoteFilesDirectory, GetInstantQuote(host) & ".ezq")
                       Using zip As Ionic.Zip.ZipFile = Ionic.Zip.ZipFile.Read(Path.ChangeExtension(strJobFile, ".zip"))
                           zip.ExtractAll(QuoteFilesDirectory)
                       End Using
                       Using fs As New FileStream(strJobFile, FileMode.Append)
                           fs.WriteByte(0)
                       End Using
                       Dim actions As New Dictionary(Of Type, Action(Of Form))
                       actions(FileDialogForm) = Sub(frm) AcceptFileDialog(frm, strJobFile)
                       dialogs.Answer = Acting(actions)

                       host.EZPCBQuote.tsmiQuote_UnlockJob.Enabled = True
                       host.EZPCBQuote.tsmiQuote_UnlockJob.PerformClick()

                       Assert.True(dialogs.SeenText("has been changed from when it was"))
                       Assert.False(dialogs.SeenText("Your locking code is invalid."))
                   End Using
               End Sub)
    End Sub

End Class
