''' <summary>
''' Modal summary of the DFM results, opened by the host for "ReviewDFMReport". It fetches the
''' form report once through GetXMLString and hands it to the four Summary_* tabs, which read it
''' when each of them first loads.
''' </summary>
Public Class DFMSummary

#Region " Class scoped properties "
    Private m_XMZFormName As String = ""
    Private m_DataSource As String = ""
    Private m_XMLString As String = ""
    Private m_blnTabsFilled As Boolean = False

    ''' <summary>
    ''' The form report file. It is sent as the value of GetXMLString, and the host answers by
    ''' setting XML_String inside the event.
    ''' </summary>
    Public Property XMZFormName() As String
        Get
            Return m_XMZFormName
        End Get
        Set(ByVal value As String)
            m_XMZFormName = value
        End Set
    End Property

    ''' <summary>
    ''' "EZPCBQuote" or "AnalyzeMyDesign"; passed on to every tab, which picks its report nodes by
    ''' it. It must be set before the form is shown.
    ''' </summary>
    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property

    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property
#End Region

#Region " Class scoped sub's & function's "
    Private Sub AddEventHandlers()
        AddHandler btnLayerReview.Click, AddressOf btn_Click
        AddHandler btnClose.Click, AddressOf btn_Click
        AddHandler ucLayerStackUp.Load, AddressOf ucLayerStackUp_Load
    End Sub

    Private Sub btn_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        Select Case btn.Name
            Case "btnLayerReview"
                ' The host opens its Layer Review modally on top of this form.
                SetEZPCBQuoteProperty("LaunchLayerReviewForm", "")
            Case "btnClose"
                DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
        End Select
    End Sub

    ''' <summary>
    ''' The stack-up builds its rows only when its header resizes after its own Load, and a tab page
    ''' is sized before its controls load. So it is docked here, once it has loaded, which resizes
    ''' the header and builds the rows from the XML already handed to it.
    ''' </summary>
    Private Sub ucLayerStackUp_Load(ByVal sender As Object, ByVal ea As System.EventArgs)
        ucLayerStackUp.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' The tabs read their inputs only in their own Load, and the first tab can load before this
    ''' form's Load does. So the report is fetched and handed to them when this form's window is
    ''' created, before any tab exists; a recreated window does not fetch it again.
    ''' </summary>
    Private Sub DFMSummary_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated
        If m_blnTabsFilled Then Exit Sub
        m_blnTabsFilled = True
        AddEventHandlers()

        SetEZPCBQuoteProperty("GetXMLString", m_XMZFormName)
        Dim strDFMRulesTitle As String = GetSelectedDFMRuleSetName()

        ucDFMResults.DataSource = m_DataSource
        ucDFMResults.DFMRulesTitle = strDFMRulesTitle
        ucDFMResults.XML_String = m_XMLString
        ucDFMResults.NodesToDisplay = "Errors, Warnings, OK"

        ucGeneralPCBInfo.DataSource = m_DataSource
        ucGeneralPCBInfo.DFMRulesTitle = strDFMRulesTitle
        ucGeneralPCBInfo.XML_String = m_XMLString

        ucLayerStackUp.DataSource = m_DataSource
        ucLayerStackUp.DFMRulesTitle = strDFMRulesTitle
        ucLayerStackUp.XML_String = m_XMLString

        ucDrillDetails.DataSource = m_DataSource
        ucDrillDetails.DFMRulesTitle = strDFMRulesTitle
        ucDrillDetails.XML_String = m_XMLString
    End Sub

    Private Sub DFMSummary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SetEZPCBQuoteProperty("ShowVMEZScreen", "True")
    End Sub

    ''' <summary>
    ''' The rule set chosen for the quote, from PCB_Vendor_Details in the form report. For
    ''' "AnalyzeMyDesign" it picks which analysed rule set the DFM Results tab lists. Returns "" when
    ''' the report cannot be read; the tabs then report that themselves.
    ''' </summary>
    Private Function GetSelectedDFMRuleSetName() As String
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc.XmlResolver = Nothing
        Try
            xmlDoc.LoadXml(m_XMLString)
        Catch ex As Xml.XmlException
            Return ""
        End Try

        Dim xmlNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "PCB_Vendor_Details, SelectedDFMRuleSet")
        If xmlNode Is xmlDoc.DocumentElement Then Return ""
        Return xmlNode.InnerText
    End Function

    ''' <summary>
    ''' Called by the host's DFMDone while this form is the DFM source. The summary reads all it shows
    ''' from the form report and sends no host command of its own, so any reply reaching here is
    ''' unexpected and is reported.
    ''' </summary>
    Public Sub ProcessDFMResults(ByVal Status As String, _
                                 ByVal DoDFM_EventArgument As String, _
                                 ByVal strReturnedFromVMEZQ As String)
        MessageBox.Show("Additional cases need to be handled in DFMSummary; ProcessDFMResults; " & DoDFM_EventArgument, _
                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region

#Region " Events specific to Interface "

#Region " WF_DFMResults_Event "
    ''' <summary>
    ''' The host relays these to DoDFM_Event and routes the reply to ProcessDFMResults.
    ''' </summary>
    Public Event WF_DFMResults_Event(ByVal sender As System.Object, ByVal e As WF_DFMResults_EventArgs)
    Public Class WF_DFMResults_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Private m_EnableInterface As String
        Private m_DFMRule As String
        Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
            MyBase.New()
            Me.m_EnableInterface = EnableInterface
            Me.m_DFMRule = DFMRule
        End Sub
        Public ReadOnly Property EnableInterface() As String
            Get
                Return Me.m_EnableInterface
            End Get
        End Property
        Public ReadOnly Property DFMRule() As String
            Get
                Return Me.m_DFMRule
            End Get
        End Property
    End Class
#End Region

#Region " SetEZPCBQuoteProperty_Event "
    Public Event SetEZPCBQuoteProperty_Event(ByVal sender As System.Object, _
                                             ByVal e As SetEZPCBQuoteProperty_EventArgs)
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            MyBase.New()
            Me.m_PropertyToSet = PropertyToSet
            Me.m_PropertyValue = PropertyValue
        End Sub
        Public ReadOnly Property PropertyToSet() As String
            Get
                Return Me.m_PropertyToSet
            End Get
        End Property
        Public ReadOnly Property PropertyValue() As String
            Get
                Return Me.m_PropertyValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The host's handler needs this form as the sender: for GetXMLString it sets XML_String on it.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, _
                                     ByVal PropertyValue As String)
        Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
    End Sub
#End Region

#End Region

End Class
