' Shows a product page in a browser control when the form loads and routes its two toolbar buttons
' through one shared click handler. On closing, the form sends its screen position and then its
' size outward as text key/value pairs by raising SetEZPCBQuoteProperty_Event. The form stores
' nothing itself; saving those values is up to whoever handles the event.
Imports System.ComponentModel

Public Class RalneRioWebBrowser

    Dim strNewURI As String = ("http://dev.ralnerio.example/product_info.php?products_id=370")

    Private Sub AddEventHandlers()
        AddHandler tsbWebBrowser_Close.Click, AddressOf tsbTSB_Click
        AddHandler tsbWebBrowser_Refresh.Click, AddressOf tsbTSB_Click

    End Sub

    ''' <summary>
    ''' Chooses the action by the button's Name string, so a button renamed in the designer falls to
    ''' Case Else and its click does nothing.
    ''' </summary>
    Private Sub tsbTSB_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' CType throws if the sender is not a ToolStripButton; only the two buttons wired in
        ' AddEventHandlers reach this handler.
        Dim tsbTSB As ToolStripButton = CType(sender, ToolStripButton)
        Select Case tsbTSB.Name
            Case "tsbWebBrowser_Close"
                wbQuoteBrowser.Stop()
                wbQuoteBrowser.Dispose()
                Me.Close()
            Case "tsbWebBrowser_Refresh"
                wbQuoteBrowser.Refresh()
            Case Else
                Exit Sub
        End Select

    End Sub

    Private Sub RalneRioWebBrowser_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AddEventHandlers()


        Me.Cursor = Cursors.WaitCursor
        wbQuoteBrowser.Navigate(strNewURI)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Each value is sent as "first | second" text: a form at (120, 45) sends "120 | 45", and an
    ''' 800 by 600 form sends "800 | 600".
    ''' </summary>
    Private Sub RalneRioWebBrowser_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Dim strLocData As String = ""
        Dim strLocDataX As String = Me.Location.X.ToString
        Dim strLocDataY As String = Me.Location.Y.ToString
        strLocData = strLocDataX & " | " & strLocDataY

        SetEZPCBQuoteProperty("QuoteWebBrowser_Location", strLocData)

        Dim strSizeData As String = ""
        Dim strSizeDataW As String = Me.Size.Width.ToString
        Dim strSizeDataH As String = Me.Size.Height.ToString
        strSizeData = strSizeDataW & " | " & strSizeDataH

        SetEZPCBQuoteProperty("QuoteWebBrowser_Size", strSizeData)

    End Sub

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        Private m_PropertyToSet As String
        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property

        Private m_PropertyValue As String
        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property
    End Class
    ''' <summary>
    ''' RaiseEvent calls the handlers synchronously; with no handler attached it does nothing, so
    ''' the value is dropped.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub


End Class
