''' <summary>
''' Asks what to do with a quote file just opened and sends the choice as "What To Do With Opened
''' Quote File": "Normal" to go on with the quote, "CheckMyDesign" to review its report and
''' analyze the design, the two open modes the Open paths act on.
''' </summary>
Public Class OpenEZPCBQuote

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If optCheckMyDesign.Checked Then
            SetEZPCBQuoteProperty("What To Do With Opened Quote File", "CheckMyDesign")
        Else
            SetEZPCBQuoteProperty("What To Do With Opened Quote File", "Normal")
        End If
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
