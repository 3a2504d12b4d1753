' Validates the quote-request form, registers a new job on the server and emails the request to a
' vendor, updating the cursor and status bar as it goes. CheckIfAllInfoSupplied gates the flow by
' returning "OK" or a reason. SaveQuoteInfo then takes the form values from GetMyQuoteRequestInfo
' and drives an EZQJob through several steps: building the job data, merging delivery details into
' the XML parameters, fetching the job number, storing a password from GetRandomPassword and
' saving the job file. The merged XML is kept in the form field m_XMLExcelParameters. SendEmail
' later writes that field to a temporary file and attaches it, and it reports a missing attachment
' if the field is still empty.
Imports System.Xml

Partial Public Class PrepareRequestForQuote
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by every instance of the form; SecureRnd draws all its bytes from this one generator,
    ''' so both the password layout choice and each password character come from a cryptographic
    ''' source.
    ''' </summary>
    Private Shared ReadOnly PasswordRng As New Security.Cryptography.RNGCryptoServiceProvider()


    Private Function CheckIfAllInfoSupplied() As String
        ' Returns "OK" only when every check passes; otherwise it stops at the first failing
        ' check, colours the empty boxes light pink, shows a message, focuses the first empty box
        ' and returns a short reason. Callers compare the result against "OK", so any new check
        ' must return some other text when it fails.
        Dim CheckIfAllInfoSuppliedResults As String = "OK"

        'check to see that all text boxes are filled ... if not ask user to supply information

        '-----------------------------------------
        'same tests for both U.S. and German users

        'Check to ensure that both the Job Name and Job Revision text boxes are not blank
        If txtMyJobName.Text.Length = 0 Then
            ' When both boxes are empty, both are highlighted but focus goes to the job name box.
            If txtMyJobRevision.Text.Length = 0 Then
                txtMyJobName.BackColor = Color.LightPink
                txtMyJobRevision.BackColor = Color.LightPink
                MessageBox.Show("The ""My Job Name"" and ""My Job Revision""" & vbCrLf & _
                                "text boxes cannot be blank." & vbCrLf & vbCrLf & _
                                "Please enter values for "" My Job Name""" & vbCrLf & _
                                "and ""My Job Revision"" and then try again.", _
                                "Missing Information", _
                                MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                txtMyJobName.Focus()
                txtMyJobName.SelectAll()
                Return "Missing Job Name and Job Revision"
            Else
                txtMyJobName.BackColor = Color.LightPink
                MessageBox.Show("The ""My Job Name"" text box" & vbCrLf & _
                                "cannot be blank." & vbCrLf & vbCrLf & _
                                "Please enter a Job Name" & vbCrLf & _
                                "and then try again.", _
                                "Missing Information", _
                                MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                txtMyJobName.Focus()
                txtMyJobName.SelectAll()
                Return "Missing Job Name"
            End If
        Else
            ' The job name is present, so only the revision box can be the problem here.
            If txtMyJobRevision.Text.Length = 0 Then
                txtMyJobRevision.BackColor = Color.LightPink
                MessageBox.Show("The ""My Job Revision"" text box" & vbCrLf & _
                                "cannot be blank." & vbCrLf & vbCrLf & _
                                "Please assign a Job Revision" & vbCrLf & _
                                "(for example ""A"") and then try again.", _
                                "Missing Information", _
                                MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                txtMyJobRevision.BackColor = Color.LightPink
                txtMyJobRevision.Focus()
                txtMyJobRevision.SelectAll()
                Return "Missing Job Revision"
            End If

        End If
        'Check to ensure that both the Job Name and Job Revision text boxes are not blank
        '---------------------------------------------

        '-------------------------------------------
        'Check the fax fields for the U.S. or the German layout
        If chkFax.Checked Then
            ' Only a culture named exactly "en-US" uses the USA fax boxes; every other culture
            ' name is checked against the Germany boxes.
            Select Case ciCU.Name
                Case "en-US"
                    If txtFaxNumber_USA.Text.Length = 0 Then
                        ' Number and area code both empty: both are highlighted and focus goes to
                        ' the area code box.
                        If txtFaxAreaCode_USA.Text.Length = 0 Then
                            txtFaxAreaCode_USA.BackColor = Color.LightPink
                            txtFaxNumber_USA.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax number is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxAreaCode_USA.Focus()
                            txtFaxAreaCode_USA.SelectAll()
                            Return "Missing Fax Info"
                        Else
                            txtFaxNumber_USA.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax number is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxNumber_USA.Focus()
                            txtFaxNumber_USA.SelectAll()
                            Return "Missing Fax Info"
                        End If
                    Else
                        ' The number is present, so only the area code box is highlighted and
                        ' focused.
                        If txtFaxAreaCode_USA.Text.Length = 0 Then
                            txtFaxAreaCode_USA.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax area code is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxAreaCode_USA.Focus()
                            txtFaxAreaCode_USA.SelectAll()
                            Return "Missing Fax Info"
                        End If
                    End If

                Case Else
                    If txtFaxNumber_Germany.Text.Length = 0 Then
                        ' Same order as the USA branch: both empty highlights both and focuses the
                        ' area code box, otherwise only the number box is flagged.
                        If txtFaxAreaCode_Germany.Text.Length = 0 Then
                            txtFaxAreaCode_Germany.BackColor = Color.LightPink
                            txtFaxNumber_Germany.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax number is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxAreaCode_Germany.Focus()
                            txtFaxAreaCode_Germany.SelectAll()
                            Return "Missing Fax Info"
                        Else
                            txtFaxNumber_Germany.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax number is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxNumber_Germany.Focus()
                            txtFaxNumber_Germany.SelectAll()
                            Return "Missing Fax Info"
                        End If

                    Else
                        ' Number present but area code empty; this message also mentions the
                        ' country code.
                        If txtFaxAreaCode_Germany.Text.Length = 0 Then
                            txtFaxAreaCode_Germany.BackColor = Color.LightPink
                            MessageBox.Show("You have indicated that you wish" & vbCrLf & _
                                            "to have your quote returned via fax." & vbCrLf & vbCrLf & _
                                            "Your fax area code or country code is missing." & vbCrLf & _
                                            "Please enter your fax information" & vbCrLf & _
                                            "and then try again.", _
                                            "Missing Information", _
                                            MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
                            txtFaxAreaCode_Germany.Focus()
                            txtFaxAreaCode_Germany.SelectAll()
                            Return "Missing Fax Info"
                        End If

                    End If

            End Select 'culture info U.S./Germany
        End If 'chkFax checked
        'If all information is supplied then return the string OK
        Return CheckIfAllInfoSuppliedResults
    End Function

    Private Function SaveQuoteInfo() As String
        ' Returns "OK" on success or "Error" on any failure. Every early return first removes the
        ' EZQJob event handler and restores the default cursor, so a new exit path should do the
        ' same, or the form stays subscribed and keeps the wait cursor.
        Dim SaveQuoteInfoResults As String = "OK"
        Dim MyEZQJob As New EZQJob
        ' Refreshes the form-level request info from the controls. Its JobNumber holds whatever
        ' lblQuoteNumber showed until the new number is written back at the end of this method.
        MyQuoteRequestInfo = GetMyQuoteRequestInfo()

        MyEZQJob.MyQuoteRequestInfo = MyQuoteRequestInfo
        MyEZQJob.XMZFormName = m_XMZFormFileName
        MyEZQJob.TopCopperAndBoardOutlineBitmapString = m_TopCopperAndBoardOutlineBitmapString
        MyEZQJob.ExcelXMLParametersFileName = m_ExcelXMLParametersFilename
        MyEZQJob.EZPCBQuoteFileName = m_EZPCBQuoteFileName
        MyEZQJob.ActiveDFMRuleName = m_ActiveDFMRuleName
        MyEZQJob.VMEZ_VersionNumber = m_VMEZ_VersionNumber
        ' While the job runs, EZQJob can raise SetEZPCBQuoteProperty_Event back into this form;
        ' the handler stays attached until one of the exits below removes it.
        AddHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob

        'Need to build file on Server
        Try
            Me.Cursor = Cursors.WaitCursor
            tsslMain.Text = "Retrieving new Job Number from TeldeVan Server . . ."
            ' The code relies on assigning "True" here to do the build. Success is judged
            ' afterwards by reading BuildMyWebUserDataResults, and an exception from the
            ' assignment ends the method before any XML is read.
            MyEZQJob.BuildWebUserData = "True"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            tsslMain.Text = "Could not retrieve Job Number from TeldeVan Server."
            Return "Error"
        End Try

        If Not MyEZQJob.BuildMyWebUserDataResults = "OK" Then
            MessageBox.Show("An error occurred while trying to build the TeldeVan Job File." & vbCrLf & vbCrLf & _
                            "Please contact TeldeVan Technical Support.", "Error Building EZPCBQuote Job File", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            tsslMain.Text = "Error encountered while trying to build EZPCBQuote Job File."
            Return "Error"
        End If

        m_XMLExcelParameters = MyEZQJob.XMLString

        'add QuoteRequestInfo to the XML parameters
        Dim MyXMLDoc As New XmlDocument()
        ' With no resolver, external DTDs or entities referenced by the returned XML are not
        ' fetched while it loads.
        MyXMLDoc.XmlResolver = Nothing
        Try
            MyXMLDoc.LoadXml(m_XMLExcelParameters)
            ' Appends one DeliveryInfo element under the root, holding the two quantity/date pairs
            ' in the order quantity 0, date 0, quantity 1, date 1. With no request info the XML is
            ' passed through unchanged.
            If Not MyQuoteRequestInfo Is Nothing Then
                Dim xeParameters As XmlElement = MyXMLDoc.CreateElement("DeliveryInfo")

                Dim xeBoardQuantity_0 As XmlElement = MyXMLDoc.CreateElement("BoardQuantity_0")
                xeBoardQuantity_0.InnerText = MyQuoteRequestInfo.BoardQuantity_0
                xeParameters.AppendChild(xeBoardQuantity_0)

                Dim xeDeliveryDate_0 As XmlElement = MyXMLDoc.CreateElement("DeliveryDate_0")
                xeDeliveryDate_0.InnerText = MyQuoteRequestInfo.DeliveryDate_0
                xeParameters.AppendChild(xeDeliveryDate_0)

                Dim xeBoardQuantity_1 As XmlElement = MyXMLDoc.CreateElement("BoardQuantity_1")
                xeBoardQuantity_1.InnerText = MyQuoteRequestInfo.BoardQuantity_1
                xeParameters.AppendChild(xeBoardQuantity_1)

                Dim xeDeliveryDate_1 As XmlElement = MyXMLDoc.CreateElement("DeliveryDate_1")
                xeDeliveryDate_1.InnerText = MyQuoteRequestInfo.DeliveryDate_1
                xeParameters.AppendChild(xeDeliveryDate_1)

                MyXMLDoc.DocumentElement.AppendChild(xeParameters)
            End If
        Catch ex As Exception
            ' A load or append failure is only reported and execution continues. If LoadXml itself
            ' threw, the document is empty, so m_XMLExcelParameters becomes an empty string, which
            ' SendEmail later treats as having no attachment.
            MessageBox.Show(ex.Message)
        End Try
        m_XMLExcelParameters = MyXMLDoc.InnerXml

        ' Cleared before the second server call; the merged XML is kept in m_XMLExcelParameters,
        ' not in the job object.
        MyEZQJob.XMLString = ""
        'need to retrieve job number from server
        Try
            ' Same pattern as the build step: success is judged by RetrieveMyWebJobDataResults,
            ' and NewJobNumber is only read after this check passes.
            MyEZQJob.RetrieveWebJobData = "True"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            tsslMain.Text = "Error encountered while trying to build EZPCBQuote Job File."
            Return "Error"
        End Try

        If Not MyEZQJob.RetrieveMyWebJobDataResults = "OK" Then
            MessageBox.Show("An error occurred while trying to build the TeldeVan Job File." & vbCrLf & vbCrLf & _
                            "Please contact TeldeVan Technical Support.", "Error Building EZPCBQuote Job File", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            tsslMain.Text = "Error encountered while trying to build EZPCBQuote Job File."
            Return "Error"
        End If


        'generate random password and save to Jobs table
        Dim MyPassword As String = GetRandomPassword()
        ' A Nothing connection ends the method with "Error" but, unlike the other exits, shows no
        ' message and leaves the status text unchanged.
        Dim MyConnection As SqlClient.SqlConnection = MyEZQJob.GetConnection("MyPCBQuote")
        If Not MyConnection Is Nothing Then
            Dim MyCommand As New SqlClient.SqlCommand
            MyCommand.Connection = MyConnection
            MyCommand.CommandText = "UPDATE dbo.Jobs "
            MyCommand.CommandText &= "SET [Password]=@Password, "

            'set isEligibleToUnlock if we are before promotion date
            If Date.Now < dtPromotionDate Then
                MyCommand.CommandText &= "[IsEligibleToUnlock]='True' "
            Else
                MyCommand.CommandText &= "[IsEligibleToUnlock]='False' "
            End If

            MyCommand.CommandText &= "WHERE [JobNumber]=@JobNumber"
            ' Password and job number are bound as parameters, so their values are never spliced
            ' into the SQL text.
            MyCommand.Parameters.AddWithValue("@Password", MyPassword)
            ' If NewJobNumber is Nothing, an empty string is bound instead, so the parameter
            ' always carries a value; the UPDATE then only touches rows whose JobNumber is empty.
            MyCommand.Parameters.AddWithValue("@JobNumber", If(MyEZQJob.NewJobNumber, ""))
            Try
                MyConnection.Open()
                MyCommand.ExecuteNonQuery()
                MyConnection.Close()
            Catch ex As Exception
                If Not MyConnection Is Nothing Then
                    MyConnection.Close()
                End If
                MessageBox.Show(ex.Message)
                RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
                Me.Cursor = Cursors.Default
                tsslMain.Text = "Error encountered while trying to build EZPCBQuote Job File."
                Return "Error"
            End Try
        Else
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            Return "Error"
        End If

        tsslMain.Text = "New Job Number successfully retrieved ..."

        Dim MySaveJobNumberAndPassword As SaveJobNumberAndPassword
        Dim SaveJobNumberAndPasswordReturn As DialogResult

        ' The password is already stored on the server by this point. If saving the job file
        ' fails, the Else branch returns "Error" without undoing that update.
        If MyEZQJob.SaveMasterBinFile() = "OK" Then

            ' The flag is compared as text, so only the exact string "False" shows the process
            ' dialog; any other value goes straight to the summary dialog.
            If m_DontShowQuoteProcessMessage = "False" Then

                Dim MyQuoteProcessMessage As QuoteProcessMessage
                Dim QuoteProcessMessageReturn As DialogResult
                MyQuoteProcessMessage = New QuoteProcessMessage()
                MyQuoteProcessMessage.DontShowQuoteProcessageMessage = m_DontShowQuoteProcessMessage
                MyQuoteProcessMessage.QuoteProcessMessage_FileOptions = m_QuoteProcessMessage_FileOptions

                AddHandler MyQuoteProcessMessage.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_QuoteProcessMessage
                ' Modal call. The dialog can raise SetEZPCBQuoteProperty_Event while it is open,
                ' so the handler is attached before ShowDialog and removed once it closes.
                QuoteProcessMessageReturn = MyQuoteProcessMessage.ShowDialog()
                MyQuoteProcessMessage.Dispose()
                Select Case QuoteProcessMessageReturn
                    Case Windows.Forms.DialogResult.OK
                        RemoveHandler MyQuoteProcessMessage.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_QuoteProcessMessage
                    ' Cancel stops the request after the job row was already updated; a result
                    ' other than OK or Cancel falls through and continues as OK does.
                    Case Windows.Forms.DialogResult.Cancel
                        RemoveHandler MyQuoteProcessMessage.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_QuoteProcessMessage
                        RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
                        Me.Cursor = Cursors.Default
                        tsslMain.Text = "Quote Request not sent ... cancelled by user."
                        Return "Error"
                End Select

            End If

            ' The summary dialog receives the new job number, the generated password, and the
            ' request's name, revision, quantities and delivery strings.
            MySaveJobNumberAndPassword = New SaveJobNumberAndPassword
            MySaveJobNumberAndPassword.JobNumber = MyEZQJob.NewJobNumber
            MySaveJobNumberAndPassword.Password = MyPassword
            MySaveJobNumberAndPassword.JobName = MyQuoteRequestInfo.JobName
            MySaveJobNumberAndPassword.JobRevision = MyQuoteRequestInfo.JobRevision
            MySaveJobNumberAndPassword.RFQBoardQty_0 = MyQuoteRequestInfo.BoardQuantity_0
            MySaveJobNumberAndPassword.RFQBoardQty_1 = MyQuoteRequestInfo.BoardQuantity_1
            MySaveJobNumberAndPassword.RFQDelivery_0 = MyQuoteRequestInfo.DeliveryDate_0
            MySaveJobNumberAndPassword.RFQDelivery_1 = MyQuoteRequestInfo.DeliveryDate_1
            MySaveJobNumberAndPassword.QuoteDirectory = m_QuoteDirectory

            SaveJobNumberAndPasswordReturn = MySaveJobNumberAndPassword.ShowDialog()
            MySaveJobNumberAndPassword.Dispose()

            ' The dialog result only changes the status text; declining to save doesn't stop the
            ' upload or change the method's "OK" result.
            If SaveJobNumberAndPasswordReturn = Windows.Forms.DialogResult.OK Then
                tsslMain.Text = MyEZQJob.NewJobNumber & "Quote Summary successfully saved."
            Else
                tsslMain.Text = "Quote Summary not saved."
            End If

            ' Only the exact option text "Both" uploads the job file; any other value skips the
            ' upload entirely.
            Select Case m_QuoteProcessMessage_FileOptions
                Case "Both"
                    Try
                        MyEZQJob.UploadEZQFileToServer = "True"
                        tsslMain.Text = MyEZQJob.NewJobNumber & ".ezj successfully uploaded to TeldeVan Server."
                    Catch ex As Exception
                        ' An upload failure is reported but not treated as an error: Exit Select
                        ' leaves the block, and the method still records the job number and
                        ' returns "OK".
                        MessageBox.Show(ex.Message)
                        RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
                        Me.Cursor = Cursors.Default
                        tsslMain.Text = "Job file not uploaded to TeldeVan Server."
                        MessageBox.Show("Your job file could not be uploaded to the TeldeVan server." & vbCrLf & _
                                        "Your job file has been saved on your computer.", "Job file not uploaded to TeldeVan server.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Select
                    End Try
            End Select
        Else
            RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
            Me.Cursor = Cursors.Default
            tsslMain.Text = "Could not save EZPCBQuote Job file."
            Return "Error"
        End If

        ' Writes the new number back into the shared request info and the label, so a later
        ' GetMyQuoteRequestInfo call picks it up from lblQuoteNumber.
        MyQuoteRequestInfo.JobNumber = MyEZQJob.NewJobNumber
        lblQuoteNumber.Text = MyQuoteRequestInfo.JobNumber

        RemoveHandler MyEZQJob.SetEZPCBQuoteProperty_Event, AddressOf SetEZPCBQuoteProperty_EventRaised_From_EZQJob
        Me.Cursor = Cursors.Default

        Return SaveQuoteInfoResults
    End Function

    Private Function GetMyQuoteRequestInfo() As EZQJob.QuoteRequestInfo
        ' Builds a fresh request object from the current control values. Nothing is validated
        ' here, so the values are copied exactly as entered.
        Dim MyQuoteRequestInfo As New EZQJob.QuoteRequestInfo

        MyQuoteRequestInfo.BoardQuantity_0 = txtBoardQty_0.Text
        MyQuoteRequestInfo.BoardQuantity_1 = txtBoardQty_1.Text
        ' ToLongDateString formats with the current culture, so the same date produces different
        ' text under en-US and other cultures.
        MyQuoteRequestInfo.DeliveryDate_0 = dtp_0.Value.ToLongDateString
        MyQuoteRequestInfo.DeliveryDate_1 = dtp_1.Value.ToLongDateString

        ' Name fields follow the same rule as the fax check: exactly "en-US" selects the USA
        ' boxes, and any other culture selects the Germany boxes.
        Select Case ciCU.Name 'culture info U.S./Germany
            Case "en-US"
                MyQuoteRequestInfo.EZPCBQuoteUserFirstName = txtFirstName_USA.Text
                MyQuoteRequestInfo.EZPCBQuoteUserLastName = txtLastName_USA.Text

            Case Else
                MyQuoteRequestInfo.EZPCBQuoteUserFirstName = txtFirstName_Germany.Text
                MyQuoteRequestInfo.EZPCBQuoteUserLastName = txtLastName_Germany.Text

        End Select

        Dim EZPCBQuoteVersion As String = ""
        Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
        ' FullName has the form "Name, Version=..., Culture=..., PublicKeyToken=...". The second
        ' comma-separated part is " Version=...", and the trimmed text after its '=' is the
        ' version string.
        Dim split() As String = asm.FullName.Split(","c)
        Dim second() As String = split(1).Split("="c)
        EZPCBQuoteVersion = second(1).Trim()
        MyQuoteRequestInfo.EZPCBQuoteVersion = EZPCBQuoteVersion
        MyQuoteRequestInfo.EZPCBQuoteUserID = m_EZPCBQuoteUserID
        MyQuoteRequestInfo.JobName = txtMyJobName.Text
        ' Before a successful SaveQuoteInfo, this is whatever the label currently shows.
        MyQuoteRequestInfo.JobNumber = lblQuoteNumber.Text
        MyQuoteRequestInfo.JobRevision = txtMyJobRevision.Text
        MyQuoteRequestInfo.QuoteNotes = txtNotes.Text
        MyQuoteRequestInfo.RuleSetID = m_RuleSetID
        MyQuoteRequestInfo.SendReturnQuotationVia = m_ReturnQuoteVia
        Return MyQuoteRequestInfo

    End Function

    Private Function GetRandomPassword() As String

        ' Builds a nine-character password of alternating digits and lowercase letters; a random 0
        ' or 1 picks whether it starts with a digit or a letter.
        Dim MyRandomPassword As String = ""
        Dim MyNextCharPosition As Integer

        MyNextCharPosition = -1

        ' Int(2 * SecureRnd()) is always 0 or 1, because SecureRnd stays below 1.
        Select Case CInt(Int(2 * SecureRnd()))
            Case 0
                ' Case 0 runs j from 1 to 9. Odd j (1, 3, 5, 7, 9) give five digits and even j
                ' give four letters, so the pattern is digit, letter, ..., digit.
                For j As Integer = 1 To 9
                    'for odd j add random number (1, 9)
                    If j Mod 2 = 1 Then
                        ' Int(9 * r) is 0 to 8, and adding 1 gives a digit from 1 to 9, so zero
                        ' never appears.
                        MyRandomPassword &= CInt(Int(9 * SecureRnd()) + 1)
                    Else ' for even j add a random letter
                        'We will randomly choose a character
                        Dim MyNextChar As Char
                        MyNextChar = ""
                        ' Two independent offsets, 1 to 20 and 1 to 5, are added to 97 below.
                        MyNextCharPosition = CInt(Int(20 * SecureRnd()) + 1)

                        Dim MyNextChar_intPosition As Integer = CInt(Int(5 * SecureRnd()) + 1)
                        ' The code 97 + (1..20) + (1..5) ranges from 99 to 122, i.e. 'c' to 'z';
                        ' for example, offsets 3 and 2 give 102, 'f'. The letters 'a' and 'b'
                        ' never occur, and because two offsets are summed, letters near either end
                        ' of that range come up less often than the middle ones.
                        Dim MyNextChar_AlphaPosition As Char = ChrW(97 + MyNextCharPosition + MyNextChar_intPosition)
                        MyNextChar = MyNextChar_AlphaPosition
                        MyRandomPassword &= MyNextChar
                    End If
                Next
            Case Else
                ' Case Else runs j from 0 to 8. Even j (0, 2, 4, 6, 8) give five letters and odd j
                ' give four digits, so the pattern is letter, digit, ..., letter.
                For j As Integer = 0 To 8
                    'for odd j add random number (1, 9)
                    If j Mod 2 = 1 Then
                        MyRandomPassword &= CInt(Int(9 * SecureRnd()) + 1)
                    Else ' for even j add a random letter
                        'We will randomly choose a character
                        Dim MyNextChar As Char
                        MyNextChar = ""
                        MyNextCharPosition = CInt(Int(20 * SecureRnd()) + 1)

                        Dim MyNextChar_intPosition As Integer = CInt(Int(5 * SecureRnd()) + 1)
                        Dim MyNextChar_AlphaPosition As Char = ChrW(97 + MyNextCharPosition + MyNextChar_intPosition)
                        MyNextChar = MyNextChar_AlphaPosition
                        MyRandomPassword &= MyNextChar
                    End If
                Next
        End Select

        Return MyRandomPassword
    End Function

    'Returns a cryptographically strong random number in [0, 1)
    Private Shared Function SecureRnd() As Single
        ' The four random bytes are read as a UInt32, and shifting right by 8 keeps the top 24
        ' bits (0 to 16777215). Dividing by 2^24 maps them below 1; for example, all-ones bytes
        ' give 16777215/16777216. Twenty-four bits fit exactly in a Single, so the conversion
        ' can't round up to 1.
        Dim bytes(3) As Byte
        PasswordRng.GetBytes(bytes)
        Return CSng((BitConverter.ToUInt32(bytes, 0) >> 8) / 16777216.0R)
    End Function

    ''' <summary>
    ''' Sends one request email to the vendor's quote address and returns a log of "address;
    ''' outcome" strings. One call can add two entries, for example an attachment failure followed
    ''' by "Email succeeded."
    ''' </summary>
    Friend Function SendEmail(ByVal MyFV As FavoriteVendor) As System.Collections.ObjectModel.Collection(Of String)

        Dim SendMailErrors As New System.Collections.ObjectModel.Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        Dim SendMailError As String = ""
        'Format this as e-mail format + ExcelXMLParameters.xml as an attachment
        'Now send the e-mail:
        Dim MyCommSettings As New MyEmail.CommSettings

        'Prepare the message...
        Dim MyMailMessage As New System.Net.Mail.MailMessage(MyCommSettings.strFromTeldeVan, MyFV.QuoteEmailAddress)
        MyMailMessage.Subject = "Request for Quotation"
        ' Each return address is trimmed and added as a CC. MailAddress throws on a malformed
        ' address, and that exception propagates out of this method before anything is sent.
        If Not MyQuoteReturnEmailAddresses.Count = 0 Then
            For i As Integer = 0 To MyQuoteReturnEmailAddresses.Count - 1
                Dim xCC As New System.Net.Mail.MailAddress(MyQuoteReturnEmailAddresses(i).Trim)
                MyMailMessage.CC.Add(xCC)
            Next
        End If

        ' The sender address also receives a blind copy of every request.
        Dim xBCC As New System.Net.Mail.MailAddress(MyCommSettings.strFromTeldeVan)
        MyMailMessage.Bcc.Add(xBCC)
        MyMailMessage.Body = GetEmailBody(MyFV)

        Dim XMLExcelParameterAttach As System.Net.Mail.Attachment = Nothing
        ' Fixed file name in DataDirectory; the file is created only for this call and deleted at
        ' the end.
        Dim FileName As String = DataDirectory & "\ExcelXMLParameters.xml"
        ' An empty parameter string, as left by a failed load in SaveQuoteInfo, means no
        ' attachment: the error is logged, but the email is still sent.
        If Not m_XMLExcelParameters.Length = 0 Then
            Dim MyXMLDoc As New XmlDocument
            MyXMLDoc.XmlResolver = Nothing
            ' The writer is closed in Finally so the file is flushed and its handle released
            ' before Attachment opens it for reading.
            Dim MyWriter As New XmlTextWriter(FileName, System.Text.Encoding.UTF8)
            Try
                Try
                    MyXMLDoc.LoadXml(m_XMLExcelParameters)
                    MyXMLDoc.WriteTo(MyWriter)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Finally
                If Not MyWriter Is Nothing Then
                    MyWriter.Close()
                End If
            End Try
            Try
                XMLExcelParameterAttach = New System.Net.Mail.Attachment(FileName)
                MyMailMessage.Attachments.Add(XMLExcelParameterAttach)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Me.Cursor = Cursors.Default
                tsslMain.Text = "Could not attach ExcelXMLParameters."
                SendMailErrors.Add(MyFV.QuoteEmailAddress & "; " & "Could not attach ExcelXMLParameters")
            End Try
        Else
            tsslMain.Text = "Could not attach ExcelXMLParameters."
            MessageBox.Show("Could not attach ExcelXMLParameters.  Please contact TeldeVan Technical Support.", "Cannot Generate Quote Request", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)
            SendMailErrors.Add(MyFV.QuoteEmailAddress & "; " & "Could not attach ExcelXMLParameters")
            Me.Cursor = Cursors.Default
        End If
        Try
            'Send using the SMTP server credentials
            Using MySmtpClient As New System.Net.Mail.SmtpClient(MyCommSettings.strSmtpHost, MyCommSettings.intSmtpPort)
                MySmtpClient.Credentials = New Net.NetworkCredential(MyCommSettings.strCredName, MyCommSettings.strCredPW)
                MySmtpClient.Send(MyMailMessage)
            End Using

            ' Success is logged only when Send returns without throwing.
            SendMailErrors.Add(MyFV.QuoteEmailAddress & "; " & "Email succeeded.")
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            SendMailErrors.Add(MyFV.QuoteEmailAddress & "; " & "Email failed.")
        End Try
        MyMailMessage.Dispose()

        ' Disposing the message also disposes its attachments. Disposing the attachment again here
        ' makes sure the file is no longer held open before the delete, and a failed delete is
        ' only reported.
        If System.IO.File.Exists(FileName) Then
            If Not XMLExcelParameterAttach Is Nothing Then
                XMLExcelParameterAttach.Dispose()
            End If
            Try
                System.IO.File.Delete(FileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        Me.Cursor = Cursors.Default

        Return SendMailErrors
    End Function

End Class
