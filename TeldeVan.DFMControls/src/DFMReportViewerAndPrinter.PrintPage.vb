' Draws one page of the printed DFM report each time the PrintDocument raises PrintPage, placing
' every box, caption and picture with a running cursor measured from the form's margins and print
' width. The form field intPageNumberToPrint selects the content: page 1 stacks the quote request,
' general PCB info with the board picture, the layer stack-up, DFM results, rout summary and drill
' details from top to bottom, and any later page either finishes a drill tool list that overflowed
' page 1 or prints bitmap files in the layout named by m_PrintedReportStyle. Data come from
' form-level strings and from collections of pipe-separated text. Form fields carry state between
' calls: the page number, the drill rows still owed and the next image index. The closing block
' sets e.HasMorePages and advances the page number, except in the two image layouts, which set
' HasMorePages themselves and return early.
#Region "Imports"

Imports System.IO
Imports System.Xml

#End Region

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

#Region "PrintDocument1_PrintPage"

    ''' <summary>
    ''' Runs once per printed page and reports through e.HasMorePages whether another call follows.
    ''' It changes form-level state as it goes (intPageNumberToPrint, intImageIndexToPrint, the
    ''' drill row counters and imgImage), and the page-1 layout runs only while intPageNumberToPrint
    ''' equals 1, so a second print run from the same form reaches the summary page only if that
    ''' field is set back to 1 beforehand.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        ' Bicubic interpolation affects only the DrawImage calls, which all stretch or shrink a
        ' picture into a computed rectangle; boxes and text are drawn the same either way.
        e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

#Region "Initialize Variables"

        ' The twelve captions are paired by position with cstrSpecValues below. The General PCB
        ' Info grid walks both lists with separate counters, four items per grid row, so adding,
        ' removing or reordering an entry in one list without the other puts every later caption
        ' over the wrong value, and fewer than twelve items in either list makes the grid loop
        ' read past the end and throw.
        Dim cstrSpecInfo As New Collections.ObjectModel.Collection(Of String)

        cstrSpecInfo.Add("Board Thickness")
        cstrSpecInfo.Add("Copper Weight Outer")
        cstrSpecInfo.Add("Copper Weight Inner")
        cstrSpecInfo.Add("Suface Finish")
        cstrSpecInfo.Add("Number of Layers")
        cstrSpecInfo.Add("Board Width")
        cstrSpecInfo.Add("Board Height")
        cstrSpecInfo.Add("Board Area")
        cstrSpecInfo.Add("SilkScreen Top")
        cstrSpecInfo.Add("SilkScreen Bottom")
        cstrSpecInfo.Add("SolderMask Top")
        cstrSpecInfo.Add("SolderMask Bottom")


        ' Filled in the same order as the captions above: thickness and copper weights with
        ' finish, then layer count and board size, then silkscreen and soldermask for top and
        ' bottom. A Nothing field here prints as an empty cell.
        Dim cstrSpecValues As New Collections.ObjectModel.Collection(Of String)

        cstrSpecValues.Add(strBoardThickness)
        cstrSpecValues.Add(strCopperWeight_Outer)
        cstrSpecValues.Add(strCopperWeight_Inner)
        cstrSpecValues.Add(strSurfaceFinish)
        cstrSpecValues.Add(strNumberOfLayers)
        cstrSpecValues.Add(strBoardWidth)
        cstrSpecValues.Add(strBoardHeight)
        cstrSpecValues.Add(strBoardArea)
        cstrSpecValues.Add(strSilkScreenTop)
        cstrSpecValues.Add(strSilkScreenBottom)
        cstrSpecValues.Add(strSolderMaskTop)
        cstrSpecValues.Add(strSolderMaskBottom)

        Dim strText As String = ""

        Dim intX As Single = 0
        Dim intY As Single = 0

        ' Centres text both horizontally and vertically inside whatever rectangle it is passed
        ' with. Almost every DrawString call uses it, so captions sit in the middle of their cell;
        ' the two DFM category DrawString calls leave it out and therefore start their text at the
        ' rectangle's top-left corner.
        Dim sf As New StringFormat
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        ' One rectangle is rebuilt before each box or caption and then used for both the border
        ' and the text, so border and text always share the same bounds.
        Dim r As New Drawing.Rectangle

        Dim intPrintAreaHeight As Integer = 0
        Dim intPrintAreaWidth As Integer = 0

        Dim intGridHeight As Integer = 0
        Dim intGridWidth As Integer = 0

        Dim intGridCellCount As Integer = 0
        Dim intGridCellCountH As Integer = 0

        ' Three fonts drive the whole layout: 12-point bold for section headers, 8-point regular
        ' for captions and 8-point bold for boxed values. They are created anew on every page
        ' call.
        Dim ffamArial As New FontFamily("Arial")
        Dim fntHeader1 As New System.Drawing.Font(ffamArial, 12, FontStyle.Bold)
        Dim fntGeneralText1 As New System.Drawing.Font(ffamArial, 8, FontStyle.Regular)
        Dim fntTableText As New System.Drawing.Font(ffamArial, 8, FontStyle.Bold)

        ' The cursor pair starts at the top-left margin. Each block draws at the cursor and then
        ' advances the top value by the height it used, so sections land on the page in the order
        ' the code reaches them; the left value is reset to a column edge before each row.
        Dim intNextAvailableTopMargin As Integer = intTMargin
        Dim intNextAvailableLeftMargin As Integer = intLMargin


        Dim intX1 As Integer = 0
        Dim intY1 As Integer = 0

        Dim dblImageWidth As Double = 0
        Dim dblImageHeight As Double = 0

        Dim intImageWidth As Integer = 0
        Dim intImageHeight As Integer = 0

        Dim intInfo_CellWidth As Integer = 0

        ' Each font's line spacing is truncated to a whole number with Int before CInt, so a
        ' spacing of 18.9 becomes 18. Every row height and vertical step below is built from these
        ' three values, which keeps all cursor arithmetic in integers.
        Dim intHeader1TextHeight As Integer = CInt(Int(fntHeader1.GetHeight()))
        Dim intGeneralText1Height As Integer = CInt(Int(fntGeneralText1.GetHeight()))
        Dim intTableTextHeight As Integer = CInt(Int(fntTableText.GetHeight()))

#End Region

#Region "Print Info"

        intPrintAreaHeight = CInt(Int(fntHeader1.GetHeight()))

        intPrintAreaWidth = intPageWidth - (intLMargin + intRMargin)



        ' Page 1 builds the summary report; any other value means a continuation page that either
        ' finishes the drill tool lists or prints bitmap images.
        Select Case intPageNumberToPrint


            Case 1

