''' <summary>
''' Shows an XML parameters file (root QuoteParameters or EZPCBQuoteExcelQuoteParameters) as
''' indented text, prints it, previews the print and saves it under another name. The folder the
''' user saves into is handed to the parent as the new ReportDirectory.
''' </summary>
Public Class XMLViewerAndPrinter

#Region "Custom Events"
#Region "SetXMLViewerAndPrinterProperty"
    ''' <summary>
    ''' Carries a property name and its value, both as strings, for the parent to store.
    ''' </summary>
    Public Class SetXMLViewerAndPrinterProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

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

    Public Delegate Sub SetXMLViewerAndPrinterProperty_EventHandler(ByVal sender As Object, ByVal e As SetXMLViewerAndPrinterProperty_EventArgs)

    Public Event SetXMLViewerAndPrinterProperty_Event As SetXMLViewerAndPrinterProperty_EventHandler

    Public Sub SetXMLViewerAndPrinterProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        Dim e As New SetXMLViewerAndPrinterProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetXMLViewerAndPrinterProperty_Event(Me, e)
    End Sub
#End Region
#End Region

#Region "Class Level Variables"
    Private m_ReportDirectory As String = ""
    Private m_XMLParametersFileName As String = ""

    Private xmlDocParameters As New XmlDocument
    ''' <summary>
    ''' The lines of the shown text, and the first line of the next page while printing.
    ''' </summary>
    Private astrPrintLines() As String = New String() {}
    Private intNextLineToPrint As Integer = 0
#End Region

#Region "Constructors and Destructors"
    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' The folder the Save As dialog opens in.
    ''' </summary>
    Public Property ReportDirectory() As String
        Get
            Return m_ReportDirectory
        End Get
        Set(ByVal value As String)
            m_ReportDirectory = value
        End Set
    End Property
    ''' <summary>
    ''' The plain XML file to show; it is read when the form loads.
    ''' </summary>
    Public Property XMLParametersFileName() As String
        Get
            Return m_XMLParametersFileName
        End Get
        Set(ByVal value As String)
            m_XMLParametersFileName = value
        End Set
    End Property
#End Region

#Region "Control EventHandling Methods"
    Private Sub AddEventHandlers()
        ' The buttons share one handler, which tells them apart by name.
        AddHandler Me.tsbSaveAs.Click, AddressOf Me.tsbButton_Click
        AddHandler Me.tsbPrintPreview.Click, AddressOf Me.tsbButton_Click
        AddHandler Me.tsbPrint.Click, AddressOf Me.tsbButton_Click
        AddHandler Me.tsbClose.Click, AddressOf Me.tsbButton_Click
        AddHandler Me.PrintDocument1.BeginPrint, AddressOf Me.PrintDocument1_BeginPrint
        AddHandler Me.PrintDocument1.PrintPage, AddressOf Me.PrintDocument1_PrintPage
    End Sub

    Private Sub tsbButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim tsb As ToolStripButton = CType(sender, ToolStripButton)
        Select Case tsb.Name
            Case "tsbSaveAs"
                SaveXMLParametersFileAs()
            Case "tsbPrintPreview"
                Try
                    PrintPreviewDialog1.Document = PrintDocument1
                    ' Mono's preview leaves its own controller on the document, which a later Print would
                    ' print into, and keeps the one a Print's dialog leaves, printing to the printer instead
                    ' of the preview: the preview starts from a plain one and the document's is given back.
                    Dim pcPrintController As System.Drawing.Printing.PrintController = PrintDocument1.PrintController
                    PrintDocument1.PrintController = New System.Drawing.Printing.StandardPrintController
                    PrintPreviewDialog1.ShowDialog()
                    PrintDocument1.PrintController = pcPrintController
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Printing Operation Failed", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "tsbPrint"
                Try
                    PrintDialog1.Document = PrintDocument1
                    ' A cancelled print dialog prints nothing.
                    If PrintDialog1.ShowDialog() = DialogResult.OK Then
                        PrintDocument1.Print()
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Printing Operation Failed", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Try
            Case "tsbClose"
                Me.Close()
            Case Else

        End Select
    End Sub
#End Region

#Region "Form Methods"
    Private Sub XMLViewerAndPrinter_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Call AddEventHandlers to add all EventHandler methods to controls on the form
        Call AddEventHandlers()

        Me.Text = "XML Parameters - " & System.IO.Path.GetFileName(m_XMLParametersFileName)
        Try
            xmlDocParameters.XmlResolver = Nothing
            xmlDocParameters.Load(m_XMLParametersFileName)

            ' The file is shown indented, one element a line.
            Dim sbXMLText As New System.Text.StringBuilder
            Dim xmlSettings As New XmlWriterSettings
            xmlSettings.Indent = True
            xmlSettings.OmitXmlDeclaration = True
            Using xmlWriter As XmlWriter = XmlWriter.Create(sbXMLText, xmlSettings)
                xmlDocParameters.WriteTo(xmlWriter)
            End Using
            Me.txtXMLParameters.Text = sbXMLText.ToString
            ' Shown from the top, with nothing selected.
            Me.txtXMLParameters.Select(0, 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the shown file under the name the user picks. When the folder differs from
    ''' ReportDirectory, it becomes the new ReportDirectory and the parent is told.
    ''' </summary>
    Private Sub SaveXMLParametersFileAs()
        SaveFileDialog1.Filter = "XML Files (*.xml)|*.xml|All Files (*.*)|*.*"
        SaveFileDialog1.InitialDirectory = m_ReportDirectory
        SaveFileDialog1.FileName = System.IO.Path.GetFileName(m_XMLParametersFileName)
        If SaveFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        Try
            xmlDocParameters.Save(SaveFileDialog1.FileName)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        Dim strFolder As String = System.IO.Path.GetDirectoryName(SaveFileDialog1.FileName)
        If strFolder <> m_ReportDirectory Then
            m_ReportDirectory = strFolder
            SetXMLViewerAndPrinterProperty("ReportDirectory", strFolder)
        End If
    End Sub
#End Region

#Region "Printing Methods"
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Every print or preview starts again at the first line.
        astrPrintLines = Me.txtXMLParameters.Text.Replace(ControlChars.CrLf, ControlChars.Lf).Split(ControlChars.Lf)
        intNextLineToPrint = 0
    End Sub

    ''' <summary>
    ''' Prints as many lines as fit between the margins; a line too long for the page is cut at the
    ''' right margin.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim fntPrint As Font = Me.txtXMLParameters.Font
        Dim sngLineHeight As Single = fntPrint.GetHeight(e.Graphics)
        Dim sngY As Single = e.MarginBounds.Top
        Dim sfLine As New StringFormat(StringFormatFlags.NoWrap)

        Do While intNextLineToPrint < astrPrintLines.Length AndAlso sngY + sngLineHeight <= e.MarginBounds.Bottom
            Dim rectLine As New RectangleF(e.MarginBounds.Left, sngY, e.MarginBounds.Width, sngLineHeight)
            e.Graphics.DrawString(astrPrintLines(intNextLineToPrint), fntPrint, Brushes.Black, rectLine, sfLine)
            sngY += sngLineHeight
            intNextLineToPrint += 1
        Loop

        e.HasMorePages = intNextLineToPrint < astrPrintLines.Length
    End Sub
#End Region

End Class
