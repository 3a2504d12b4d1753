''' <summary>
''' A modal dialog that asks for a job number and password, keeping OK disabled until both boxes
''' hold text when either loses focus. OK and Cancel set the matching DialogResult for the caller,
''' then close the dialog.
''' </summary>
Public Class RetrieveFileFromServer
    Private Sub AddEventHandlers()
        AddHandler txtJobNumber.Leave, AddressOf Me.txtTextBox_Leave
        AddHandler txtPassword.Leave, AddressOf Me.txtTextBox_Leave
    End Sub
    ''' <summary>
    ''' Re-checks both boxes whatever the sender, so OK enables only after a Leave event. Typing
    ''' without moving focus leaves OK disabled.
    ''' </summary>
    Private Sub txtTextBox_Leave(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        If Me.txtJobNumber.Text.Length > 0 Then
            If Me.txtPassword.Text.Length > 0 Then
                Me.btnOK.Enabled = True
            Else
                Me.btnOK.Enabled = False
            End If
        Else
            Me.btnOK.Enabled = False
        End If
    End Sub


    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RetrieveFileFromServer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Disable the OK button
        Me.btnOK.Enabled = False
        ' Runs after OK is disabled, so the first Leave event decides whether OK is enabled.
        Call AddEventHandlers()

    End Sub
End Class