#Region "Print 1st Page"

                ' Page 1 always starts its layout from the top-left margin regardless of where an
                ' earlier call left the cursor.
                intNextAvailableLeftMargin = intLMargin

                intNextAvailableTopMargin = intTMargin


                Dim xmlnodDeliveryInfo As XmlNode

                ' The DeliveryInfo node comes from the DFM report file. When the lookup returns
                ' Nothing, the whole Quote Request block is skipped and the General PCB Info
                ' section begins right at the top margin.
                xmlnodDeliveryInfo = GetDFMNodeFromDFMReportFile("DeliveryInfo")



                'Make sure the XmlNode is not Nothing.
                If Not xmlnodDeliveryInfo Is Nothing Then


                    ' Defaults are empty strings so a missing child element prints as a blank cell
                    ' rather than failing.
                    Dim strBoardQuantity_0 As String = ""
                    Dim strBoardQuantity_1 As String = ""
                    Dim strRequiredDeliveryDate_0 As String = ""
                    Dim strRequiredDeliveryDate_1 As String = ""

                    If xmlnodDeliveryInfo.HasChildNodes Then

                        For Each xmldata As XmlNode In xmlnodDeliveryInfo.ChildNodes

                            ' Child elements are matched by exact, case-sensitive name;
                            ' unrecognised elements are ignored, and if a name appears twice the
                            ' later element's text wins.
                            Select Case xmldata.Name

                                Case "BoardQuantity_0"
                                    strBoardQuantity_0 = xmldata.InnerText

                                Case "BoardQuantity_1"
                                    strBoardQuantity_1 = xmldata.InnerText

                                Case "DeliveryDate_0"
                                    strRequiredDeliveryDate_0 = xmldata.InnerText

                                Case "DeliveryDate_1"
                                    strRequiredDeliveryDate_1 = xmldata.InnerText

                            End Select

                        Next

                    End If


                    ' The header box spans the full print width starting at the left margin; the
                    ' header font height sets its height.
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    strText = "Quote Request Information"
                    e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                    intNextAvailableTopMargin += intHeader1TextHeight


                    ' Each of the two columns gets half the print width minus 4. With
                    ' intPrintWidth 750 this gives 750 \ 2 = 375, then 371, because \ binds
                    ' tighter than subtraction. Starting at intLMargin + 2, the two columns cover
                    ' 742 units, leaving a small gap before the right edge of the header box.
                    intInfo_CellWidth = intPrintWidth \ 2 - 4

                    ' Captions are drawn without a border, in the regular font; only the value
                    ' rows below them are boxed.
                    intNextAvailableLeftMargin = intLMargin + 2
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Board Quantity"
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin += intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Required Delivery Date"
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                    ' The left edge returns to the first column and the cursor drops one caption
                    ' line so the first value row sits directly under its captions.
                    intNextAvailableLeftMargin = intLMargin + 2
                    intNextAvailableTopMargin += intGeneralText1Height

                    ' The first value row pairs BoardQuantity_0 with DeliveryDate_0, each in a
                    ' boxed, bold cell.
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    strText = strBoardQuantity_0
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin += intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    strText = strRequiredDeliveryDate_0
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intLMargin + 2
                    intNextAvailableTopMargin += intTableTextHeight

                    ' The second value row pairs BoardQuantity_1 with DeliveryDate_1, one
                    ' value-row height below the first.
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    strText = strBoardQuantity_1
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin += intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    strText = strRequiredDeliveryDate_1
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    ' A 4-unit gap separates the quote block from the General PCB Info section
                    ' that follows.
                    intNextAvailableTopMargin += (intTableTextHeight + 4)


                End If


                ' The print width is split into quarters: the leftmost quarter is kept free for
                ' the board picture and the spec table occupies the other three.
                intInfo_CellWidth = intPrintWidth \ 4


                ' With intPrintWidth 750, a quarter is 187, so the spec table starts 187 units
                ' right of the left margin.
                intNextAvailableLeftMargin = intLMargin + intInfo_CellWidth

                ' The table's top-left corner is remembered; the picture's placement and the table
                ' height used to size the picture are both measured from it.
                Dim intTextStartLeftMargin As Integer = intNextAvailableLeftMargin
                Dim intTextStartTopMargin As Integer = intNextAvailableTopMargin


                ' The header box is three quarters of the print width, 561 units when the width is
                ' 750.
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 3 * intInfo_CellWidth, intHeader1TextHeight)
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                strText = "General PCB Info - " + strSelectedSpec
                e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                ' The column width is recomputed as a quarter of the header box, so four equal
                ' columns fit under it: 561 \ 4 = 140. The board picture later scales to this same
                ' 140-unit width, not to the 187-unit quarter it sits in.
                intInfo_CellWidth = r.Width \ 4

                intNextAvailableTopMargin += intHeader1TextHeight

                ' Both counters start at -1 because they are incremented before each read, so the
                ' first read uses index 0; each counter rises by four per row of its kind and ends
                ' at 11 after three rows.
                Dim intSpecInfo_Index As Integer = -1
                Dim intSpecValues_Index As Integer = -1

                Dim r1 As New Drawing.Rectangle

                ' The six rows alternate: even rows print four captions in the regular font
                ' without borders, odd rows print the matching four values in bold inside boxes.
                ' Rows 0 and 1 use items 0 to 3, rows 2 and 3 items 4 to 7, rows 4 and 5 items 8
                ' to 11.
                For intRowNumber As Integer = 0 To 5

                    intNextAvailableLeftMargin = intTextStartLeftMargin

                    If intRowNumber Mod 2 = 0 Then
                        For intColumnNumber As Integer = 0 To 3
                            intSpecInfo_Index = intSpecInfo_Index + 1
                            strText = cstrSpecInfo.Item(intSpecInfo_Index)
                            r1 = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                            e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r1, sf)
                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        Next
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                    Else
                        For intColumnNumber As Integer = 0 To 3
                            intSpecValues_Index = intSpecValues_Index + 1
                            strText = cstrSpecValues.Item(intSpecValues_Index)
                            ' The value text gets the column width minus 1 while its border below
                            ' is inset by 2 and is 4 narrower, so neighbouring value boxes are
                            ' separated by a 4-unit gap instead of sharing an edge.
                            r1 = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth - 1, intTableTextHeight)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r1, sf)
                            r1 = New Drawing.Rectangle(intNextAvailableLeftMargin + 2, intNextAvailableTopMargin, intInfo_CellWidth - 4, intTableTextHeight)
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r1)
                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        Next
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight
                    End If

                Next

                ' The bottom of the spec grid; the stack-up section is positioned from here.
                Dim intSectionTopMargin As Integer = intNextAvailableTopMargin

                ' The full height of the spec block, header included. With a header height of 19
                ' and caption and value heights of 12: 19 + 3 × 12 + 3 × 12 = 91. The picture is
                ' fitted to this height so it cannot extend below the grid.
                Dim intStackUpHeight As Double = intSectionTopMargin - intTextStartTopMargin

                Dim strTopCopper_NoComments As String = ""

                Dim imgTopCopperAndBoardOutline As New Collections.ObjectModel.Collection(Of Image)
                Dim dblZoomFactor As Double = 0

                Try
                    ' imgImage is a form-level field. If the call throws, the message is shown and
                    ' imgImage keeps whatever it held before the call, which may be a picture from
                    ' an earlier page or Nothing.
                    imgImage = GetTopCopperAndBoardOutlineImage(m_DataSource)

                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                End Try

                If Not imgImage Is Nothing Then

                    ' The first scale factor fits the picture's width to one table column. A 400 ×
                    ' 300 picture in a 140-unit column gives 140 / 400 = 0.35, so 140 × 105.
                    dblZoomFactor = intInfo_CellWidth / imgImage.Width

                    dblImageWidth = imgImage.Width * dblZoomFactor

                    dblImageHeight = imgImage.Height * dblZoomFactor


                    ' When the width-fitted picture is taller than the spec block, a second factor
                    ' shrinks it to the block height. Continuing the example, 105 > 91 gives 91 /
                    ' 105 ≈ 0.867 and a size of about 121.3 × 91.
                    If dblImageHeight > intStackUpHeight Then

                        'The zoomed image is taller than the General PCB Info table.
                        'Therefore the image is shrunk down so that its height
                        'fits the table and it is centered in its cell.

                        dblZoomFactor = intStackUpHeight / dblImageHeight

                        dblImageWidth = dblZoomFactor * dblImageWidth

                        dblImageHeight = dblZoomFactor * dblImageHeight

                        Dim dblTemp_X_Offset As Double = 0

                        ' Half the unused column width centres the shrunken picture: (140 − 121.3)
                        ' / 2 ≈ 9.3, truncated to 9 units right of the left margin; its top is
                        ' aligned with the header of the spec table.
                        dblTemp_X_Offset = (intInfo_CellWidth - dblImageWidth) / 2

                        intNextAvailableLeftMargin = intLMargin + CInt(Int(dblTemp_X_Offset))

                        intNextAvailableTopMargin = intTextStartTopMargin

                    Else

                        ' A picture that already fits keeps the full column width, stays at the
                        ' left margin and is centred vertically. A 400 × 200 picture becomes 140 ×
                        ' 70, and (91 − 70) / 2 = 10.5 truncates to a 10-unit drop.
                        Dim dblTemp_Y_Offset As Double = 0

                        dblTemp_Y_Offset = (intStackUpHeight - dblImageHeight) / 2

                        intNextAvailableTopMargin = intTextStartTopMargin + CInt(Int(dblTemp_Y_Offset))

                        intNextAvailableLeftMargin = intLMargin

                    End If

                    ' Truncation keeps the drawn size at or below the computed size, so the fitted
                    ' picture does not grow past the spec block height.
                    intImageWidth = CInt(Int(dblImageWidth))
                    intImageHeight = CInt(Int(dblImageHeight))

                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intImageWidth, intImageHeight)

                    e.Graphics.DrawImage(imgImage, r)

                Else
                    ' Without a picture the left area simply stays blank; the warning is shown and
                    ' the rest of page 1 is still drawn.
                    MessageBox.Show("Could not retrieve ""Top Copper and Board Outline"" image.", "Failed To Retrieve Image", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If


#Region "PCB StackUp Info"

                'Move back to the original start margin.
                intNextAvailableLeftMargin = intLMargin

                ' The stack-up section starts 4 units below the spec grid. Because the picture was
                ' fitted within the grid height, this position also clears the picture.
                intNextAvailableTopMargin = intSectionTopMargin + 4

                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                strText = "PCB StackUp Info"
                e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                ' Adds the difference between the caption and value font heights, which is zero
                ' when the two 8-point fonts report the same line spacing.
                intNextAvailableTopMargin += (intGeneralText1Height - intTableTextHeight)


                ' Eight equal columns make up the stack-up table: the left half holds the
                ' outer-layer name (two columns), MTW and MS; the right half holds the inner-layer
                ' name (two columns), MTW and MS. With 750 units each column is 93, so the table
                ' spans 744.
                intInfo_CellWidth = intPrintWidth \ 8


                intNextAvailableTopMargin += intHeader1TextHeight

                'Print the Column Headings: ( Outter Layer,  Inner Layer #

                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intGeneralText1Height)
                ' The heading cells mirror the eight-column layout: two-column name headings and
                ' single-column MTW and MS headings, drawn as unboxed captions.
                strText = "Outer Layer Name"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "MTW"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin += intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "MS"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin += intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intGeneralText1Height)
                strText = "Inner Layer #"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "MTW"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin += intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "MS"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)



                'Print All General PCB Info going down the rows of the PCB STACKUP table.

                Dim FeatureName As String = ""
                ' MTW and MS are reused for every parsed row; each row overwrites them before
                ' drawing.
                Dim MTW As String = ""
                Dim MS As String = ""

                ' Inner-layer rows are held back here so they can be drawn in the right half after
                ' all outer layers have been placed in the left half.
                Dim cstrInnerLayers_MTW As New Collections.ObjectModel.Collection(Of String)
                Dim cstrInnerLayers_MS As New Collections.ObjectModel.Collection(Of String)

                ' Data rows start one caption line below the headings, and both halves of the
                ' table restart from this same y.
                intSectionTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                intNextAvailableTopMargin = intSectionTopMargin

                ' Each cstrMTW entry is split on the pipe character; the first part is the layer
                ' name and the second its value. An entry with no pipe makes strTemp(1) throw an
                ' index-out-of-range exception.
                For Each strRowOfMTW_MS As String In cstrMTW

                    intNextAvailableLeftMargin = intLMargin

                    'This splits the string into their separate values for
                    'FeatureName and MTW.
                    Dim strTemp() As String = strRowOfMTW_MS.Split("|"c)
                    FeatureName = strTemp(0).Trim
                    MTW = strTemp(1).Trim

                    ' Layer names decide placement: the six outer names print in the left half in
                    ' list order, the five outline, drill and rout names are left out of the
                    ' table, and any other name is treated as an inner layer and deferred to the
                    ' right half.
                    Select Case FeatureName

                        Case "TopSilkScreen", "TopSolderMask", "TopCopper", "BottomCopper", "BottomSolderMask", "BottomSilkScreen"

                            ' These are outer layers we want to print.

                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                            ' Outer-layer name and MTW are each boxed; the MS cell for the same
                            ' layer is filled later by the second pass over cstrMS.
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(FeatureName, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(MTW, fntTableText, Brushes.Black, r, sf)

                            ' Each printed row advances by the value-row height plus 2 units of
                            ' spacing; skipped and deferred layers do not advance the cursor.
                            intNextAvailableTopMargin = intNextAvailableTopMargin + (intTableTextHeight + 2)

                        ' These names produce no row and no deferred entry.
                        Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"

                            'Do not print out these layers.


                        Case Else

                            'Inner layers are printed in the second half of the table.
                            cstrInnerLayers_MTW.Add(strRowOfMTW_MS)

                    End Select

                Next

                ' The bottom of the left-half rows, later compared with the right half so the next
                ' section starts below whichever half is longer.
                Dim intStackupInfoMinYPosition As Integer = intNextAvailableTopMargin

                ' The MS pass starts again at the first data row so its values line up beside the
                ' MTW cells already drawn.
                intNextAvailableTopMargin = intSectionTopMargin

                ' The MS pass places an outer layer's value beside the MTW row of the same rank
                ' among outer layers, so cstrMS must list the outer layers in the same order as
                ' cstrMTW for the values to match their names.
                For Each strRowOfMTW_MS As String In cstrMS

                    Dim strTemp() As String = strRowOfMTW_MS.Split("|"c)
                    FeatureName = strTemp(0).Trim
                    MS = strTemp(1).Trim

                    Select Case FeatureName

                        Case "TopSilkScreen", "TopSolderMask", "TopCopper", "BottomCopper", "BottomSolderMask", "BottomSilkScreen"

                            ' These are outer layers we want to print.

                            intNextAvailableLeftMargin = intLMargin + 3 * intInfo_CellWidth
                            ' The MS cell sits three columns in (two for the name, one for MTW)
                            ' and is 2 units narrower than a column.
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(MS, fntTableText, Brushes.Black, r, sf)

                            ' The MS pass steps down by the same amount as the MTW pass, keeping
                            ' the two cells of a layer on one line.
                            intNextAvailableTopMargin = intNextAvailableTopMargin + (intTableTextHeight + 2)

                        Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"

                        Case Else

                            'Inner layers are printed in the second half of the table.
                            cstrInnerLayers_MS.Add(strRowOfMTW_MS)

                    End Select

                Next


                ' The right half of the table is drawn from the first data row as well.
                intNextAvailableTopMargin = intSectionTopMargin


                ' With no inner MTW rows, the caption is drawn across the right half one header
                ' line below the first data row. The cursor is left at that line's top, and the
                ' comparison below then usually keeps the left half's bottom.
                If cstrInnerLayers_MTW.Count = 0 Then

                    intNextAvailableLeftMargin = intLMargin + 4 * intInfo_CellWidth + 2
                    intNextAvailableTopMargin = intNextAvailableTopMargin + intHeader1TextHeight

                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intHeader1TextHeight)
                    strText = "No Internal Layers"
                    e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                Else

                    Dim strInnerLayerInfo_MTW As String
                    For Each strInnerLayerInfo_MTW In cstrInnerLayers_MTW

                        ' Inner-layer names start at column 4 plus 2 units, so they are slightly
                        ' offset from the outer MS cells; the MTW value sits two columns further
                        ' right.
                        intNextAvailableLeftMargin = intLMargin + 4 * intInfo_CellWidth + 2
                        Dim strTemp2() As String = strInnerLayerInfo_MTW.Split("|"c)
                        FeatureName = strTemp2(0).Trim
                        MTW = strTemp2(1).Trim

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(FeatureName, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(MTW, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableTopMargin = intNextAvailableTopMargin + (intTableTextHeight + 2)

                    Next

                    ' The inner MS column restarts at the first data row; each MS value pairs with
                    ' the inner MTW row at the same position in the two deferred lists.
                    intNextAvailableTopMargin = intSectionTopMargin

                    ' Column 7 plus 2 units, the last of the eight columns.
                    intNextAvailableLeftMargin = intLMargin + 7 * intInfo_CellWidth + 2

                    Dim strInnerLayerInfo_MS As String
                    For Each strInnerLayerInfo_MS In cstrInnerLayers_MS

                        Dim strTemp2() As String = strInnerLayerInfo_MS.Split("|"c)
                        ' Only the value part is read here; the layer name is taken to match the
                        ' MTW row drawn at the same position.
                        MS = strTemp2(1).Trim

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(MS, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableTopMargin = intNextAvailableTopMargin + (intTableTextHeight + 2)

                    Next

                End If

                'Continue below whichever part of the table is longer.
                If intNextAvailableTopMargin > intStackupInfoMinYPosition Then

                Else

                    ' The right half ended no lower than the left half, so the cursor drops to the
                    ' bottom of the left-half rows.
                    intNextAvailableTopMargin = intStackupInfoMinYPosition

                End If

#End Region


#Region "DFM Results"

                ' With no DFM results at all the section, including its header, is skipped and the
                ' cursor stays below the stack-up table.
                If Not cstrDFMRuleSetResults.Count = 0 Then

                    Dim strRuleSetName As String = ""
                    Dim strDFMCategory As String = ""
                    Dim strDFMResult As String = ""
                    Dim intNumberOfRuleSets As Integer = 0
                    Dim cstrRuleSetNames As New Collections.ObjectModel.Collection(Of String)

                    ' Each result entry reads "rule set|category|result". Distinct rule-set names
                    ' are gathered in order of first appearance, with Contains keeping out
                    ' repeats: entries for rule sets A, B, A give two columns, A then B.
                    For intItem As Integer = 0 To cstrDFMRuleSetResults.Count - 1

                        Dim strTempr() As String = cstrDFMRuleSetResults.Item(intItem).Split("|"c)
                        strRuleSetName = strTempr(0).Trim

                        If cstrRuleSetNames.Contains(strRuleSetName) Then
                        Else
                            cstrRuleSetNames.Add(strRuleSetName)
                        End If
                    Next

                    'Print the Secontion Header
                    intNextAvailableLeftMargin = intLMargin
                    ' The section header is drawn first; the box drawn next starts at the same top
                    ' and is tall enough to enclose both the header and the two-line message below
                    ' it.
                    intNextAvailableTopMargin = intNextAvailableTopMargin + 2
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                    strText = "DFM Results"
                    e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                    'Print the Decriptive Message
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + 2 * intGeneralText1Height)
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    intNextAvailableTopMargin = intNextAvailableTopMargin + intHeader1TextHeight
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, 2 * intGeneralText1Height)
                    ' The CR LF pair splits the message across the two caption lines that its
                    ' rectangle provides.
                    strText = "The DFM results for your design are summarized below. Please use our free ViewMate with Smart DFM software" + Chr(13) + Chr(10) + "to get detailed DFM results. With Smart DFM you can review each error in detail and even make corrections!"
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Maroon, r, sf)
                    ' The cursor moves past the message plus a 5-unit gap before the rule-set
                    ' headings.
                    intNextAvailableTopMargin = intNextAvailableTopMargin + (2 * intGeneralText1Height + 5)

                    intNumberOfRuleSets = cstrRuleSetNames.Count
                    ' Several rule sets share the width equally; 750 units with three rule sets
                    ' gives three 250-unit columns, each headed by its name.
                    If intNumberOfRuleSets > 1 Then

                        intInfo_CellWidth = intPrintWidth \ intNumberOfRuleSets
                        intNextAvailableLeftMargin = intLMargin

                        Dim strRuleSetName_Local As String = ""
                        For intRuleSetNumber As Integer = 1 To intNumberOfRuleSets
                            strRuleSetName_Local = cstrRuleSetNames.Item(intRuleSetNumber - 1)

                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                            strText = strRuleSetName_Local + " Rule Set"
                            e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        Next

                    Else

                        ' A single rule set still uses two half-width columns: both carry its
                        ' name, the second with "(continued)", and the results are split between
                        ' them below.
                        intInfo_CellWidth = intPrintWidth \ 2

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = cstrRuleSetNames.Item(0) + " Rule Set"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin + intInfo_CellWidth, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        e.Graphics.DrawString(strText + " (continued)", fntGeneralText1, Brushes.Black, r, sf)

                    End If

                    ' Results start at the left margin, two caption lines below the rule-set
                    ' headings.
                    intNextAvailableLeftMargin = intLMargin
                    intNextAvailableTopMargin = intNextAvailableTopMargin + (2 * intGeneralText1Height)

                    ' Each result column restarts at this y.
                    intSectionTopMargin = intNextAvailableTopMargin

                    ' Columns can have different lengths, so the lowest y reached by any column is
                    ' tracked here; the next section starts below it.
                    Dim intNextAvailableTopMargin_Current As Integer = intNextAvailableTopMargin

                    ' Fixed width of the coloured status label; the category text gets the rest of
                    ' the column, 85 units less including a 5-unit gap.
                    Dim intErrorCategoryWidth As Integer = 80

                    If intNumberOfRuleSets > 1 Then

                        ' For each column the whole result list is scanned and only entries of
                        ' that column's rule set are drawn, in list order, so the work grows with
                        ' columns times entries.
                        For intColNum As Integer = 1 To cstrRuleSetNames.Count

                            intNextAvailableTopMargin = intSectionTopMargin
                            Dim strRuleSetForLoop As String = cstrRuleSetNames.Item(intColNum - 1)
                            Dim cstrRuleSet_Current As New Collections.ObjectModel.Collection(Of String)

                            'This For-Next loop prints the results of one RuleSet
                            'in its own column.
                            For Each strRuleSet As String In cstrDFMRuleSetResults
                                Dim strTemp() As String = strRuleSet.Split("|"c)
                                If strTemp(0).Trim = strRuleSetForLoop Then
                                    strDFMCategory = strTemp(1).Trim
                                    strDFMResult = strTemp(2).Trim

                                    'This gets the cell ready for the red, green, or
                                    'yellow results label.
                                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intErrorCategoryWidth, intTableTextHeight)

                                    ' Status strings are matched exactly: OK draws green with
                                    ' yellow text, Error red with white text, Warning yellow with
                                    ' black text. Any other status shows a message box, leaves the
                                    ' label area blank and still prints the category beside it.
                                    Select Case strDFMResult

                                        Case "OK"

                                            e.Graphics.DrawRectangle(Drawing.Pens.Green, r)
                                            e.Graphics.FillRectangle(Brushes.Green, r)
                                            e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.Yellow, r, sf)

                                        Case "Error"

                                            e.Graphics.DrawRectangle(Drawing.Pens.Red, r)
                                            e.Graphics.FillRectangle(Brushes.Red, r)
                                            e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.White, r, sf)

                                        Case "Warning"

                                            e.Graphics.DrawRectangle(Drawing.Pens.Yellow, r)
                                            e.Graphics.FillRectangle(Brushes.Yellow, r)
                                            e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.Black, r, sf)

                                        Case Else
                                            MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; PrintDocument1_PrintPage")

                                    End Select

                                    ' The category text starts after the 80-unit label plus a
                                    ' 5-unit gap.
                                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + (intErrorCategoryWidth + 5)

                                    'This gets the cell ready for the printing of the category name.
                                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth - intErrorCategoryWidth - 5, intTableTextHeight)
                                    ' No StringFormat is passed, so the category is drawn from the
                                    ' top-left of its rectangle and reads left-aligned, unlike the
                                    ' centred status label.
                                    e.Graphics.DrawString(strDFMCategory, fntTableText, Brushes.Black, r)

                                    'This gets the cell margin reset back to the lefthand margin of the column.
                                    intNextAvailableLeftMargin = intLMargin + ((intColNum - 1) * intInfo_CellWidth)

                                    'This increments the top margin to the next available top margin location.
                                    intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight
                                    ' Every row updates the lowest y, so after all columns the
                                    ' value holds the bottom of the longest column.
                                    If intNextAvailableTopMargin > intNextAvailableTopMargin_Current Then
                                        intNextAvailableTopMargin_Current = intNextAvailableTopMargin
                                    End If
                                End If
                            Next
                            ' This gets the RuleSet Margin Columns set appropriately to the next column to the right.
                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth


                        Next

                    Else

                        ' The split point for one rule set is n \ 2, one less when n is even; rows
                        ' 0 through that index go in the left column and the rest on the right.
                        ' Seven results give index 3, so 4 left and 3 right; six give index 2, so
                        ' 3 and 3; one result gives index 0 and stays on the left.
                        Dim intNumberOfResults As Integer = cstrDFMRuleSetResults.Count
                        Dim intNumberOfResults_Half As Integer = intNumberOfResults \ 2
                        If intNumberOfResults Mod 2 = 0 Then
                            intNumberOfResults_Half = intNumberOfResults_Half - 1
                        End If

                        Dim strDFMResult_Category As String = ""

                        For intRowNumber As Integer = 0 To cstrDFMRuleSetResults.Count - 1

                            strDFMResult_Category = cstrDFMRuleSetResults.Item(intRowNumber)

                            ' The rule-set name in the first part is not checked here, since only
                            ' one distinct name exists.
                            Dim strTemp() As String = strDFMResult_Category.Split("|"c)
                            strDFMCategory = strTemp(1).Trim
                            strDFMResult = strTemp(2).Trim

                            'This gets the cell ready for the red, green, or
                            'yellow results label.
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intErrorCategoryWidth, intTableTextHeight)

                            ' The same status colouring as the multi-column branch; an unknown
                            ' status shows a message box and leaves the label blank.
                            Select Case strDFMResult

                                Case "OK"

                                    e.Graphics.DrawRectangle(Drawing.Pens.Green, r)
                                    e.Graphics.FillRectangle(Brushes.Green, r)
                                    e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.Yellow, r, sf)

                                Case "Error"

                                    e.Graphics.DrawRectangle(Drawing.Pens.Red, r)
                                    e.Graphics.FillRectangle(Brushes.Red, r)
                                    e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.White, r, sf)

                                Case "Warning"

                                    e.Graphics.DrawRectangle(Drawing.Pens.Yellow, r)
                                    e.Graphics.FillRectangle(Brushes.Yellow, r)
                                    e.Graphics.DrawString(strDFMResult, fntTableText, Brushes.Black, r, sf)

                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; PrintDocument1_PrintPage")

                            End Select
                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + (intErrorCategoryWidth + 5)


                            'This gets the cell ready for the printing of the category name.
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth - intErrorCategoryWidth - 5, intTableTextHeight)
                            ' Left-aligned from the rectangle's top-left, as in the multi-column
                            ' branch.
                            e.Graphics.DrawString(strDFMCategory, fntTableText, Brushes.Black, r)

                            'This increments the top margin to the next available top margin location.
                            intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight
                            ' The lowest y is tracked before the jump back to the top, so the
                            ' taller left column is what the next section starts below.
                            If intNextAvailableTopMargin > intNextAvailableTopMargin_Current Then
                                intNextAvailableTopMargin_Current = intNextAvailableTopMargin
                            End If

                            'This increments to the next printing column when half of the data has been printed.
                            If intRowNumber = intNumberOfResults_Half Then
                                ' At the split row the cursor returns to the first result row so
                                ' the second column starts level with the first.
                                intNextAvailableTopMargin = intSectionTopMargin
                            End If

                            'This gets the cell margin reset back to the lefthand margin.
                            If intRowNumber >= intNumberOfResults_Half Then
                                ' From the split row on, every row is placed in the right half;
                                ' earlier rows go back to the left margin.
                                intNextAvailableLeftMargin = intLMargin + intInfo_CellWidth
                            Else
                                intNextAvailableLeftMargin = intLMargin
                            End If

                        Next

                    End If

                    ' The next section starts 5 units below the lowest column.
                    intNextAvailableTopMargin = intNextAvailableTopMargin_Current + 5

                End If

