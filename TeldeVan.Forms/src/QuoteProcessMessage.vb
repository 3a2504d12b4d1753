''' <summary>
''' Shown by PrepareRequestForQuote once the job file is saved and before the request is sent. OK
''' reports the two settings and lets the request go on; Cancel reports nothing and stops it.
''' </summary>
Public Class QuoteProcessMessage

#Region "Properties"
    Private m_DontShowQuoteProcessMessage As String = "False"
    Private m_QuoteProcessMessage_FileOptions As String = ""

    ''' <summary>
    ''' "True" ticks the box. The name is spelled as the caller spells it; the value goes back as
    ''' "DontShowQuoteProcessMessage".
    ''' </summary>
    Friend Property DontShowQuoteProcessageMessage As String
        Get
            Return m_DontShowQuoteProcessMessage
        End Get
        Set(ByVal value As String)
            m_DontShowQuoteProcessMessage = value
            chkDontShowAgain.Checked = (m_DontShowQuoteProcessMessage = "True")
        End Set
    End Property
    ''' <summary>
    ''' "Both" keeps the job file on this computer and also uploads it; "Local" (or anything else)
    ''' keeps it on this computer only.
    ''' </summary>
    Friend Property QuoteProcessMessage_FileOptions As String
        Get
            Return m_QuoteProcessMessage_FileOptions
        End Get
        Set(ByVal value As String)
            m_QuoteProcessMessage_FileOptions = value
            If m_QuoteProcessMessage_FileOptions = "Both" Then
                optBoth.Checked = True
            Else
                optLocal.Checked = True
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Raised before DialogResult is set, so the caller already holds the file option when it
    ''' decides on the upload.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        m_DontShowQuoteProcessMessage = chkDontShowAgain.Checked.ToString
        If optBoth.Checked Then
            m_QuoteProcessMessage_FileOptions = "Both"
        Else
            m_QuoteProcessMessage_FileOptions = "Local"
        End If

        SetEZPCBQuoteProperty("DontShowQuoteProcessMessage", m_DontShowQuoteProcessMessage)
        SetEZPCBQuoteProperty("QuoteProcessMessage_FileOptions", m_QuoteProcessMessage_FileOptions)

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
