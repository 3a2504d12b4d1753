Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows.Forms.PrintPreviewDialog
Imports System.Xml
Imports System.Xml.XPath
Imports System.Drawing.Drawing2D
Imports System.Collections.ObjectModel

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

#Region "Module Level Variables & Structures"
    '   Doc implements the W3C DOM (Document Object Model) XML Document object

#End Region

#Region " Printing Methods "

    Private Sub PrintReport(ByVal blnPreview As Boolean)
        'from vb6
        Dim DialogResult As DialogResult

        ' SetPrintSize subtracts the margin fields, so the margins must be read first or the print
        ' area would use stale margins.
        SetPageMargins()
        SetPrintSize()

        ' Page counting restarts at 1, and the images at the first, for every preview or print run.
        intPageNumberToPrint = 1
        intImageIndexToPrint = 0
        If blnPreview Then
            PrintPreviewDialog1.Document = PrintDocument1
            ' The preview fills the screen's working area, which leaves the taskbar visible.
            PrintPreviewDialog1.Size = New Size(My.Computer.Screen.WorkingArea.Width, My.Computer.Screen.WorkingArea.Height)
            ' Mono's preview leaves its own controller on the document, which a later Print would
            ' print into, and keeps the one a Print's dialog leaves, printing to the printer instead
            ' of the preview: the preview starts from a plain one and the document's is given back.
            Dim pcPrintController As PrintController = PrintDocument1.PrintController
            PrintDocument1.PrintController = New StandardPrintController
            PrintPreviewDialog1.ShowDialog()
            PrintDocument1.PrintController = pcPrintController
        Else
            DialogResult = PrintDialog1.ShowDialog()
            ' A cancelled print dialog prints nothing.
            If DialogResult = DialogResult.OK Then
                PrintDocument1.Print()
            Else
                'Printing canceled
                Exit Sub
            End If

        End If

    End Sub

    Private Sub SetPageSettings()
        'from vb6
        Try
            PrintPreviewDialog1.Document = PrintDocument1
            PageSetupDialog1.PageSettings = PrintDocument1.DefaultPageSettings

            ' Only on OK is the dialog's page settings assigned back as the document default.
            If PageSetupDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Else
                PrintDocument1.DefaultPageSettings = PageSetupDialog1.PageSettings
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Printing Operation Failed", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End Try

    End Sub

    Private Sub SetPageMargins()
        'from vb6
        With PrintDocument1.DefaultPageSettings.Margins
            intLMargin = .Left
            intRMargin = .Right
            intTMargin = .Top
            intBMargin = .Bottom
        End With
    End Sub
    Private Sub SetPrintSize()
        'from vb6
        With PrintDocument1.DefaultPageSettings.PaperSize
            'If the user wants landscape then swap the print width and print height page settings
            'to fit the printed page.
            If PrintDocument1.DefaultPageSettings.Landscape = True Then
                intPageHeight = .Width
                intPageWidth = .Height
                intPrintWidth = .Height - intLMargin - intRMargin
                intPrintHeight = .Width - intTMargin - intBMargin
            Else
                intPageHeight = .Height
                intPageWidth = .Width
                intPrintWidth = .Width - intLMargin - intRMargin
                intPrintHeight = .Height - intTMargin - intBMargin
            End If
        End With
    End Sub

    Private Sub PrintBitMapImages()

    End Sub

#End Region

