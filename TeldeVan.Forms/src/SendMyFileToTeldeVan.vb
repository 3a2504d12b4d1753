' Packages a quote file into a zip in a temporary directory and emails it over SMTP with the
' user's comments and typed return address. Clicking Send first raises SetEZPCBQuoteProperty_Event
' twice, then calls CreateZipFile, then calls SendEmail. CreateZipFile stores the zip path in a
' shared field that SendEmail attaches and then deletes, so zipping must come before sending. The
' host should set TempDirectory and EZPCBQuoteFileName before Send is clicked. Both helpers report
' their outcome as fixed strings that the click handler matches exactly.
Imports System.ComponentModel
Imports System.IO
Imports Ionic.Zip
Imports System.Net.Mail
Imports System.Net
Imports WebFileTransfer
Public Class SendMyFileToTeldeVan
    ''' <summary>
    ''' Written by CreateZipFile and read afterwards by SendEmail and by the result message boxes.
    ''' </summary>
    Private strMyZipFileName As String = ""
    ''' <summary>
    ''' Kept in step with the return-address text box both by TextChanged and by the
    ''' SmartDFMEmailAddress setter.
    ''' </summary>
    Private m_SmartDFMEmailAddress As String = ""
    Private m_strEZPCBQuoteFileName As String = ""
    Private m_TempDirectory As String = ""

    ''' <summary>
    ''' Both buttons share one handler that dispatches on the control's Name, so renaming either
    ''' button in the designer makes its click do nothing.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler btnSend.Click, AddressOf btnButton_Click
        AddHandler btnDontSend.Click, AddressOf btnButton_Click
        AddHandler txtReturnEmailAddress.TextChanged, AddressOf txtReturnEmailAddress_TextChanged
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btnClicked As Button = CType(sender, Button)
        Select Case btnClicked.Name
            Case "btnSend"
                Dim objMyEmail As New MyEmail
                ' Only the exact result "Invalid" stops the send; any other returned string lets
                ' it continue.
                Dim strValidResult As String = objMyEmail.CheckIfEmailAddressIsValid(m_SmartDFMEmailAddress)
                If strValidResult = "Invalid" Then
                    Exit Sub
                End If
                ' These events are raised before CreateZipFile, so whatever a listener does with
                ' the file name happens before the file is checked for and zipped.
                SetEZPCBQuoteProperty("Email Address", m_SmartDFMEmailAddress)
                SetEZPCBQuoteProperty("SaveEZQFile", m_strEZPCBQuoteFileName)
                Select Case CreateZipFile(m_strEZPCBQuoteFileName)
                    Case "OK"
                    Case "Source File Not Found"
                        MessageBox.Show("Could not find:" & vbCrLf & vbCrLf & "  " & m_strEZPCBQuoteFileName, "File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Case "Error Creating Zip"
                        MessageBox.Show("Could not create the following file:" & vbCrLf & vbCrLf & "  " & strMyZipFileName, "Error Creating Zip File", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    ' An unrecognised result shows an alert but does not exit, so the email is
                    ' still attempted.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in EZPCBQuote; SetEZPCBQuoteProperty_EventRaised", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                Try
                    Me.Cursor = Cursors.WaitCursor
                    ' "Could not attach zip file" shows nothing more here because SendEmail has
                    ' already displayed the exception text; every outcome then reaches Close.
                    Select Case SendEmail()
                        Case "Could not attach zip file"
                        Case "Email Succeeded"
                            MessageBox.Show("The file called:" & vbCrLf & vbCrLf & "  " & strMyZipFileName & vbCrLf & vbCrLf & "was successfully sent to TeldeVan Technical Support." & vbCrLf & vbCrLf & "You will receive a reply by return email to:" & vbCrLf & vbCrLf & m_SmartDFMEmailAddress, "Email Succeeded", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Case "Email Failed"
                            MessageBox.Show("The file called:" & vbCrLf & vbCrLf & "  " & strMyZipFileName & vbCrLf & vbCrLf & "was not sent to TeldeVan Technical Support.", "Email Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    Me.Cursor = Cursors.Default
                End Try
                ' The form closes after any send outcome, including failure, and DialogResult is
                ' left unset on this path.
                Close()
            Case "btnDontSend"
                DialogResult = System.Windows.Forms.DialogResult.Cancel
                Close()
        End Select
    End Sub

    Private Sub txtReturnEmailAddress_TextChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        m_SmartDFMEmailAddress = txtReturnEmailAddress.Text
    End Sub

    Friend Property TempDirectory() As String
        Get
            Return m_TempDirectory
        End Get
        Set(ByVal value As String)
            m_TempDirectory = value
        End Set
    End Property
    Friend Property EZPCBQuoteFileName() As String
        Get
            Return m_strEZPCBQuoteFileName
        End Get
        Set(ByVal value As String)
            m_strEZPCBQuoteFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Setting the text box raises TextChanged once handlers are wired, which writes the same value
    ''' back to the field.
    ''' </summary>
    Friend Property SmartDFMEmailAddress() As String
        Get
            Return m_SmartDFMEmailAddress
        End Get
        Set(ByVal value As String)
            m_SmartDFMEmailAddress = value
            txtReturnEmailAddress.Text = m_SmartDFMEmailAddress
        End Set
    End Property

    Private Sub SendMyFileToTeldeVan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
        txtEnterYourCommentsHere.Focus()
    End Sub

#Region "Create Zip File"
    Private Function CreateZipFile(ByVal strSourceFileName As String) As String
        Const r_strOK As String = "OK"
        If Not System.IO.File.Exists(strSourceFileName) Then
            Return "Source File Not Found"
        End If
        ' Built before zipping so the error message can name it; e.g. TempDirectory "C:\Tmp" with
        ' source "D:\q\Board1.ezq" gives "C:\Tmp\Board1_FromSmartDFMCustomer.zip". An empty
        ' TempDirectory yields a path starting with "\".
        strMyZipFileName = TempDirectory & "\" & System.IO.Path.GetFileNameWithoutExtension(strSourceFileName) & "_FromSmartDFMCustomer.zip"
        Try
            Using zip As ZipFile = New ZipFile
                ' The empty directory argument places the file at the root of the archive, without
                ' its source folders.
                Call zip.AddFile(strSourceFileName, "")
                Call zip.Save(strMyZipFileName)
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return "Error Creating Zip"
        End Try
        Return r_strOK
    End Function
#End Region

#Region "Send Email"
    Private Function SendEmail() As String
        Const strATTACHMENT_ERROR_MESSAGE As String = "Could not attach zip file"
        Dim r_strEmailResult As String = ""
        ' Resets to Default before returning, and the caller's Finally block resets it again.
        Me.Cursor = Cursors.WaitCursor

        Dim str_strEmailSubject As String = ""
        Dim objMyCommSettings As New MyEmail.CommSettings
        ' The CommSettings address is the sender and the user's address is the recipient, and the
        ' sender is also added as BCC so it receives a copy.
        Dim message As New MailMessage(objMyCommSettings.strFromTeldeVan, m_SmartDFMEmailAddress)
        message.Subject = "Smart DFM File From Customer"
        Dim m_objEmailAddress As New Net.Mail.MailAddress(objMyCommSettings.strFromTeldeVan)
        message.Bcc.Add(m_objEmailAddress)
        Dim strBody As String = txtEnterYourCommentsHere.Text
        If strBody = "" Then
            strBody = "No Comments Added By User"
        End If
        strBody = "Message from " & m_SmartDFMEmailAddress & vbCrLf & vbCrLf & strBody
        message.Body = strBody

        ' Starts as Nothing so that the catch block and the later cleanup can tell whether an
        ' attachment was created.
        Dim mailAttachment As Attachment = Nothing
        Try
            mailAttachment = New Attachment(strMyZipFileName)
            message.Attachments.Add(mailAttachment)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            If Not (mailAttachment Is Nothing) Then
                mailAttachment.Dispose()
            End If
            r_strEmailResult = strATTACHMENT_ERROR_MESSAGE
        End Try

        ' SMTP is skipped when attaching failed, leaving the attachment error as the result.
        If r_strEmailResult <> strATTACHMENT_ERROR_MESSAGE Then
            Try
                Using client As New SmtpClient(objMyCommSettings.strSmtpHost, objMyCommSettings.intSmtpPort)
                    client.Credentials = New System.Net.NetworkCredential(objMyCommSettings.strCredName, objMyCommSettings.strCredPW)
                    client.Send(message)
                End Using
                r_strEmailResult = "Email Succeeded"
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                r_strEmailResult = "Email Failed"
            End Try
        End If
        'Release attachment handle
        If System.IO.File.Exists(strMyZipFileName) Then
            ' Disposing the attachment releases its handle on the zip so that Delete can succeed;
            ' the zip is removed whether or not the send succeeded.
            If Not (mailAttachment Is Nothing) Then
                mailAttachment.Dispose()
            End If
            Try
                System.IO.File.Delete(strMyZipFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
        ' Disposed on every path, because all the failures above are caught inside this method.
        message.Dispose()
        Me.Cursor = Cursors.Default
        Return r_strEmailResult
    End Function
#End Region

#Region "SetEZPCBQuoteProperty_Event"
    ''' <summary>
    ''' Carries the property name and its value to listeners of SetEZPCBQuoteProperty_Event.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs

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

    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' RaiseEvent calls the subscribers synchronously, in order, and does nothing when there are
    ''' none.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim ea As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, ea)
    End Sub
#End Region

End Class
