''' <summary>
''' Options dialog of PrepareRequestForQuote: the default board quantities and delivery choices that
''' each new request starts with. OK reports all four values through SetEZPCBQuoteProperty_Event;
''' Cancel reports nothing.
''' </summary>
Public Class RequestQuoteOptions

#Region "Properties"
    Private m_RFQDefaultBoardQty_0 As String = ""
    Private m_RFQDefaultBoardQty_1 As String = ""
    Private m_RFQDefaultDelivery_0 As String = ""
    Private m_RFQDefaultDelivery_1 As String = ""

    Friend Property RFQDefaultBoardQty_0 As String
        Get
            Return m_RFQDefaultBoardQty_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_0 = value
            txtBoardQty_0.Text = m_RFQDefaultBoardQty_0
        End Set
    End Property
    Friend Property RFQDefaultBoardQty_1 As String
        Get
            Return m_RFQDefaultBoardQty_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultBoardQty_1 = value
            txtBoardQty_1.Text = m_RFQDefaultBoardQty_1
        End Set
    End Property
    ''' <summary>
    ''' One of the choices that PrepareRequestForQuote's Load turns into a date, e.g. "5 Business
    ''' Days from Today". Any other text selects nothing and is reported back unchanged.
    ''' </summary>
    Friend Property RFQDefaultDelivery_0 As String
        Get
            Return m_RFQDefaultDelivery_0
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_0 = value
            cboDelivery_0.SelectedIndex = cboDelivery_0.Items.IndexOf(m_RFQDefaultDelivery_0)
        End Set
    End Property
    Friend Property RFQDefaultDelivery_1 As String
        Get
            Return m_RFQDefaultDelivery_1
        End Get
        Set(ByVal value As String)
            m_RFQDefaultDelivery_1 = value
            cboDelivery_1.SelectedIndex = cboDelivery_1.Items.IndexOf(m_RFQDefaultDelivery_1)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Quantities are passed as typed, as PrepareRequestForQuote copies them. The values are raised
    ''' before DialogResult is set, so the caller has them when ShowDialog returns.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        m_RFQDefaultBoardQty_0 = txtBoardQty_0.Text.Trim
        m_RFQDefaultBoardQty_1 = txtBoardQty_1.Text.Trim
        If cboDelivery_0.SelectedIndex <> -1 Then m_RFQDefaultDelivery_0 = cboDelivery_0.SelectedItem.ToString
        If cboDelivery_1.SelectedIndex <> -1 Then m_RFQDefaultDelivery_1 = cboDelivery_1.SelectedItem.ToString

        SetEZPCBQuoteProperty("RFQDefaultBoardQty_0", m_RFQDefaultBoardQty_0)
        SetEZPCBQuoteProperty("RFQDefaultBoardQty_1", m_RFQDefaultBoardQty_1)
        SetEZPCBQuoteProperty("RFQDefaultDelivery_0", m_RFQDefaultDelivery_0)
        SetEZPCBQuoteProperty("RFQDefaultDelivery_1", m_RFQDefaultDelivery_1)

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