#End Region


                ' The data source chooses between two rout summaries: the one value named in the
                ' first case gives a short two-line summary, any other value the per-layer table.
                Select Case m_DataSource

                    Case "CMST_GenerateReports"


#Region "Rout Summary - Tool Code"

                        intNextAvailableLeftMargin = intLMargin

                        intNextAvailableTopMargin = intNextAvailableTopMargin + 2

                        ' The box drawn after this header starts at the same top and spans the
                        ' header plus two caption lines.
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                        strText = "Rout Summary"
                        e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                        ' Four quarter-width columns, used in pairs, give two half-width caption
                        ' cells per line.
                        intInfo_CellWidth = intPrintWidth \ 4

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + 2 * intGeneralText1Height)
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)

                        ' The first line holds the tool-code and path-count captions; the second
                        ' appends the smallest tool diameter and smallest-size path length
                        ' strings.
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intHeader1TextHeight
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth * 2, intGeneralText1Height)
                        strText = "Tool Code = "
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intGeneralText1Height)
                        strText = "Total Path Count = "
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                        intNextAvailableLeftMargin = intLMargin
                        ' The cursor is left at the top of the second line; the drill section's
                        ' opening step moves past it.
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intGeneralText1Height)
                        strText = "Tool Diamter = " + strRoutToolSize_Smallest
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intGeneralText1Height)
                        strText = "Total Path Length = " + strTotalPathLength_Smallest
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

