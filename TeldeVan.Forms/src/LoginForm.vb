''' <summary>
''' Asks for the user name and the user's number. OK sends both through
''' SetEZPCBQuoteProperty_Event; the caller decides from the number what the login unlocks.
''' </summary>
Public Class LoginForm

    Private m_UserName As String = ""

    ''' <summary>
    ''' The last user name, shown for editing. OK sends the text as it then stands.
    ''' </summary>
    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal value As String)
            m_UserName = value
            txtUserName.Text = m_UserName
        End Set
    End Property

    ''' <summary>
    ''' The number must be a whole number, since the caller converts it to an Integer; other text
    ''' is reported and the dialog stays open.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim intMyNumber As Integer
        If Not Integer.TryParse(txtMyNumber.Text, intMyNumber) Then
            MessageBox.Show("Please enter your number and try again.", "Invalid Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtMyNumber.Focus()
            txtMyNumber.SelectAll()
            Exit Sub
        End If

        m_UserName = txtUserName.Text
        ' Raised before DialogResult is set, so the caller has applied both values when
        ' ShowDialog returns.
        SetEZPCBQuoteProperty("UserName", m_UserName)
        SetEZPCBQuoteProperty("MyNumber", txtMyNumber.Text)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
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
