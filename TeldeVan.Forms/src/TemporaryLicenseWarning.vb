''' <summary>
''' Shows a temporary-license warning dialog with the expiration date, the days left, and a combo
''' box for choosing how long to suppress the warning. The caller fills the fields through the
''' Friend properties, which copy each value straight into its control. The combo's selection
''' handler keeps m_DontShowAgainUntil matched to the user's choice. On OK, the dialog first raises
''' SetEZPCBQuoteProperty_Event carrying "DontShowAgainUntil" and the chosen text. Only then does it
''' set DialogResult to OK and close, so subscribers receive the value while the dialog is still
''' open.
''' </summary>
Public Class TemporaryLicenseWarning

    Private m_DontShowAgainUntil As String = ""
    Private m_ExpirationDate As String = ""
    Private m_NumberOfDaysLeft As String = ""

    Friend Property ExpirationDate() As String
        Get
            Return m_ExpirationDate
        End Get
        Set(ByVal Value As String)
            m_ExpirationDate = Value
            Me.txtExpirationDate.Text = m_ExpirationDate
        End Set
    End Property
    Friend Property NumberOfDaysLeft() As String
        Get
            Return m_NumberOfDaysLeft
        End Get
        Set(ByVal Value As String)
            m_NumberOfDaysLeft = Value
            Me.txtNumberOfDaysLeft.Text = m_NumberOfDaysLeft
        End Set
    End Property

    Friend Property DontShowAgainUntil() As String
        Get
            Return m_DontShowAgainUntil
        End Get
        Set(ByVal Value As String)
            m_DontShowAgainUntil = Value
            ' IndexOf finds an item by equality, so the value must match one of the combo's items
            ' exactly. The items must also already be loaded before this property is set. If no
            ' item matches, the field still keeps the value, but the selection stays as it was and
            ' a message box appears.
            Dim DontShowAgainUntil_Index As Integer = Me.cboNumberOfDaysUntilExpiration.Items.IndexOf(m_DontShowAgainUntil)
            If DontShowAgainUntil_Index <> -1 Then
                ' Setting SelectedIndex fires SelectedIndexChanged, which writes the selected
                ' item's text back into m_DontShowAgainUntil.
                Me.cboNumberOfDaysUntilExpiration.SelectedIndex = DontShowAgainUntil_Index
            Else
                MessageBox.Show("Could not set number of days until expiration.", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Set
    End Property

    Private Sub cboNumberOfDaysUntilExpiration_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNumberOfDaysUntilExpiration.SelectedIndexChanged
        m_DontShowAgainUntil = cboNumberOfDaysUntilExpiration.SelectedItem.ToString
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The event goes out before Close, so a subscriber can store the choice before the dialog
        ' returns OK to its caller.
        SetEZPCBQuoteProperty("DontShowAgainUntil", m_DontShowAgainUntil)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub


    Public Event SetEZPCBQuoteProperty_Event(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Class SetEZPCBQuoteProperty_EventArgs

        Inherits System.ComponentModel.CancelEventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String

        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        ReadOnly Property PropertyToSet() As String
            Get

                Return m_PropertyToSet
            End Get
        End Property

        ReadOnly Property PropertyValue() As String
            Get

                Return m_PropertyValue
            End Get

        End Property
    End Class

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim ea As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, ea)
    End Sub

End Class