#End Region

                    Case Else


#Region "Rout Summary - Layer Details"

                        intNextAvailableLeftMargin = intLMargin

                        intNextAvailableTopMargin = intNextAvailableTopMargin + 2

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                        strText = "Rout Summary"
                        e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                        ' Half-width cells hold the default and smallest tool diameters; the box
                        ' spans the header and that one line.
                        intInfo_CellWidth = intPrintWidth \ 2

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + intGeneralText1Height)
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)

                        intNextAvailableTopMargin = intNextAvailableTopMargin + intHeader1TextHeight
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Default Tool Diameter = " + strRoutToolSize_Default
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Smallest Tool Diameter = " + strRoutToolSize_Smallest
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height


                        ' Seven columns: two for the layer name and one each for path count,
                        ' default-size length and warnings, and smallest-size length and warnings.
                        ' With 750 units each is 107, spanning 749.
                        intInfo_CellWidth = intPrintWidth \ 7

                        intNextAvailableLeftMargin = intLMargin

                        'Print the Column Headings: ( Layer Name,  Path count,  Path length,  Warnings )

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, 2 * intGeneralText1Height)
                        ' Headings are two caption lines tall so the CR LF headings to the right
                        ' show both of their lines centred in the cell.
                        strText = "Layer Name"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, 2 * intGeneralText1Height)
                        strText = "Path Count"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, 2 * intGeneralText1Height)
                        strText = "Path Length" + Chr(13) + Chr(10) + "Default Size"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, 2 * intGeneralText1Height)
                        strText = "Warnings" + Chr(13) + Chr(10) + "Default Size"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, 2 * intGeneralText1Height)
                        strText = "Path Length" + Chr(13) + Chr(10) + "Smallest Size"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, 2 * intGeneralText1Height)
                        strText = "Warnings" + Chr(13) + Chr(10) + "Smallest Size"
                        e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                        ' The total path count is the integer sum of the three per-layer count
                        ' strings.
                        Dim intTotalNumberOfPaths As Integer = 0
                        Dim intNumberOfBoardOutlinePaths As Integer = 0
                        Dim intNumberOfNonPlatedInternalRoutPaths As Integer = 0
                        Dim intNumberOfPlatedInternalRoutPaths As Integer = 0

                        Try

                            ' These Path Counts are for the Default Size Paths
                            intNumberOfBoardOutlinePaths = CInt(strPathCount_BoardOutline)
                            ' CInt throws on an empty or non-numeric string; the sum is assigned
                            ' only after all three conversions succeed, so any failure shows the
                            ' message and leaves the total at 0 while the per-layer cells still
                            ' print their raw strings.
                            intNumberOfNonPlatedInternalRoutPaths = CInt(strPathCount_NonPlatedInternalRouts)
                            intNumberOfPlatedInternalRoutPaths = CInt(strPathCount_PlatedInternalRouts)

                            intTotalNumberOfPaths = intNumberOfBoardOutlinePaths + intNumberOfNonPlatedInternalRoutPaths + intNumberOfPlatedInternalRoutPaths

                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try


                        'Board Outline
                        intNextAvailableLeftMargin = intLMargin
                        ' The first data row sits two caption lines below the heading top,
                        ' clearing the two-line headings.
                        intNextAvailableTopMargin = intNextAvailableTopMargin + (2 * intGeneralText1Height)

                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                        strText = "Board Outline"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathCount_BoardOutline
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_DefaultSize_BoardOutline
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_DefaultSize_BoardOutline
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_SmallestSize_BoardOutline
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_SmallestSize_BoardOutline
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                        'NonPlatedInternalRouts
                        intNextAvailableLeftMargin = intLMargin
                        ' Each following row steps down by a caption height while its boxes use
                        ' the value-row height.
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                        strText = "NonPlated Internal Routs"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathCount_NonPlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_DefaultSize_NonPlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_DefaultSize_NonPlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_SmallestSize_NonPlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_SmallestSize_NonPlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                        'PlatedInternalRouts
                        intNextAvailableLeftMargin = intLMargin
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                        strText = "Plated Internal Routs"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathCount_PlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_DefaultSize_PlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_DefaultSize_PlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_SmallestSize_PlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_SmallestSize_PlatedInternalRouts
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                        'Total Number For All Layers
                        intNextAvailableLeftMargin = intLMargin
                        intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 2 * intInfo_CellWidth, intTableTextHeight)
                        strText = "Total On All Layers"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += 2 * intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        ' The total row shows the computed sum for path count; its other cells
                        ' print the total strings as given.
                        strText = intTotalNumberOfPaths.ToString
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_DefaultSize_TotalAllLayers
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_DefaultSize_TotalAllLayers
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strPathLength_SmallestSize_TotalAllLayers
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin += intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                        strText = strWarnings_SmallestSize_TotalAllLayers
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

