Imports System.Xml
Imports System.Data.SqlClient

''' <summary>
''' Dialog that takes a job number and password and checks them against the Jobs table. It then uses
''' the key and IV stored there to decrypt a chosen .ezj file into a chosen folder.
''' </summary>
Public Class UnlockJob

    ''' <summary>
    ''' Job number and password come from the text boxes or from an XML summary file;
    ''' RetrieveDataFromServer later overwrites MyPassword with the stored password.
    ''' </summary>
    Private MyJobNumber As String = ""
    ''' <summary>
    ''' Column ordinal reused for each column read in RetrieveDataFromServer.
    ''' </summary>
    Private intNextIndex As Integer = -1
    Private MyPassword As String = ""
    Private IsEligibleToUnlock As Boolean = False
    ''' <summary>
    ''' Base64 text of the key and IV as read from the database; btnUnlock_Click decodes them into
    ''' MySymKey and MySymIV only after RetrieveDataFromServer has filled them.
    ''' </summary>
    Private strMyKey As String = ""
    Private MySymKey As Byte() = Nothing
    Private strMySymIV As String = ""
    Private MySymIV As Byte() = Nothing
    Private intMySymKeyLength As Integer = -1
    Private intMySymIVLength As Integer = -1
    ''' <summary>
    ''' Starting folder for both file-open dialogs; the caller should set QuoteDirectory before
    ''' showing the form.
    ''' </summary>
    Private m_QuoteDirectory As String = ""
    Friend Property QuoteDirectory() As String
        Get
            Return m_QuoteDirectory
        End Get
        Set(ByVal value As String)
            m_QuoteDirectory = value
        End Set
    End Property

    ''' <summary>
    ''' Called from Load rather than wired with Handles. Both text boxes share one handler, so an
    ''' edit to either re-evaluates the Unlock button.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnReadJobNumberAndPasswordFromFile.Click, AddressOf btnButton_Click
        AddHandler txtJobNumber.TextChanged, AddressOf txtTextBox_TextChanged
        AddHandler txtPassword.TextChanged, AddressOf txtTextBox_TextChanged
    End Sub
    ''' <summary>
    ''' Dispatches on the sender's Name; only the file-reading button is attached here, so other
    ''' names fall through and do nothing.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)

        Dim MyButton As Button = CType(sender, Button)
        Select Case MyButton.Name
            Case "btnSelectJob"

            Case "btnReadJobNumberAndPasswordFromFile"
                ' Lets the user pick an XML quote summary starting in QuoteDirectory; cancelling
                ' leaves the form unchanged.
                Dim theDialog As OpenFileDialog = New OpenFileDialog()
                theDialog.InitialDirectory = m_QuoteDirectory
                theDialog.Filter = "EZPCBQuote Quote Summary (*.xml)|*.xml|All Files (*.*)|*.*"
                theDialog.Multiselect = False
                Dim theResult As DialogResult = theDialog.ShowDialog()
                If theResult <> System.Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If

                Dim strEZQFileName As String = theDialog.FileName

                Dim xmldoc As New System.Xml.XmlDocument

                ' A missing file or malformed XML shows the exception text and leaves the fields
                ' as they were.
                Try
                    xmldoc.Load(strEZQFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    Exit Sub
                End Try

                Dim rootelement As XmlElement = xmldoc.DocumentElement

                ' Make sure that it is a valid EZQ file
                If rootelement.Name <> "QuoteRequestSummary" Then
                    MessageBox.Show("This does not appear to be a valid TeldeVan Quote Summary file." & Environment.NewLine & Environment.NewLine & _
                                    "Please try again", "Invalid File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                'populate the form based upon data from the EZQ file
                If rootelement.HasChildNodes Then
                    ' Only direct children of the root named JobNumber and Password are used, and
                    ' if a name repeats, the last one wins. Setting the text boxes raises
                    ' TextChanged, which enables Unlock once both are filled.
                    For Each elem As XmlElement In rootelement.ChildNodes
                        Select Case elem.Name
                            Case "JobNumber"
                                MyJobNumber = elem.InnerText
                                txtJobNumber.Text = elem.InnerText
                            Case "Password"
                                MyPassword = elem.InnerText
                                txtPassword.Text = elem.InnerText
                        End Select
                    Next
                End If

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' The steps must stay in this order: read the text boxes, choose the .ezj file, query the
    ''' server for the password and key material, and only then ask for an output folder. A bad
    ''' password therefore never prompts for a folder. Every exit path restores the default cursor.
    ''' </summary>
    Private Sub btnUnlock_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUnlock.Click

        Me.Cursor = Cursors.WaitCursor
        MyJobNumber = txtJobNumber.Text
        MyPassword = txtPassword.Text

        Dim theDialog As OpenFileDialog = New OpenFileDialog()
        theDialog.InitialDirectory = m_QuoteDirectory
        ' Proposes "<job number>.ezj" as the file name, e.g. job 12345 suggests 12345.ezj.
        theDialog.FileName = MyJobNumber & ".ezj"
        theDialog.Filter = "EZPCBQuote Job File (*.ezj)|*.ezj|All Files (*.*)|*.*"
        theDialog.Multiselect = False
        theDialog.Title = "Select .ezj File to Unlock"
        Dim theResult As DialogResult = theDialog.ShowDialog()
        If theResult = DialogResult.OK Then
            Dim MyEZJfileName As String = theDialog.FileName
            Dim strSubDirectory As String = ""

            ' Any result other than "OK" has already been reported to the user by
            ' RetrieveDataFromServer, so this path just exits.
            Dim RetrieveDataResult As String = RetrieveDataFromServer(MyJobNumber, MyPassword)
            If RetrieveDataResult <> "OK" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Dim objFolderBrowserDialog As FolderBrowserDialog = New FolderBrowserDialog()
            objFolderBrowserDialog.Description = "Please select the directory where you want to save your files."
            objFolderBrowserDialog.RootFolder = Environment.SpecialFolder.Desktop
            Dim theDialogResult As DialogResult = objFolderBrowserDialog.ShowDialog()
            If theDialogResult <> DialogResult.OK Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            strSubDirectory = objFolderBrowserDialog.SelectedPath

            Dim ezq As EZQJob = New EZQJob
            ezq.EZJFileNameToDecrypt = MyEZJfileName
            ezq.MyJobNumber = MyJobNumber
            ' Decoding relies on strMyKey and strMySymIV set by the successful
            ' RetrieveDataFromServer call above. The resulting byte arrays go to EZQJob together
            ' with the file and folder.
            MySymKey = System.Convert.FromBase64String(strMyKey)
            ezq.MySymKey = MySymKey
            MySymIV = System.Convert.FromBase64String(strMySymIV)
            ezq.MySymIV = MySymIV
            ezq.MyDecryptionDirectory = strSubDirectory
            Try
                ' The assignment is guarded because it can throw, and an exception aborts with its
                ' message. Otherwise the outcome is read afterwards from DecryptMyEZJFileResults,
                ' which must equal "OK".
                ezq.DecryptMyEZJFile = "True"
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
            Dim ReturnResult As String = ezq.DecryptMyEZJFileResults

            If ReturnResult <> "OK" Then
                MessageBox.Show("Could not unlock the .ezj file" & Environment.NewLine & Environment.NewLine & _
                                "Please contact TeldeVan Technical Support", "File could not be unlocked.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ' The listed names are built here from the job number, e.g. 12345.bin and
                ' 12345.ezq; they are not reported back by EZQJob.
                MessageBox.Show("The following files have been saved:" & Environment.NewLine & Environment.NewLine & _
                                "   " & MyJobNumber & ".bin" & Environment.NewLine & _
                                "   " & MyJobNumber & ".ezq", "Files Successfully Unlocked", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Me.Cursor = Cursors.Default
        ' The caller sees DialogResult.OK only after this full successful path; every earlier exit
        ' leaves the dialog open.
        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Closes with Cancel whatever progress was made.
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Unlock is enabled only when both the job number and the password are non-empty; whitespace
    ''' counts as content.
    ''' </summary>
    Private Sub txtTextBox_TextChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim MyTextBox As TextBox = CType(sender, TextBox)
        If txtJobNumber.Text.Length > 0 Then
            If txtPassword.Text.Length > 0 Then
                btnUnlock.Enabled = True
            Else
                btnUnlock.Enabled = False
            End If
        Else
            btnUnlock.Enabled = False
        End If

    End Sub

    Private Sub UnlockJob_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Handlers are attached before the user can type. Unlock stays disabled until the
        ' TextChanged handler sees both boxes filled.
        AddEventHandlers()

        btnUnlock.Enabled = False
    End Sub
    ''' <summary>
    ''' Looks up the job by number and stores the password, eligibility flag, Base64 key and IV and
    ''' their lengths in fields. It returns "OK" on success, otherwise "Job Number Not Found",
    ''' "Incorrect Password" or "Error", and it has already shown a message in each failure case;
    ''' callers only test for "OK".
    ''' </summary>
    Private Function RetrieveDataFromServer(ByVal strJobNumber As String, ByVal strPassword As String) As String
        Dim RetrieveDataResult As String = "OK"

        Dim cnReadDatabase As SqlConnection = Nothing
        Dim ezqJob As New EZQJob
        ' The connection comes from an EZQJob helper under the name "MyPCBQuote" and is closed on
        ' each exit path below.
        cnReadDatabase = ezqJob.GetConnection("MyPCBQuote")
        Dim cmd As SqlCommand = New SqlCommand()
        cmd.Connection = cnReadDatabase
        cmd.CommandText = "SELECT [Password], [IsEligibleToUnlock], "
        cmd.CommandText &= "[SymKey], [SymIV], "
        cmd.CommandText &= "[SymKeyLen], [SymIVLen] "
        cmd.CommandText &= "FROM dbo.Jobs "
        cmd.CommandText &= "WHERE [JobNumber]=@JobNumber"
        ' The job number is passed as a parameter, so its text is never spliced into the SQL.
        cmd.Parameters.AddWithValue("@JobNumber", strJobNumber)

        Try
            cnReadDatabase.Open()
            cmd.ExecuteNonQuery()
            Dim reader As SqlDataReader = Nothing

            reader = cmd.ExecuteReader
            ' The message quotes the MyJobNumber field rather than strJobNumber; btnUnlock_Click
            ' sets both to the same value before calling.
            If Not reader.HasRows() Then
                MessageBox.Show("The following Job Number:" & Environment.NewLine & Environment.NewLine & _
                                   "   """ & MyJobNumber & """" & Environment.NewLine & Environment.NewLine & _
                                   "was not found." & Environment.NewLine & Environment.NewLine & _
                                   "Please contact TeldeVan Technical support" & Environment.NewLine & _
                                   "or try again with a different job number.", "Job Number Not Found", _
                                   MessageBoxButtons.OK, MessageBoxIcon.Error)

                reader.Close()
                cnReadDatabase.Close()
                RetrieveDataFromServer = "Job Number Not Found"
                Exit Function
            End If
            ' Each returned row is checked in turn. If several rows match, the password must match
            ' every one, and the key material of the last row is kept.
            While reader.Read
                intNextIndex = reader.GetOrdinal("Password")
                If intNextIndex <> -1 Then
                    MyPassword = reader.GetString(intNextIndex)
                    ' Exact string comparison of the stored password with the one typed or loaded
                    ' from the summary file.
                    If MyPassword <> strPassword Then
                        MessageBox.Show("You have supplied an incorrect password." & Environment.NewLine & Environment.NewLine & _
                        "Please try again", "Incorrect Password", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        reader.Close()
                        cnReadDatabase.Close()
                        RetrieveDataFromServer = "Incorrect Password"
                        Exit Function
                    End If
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

                intNextIndex = reader.GetOrdinal("IsEligibleToUnlock")
                If intNextIndex <> -1 Then
                    ' A NULL or non-boolean value here only shows the exception text, leaves
                    ' IsEligibleToUnlock as it was, and reading continues. A NULL in the string or
                    ' integer columns instead makes the typed getter throw into the outer Catch.
                    Try
                        IsEligibleToUnlock = reader.GetBoolean(intNextIndex)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

                intNextIndex = reader.GetOrdinal("SymKey")
                If intNextIndex <> -1 Then
                    ' Whitespace is trimmed first and NUL characters second. "xyz=" followed by
                    ' two NULs and a space loses the space, then the NULs, and ends as "xyz=". In
                    ' the reverse order, the space would shield the NULs.
                    strMyKey = reader.GetString(intNextIndex).Trim.Trim(Chr(0))
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

                intNextIndex = reader.GetOrdinal("SymIV")

                If intNextIndex <> -1 Then
                    strMySymIV = reader.GetString(intNextIndex).Trim.Trim(Chr(0))
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

                intNextIndex = reader.GetOrdinal("SymKeyLen")

                If intNextIndex <> -1 Then
                    intMySymKeyLength = reader.GetInt32(intNextIndex)
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

                intNextIndex = reader.GetOrdinal("SymIVLen")

                If intNextIndex <> -1 Then
                    intMySymIVLength = reader.GetInt32(intNextIndex)
                Else
                    If Not (reader.IsClosed) Then
                        reader.Close()
                    End If

                    If Not cnReadDatabase Is Nothing Then
                        cnReadDatabase.Close()
                    End If
                    MessageBox.Show("Could not retrieve needed data from database.", "Error Retrieving Data", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RetrieveDataFromServer = "Error"
                    Exit Function
                End If

            End While
            cnReadDatabase.Close()
        Catch ex As Exception
            If Not cnReadDatabase Is Nothing Then
                cnReadDatabase.Close()
            End If
            MessageBox.Show(ex.Message)
            Me.Cursor = Cursors.Default
            RetrieveDataFromServer = "Error"
            Exit Function
        End Try

        ' Reached only when every row passed all checks; HasRows guarantees that at least one row
        ' was read.
        RetrieveDataFromServer = RetrieveDataResult
    End Function


End Class
