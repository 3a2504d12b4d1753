''' <summary>
''' Shown when the DFM review has passed. OK asks for an instant quote; Cancel or closing declines
''' it. The upload box and the help link send their values through SetEZPCBQuoteProperty_Event
''' while the dialog is open.
''' </summary>
Public Class DFMReviewCompleted

    Private m_OKToUploadFilesToTeldeVan As String = ""

    ''' <summary>
    ''' Only the exact string "True" ticks the box; any other text clears it.
    ''' </summary>
    Public Property OKToUploadFilesToTeldeVan() As String
        Get
            Return m_OKToUploadFilesToTeldeVan
        End Get
        Set(ByVal value As String)
            m_OKToUploadFilesToTeldeVan = value
            chkOKToUploadFilesToTeldeVan.Checked = (m_OKToUploadFilesToTeldeVan = "True")
        End Set
    End Property

    ''' <summary>
    ''' Attached in Load, so setting the property before ShowDialog raises nothing.
    ''' </summary>
    Private Sub DFMReviewCompleted_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler chkOKToUploadFilesToTeldeVan.CheckedChanged, AddressOf chkOKToUploadFilesToTeldeVan_CheckedChanged
        AddHandler lnkWhatsThis.Click, AddressOf lnkWhatsThis_Click
    End Sub

    ''' <summary>
    ''' This function responds to selection changes regarding the OK to upload files check box.
    ''' </summary>
    Private Sub chkOKToUploadFilesToTeldeVan_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Select Case chkOKToUploadFilesToTeldeVan.CheckState
            Case CheckState.Checked
                m_OKToUploadFilesToTeldeVan = "True"
            Case CheckState.Unchecked
                m_OKToUploadFilesToTeldeVan = "False"
        End Select
        SetEZPCBQuoteProperty("OKToUploadFilesToTeldeVan", m_OKToUploadFilesToTeldeVan)
    End Sub

    ''' <summary>
    ''' The value is the help page for the host to show, named after this form as the rule pages'
    ''' topics are named after their controls.
    ''' </summary>
    Private Sub lnkWhatsThis_Click(ByVal sender As Object, ByVal ea As EventArgs)
        SetEZPCBQuoteProperty("DisplayHelp", Me.Name & ".htm")
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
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