#End Region


                End Select

#Region "Drill Information"

                ' The drill section starts one caption line plus 4 units below the cursor, which
                ' either rout summary leaves at the top of its last line.
                intNextAvailableTopMargin = intNextAvailableTopMargin + (intGeneralText1Height + 4)


                intNextAvailableLeftMargin = intLMargin

                intSectionTopMargin = intNextAvailableTopMargin


                ' Eight columns again; each summary heading spans four of them, one half of the
                ' width each.
                intInfo_CellWidth = intPrintWidth \ 8


                ' Full-width boxed header for the drill section.
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight)
                strText = "Drill Details"
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)

                intNextAvailableTopMargin = intNextAvailableTopMargin + intHeader1TextHeight


                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                strText = "Plated Drills Summary"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                intNextAvailableLeftMargin += 4 * intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                strText = "NonPlated Drills Summary"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                ' The summary values use six columns instead: tools, holes and smallest size for
                ' plated drills, then the same three for non-plated.
                intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                intNextAvailableLeftMargin = intLMargin
                intInfo_CellWidth = intPrintWidth \ 6


                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "# of Tools"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "# of Holes"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "Smallest Size"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "# of Tools"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "# of Holes"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                strText = "Smallest Size"
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                ' Summary values go one caption line below their headings.
                intNextAvailableLeftMargin = intLMargin
                intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                ' Each value box is inset by 1 and 2 units narrower, leaving a gap between
                ' neighbouring boxes.
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strTotalNumberOfTools_Plated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strTotalNumberOfHoles_Plated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strSmallestDrillSize_Plated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strTotalNumberOfTools_NonPlated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strTotalNumberOfHoles_NonPlated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin + 1, intNextAvailableTopMargin, intInfo_CellWidth - 2, intTableTextHeight)
                strText = strSmallestDrillSize_NonPlated
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                ' A caption height plus 2 units separates the summary from the tool lists.
                intNextAvailableTopMargin = intNextAvailableTopMargin + (intGeneralText1Height + 2)

                ' The tool lists return to eight columns, four per list.
                intInfo_CellWidth = intPrintWidth \ 8


                intNextAvailableLeftMargin = intLMargin
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                strText = "Plated Drills Tool List"
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                intNextAvailableLeftMargin += 4 * intInfo_CellWidth
                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                strText = "NonPlated Drills Tool List"
                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                ' Column headings go one caption line below the list titles.
                intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height

                ' The start is one column left of the margin so the first increment in the loop
                ' lands exactly on intLMargin; the two passes write the four headings over the
                ' plated half and then the non-plated half.
                intNextAvailableLeftMargin = intLMargin - intInfo_CellWidth
                For intColumnNumber1 As Integer = 0 To 1

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Tool #"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Diameter"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Hole Qty"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                    strText = "Tool Type"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                Next

                intNextAvailableLeftMargin = intLMargin
                intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height

                ' Both tool lists start at this y.
                intSectionTopMargin = intNextAvailableTopMargin

                'The Plated Drill information goes in the first column of the Drill Data Table.
                'The NonPlated Drill information goes in the second column of the Drill Data Table.

                'Calculate the space left on this page.
                Dim intMaxPageHeight As Integer = intPageHeight - intBMargin

                ' The longer list sets the height needed, since the two lists are printed side by
                ' side.
                Dim lngNumberOfRowsToPrint As Integer = System.Math.Max(cstrDrillDetails_Plated.Count, cstrDrillDetails_NonPlated.Count)

                ' This is a vertical distance in page units, not a row count: the space from the
                ' cursor down to the bottom margin.
                Dim intNumberOfRowsLeftOnPage As Integer = intMaxPageHeight - intNextAvailableTopMargin

                'Determine the number of rows that can be printed.
                'If they will all not fit on this page,
                'intNumberOfRowsToPrint will contain the max number of rows that
                'will fit to print in the drill tool list table.

                Dim intDrillInfoRowCount As Integer = lngNumberOfRowsToPrint * intTableTextHeight

                ' The height needed is the row count times the value-row height, compared with the
                ' space left above the bottom margin.
                If intDrillInfoRowCount > intNumberOfRowsLeftOnPage Then

                    'Make enough room for the message to put the tool info onto the next page
                    'by multiplying the intTableTextHeight by 2.
                    intDrillInfoRowCount = intDrillInfoRowCount + (2 * intTableTextHeight)

                    'Inform the user that there are too many rows of tool info to print on
                    'this page.  Therefore the remainder will be printed on the next page.
                    MessageBox.Show("Not all of the drill data will" + Chr(13) + Chr(10) + "will fit on the remaining part" + Chr(13) + Chr(10) + "of this page.", "More Drill Data on Next Page", MessageBoxButtons.OK, MessageBoxIcon.Information)

                    ' Rows that fit here are the whole rows in the remaining space minus two. With
                    ' 200 units free and 12-unit rows: 200 \ 12 = 16, minus 2 gives 14 rows on
                    ' this page; with 30 rows needed, 16 are carried to the next page.
                    intNumberOfRowsToPrint = (intNumberOfRowsLeftOnPage \ intTableTextHeight) - 2

                    ' These form-level counters carry the split to the next call: a non-zero
                    ' remainder makes the closing block request another page, and the next page
                    ' derives its first row index from the rows left to print.
                    intNumberOfRowsRemaining = lngNumberOfRowsToPrint - intNumberOfRowsToPrint

                    intNumberOfRowsLeftToPrint = intNumberOfRowsRemaining

                    ' The continuation note is placed in the last row of the print area, measured
                    ' from the top margin, not from the cursor.
                    r = New Drawing.Rectangle(intLMargin, intTMargin + intPrintHeight - intTableTextHeight, intPrintWidth, intTableTextHeight)
                    strText = "More Drill Details On the Next Page"
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                Else

                    ' Everything fits, so both counters are zeroed and the drill data request no
                    ' continuation page.
                    intNumberOfRowsToPrint = lngNumberOfRowsToPrint
                    intNumberOfRowsRemaining = 0
                    intNumberOfRowsLeftToPrint = 0

                End If

                Dim intMaxRowValue As Integer = 0

                ' Each list is printed up to the smaller of its own length and the rows allowed on
                ' this page; an empty list gives an upper bound of −1, so its loop body does not
                ' run.
                If cstrDrillDetails_Plated.Count > intNumberOfRowsToPrint Then
                    intMaxRowValue = intNumberOfRowsToPrint - 1
                Else
                    intMaxRowValue = cstrDrillDetails_Plated.Count - 1
                End If

                Dim strDrillInfoLine As String = ""

                'Print All Plated Drill Info
                For intRowNumber = 0 To intMaxRowValue


                    strDrillInfoLine = cstrDrillDetails_Plated.Item(intRowNumber)

                    ' Each drill entry reads "tool|diameter|quantity|type"; an entry with fewer
                    ' than three pipes makes the index reads below throw.
                    Dim strTempr() As String = strDrillInfoLine.Split("|"c)

                    strToolNumber = strTempr(0).Trim
                    strToolDiameter = strTempr(1).Trim
                    strHoleQty = strTempr(2).Trim
                    strToolType = strTempr(3).Trim

                    ' Plated tools occupy the four left-hand columns.
                    intNextAvailableLeftMargin = intLMargin

                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolNumber
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolDiameter
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strHoleQty
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolType
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                    ' Rows step down by exactly one value-row height, which is the unit used when
                    ' computing how many rows fit.
                    intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight

                Next

                ' The non-plated list restarts at the first row so the two lists sit side by side.
                intNextAvailableTopMargin = intSectionTopMargin

                If cstrDrillDetails_NonPlated.Count > intNumberOfRowsToPrint Then
                    intMaxRowValue = intNumberOfRowsToPrint - 1
                Else
                    intMaxRowValue = cstrDrillDetails_NonPlated.Count - 1
                End If

                'Print All NonPlated Drill Info
                For intRowNumber = 0 To intMaxRowValue


                    strDrillInfoLine = cstrDrillDetails_NonPlated.Item(intRowNumber)

                    Dim strTempr() As String = strDrillInfoLine.Split("|"c)

                    strToolNumber = strTempr(0).Trim
                    strToolDiameter = strTempr(1).Trim
                    strHoleQty = strTempr(2).Trim
                    strToolType = strTempr(3).Trim

                    ' Non-plated tools occupy the four right-hand columns, starting four columns
                    ' past the margin.
                    intNextAvailableLeftMargin = intLMargin + 4 * intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolNumber
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolDiameter
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strHoleQty
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                    strText = strToolType
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                    intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight

                Next


