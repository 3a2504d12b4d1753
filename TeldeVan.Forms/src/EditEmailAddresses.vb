''' <summary>
''' Edits the return email addresses of RequestQuoteFromFavoritePCBManufacturers. The list comes in
''' and goes back as one "|"-separated string. OK reports it through SetEZPCBQuoteProperty_Event;
''' Cancel reports nothing.
''' </summary>
Public Class EditEmailAddresses

    Private m_MyQuoteReturnEmailAddresses As String = ""
    ''' <summary>
    ''' Split on "|" and trimmed into the list, as the caller's UpdateEmailAddressList does; empty
    ''' entries are left out.
    ''' </summary>
    Friend Property MyQuoteReturnEmailAddresses As String
        Get
            Return m_MyQuoteReturnEmailAddresses
        End Get
        Set(ByVal value As String)
            m_MyQuoteReturnEmailAddresses = value
            lstEmailAddresses.Items.Clear()
            For Each strAddress As String In m_MyQuoteReturnEmailAddresses.Split("|"c)
                If strAddress.Trim.Length <> 0 Then lstEmailAddresses.Items.Add(strAddress.Trim)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Checks the typed address with MyEmail and adds it to the list. Returns False, with the box
    ''' focused and selected, when it is refused.
    ''' </summary>
    Private Function AddTypedEmailAddress() As Boolean
        Dim strAddress As String = txtEmailAddress.Text.Trim
        Dim objMyEmail As New MyEmail

        If objMyEmail.CheckIfEmailAddressIsValid(strAddress) <> "Valid" Then
            txtEmailAddress.Focus()
            txtEmailAddress.SelectAll()
            Return False
        End If

        ' The addresses travel joined with "|", so a "|" inside one would split it in two.
        If strAddress.Contains("|") Then
            MessageBox.Show("The email address you entered contains a ""|"" character." & vbNewLine & vbNewLine & _
                            "This character is not allowed in the email address.", "Invalid Email Address", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtEmailAddress.Focus()
            txtEmailAddress.SelectAll()
            Return False
        End If

        If Not lstEmailAddresses.Items.Contains(strAddress) Then lstEmailAddresses.Items.Add(strAddress)
        txtEmailAddress.Clear()
        Return True
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        AddTypedEmailAddress()
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        If lstEmailAddresses.SelectedIndex <> -1 Then lstEmailAddresses.Items.RemoveAt(lstEmailAddresses.SelectedIndex)
    End Sub

    ''' <summary>
    ''' An address still in the box is added first. At least one address must remain, since a quote
    ''' request needs one; with none, MyEmail's blank-address message is shown and the dialog stays
    ''' open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If txtEmailAddress.Text.Trim.Length <> 0 OrElse lstEmailAddresses.Items.Count = 0 Then
            If Not AddTypedEmailAddress() Then Exit Sub
        End If

        Dim astrAddresses(lstEmailAddresses.Items.Count - 1) As String
        lstEmailAddresses.Items.CopyTo(astrAddresses, 0)
        m_MyQuoteReturnEmailAddresses = String.Join("|", astrAddresses)

        ' Raised before DialogResult is set, so handlers receive the value while the dialog is
        ' still open.
        SetEZPCBQuoteProperty("MyQuoteReturnEmailAddresses", m_MyQuoteReturnEmailAddresses)

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "Events"

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits ComponentModel.CancelEventArgs

        Private m_PropertyToSet As String
        Private m_PropertyValue As String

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

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)

        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub

#End Region

End Class