#Region "Helper Functions"
    Private Function GetDFMNodeFromDFMReportFile(ByVal strNodeName As String) As XmlNode
        Dim nRoot As XmlNode

        Dim n As XmlNode
        'select a specific node
        GetDFMNodeFromDFMReportFile = Nothing 'for failure
        ' Doc must already be loaded. Only direct children of the root are searched, by exact
        ' name, and the first match wins. With no root or no match the result is Nothing.
        nRoot = Doc.DocumentElement
        If nRoot Is Nothing Then
            'treat as text document
        Else
            If nRoot.HasChildNodes() Then
                For Each n In nRoot.ChildNodes
                    'get node
                    If n.Name = strNodeName Then
                        GetDFMNodeFromDFMReportFile = n
                        Exit Function
                    End If

                Next
            End If
        End If

    End Function

    Private Function GetTopCopperAndBoardOutlineImage(ByVal strDataSource As String) As Image

        GetTopCopperAndBoardOutlineImage = Nothing

        Select Case strDataSource
            ' Any other data source name returns Nothing.
            Case "GenerateReports", "CMST_GenerateReports", "AnalyzeMyDesign"

                ' RaiseEvent runs its handlers before returning, so the image field is read only
                ' after the host has had its chance to set it. With no handler attached, the field
                ' keeps whatever value it already had.
                SetEZPCBQuoteProperty("GetTopCopperAndBoardOutlineBitmap", "True")
                'this is a synchronous call and will return with m_TopCopperAndBoardOutline already defined 
                'in the Form_1_Load event of the 6.0 form MainForm.
                GetTopCopperAndBoardOutlineImage = m_TopCopperAndBoardOutline

            Case "DFMReportFile"
                GetTopCopperAndBoardOutlineImage = imgImage
        End Select

    End Function

    Private Function GetXMLFormattedDateAndTime(ByVal dt As DateTime) As String
        Dim strYear As String
        Dim strMonth As String
        Dim strDay As String
        Dim strHour As String
        Dim strMinute As String
        Dim strSecond As String
        Dim strMillisecond As String
        Dim strXMLTimeStamp As String

        strYear = dt.Year.ToString
        strMonth = dt.Month.ToString
        strDay = dt.Day.ToString
        strHour = dt.Hour.ToString
        strMinute = dt.Minute.ToString
        strSecond = dt.Second.ToString
        strMillisecond = dt.Millisecond.ToString

        If strMonth.Length < 2 Then
            strMonth = "0" & strMonth
        End If
        If strDay.Length < 2 Then
            strDay = "0" & strDay
        End If
        If strHour.Length < 2 Then
            strHour = "0" & strHour
        End If
        If strMinute.Length < 2 Then
            strMinute = "0" & strMinute
        End If
        If strSecond.Length < 2 Then
            strSecond = "0" & strSecond
        End If
        If strMillisecond.Length < 3 Then
            strMillisecond = strMillisecond.PadLeft(3, "0"c)
        End If

        strXMLTimeStamp = ""
        ' This yields yyyy-MM-ddTHH:mm:ss.fff. For example, month 3 becomes 03 and millisecond 7
        ' becomes 007. The year is not padded.
        strXMLTimeStamp = strYear & "-" & strMonth & "-" & strDay & "T" & strHour & ":" & strMinute & ":" & strSecond & "." & strMillisecond

        ' The parse only checks the text. The string is returned whether or not the check
        ' succeeds.
        Try
            'try the conversion from local time stamp to xml time stamp
            Dim t2 As System.DateTime = XmlConvert.ToDateTime(strXMLTimeStamp, XmlDateTimeSerializationMode.Local)
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, "Error Occurred in EZPCBQuote.GetXMLFormattedDateAndTime")
        End Try

        GetXMLFormattedDateAndTime = strXMLTimeStamp

    End Function

    Public Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        'get data the old way
        Dim strReturnedFunctionName As String
        Dim args() As String

        strReturnedFunctionName = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            'values have been passed to DFM
            args = DoDFM_EventArgument.Split(","c)
            ' The function name is the text before the first comma, trimmed. Without a comma the
            ' whole argument is used untrimmed.
            strReturnedFunctionName = args(0).Trim
        Else
            strReturnedFunctionName = DoDFM_EventArgument
        End If

        Select Case strReturnedFunctionName
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The units are taken from the first entry of the reply, so the reply must contain
                ' at least one entry.
                strVMEZUnits = cstrDFMResults(0).Trim
            ' These replies are acknowledged without any action.
            Case "SetLayerVisibility", "MinimizeEZPCBQuote", "CreateBitmapFile", "ZoomIn", "SetFrameFromData", "RestoreEZPCBQuote"
            Case Else
                'handles impossible case transitions
                MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)

    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)
        ' creates a new instance of SetEZPCBQuoteProperty_EventArgs, which
        ' has been passed the property name and its value
        Dim args As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        ' raises the SetEZPCBQuoteProperty_Event event, passing
        ' args as an argument
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, args)
    End Sub

    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits CancelEventArgs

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

#End Region

End Class