#End Region

#End Region

            ' Every page other than the first: drill rows still owed come first; otherwise the
            ' image layouts run.
            Case Else

                ' Not the first page ... proceed with printing other pages


                ' Check to see if any Drill Info is left over
                ' to be printed.....
                If intNumberOfRowsRemaining <> 0 Then

#Region "More Drill Info"

                    ' The continued table uses the same eight-column layout as page 1 and starts
                    ' at the top margin.
                    intInfo_CellWidth = intPrintWidth \ 8

                    intNextAvailableLeftMargin = intLMargin
                    intNextAvailableTopMargin = intTMargin

                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                    strText = "Plated Drills Tool List - continued"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                    intNextAvailableLeftMargin += 4 * intInfo_CellWidth
                    r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, 4 * intInfo_CellWidth, intGeneralText1Height)
                    strText = "NonPlated Drills Tool List - continued"
                    e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                    e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)


                    intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height
                    ' The headings repeat those of page 1 but use the bold value font instead of
                    ' the regular caption font.
                    intNextAvailableLeftMargin = intLMargin - intInfo_CellWidth

                    For intColumnNumber1 As Integer = 0 To 1

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Tool #"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Diameter"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Hole Qty"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                        intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                        r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intGeneralText1Height)
                        strText = "Tool Type"
                        e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                        e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                    Next

                    intNextAvailableTopMargin = intNextAvailableTopMargin + intGeneralText1Height

                    ' Both continued lists start from this y.
                    Dim intDrillInfoMinYPosition As Integer = intNextAvailableTopMargin


                    'The Plated Drill information goes in the first column of the Drill Data Table.
                    'The NonPlated Drill information goes in the second column of the Drill Data Table.


                    Dim lngNumberOfRowsToPrint As Integer = System.Math.Max(cstrDrillDetails_Plated.Count, cstrDrillDetails_NonPlated.Count)


                    ' The first row not printed yet is the total minus the rows left. With 30 rows
                    ' and 16 left it is 14, right after indices 0 to 13 printed on page 1.
                    Dim intStartingIndexNumber As Integer = lngNumberOfRowsToPrint - intNumberOfRowsLeftToPrint


                    Dim strDrillInfoLine As String = ""


                    'Print All Plated Drill Info

                    If cstrDrillDetails_Plated.Count > intStartingIndexNumber Then

                        ' Only a list longer than the starting index has rows left; a shorter list
                        ' was finished on page 1 and is skipped. All remaining rows of both lists
                        ' are drawn on this page; no further height check or page split is made
                        ' here.
                        For intRowNumber = intStartingIndexNumber To cstrDrillDetails_Plated.Count - 1

                            strDrillInfoLine = cstrDrillDetails_Plated.Item(intRowNumber)

                            Dim strTempr() As String = strDrillInfoLine.Split("|"c)

                            strToolNumber = strTempr(0).Trim
                            strToolDiameter = strTempr(1).Trim
                            strHoleQty = strTempr(2).Trim
                            strToolType = strTempr(3).Trim

                            intNextAvailableLeftMargin = intLMargin

                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolNumber
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolDiameter
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strHoleQty
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolType
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                            intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight

                        Next

                    End If

                    If cstrDrillDetails_NonPlated.Count > intStartingIndexNumber Then

                        ' The non-plated list restarts at the first row so it lines up beside the
                        ' plated rows.
                        intNextAvailableTopMargin = intDrillInfoMinYPosition

                        'Print All NonPlated Drill Info

                        For intRowNumber = intStartingIndexNumber To cstrDrillDetails_NonPlated.Count - 1


                            strDrillInfoLine = cstrDrillDetails_NonPlated.Item(intRowNumber)

                            Dim strTempr() As String = strDrillInfoLine.Split("|"c)

                            strToolNumber = strTempr(0).Trim
                            strToolDiameter = strTempr(1).Trim
                            strHoleQty = strTempr(2).Trim
                            strToolType = strTempr(3).Trim

                            intNextAvailableLeftMargin = intLMargin + 4 * intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolNumber
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolDiameter
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strHoleQty
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)

                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth
                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth, intTableTextHeight)
                            strText = strToolType
                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                            e.Graphics.DrawString(strText, fntTableText, Brushes.Black, r, sf)


                            intNextAvailableTopMargin = intNextAvailableTopMargin + intTableTextHeight

                        Next

                    End If

                    ' Clearing the remainder lets the closing block decide on the next page from
                    ' the report style alone, and sends any later page to the image layouts.
                    intNumberOfRowsRemaining = 0


