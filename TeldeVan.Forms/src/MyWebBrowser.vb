Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Security.Cryptography
Imports System.Web
Imports System.Web.Services.Protocols
Imports System.Windows.Forms
Imports System.Xml

Imports TeldeVan.Comm.WebComm

''' <summary>
''' Hosts a WebBrowser that opens a quote page for a job, and reports close requests and values to
''' save back to its host through one name/value event.
''' </summary>
Public Class MyWebBrowser

    Dim MyWebComm As New WebServices
    ''' <summary>
    ''' Read once when the control is created; both login URLs below are built on this root.
    ''' </summary>
    Dim strRootURL As String = MyWebComm.OrderWebSiteURL
    Dim myLoginURL As New Uri(strRootURL & "/quote/login/login.aspx?hdr=no")
    Dim myLoginWithJobNumberURL As Uri = Nothing
    ''' <summary>
    ''' Filled only by the QuoteParameters setter and sent as the POST body for vendors 790, 820 and
    ''' 850, so set QuoteParameters before calling ConnectToWebServer.
    ''' </summary>
    Dim abytQuoteParameters As Byte() = Nothing
    Dim m_JobNumber As String = ""
    Dim m_SelectedRuleSetName As String = ""
    Dim m_QuoteParameters As String = ""
    Dim m_PCBSource As String = ""

    'This item is used to raise an event to cause this WebBrowser to close.
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs
        ''' <summary>
        ''' Every request to the host is a name/value pair; the names raised below are "Close
        ''' Browser", "JobNumber" and "QuoteParametersToSave".
        ''' </summary>
        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub
        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property
        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property
    End Class
    'Close Event Hander.
    Public Event SetEZPCBQuoteProperty_Event(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
    ''' <summary>
    ''' RaiseEvent runs the host's handlers synchronously, so they have finished before this method
    ''' returns.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub

    Friend Property JobNumber() As String
        Get
            Return m_JobNumber
        End Get
        Set(ByVal value As String)
            m_JobNumber = value
        End Set
    End Property
    Friend Property SelectedRuleSetName() As String
        Get
            Return m_SelectedRuleSetName
        End Get
        Set(ByVal value As String)
            m_SelectedRuleSetName = value
        End Set
    End Property
    Friend Property QuoteParameters() As String
        Get
            Return m_QuoteParameters
        End Get
        Set(ByVal value As String)
            m_QuoteParameters = value

            ' Reading the XML first sets PCBSource, which ConnectToServer later puts in the vendor
            ' URL.
            Dim xmlDoc As New XmlDocument
            Try
                xmlDoc.LoadXml(m_QuoteParameters)

                If xmlDoc.DocumentElement.HasChildNodes() Then
                    ' Only the first PCBSource child of the root is used; the loop stops there.
                    For Each node As XmlNode In xmlDoc.DocumentElement.ChildNodes
                        Select Case node.Name
                            Case "PCBSource"
                                PCBSource = node.InnerText
                                Exit For
                        End Select
                    Next
                End If
            Catch ex As Exception
                ' An empty or malformed string only shows a message; the encoding below still
                ' runs, so an empty string yields the body "quote_parameters=".
                MessageBox.Show(ex.Message)
            End Try

            ' After these steps the getter returns the form string, not the XML given: "<a/>"
            ' becomes the bytes of "quote_parameters=PGEvPg==".
            abytQuoteParameters = System.Text.Encoding.UTF8.GetBytes(m_QuoteParameters)
            m_QuoteParameters = System.Convert.ToBase64String(abytQuoteParameters)
            m_QuoteParameters = "quote_parameters=" & m_QuoteParameters
            abytQuoteParameters = System.Text.Encoding.UTF8.GetBytes(m_QuoteParameters)
        End Set
    End Property
    Friend Property PCBSource As String
        Get
            Return m_PCBSource
        End Get
        Set(ByVal value As String)
            m_PCBSource = value
        End Set
    End Property

    ''' <summary>
    ''' Called once from Load; calling it again would attach each handler a second time and run them
    ''' twice per event.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.tsbWebBrowser_Close.Click, AddressOf tsbWebBrowser_Button_Click
        AddHandler Me.wbQuoteBrowser.Navigated, AddressOf wbQuoteBrowser_Navigated
        AddHandler Me.wbQuoteBrowser.DocumentCompleted, AddressOf wbQuoteBrowser_DocumentCompleted
    End Sub
    Private Sub tsbWebBrowser_Button_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        ' Buttons are told apart by their Name string, so renaming a button in the designer makes
        ' its case stop matching.
        Dim tsb As ToolStripButton = sender
        Select Case tsb.Name
            Case "tsbWebBrowser_Close"
                SetEZPCBQuoteProperty("Close Browser", "True")
            Case "tsbWebBrowser_Refresh"
                Me.wbQuoteBrowser.Refresh()
            Case Else
                'Do nothing!
        End Select
    End Sub
    Private Sub wbQuoteBrowser_Navigated(ByVal sender As Object, ByVal wbnea As WebBrowserNavigatedEventArgs)
        Select Case wbnea.Url.LocalPath.ToLower
            Case "/quoteclose"
                Try
                    SetEZPCBQuoteProperty("Close Browser", "True")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else

        End Select
    End Sub
    Private Sub MyWebBrowser_HandleDestroyed(sender As Object, e As EventArgs) Handles Me.HandleDestroyed
    End Sub
    Private Sub wbQuoteBrowser_DocumentCompleted(ByVal sender As Object, ByVal wbea As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbQuoteBrowser.DocumentCompleted
    End Sub
    ''' <summary>
    ''' Handlers are attached here, so button clicks and navigations before Load are not handled.
    ''' </summary>
    Private Sub MyWebBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        'Add handlers for Buttons on this UserControl
        AddEventHandlers()

        'Set the WebBrowser control's properties.
        wbQuoteBrowser.IsWebBrowserContextMenuEnabled = True
        wbQuoteBrowser.TabStop = True
        wbQuoteBrowser.WebBrowserShortcutsEnabled = True

    End Sub
    ''' <summary>
    ''' Entry point for the host; the vendor ID picks which site is opened, and JobNumber and
    ''' QuoteParameters should already be set.
    ''' </summary>
    Friend Sub ConnectToWebServer(ByVal strVendorID As String)
        ConnectToServer(strVendorID)
    End Sub

    Private Sub ConnectToServer(ByVal strVendorID As String)
        ' "300" opens the login page, with the encrypted job number when one is set; "790", "820"
        ' and "850" post the quote parameters to a vendor page; any other ID does nothing.
        Select Case strVendorID
            Case "300"
                If m_JobNumber <> "" Then
                    Dim encJobNumberString As String = GetEncryptedJobNumberString(JobNumber)
                    Dim strHead As String = strRootURL & "/quote/login/login.aspx?hdr=no&encargs="
                    ' The Base64 text can contain "+", "/" and "=", so it is escaped before going
                    ' into the query string.
                    Dim strTail As String = Uri.EscapeDataString(encJobNumberString)
                    Dim strServer As String = strHead & strTail
                    myLoginWithJobNumberURL = New Uri(strServer)
                    Try
                        wbQuoteBrowser.Navigate(myLoginWithJobNumberURL)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    Try
                        wbQuoteBrowser.Navigate(myLoginURL)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
            Case "790", "820", "850"
                Dim strServer As String = ""
                strServer = "https://shop.example/pl_quote.php"
                strServer += "?job="
                ' Job number and PCBSource are escaped so spaces or "&" in them cannot split the
                ' query string.
                strServer += Uri.EscapeDataString(m_JobNumber)
                strServer += "&PCBSource="
                strServer += Uri.EscapeDataString(m_PCBSource)
                Try
                    Dim strHttpAuth As String = "USERNAME:PASSWORD"

                    ' The header block is the Basic authorization line and this content type
                    ' joined by a newline; the type matches the "quote_parameters=..." body.
                    Dim strTextToCode As String = "Content-Type: application/x-www-form-urlencoded; charset=UTF-8"
                    Dim strString As String = strHttpAuth
                    Dim abytString As Byte() = System.Text.Encoding.UTF8.GetBytes(strString)
                    strString = System.Convert.ToBase64String(abytString)
                    strString = "Authorization: Basic " & strString
                    ' The host is given the job number and parameters before navigating, so it
                    ' gets them even if Navigate throws.
                    SaveQuoteParametersToFTPServer()
                    ' Because a body is passed, Navigate sends a POST to the vendor URL and shows
                    ' the reply in this browser.
                    wbQuoteBrowser.Navigate(strServer, "_self", abytQuoteParameters, strString & Environment.NewLine & strTextToCode)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case Else
                Exit Sub
        End Select
    End Sub
    ''' <summary>
    ''' Saving is done by the host; this method only raises the two events that carry the values.
    ''' </summary>
    Private Function SaveQuoteParametersToFTPServer() As String
        'Pass the job number and the encoded quote parameters to the host
        'so that they can be saved.
        'The return value is always "OK".

        'Initialize the reply variable.
        Dim strReply As String = "OK"

        ' m_QuoteParameters already holds "quote_parameters=<Base64>", so the saved text is that
        ' whole form string Base64-encoded again.
        Dim abytQuoteParameters1 As Byte() = System.Text.Encoding.UTF8.GetBytes(m_QuoteParameters)
        Dim encmQuoteParameters As String = System.Convert.ToBase64String(abytQuoteParameters1)

        SetEZPCBQuoteProperty("JobNumber", m_JobNumber)
        SetEZPCBQuoteProperty("QuoteParametersToSave", encmQuoteParameters)

        Return strReply

    End Function
    ''' <summary>
    ''' The server must decrypt with the same key, IV and UTF-16 encoding; Rijndael with a 32-byte
    ''' key and 16-byte IV runs here in its default CBC mode with PKCS7 padding.
    ''' </summary>
    Private Function GetEncryptedJobNumberString(ByVal strJobNumber As String) As String
        Dim retEncJobNumber As String = ""

        Dim encrypted() As Byte = Nothing
        'Create a byte array.
        Dim unicode As Encoding = Encoding.Unicode
        Dim rijn As RijndaelManaged = New RijndaelManaged()
        Dim abytKey() As Byte = New Byte(31) {} 'Key placeholder (32 bytes)
        Dim abytIV() As Byte = New Byte(15) {} 'IV placeholder (16 bytes)
        rijn.Key = abytKey
        rijn.IV = abytIV

        ' Encoding.Unicode uses two bytes per character: job "1234" gives "quotejob=1234", 26
        ' bytes, padded to 32, which is 44 Base64 characters.
        Dim bytes As Byte() = unicode.GetBytes("quotejob=" & strJobNumber)

        Dim memStream As MemoryStream = New MemoryStream()
        Dim encStream As CryptoStream = Nothing
        Try
            encStream = New CryptoStream(memStream, rijn.CreateEncryptor(), CryptoStreamMode.Write)
            encStream.Write(bytes, 0, bytes.Length)
            ' Writes the padded last block; without it the final block would be missing from the
            ' stream.
            encStream.FlushFinalBlock()
            encrypted = memStream.ToArray()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not memStream Is Nothing Then
                memStream.Close()
            End If
        End Try

        'Change the byte array to a readable string.
        retEncJobNumber = Convert.ToBase64String(encrypted)

        Return retEncJobNumber

    End Function
End Class
