''' <summary>
''' Collects a company name, a contact name and a quote email address in a dialog and, once they
''' pass a chain of checks, hands them on as one " | "-joined string. OK_Button_Click checks the
''' three text boxes in turn, builds the string into a private field and passes it to
''' SetEZPCBQuoteProperty. That method wraps the name "NewUnlistedManufacturerInfo" and the value in
''' the nested event-args class and raises SetEZPCBQuoteProperty_Event. A caller receives the value
''' only if it attaches a handler to that event before OK is clicked. The dialog closes with OK only
''' after the handlers return, while Cancel closes it without raising the event.
''' </summary>
Public Class GetMyUnlistedPCBManufacturer

    ''' <summary>
    ''' Class-level Dim makes this private, so callers see the joined string only through the event.
    ''' It is written only after every check passes and keeps its empty start value if OK never
    ''' succeeds.
    ''' </summary>
    Dim strNewUnlistedManufacturerInfo As String = ""

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which is reported, focused and selected
    ''' while the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Only an empty box is rejected; a box holding just spaces passes.
        If txtCompanyName.Text.Length = 0 Then
            MessageBox.Show("The ""Company Name"" cannot be blank." & vbNewLine & vbNewLine & _
                            "Please enter a valid company name and try again.", "Invalid Company Name", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtCompanyName.Focus()
            txtCompanyName.SelectAll()
            Exit Sub
        End If

        If txtContactName.Text.Length = 0 Then
            MessageBox.Show("The ""Contact Name"" cannot be blank." & vbNewLine & vbNewLine & _
                            "Please enter a valid contact name and try again.", "Invalid Contact Name", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtContactName.Focus()
            txtContactName.SelectAll()
            Exit Sub
        End If

        If txtSendQuoteToThisEmailAddress.Text.Length = 0 Then
            MessageBox.Show("The ""Send Quote to This Email Address"" cannot be blank." & vbNewLine & vbNewLine & _
                            "Please enter a valid email address and try again.", "Invalid Email Address", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtSendQuoteToThisEmailAddress.Focus()
            txtSendQuoteToThisEmailAddress.SelectAll()
            Exit Sub
        End If

        ' The address checks run in a fixed order: "@" present, text before the last "@", no "|",
        ' then a period. An address lacking "@" is reported as missing it, even if it also
        ' contains "|".
        If txtSendQuoteToThisEmailAddress.Text.Contains("@") Then
            Dim strQuoteEmailAddress As String = txtSendQuoteToThisEmailAddress.Text
            ' Contains("@") has just passed, so LastIndexOf cannot return -1 here.
            Dim intPosOfLastAtSymbol As Integer = strQuoteEmailAddress.LastIndexOf("@"c)

            If intPosOfLastAtSymbol = 0 Then
                MessageBox.Show("The email address you've entered does not contain any characters before the final ""@"" character." & vbNewLine & vbNewLine & _
                                "Please enter a valid email address and try again.", "Invalid Email Address", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtSendQuoteToThisEmailAddress.Focus()
                txtSendQuoteToThisEmailAddress.SelectAll()
                Exit Sub
            End If

            ' The result joins the fields with " | ", so a "|" in the address would read as one
            ' more separator.
            If txtSendQuoteToThisEmailAddress.Text.Contains("|") Then
                MessageBox.Show("The email address you entered contains a ""|"" character." & vbNewLine & vbNewLine & _
                                "This character is not allowed in the email address." & vbNewLine & vbNewLine & _
                                "Please contact TeldeVan Technical Support", "Invalid Email Address", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtSendQuoteToThisEmailAddress.Focus()
                txtSendQuoteToThisEmailAddress.SelectAll()
                Exit Sub
            End If

            ' The period is sought across the whole address, so one before the "@", as in "a.b@c",
            ' also passes this check.
            If txtSendQuoteToThisEmailAddress.Text.Contains(".") Then
                Dim strQuoteEmailAddress2 As String = txtSendQuoteToThisEmailAddress.Text
                ' Never -1, because Contains(".") has passed in this branch.
                Dim intPosOfLastPeriod As Integer = strQuoteEmailAddress2.LastIndexOf("."c)

                ' Rejects only a trailing period: "a@b." has length 4 and its last period at 3,
                ' which equals 4 - 1.
                If intPosOfLastPeriod = strQuoteEmailAddress2.Length - 1 Then
                    MessageBox.Show("The email address you've entered does not contain any characters after the final ""."" character." & vbNewLine & vbNewLine & _
                                    "Please enter a valid email address and try again.", "Invalid Email Address", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtSendQuoteToThisEmailAddress.Focus()
                    txtSendQuoteToThisEmailAddress.SelectAll()
                    Exit Sub
                End If
            Else
                MessageBox.Show("The email address you've entered does not contain a ""."" character." & vbNewLine & vbNewLine & _
                                "Please enter a valid email address and try again.", "Invalid Email Address", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtSendQuoteToThisEmailAddress.Focus()
                txtSendQuoteToThisEmailAddress.SelectAll()
                Exit Sub
            End If
        Else
            MessageBox.Show("The email address you've entered does not contain a ""@"" character." & vbNewLine & vbNewLine & _
                            "Please enter a valid email address and try again.", "Invalid Email Address", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtSendQuoteToThisEmailAddress.Focus()
            txtSendQuoteToThisEmailAddress.SelectAll()
            Exit Sub
        End If

        strNewUnlistedManufacturerInfo = txtCompanyName.Text & " | "
        strNewUnlistedManufacturerInfo &= txtContactName.Text & " | "
        strNewUnlistedManufacturerInfo &= txtSendQuoteToThisEmailAddress.Text

        ' Raised before DialogResult is set, so handlers receive the value while the dialog is
        ' still open.
        SetEZPCBQuoteProperty("NewUnlistedManufacturerInfo", strNewUnlistedManufacturerInfo)

        ' Setting DialogResult on a form shown with ShowDialog ends the dialog and makes
        ' ShowDialog return OK. Close then ends a non-modal form too.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' This path never calls SetEZPCBQuoteProperty, so no handler learns of anything typed before
    ''' cancelling.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel_Button already carries DialogResult.Cancel, so Escape and the button close the
        ' same way.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


#Region "Events"

    ''' <summary>
    ''' The sender/args shape matches the standard .NET event pattern, so a handler receives this
    ''' dialog as sender.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    ''' <summary>
    ''' This event is the only route by which the joined manufacturer string leaves the dialog.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Cancel is inherited from CancelEventArgs, but nothing reads it after the event is raised. A
    ''' handler that sets it does not keep the dialog from closing with OK.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits ComponentModel.CancelEventArgs

        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        ''' <summary>
        ''' Both values are set only here and exposed read-only, so every handler sees the same name
        ''' and value.
        ''' </summary>
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            Me.m_PropertyToSet = PropertyToSet
            Me.m_PropertyValue = PropertyValue
        End Sub

        Public ReadOnly Property PropertyToSet As String
            Get
                Return Me.m_PropertyToSet
            End Get
        End Property

        Public ReadOnly Property PropertyValue As String
            Get
                Return Me.m_PropertyValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' RaiseEvent does nothing when no handler is attached, so the value is then simply dropped.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)

        ' Handlers run synchronously before this returns. If one throws, the exception leaves
        ' OK_Button_Click before DialogResult is set, so the dialog stays open.
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub

#End Region

End Class