#End Region


                Else

                    ' Print the Bitmap Files in the specified manner by the user.

                    Dim intImageCount As Integer = BitmapFileNames.Count

                    Dim intImageCountPerPage As Integer = 0

                    Dim intRowCount As Integer = 0
                    Dim intColumnCount As Integer = 0

                    Dim intCellHeight As Integer = 0
                    Dim intCellWidth As Integer = 0
                    Dim intCellCount As Integer = 0

                    Dim imgImage2 As Drawing.Image = Nothing

                    Dim strBitmapFileFullPath As String = ""

                    Dim intImageWidthInPoints As Integer = 0
                    Dim intImageHeightInPoints As Integer = 0


                    Dim dblRatio_Width As Double = 0
                    Dim dblRatio_Height As Double = 0
                    Dim dblScaleFactor As Double = 1.0

                    Dim intImageCellWidth As Integer = 0
                    Dim intImageCellHeight As Integer = 0

                    ' The style string is matched exactly; "Default Style" adds nothing after the
                    ' report pages.
                    Select Case m_PrintedReportStyle

                        ' Nothing is drawn; control reaches the closing block, which stops or
                        ' continues according to PrintedReportStyle.
                        Case "Default Style"

                            'Nothing more is printed for the Default Style.

                        Case "Enhanced - All Images on One Page"

#Region "Enhanced - All Images on One Page"

                            ' Non-zero image count: all files go into one grid; zero: the top
                            ' copper picture fills the page instead.
                            If Not intImageCount = 0 Then

                                ' The grid starts as the largest square that does not exceed the
                                ' image count; 5 images give 2 × 2.
                                Dim intImagesPerSide As Integer = CInt(Int(System.Math.Sqrt(intImageCount)))

                                intRowCount = intImagesPerSide
                                intColumnCount = intImagesPerSide

                                ' Images left over past the square grow the grid by one row or
                                ' one column.
                                Dim intTempMod As Integer = intImageCount - (intImagesPerSide * intImagesPerSide)

                                ' Zero leftover means the count is a perfect square and the square
                                ' grid is used as is.
                                If intTempMod = 0 Then
                                Else


                                    Try
                                        ' The top copper picture is fetched only to test its
                                        ' orientation; if the call throws, the previous imgImage
                                        ' value is what gets tested.
                                        imgImage = GetTopCopperAndBoardOutlineImage(m_DataSource)
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message)
                                    End Try

                                    'Landscape graphics get another row,
                                    'portrait graphics, or no graphic, another column.
                                    If imgImage IsNot Nothing AndAlso imgImage.Width > imgImage.Height Then

                                        ' With 5 images the leftover is 1: a landscape picture
                                        ' gives 3 rows × 2 columns, a portrait one 2 × 3, either
                                        ' way 6 cells for 5 images.
                                        intRowCount = intRowCount + 1

                                    Else

                                        intColumnCount = intColumnCount + 1

                                    End If

                                    ' Still too few cells: the other side grows as well. Example: 8
                                    ' images give 2 × 2, then 6 cells, then 3 × 3.
                                    If intRowCount * intColumnCount < intImageCount Then
                                        intRowCount = intImagesPerSide + 1
                                        intColumnCount = intImagesPerSide + 1
                                    End If

                                End If

                                ' Example with 750 × 1000 print area, 3 rows, 2 columns and a
                                ' header height of 19: each column is 375 wide, each picture area
                                ' is 1000 / 3 − 23 ≈ 310.3, truncated to 310 tall, and (748 / 2) −
                                ' 2 = 372 wide.
                                intInfo_CellWidth = intPrintWidth \ intColumnCount
                                intImageCellHeight = CInt(Int(intPrintHeight / intRowCount - (intHeader1TextHeight + 4)))
                                intImageCellWidth = CInt(Int((intPrintWidth - 2) / intColumnCount)) - 2


                                intNextAvailableLeftMargin = intLMargin
                                intNextAvailableTopMargin = intTMargin

                                ' Cells fill row by row, left to right; cells after the last file
                                ' stay empty because of the index check inside.
                                For intRowNumber = 1 To intRowCount

                                    For intColumnNumber As Integer = 1 To intColumnCount


                                        ' intImageIndexToPrint is form-level and advances once per
                                        ' drawn image, so the grid begins at whatever index it
                                        ' holds when this page starts.
                                        If intImageIndexToPrint < BitmapFileNames.Count Then

                                            strBitmapFileFullPath = BitmapFileNames.Item(intImageIndexToPrint)

                                            ' A missing or inaccessible file makes the FileStream
                                            ' constructor throw out of this handler.
                                            Dim fsImageStream As New IO.FileStream(strBitmapFileFullPath, IO.FileMode.Open)

                                            ' The decoded image is copied into a new Bitmap so the
                                            ' copy no longer needs the stream, which lets the
                                            ' stream be closed right after.
                                            Using imgLoaded As Drawing.Image = Drawing.Image.FromStream(fsImageStream)
                                                imgImage = New Drawing.Bitmap(imgLoaded)
                                            End Using

                                            fsImageStream.Close()


                                            intImageIndexToPrint += 1

                                            ' The title box is the header height plus 2 tall and 2
                                            ' units narrower than the column, showing the file
                                            ' name without its extension.
                                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intInfo_CellWidth - 2, intHeader1TextHeight + 2)
                                            e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                                            strText = IO.Path.GetFileNameWithoutExtension(strBitmapFileFullPath)
                                            e.Graphics.DrawString(strText, fntGeneralText1, Brushes.Black, r, sf)

                                            intNextAvailableTopMargin = intNextAvailableTopMargin + (intHeader1TextHeight + 2)

                                            intImageWidthInPoints = imgImage.Width
                                            intImageHeightInPoints = imgImage.Height

                                            dblRatio_Width = 1.0
                                            dblRatio_Height = 1.0

                                            r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intImageCellWidth, intImageCellHeight)

                                            dblRatio_Width = CDbl(r.Width) / CDbl(imgImage.Width)
                                            dblRatio_Height = CDbl(r.Height) / CDbl(imgImage.Height)

                                            ' The smaller of the two ratios fits the whole picture
                                            ' inside its area while keeping its proportions. An
                                            ' 800 × 600 picture in a 372 × 310 area: 0.465 versus
                                            ' about 0.517, so 0.465, giving 372 × 279.
                                            dblScaleFactor = System.Math.Min(dblRatio_Width, dblRatio_Height)

                                            Dim intImageWidthAfterZoom As Integer = CInt(Int(imgImage.Width * dblScaleFactor))
                                            Dim intImageHeightAfterZoom As Integer = CInt(Int(imgImage.Height * dblScaleFactor))
                                            ' The picture is centred in its area with integer
                                            ' halves of the leftover space; the example above
                                            ' drops by (310 − 279) \ 2 = 15.
                                            Dim rNewSize As New Drawing.Rectangle(intNextAvailableLeftMargin + ((r.Width - intImageWidthAfterZoom) \ 2), intNextAvailableTopMargin + ((r.Height - intImageHeightAfterZoom) \ 2), intImageWidthAfterZoom, intImageHeightAfterZoom)


                                            e.Graphics.DrawImage(imgImage, rNewSize)

                                            ' Undoing the title step returns the cursor to the
                                            ' row's top so the next cell's title lines up.
                                            intNextAvailableTopMargin = intNextAvailableTopMargin - (intHeader1TextHeight + 2)
                                            intNextAvailableLeftMargin = intNextAvailableLeftMargin + intInfo_CellWidth

                                        End If


                                    Next

                                    intNextAvailableLeftMargin = intLMargin
                                    ' Each row is a title plus a picture area tall, so rows ×
                                    ' (header + picture height + 2) totals roughly the print
                                    ' height minus 2 per row and stays within the print area.
                                    intNextAvailableTopMargin = intNextAvailableTopMargin + (intHeader1TextHeight + intImageCellHeight + 2)

                                Next

                                ' The whole grid fits one page, so this page ends the print job.
                                e.HasMorePages = False

                            Else

                                ' With no bitmap files, the page shows the top copper picture
                                ' under a single full-width title.
                                intNextAvailableLeftMargin = intLMargin
                                intNextAvailableTopMargin = intTMargin


                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + 2)
                                strText = "Top Copper Layer"
                                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                                e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)


                                Try
                                    imgImage = GetTopCopperAndBoardOutlineImage(m_DataSource)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try

                                intNextAvailableTopMargin = intNextAvailableTopMargin + r.Height

                                ' The picture area is the full print width by the print height
                                ' less the title height and 2 units.
                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intPrintHeight - (r.Height + 2))

                                If Not imgImage Is Nothing Then
                                    intImageWidthInPoints = imgImage.Width
                                    intImageHeightInPoints = imgImage.Height

                                    dblRatio_Width = 1.0
                                    dblRatio_Height = 1.0

                                    dblRatio_Width = CDbl(r.Width) / CDbl(imgImage.Width)
                                    dblRatio_Height = CDbl(r.Height) / CDbl(imgImage.Height)

                                    ' Same fit-and-centre scaling as in the grid; a Nothing
                                    ' picture leaves the area blank.
                                    dblScaleFactor = System.Math.Min(dblRatio_Width, dblRatio_Height)

                                    Dim intImageWidthAfterZoom As Integer = CInt(Int(imgImage.Width * dblScaleFactor))
                                    Dim intImageHeightAfterZoom As Integer = CInt(Int(imgImage.Height * dblScaleFactor))

                                    Dim rNewSize As New Drawing.Rectangle(intNextAvailableLeftMargin + ((r.Width - intImageWidthAfterZoom) \ 2), intNextAvailableTopMargin + ((r.Height - intImageHeightAfterZoom) \ 2), intImageWidthAfterZoom, intImageHeightAfterZoom)

                                    e.Graphics.DrawImage(imgImage, rNewSize)
                                End If

                                e.HasMorePages = False

                            End If

                            ' Leaving here skips the closing block, so the page number is not
                            ' advanced and the HasMorePages value set above stands.
                            Exit Sub

#End Region

                        Case "Enhanced - One Image Per Page"

#Region "Enhanced - One Image Per Page"

                            If Not intImageCount = 0 Then
                                ' intImageIndexToPrint picks one file per page.
                                strBitmapFileFullPath = BitmapFileNames.Item(intImageIndexToPrint)


                                intNextAvailableLeftMargin = intLMargin
                                intNextAvailableTopMargin = intTMargin

                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + 2)
                                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                                Dim strImageTitle As String = IO.Path.GetFileNameWithoutExtension(strBitmapFileFullPath)
                                e.Graphics.DrawString(strImageTitle, fntHeader1, Brushes.Black, r, sf)


                                ' The file is decoded through a stream and copied into a new
                                ' Bitmap, as in the grid layout, so the stream can close
                                ' immediately.
                                Dim fsImageStream As New IO.FileStream(strBitmapFileFullPath, IO.FileMode.Open)

                                Using imgLoaded As Drawing.Image = Drawing.Image.FromStream(fsImageStream)
                                    imgImage = New Drawing.Bitmap(imgLoaded)
                                End Using

                                fsImageStream.Close()

                                intImageWidthInPoints = imgImage.Width
                                intImageHeightInPoints = imgImage.Height

                                intNextAvailableTopMargin = intNextAvailableTopMargin + r.Height

                                ' The picture fills the area below the title, scaled by the
                                ' smaller ratio and centred.
                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intPrintHeight - (r.Height + 2))

                                intImageWidthInPoints = imgImage.Width
                                intImageHeightInPoints = imgImage.Height

                                dblRatio_Width = 1.0
                                dblRatio_Height = 1.0

                                dblRatio_Width = CDbl(r.Width) / CDbl(imgImage.Width)
                                dblRatio_Height = CDbl(r.Height) / CDbl(imgImage.Height)

                                dblScaleFactor = System.Math.Min(dblRatio_Width, dblRatio_Height)

                                Dim intImageWidthAfterZoom As Integer = CInt(Int(imgImage.Width * dblScaleFactor))
                                Dim intImageHeightAfterZoom As Integer = CInt(Int(imgImage.Height * dblScaleFactor))

                                Dim rNewSize As New Drawing.Rectangle(intNextAvailableLeftMargin + ((r.Width - intImageWidthAfterZoom) \ 2), intNextAvailableTopMargin + ((r.Height - intImageHeightAfterZoom) \ 2), intImageWidthAfterZoom, intImageHeightAfterZoom)

                                e.Graphics.DrawImage(imgImage, rNewSize)

                                ' The last index ends the job; otherwise another page is requested
                                ' and the index advanced. Since the page number is not advanced
                                ' here, each later call reaches this same branch with no drill
                                ' rows pending and prints the next file.
                                If intImageIndexToPrint = BitmapFileNames.Count - 1 Then
                                    e.HasMorePages = False
                                Else
                                    ' Continue on to print to the next page since there are more images to print.
                                    e.HasMorePages = True

                                    'Add one to the intImageIndexToPrint variable so that the next page
                                    'will print what is associated with the value of intImageIndexToPrint.
                                    intImageIndexToPrint += 1

                                End If

                            Else

                                ' With no bitmap files, the page shows the top copper picture
                                ' alone and ends the job.
                                intNextAvailableLeftMargin = intLMargin
                                intNextAvailableTopMargin = intTMargin


                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intHeader1TextHeight + 2)
                                strText = "Top Copper Layer"
                                e.Graphics.DrawRectangle(Drawing.Pens.Black, r)
                                e.Graphics.DrawString(strText, fntHeader1, Brushes.Black, r, sf)


                                Try
                                    imgImage = GetTopCopperAndBoardOutlineImage(m_DataSource)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try

                                intNextAvailableTopMargin = intNextAvailableTopMargin + r.Height

                                r = New Drawing.Rectangle(intNextAvailableLeftMargin, intNextAvailableTopMargin, intPrintWidth, intPrintHeight - (r.Height + 2))

                                If Not imgImage Is Nothing Then
                                    intImageWidthInPoints = imgImage.Width
                                    intImageHeightInPoints = imgImage.Height

                                    dblRatio_Width = 1.0
                                    dblRatio_Height = 1.0

                                    dblRatio_Width = CDbl(r.Width) / CDbl(imgImage.Width)
                                    dblRatio_Height = CDbl(r.Height) / CDbl(imgImage.Height)

                                    dblScaleFactor = System.Math.Min(dblRatio_Width, dblRatio_Height)

                                    Dim intImageWidthAfterZoom As Integer = CInt(Int(imgImage.Width * dblScaleFactor))
                                    Dim intImageHeightAfterZoom As Integer = CInt(Int(imgImage.Height * dblScaleFactor))

                                    Dim rNewSize As New Drawing.Rectangle(intNextAvailableLeftMargin + ((r.Width - intImageWidthAfterZoom) \ 2), intNextAvailableTopMargin + ((r.Height - intImageHeightAfterZoom) \ 2), intImageWidthAfterZoom, intImageHeightAfterZoom)

                                    e.Graphics.DrawImage(imgImage, rNewSize)
                                End If

                                e.HasMorePages = False

                            End If

                            ' Returning here skips the closing block, keeping the HasMorePages
                            ' value chosen above.
                            Exit Sub

#End Region

                        Case Else

                            ' An unrecognised style shows this message and ends the print job
                            ' without drawing anything more.
                            MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; PrintDocumnet1_PrintPage", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            e.HasMorePages = False
                            Exit Sub
                    End Select
                End If

        End Select

#End Region

#Region "Set Page Appropriately For Printing To The Next Page OR NOT"

        ' Drill rows still owed always request another page. With none owed, "Default Style" in
        ' PrintedReportStyle ends the job and any other style requests one more page, which then
        ' reaches the image layouts.
        If intNumberOfRowsRemaining = 0 Then

            Select Case PrintedReportStyle

                Case "Default Style"

                    ' All of the info for the entire job has been printed.
                    ' Stop printing after giving the printing instructions for this page.
                    e.HasMorePages = False

                ' Advancing the page number sends the next call to the continuation branch instead
                ' of rebuilding page 1.
                Case Else

                    'Since all of the information for this report has not been printed yet,
                    'inform the PrintDocument1_PrintPage Print Event Sub to print to the next page.
                    e.HasMorePages = True

                    'Add one to the intPageNumberToPrint variable so that the next page
                    'will print what is associated with the value of intPageNumberToPrint.
                    intPageNumberToPrint += 1

            End Select

        Else

            ' Since all of the information for this report has not been printed yet,
            ' inform the PrintDocument1_PrintPage Print Event Sub to print to the next page.
            e.HasMorePages = True

            ' Add one to the intPageNumberToPrint variable so that the next page
            ' will print what is associated with the value of intPageNumberToPrint.
            intPageNumberToPrint += 1

        End If

#End Region

    End Sub

#End Region

End Class
