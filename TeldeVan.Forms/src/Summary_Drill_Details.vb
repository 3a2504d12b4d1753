' Builds a drill summary on this form from an XML report string: a table with one row per drill
' tool (tool code, diameter, hole count, plating), plus summary labels for tool-code counts,
' smallest drill sizes, hole totals, board area and hole density. The caller sets DataSource and
' XML_String before the form loads, and DataSource picks one of two report layouts, "EZPCBQuote"
' or "AnalyzeMyDesign". On load, optFinal is toggled so its CheckedChanged handler calls
' AddDrillLabels. That call re-parses the string, disposes the previous rows and rebuilds the
' table. PopulateSummaryLabels then fills board area and hole density for the EZPCBQuote layout.
' Each later switch between the Original and Final buttons rebuilds the table from the same
' string, resetting the shared counter fields first.
Imports TeldeVan.DFMControls
Imports System.Globalization
Imports System.Xml

Public Class Summary_Drill_Details
    ''' <summary>
    ''' Labels are 23 pixels tall and rows are 25 pixels apart (intVerticalDistance), which leaves a
    ''' 2-pixel gap between rows.
    ''' </summary>
    Dim intLabelHeight As Integer = 23
    ''' <summary>
    ''' Even row indexes (0, 2, 4, …) take the first color pair and odd indexes take the second, so
    ''' the table reads in alternating bands; both text colors are black.
    ''' </summary>
    Dim clrBackColorEvenRow As Color = Color.FromArgb(255, 233, 247)
    Dim clrForeColorEvenRow As Color = Color.FromArgb(0, 0, 0)
    Dim clrBackColorOddRow As Color = Color.FromArgb(255, 249, 233)
    Dim clrForeColorOddRow As Color = Color.FromArgb(0, 0, 0)
    ''' <summary>
    ''' Zero-based index of the table row being built. Each list sets it to -1 before reading, so
    ''' the first increment yields row 0. It is a field shared by every branch of AddDrillLabels,
    ''' which is why each branch resets it before counting.
    ''' </summary>
    Dim intRowNumber As Integer = -1
    ''' <summary>
    ''' Row index as text, used only to make each generated label's Name distinct, for example row 3
    ''' gives "03".
    ''' </summary>
    Dim strRowNumber As String = ""
    ''' <summary>
    ''' Pixel step between rows: a row with index n gets Top = n * 25, so row 4 sits at 100.
    ''' </summary>
    Dim intVerticalDistance As Integer = 25
    Dim intVerticalPosition As Integer = 0
    ''' <summary>
    ''' Tool-code and hole counters for the EZPCBQuote layout. They persist between calls, so
    ''' AddDrillLabels zeroes them before each rebuild.
    ''' </summary>
    Dim intNumberOfPlatedToolCodes As Integer = 0
    Dim intNumberOfNonPlatedToolCodes As Integer = 0
    Dim intNumberOfTotalToolCodes As Integer = 0
    ''' <summary>
    ''' Hole totals read from the EZPCBQuote TotalHoleCount nodes. They are kept as integers so the
    ''' plated and non-plated values can be added for lblTotalHoleCount.
    ''' </summary>
    Dim intPlatedHoleCount As Integer = 0
    Dim intNonPlatedHoleCount As Integer = 0
    Dim intTotalHoleCount As Integer = 0
    ''' <summary>
    ''' Class-level node that several For Each loops use as their loop variable, because those loops
    ''' name it without a local As declaration.
    ''' </summary>
    Dim xml_ChildNode As System.Xml.XmlNode = Nothing
    Dim UC As New TeldeVan.DFMControls.DFMUserControl
    ''' <summary>
    ''' Fixed en-US culture, passed along with each diameter string in the Final branch of the
    ''' AnalyzeMyDesign layout.
    ''' </summary>
    Dim ciUS As New System.Globalization.CultureInfo("en-US")
    ''' <summary>
    ''' Culture current when the form is created. All numbers the code formats for display use it,
    ''' so a value of 0.5 shows as "0,5" under a comma-decimal culture.
    ''' </summary>
    Dim ciCU As System.Globalization.CultureInfo = System.Globalization.CultureInfo.CurrentCulture

#Region "Properties"

    Private m_DataSource As String = ""
    ''' <summary>
    ''' Selects which report layout AddDrillLabels and PopulateSummaryLabels expect; only
    ''' "EZPCBQuote" and "AnalyzeMyDesign" fill the drill table. Load reads it, so it must be set
    ''' before the form is shown.
    ''' </summary>
    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property

    Private m_DFMRulesTitle As String = ""
    Public Property DFMRulesTitle() As String
        Get
            Return m_DFMRulesTitle
        End Get
        Set(ByVal value As String)
            m_DFMRulesTitle = value
        End Set
    End Property

    Private m_XMLString As String = ""
    ''' <summary>
    ''' Raw report XML. AddDrillLabels and PopulateSummaryLabels each parse it afresh on every call,
    ''' so a newly assigned string is used on the next radio-button change. The form never exposes
    ''' it for reading.
    ''' </summary>
    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' Wires both option buttons to one shared handler. Load calls this before it toggles optFinal
    ''' so that the toggle reaches the handler; calling it a second time would attach the handler
    ''' twice and rebuild the table twice per change.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler optOriginal.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optFinal.CheckedChanged, AddressOf optRB_CheckedChanged
    End Sub

    ''' <summary>
    ''' Changing the selection raises CheckedChanged on both buttons, once for the button turning
    ''' off and once for the one turning on. Exiting early when Checked is False keeps only the
    ''' second event, so the table is rebuilt exactly once per change.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim RB_Sender As RadioButton = CType(sender, RadioButton)
        If RB_Sender.Checked = False Then
            Exit Sub
        End If

        ' Dispatch is by control Name, so the literal strings must match the designer names of the
        ' two buttons for either branch to run.
        Select Case RB_Sender.Name
            Case "optOriginal"      'Original
                AddDrillLabels("Original")
            Case "optFinal"         'Final
                AddDrillLabels("Final")
        End Select
    End Sub

#End Region

#Region "Subroutines"

    ''' <summary>
    ''' Attaches the button handlers, forces a first build of the Final table, and then fills the
    ''' EZPCBQuote board area and hole density labels.
    ''' </summary>
    Private Sub Summary_Drill_Details_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()

        ' Setting False first makes the following True a real change, so CheckedChanged fires even
        ' if the designer already had optFinal checked. The handler ignores the False step, and
        ' the True step calls AddDrillLabels("Final").
        optFinal.Checked = False
        optFinal.Checked = True
        ' This runs after the Final table is built, so for EZPCBQuote the board area and hole
        ' density it writes are the values left on screen.
        PopulateSummaryLabels()
    End Sub

    ''' <summary>
    ''' Rebuilds the drill table and summary labels for "Original" or "Final" from m_XMLString,
    ''' using the layout named by DataSource. Rows are Label controls added to
    ''' pnlDrillDetails_Right_Body and aligned under the header labels lblToolNumber,
    ''' lblToolDiameter, lblHoleCount and lblPlatingType. Whatever the layout, it then reads board
    ''' area and hole density through GetDFM_RuleNode.
    ''' </summary>
    Private Sub AddDrillLabels(ByVal strOriginalOrFinal As String)
        ' Clear only detaches the old row labels. Copying them to an array first keeps a reference
        ' to each one, so it can be disposed after removal and its window handle released before
        ' the new rows are made.
        If pnlDrillDetails_Right_Body.Controls.Count <> 0 Then
            Dim ctlOld(pnlDrillDetails_Right_Body.Controls.Count - 1) As Control
            pnlDrillDetails_Right_Body.Controls.CopyTo(ctlOld, 0)
            pnlDrillDetails_Right_Body.Controls.Clear()
            For Each ctl As Control In ctlOld
                ctl.Dispose()
            Next
        End If
        ' These fields outlive a single call. Without this reset, switching between Original and
        ' Final would add onto the previous counts and push the non-plated rows further down.
        intNumberOfPlatedToolCodes = 0
        intNumberOfNonPlatedToolCodes = 0
        intNumberOfTotalToolCodes = 0
        intPlatedHoleCount = 0
        intNonPlatedHoleCount = 0
        intTotalHoleCount = 0
        intVerticalPosition = 0

        Dim xmlDoc As New XmlDocument
        ' With no resolver, LoadXml fetches no external DTDs or entities while parsing.
        xmlDoc.XmlResolver = Nothing

        ' The wait cursor covers only the parse; the rest of the method runs with the default
        ' cursor.
        Try
            Me.Cursor = Cursors.WaitCursor
            xmlDoc.LoadXml(m_XMLString)
        Catch ex As XmlException
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try

        Dim XML_Node As XmlNode = Nothing
        Dim XML_BoardDimensions As XmlNode
        Dim XML_HoleDensity As XmlNode

        ' EZPCBQuote layout: the rule node holds PlatedDrills and NonPlatedDrills groups. Each
        ' group holds a ToolList of Tool entries (ToolCodeNumber, Diameter, HoleCount), with
        ' SmallestDrillSize and TotalHoleCount beside the ToolList. Original reads the
        ' drill-layers rule and Final reads the preset-sizes rule.
        Select Case DataSource
            Case "EZPCBQuote"
                Select Case strOriginalOrFinal
                    Case "Original"
                        XML_Node = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Only_Drill_Tools_On_Drill_Layers")
                    Case "Final"
                        XML_Node = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Only_Preset_Sizes")
                End Select

                ' A lookup result that is the document element itself is treated as no match, and
                ' the table is left empty.
                If XML_Node IsNot xmlDoc.DocumentElement Then
                    If XML_Node.HasChildNodes = True Then
                        intRowNumber = -1
                        ' The non-plated row offset uses the plated count gathered so far. The
                        ' table therefore lays out as intended only when PlatedDrills is read
                        ' before NonPlatedDrills.
                        For Each XML_LevelOneChildNode As XmlNode In XML_Node.ChildNodes '<PlatedDrills>,<NonPlatedDrills>
                            If XML_LevelOneChildNode.HasChildNodes = False Then
                                'There are no children.
                            Else
                                For Each XML_LevelTwoChildNode As XmlNode In XML_LevelOneChildNode.ChildNodes '<ToolList>
                                    Select Case XML_LevelTwoChildNode.Name
                                        Case "ToolList"
                                            If XML_LevelTwoChildNode.HasChildNodes = False Then
                                                'There are no children.
                                            Else
                                                ' Row numbering restarts at each ToolList, so both
                                                ' groups begin at row 0 and Top alone separates
                                                ' them.
                                                intRowNumber = -1
                                                For Each XML_LevelThreeChildNode As XmlNode In XML_LevelTwoChildNode.ChildNodes '<Tool>
                                                    If XML_LevelThreeChildNode.HasChildNodes = False Then
                                                        'There are no children.
                                                    Else
                                                        ' Only Tool nodes that have children become rows; an
                                                        ' empty Tool neither counts as a tool code nor takes
                                                        ' a row index.
                                                        intRowNumber += 1

                                                        Select Case XML_LevelOneChildNode.Name
                                                            Case "PlatedDrills"
                                                                intNumberOfPlatedToolCodes += 1
                                                            Case "NonPlatedDrills"
                                                                intNumberOfNonPlatedToolCodes += 1
                                                        End Select
                                                        ' One label is made for each child of the Tool node.
                                                        ' The Select on the child's name below decides its
                                                        ' column, Name and text.
                                                        For Each XML_LevelFourChildNode As XmlNode In XML_LevelThreeChildNode.ChildNodes '<ToolCodeNumber>,<Diameter>,<HoleCount>
                                                            ' Rows under 10 get one leading zero (7 gives "07"),
                                                            ' and rows of 100 or more are used as they are (120
                                                            ' gives "120").
                                                            If intRowNumber < 100 Then
                                                                If intRowNumber < 10 Then
                                                                    strRowNumber = "0" & intRowNumber.ToString
                                                                Else
                                                                    strRowNumber = "00" & intRowNumber.ToString
                                                                End If
                                                            Else
                                                                strRowNumber = intRowNumber.ToString
                                                            End If

                                                            'Add Tool Code Information
                                                            Dim lblTemp As New Label
                                                            lblTemp.Height = intLabelHeight
                                                            Select Case XML_LevelOneChildNode.Name
                                                                Case "PlatedDrills"
                                                                    ' Plated row n sits at n*25, and non-plated row n at
                                                                    ' (plated count + n + 1)*25, which leaves one empty
                                                                    ' row between the groups. With 3 plated tools, those
                                                                    ' rows sit at 0, 25 and 50, 75 stays blank, and the
                                                                    ' first non-plated row lands at (3+0+1)*25 = 100.
                                                                    lblTemp.Top = intRowNumber * intVerticalDistance
                                                                Case "NonPlatedDrills"
                                                                    lblTemp.Top = (intNumberOfPlatedToolCodes + intRowNumber + 1) * intVerticalDistance
                                                            End Select
                                                            lblTemp.TextAlign = ContentAlignment.MiddleCenter
                                                            ' Setting Parent adds the label to the panel's
                                                            ' Controls, and the next rebuild clears and disposes
                                                            ' that collection.
                                                            lblTemp.Parent = pnlDrillDetails_Right_Body
                                                            ' The parity of the row index picks the band colors,
                                                            ' so all labels of one row share a color.
                                                            Select Case intRowNumber Mod 2
                                                                Case 0
                                                                    lblTemp.BackColor = clrBackColorEvenRow
                                                                    lblTemp.ForeColor = clrForeColorEvenRow
                                                                Case Else
                                                                    lblTemp.BackColor = clrBackColorOddRow
                                                                    lblTemp.ForeColor = clrForeColorOddRow
                                                            End Select

                                                            Select Case XML_LevelFourChildNode.Name
                                                                Case "ToolCodeNumber"
                                                                    lblTemp.Name = "lblToolCodeNumber" & strRowNumber
                                                                    lblTemp.Left = lblToolNumber.Left + 1
                                                                    lblTemp.Width = lblToolNumber.Width - 2
                                                                    lblTemp.Text = XML_LevelFourChildNode.InnerText
                                                                Case "Diameter"
                                                                    lblTemp.Name = "lblDiameter" & strRowNumber
                                                                    lblTemp.Left = lblToolDiameter.Left + 1
                                                                    lblTemp.Width = lblToolDiameter.Width - 2
                                                                    lblTemp.Text = XML_LevelFourChildNode.InnerText
                                                                Case "HoleCount"
                                                                    lblTemp.Name = "lblHoleCount" & strRowNumber
                                                                    lblTemp.Left = lblHoleCount.Left + 1
                                                                    lblTemp.Width = lblHoleCount.Width - 2
                                                                    lblTemp.Text = XML_LevelFourChildNode.InnerText
                                                            End Select

                                                            'Add Plating Type
                                                            Dim lblTemp2 As New Label
                                                            lblTemp2.Left = lblPlatingType.Left + 1
                                                            lblTemp2.Width = lblPlatingType.Width - 2
                                                            lblTemp2.Height = intLabelHeight
                                                            Select Case XML_LevelOneChildNode.Name
                                                                Case "PlatedDrills"
                                                                    lblTemp2.Top = intRowNumber * intVerticalDistance
                                                                    lblTemp2.Name = "lblPlatedType" & strRowNumber
                                                                    lblTemp2.Text = "Plated"
                                                                Case "NonPlatedDrills"
                                                                    lblTemp2.Top = (intNumberOfPlatedToolCodes + intRowNumber + 1) * intVerticalDistance
                                                                    lblTemp2.Name = "lblNonPlatedType" & strRowNumber
                                                                    lblTemp2.Text = "NonPlated"
                                                            End Select
                                                            lblTemp2.TextAlign = ContentAlignment.MiddleCenter
                                                            lblTemp2.Parent = pnlDrillDetails_Right_Body
                                                            Select Case intRowNumber Mod 2
                                                                Case 0
                                                                    lblTemp2.BackColor = clrBackColorEvenRow
                                                                    lblTemp2.ForeColor = clrForeColorEvenRow
                                                                Case Else
                                                                    lblTemp2.BackColor = clrBackColorOddRow
                                                                    lblTemp2.ForeColor = clrForeColorOddRow
                                                            End Select
                                                        Next
                                                    End If
                                                Next
                                            End If
                                        ' The smallest size is shown exactly as the report gives
                                        ' it, one value per group.
                                        Case "SmallestDrillSize"
                                            Select Case XML_LevelOneChildNode.Name
                                                Case "PlatedDrills"
                                                    lblSmallestPlatedDrillSize.Text = XML_LevelTwoChildNode.InnerText
                                                Case "NonPlatedDrills"
                                                    lblSmallestNonPlatedDrillSize.Text = XML_LevelTwoChildNode.InnerText
                                            End Select
                                        Case "TotalHoleCount"
                                            Select Case XML_LevelOneChildNode.Name
                                                Case "PlatedDrills"
                                                    lblPlatedHoleCount.Text = XML_LevelTwoChildNode.InnerText
                                                    ' The hole count is shown as text and also kept as
                                                    ' an integer for the combined total. CInt throws if
                                                    ' the text is not numeric, including when it is
                                                    ' empty.
                                                    intPlatedHoleCount = CInt(XML_LevelTwoChildNode.InnerText)
                                                Case "NonPlatedDrills"
                                                    lblNonPlatedHoleCount.Text = XML_LevelTwoChildNode.InnerText
                                                    intNonPlatedHoleCount = CInt(XML_LevelTwoChildNode.InnerText)
                                            End Select
                                    End Select
                                Next
                                ' Once all children of a group have been read, its tool-code count
                                ' is final and is written to that group's label.
                                Select Case XML_LevelOneChildNode.Name
                                    Case "PlatedDrills"
                                        lblNumberOfPlatedToolCodes.Text = intNumberOfPlatedToolCodes.ToString
                                    Case "NonPlatedDrills"
                                        lblNumberOfNonPlatedToolCodes.Text = intNumberOfNonPlatedToolCodes.ToString
                                End Select
                            End If
                        Next
                        'Total Hole Count
                        lblTotalHoleCount.Text = (intPlatedHoleCount + intNonPlatedHoleCount).ToString
                    End If
                End If
            ' AnalyzeMyDesign layout: the rule element is found by its Name child through
            ' GetDFM_RuleNode, and the values sit under its DFMValues child.
            Case "AnalyzeMyDesign"
                Select Case strOriginalOrFinal
                    Case "Original"
                        ' Original reads a ToolCodes list whose entries carry LayerType,
                        ' ToolCodeNumber, ToolDiameter, HoleCount and ToolType. The group totals
                        ' and smallest sizes are read from sibling nodes rather than computed.
                        XML_Node = GetDFM_RuleNode(xmlDoc, "Only Drill Tools On Drill Layers")
                        If XML_Node IsNot Nothing Then
                            If XML_Node.HasChildNodes = True Then
                                For Each xml_ChildNode In XML_Node.ChildNodes
                                    Select Case xml_ChildNode.Name
                                        Case "DFMValues"
                                            If xml_ChildNode.HasChildNodes = True Then
                                                For Each XML_LevelTwoChildNode As XmlNode In xml_ChildNode.ChildNodes
                                                    Select Case XML_LevelTwoChildNode.Name
                                                        Case "ToolCodes"
                                                            ' The counts are local to this ToolCodes node, and
                                                            ' the row index restarts so the first entry lands at
                                                            ' Top 0.
                                                            intRowNumber = -1
                                                            Dim intPlatedToolCodes As Integer = 0
                                                            Dim intNonPlatedToolCodes As Integer = 0
                                                            If XML_LevelTwoChildNode.HasChildNodes = True Then
                                                                Dim strType As String = ""
                                                                Dim strTool As String = ""
                                                                Dim strDiameter As String = ""
                                                                Dim strHoleCount As String = ""
                                                                Dim strPlatingType As String = ""
                                                                For Each XML_LevelThreeChildNode As XmlNode In XML_LevelTwoChildNode.ChildNodes
                                                                    If XML_LevelThreeChildNode.HasChildNodes = True Then
                                                                        ' Plated and non-plated entries share one row
                                                                        ' sequence in document order, with no blank row
                                                                        ' between them as in the EZPCBQuote layout.
                                                                        intRowNumber += 1
                                                                        For Each XML_LevelFourChildNode As XmlNode In XML_LevelThreeChildNode.ChildNodes
                                                                            Select Case XML_LevelFourChildNode.Name
                                                                                Case "LayerType"
                                                                                    strType = XML_LevelFourChildNode.InnerText
                                                                                Case "ToolCodeNumber"
                                                                                    strTool = XML_LevelFourChildNode.InnerText
                                                                                Case "ToolDiameter"
                                                                                    strDiameter = XML_LevelFourChildNode.InnerText
                                                                                Case "HoleCount"
                                                                                    strHoleCount = XML_LevelFourChildNode.InnerText
                                                                                Case "ToolType"
                                                                                    strPlatingType = XML_LevelFourChildNode.InnerText
                                                                            End Select
                                                                        Next
                                                                    ' LayerType decides only the counts. An entry whose
                                                                    ' LayerType is neither value still gets a row but is
                                                                    ' counted in neither total.
                                                                    Select Case strType
                                                                        Case "PlatedDrills"
                                                                            intPlatedToolCodes += 1
                                                                        Case "NonPlatedDrills"
                                                                            intNonPlatedToolCodes += 1
                                                                    End Select

                                                                    ' Each row has four labels, each inset one pixel on
                                                                    ' both sides of its header column: Left is the
                                                                    ' header Left + 1 and Width is the header Width − 2.
                                                                    Dim lblTool As New Label
                                                                    lblTool.Left = lblToolNumber.Left + 1
                                                                    lblTool.Width = lblToolNumber.Width - 2
                                                                    lblTool.Height = intLabelHeight
                                                                    ' Row n sits at 25*n, so the fifth entry (row 4) has
                                                                    ' Top 100.
                                                                    lblTool.Top = intVerticalDistance * intRowNumber
                                                                    lblTool.Text = strTool
                                                                    lblTool.TextAlign = ContentAlignment.MiddleCenter
                                                                    If intRowNumber Mod 2 = 0 Then
                                                                        lblTool.BackColor = clrBackColorEvenRow
                                                                        lblTool.ForeColor = clrForeColorEvenRow
                                                                    Else
                                                                        lblTool.BackColor = clrBackColorOddRow
                                                                        lblTool.ForeColor = clrForeColorOddRow
                                                                    End If
                                                                    lblTool.Parent = pnlDrillDetails_Right_Body
                                                                    lblTool.Parent = pnlDrillDetails_Right_Body

                                                                    Dim lblDiameter As New Label
                                                                    lblDiameter.Left = lblToolDiameter.Left + 1
                                                                    lblDiameter.Width = lblToolDiameter.Width - 2
                                                                    lblDiameter.Height = intLabelHeight
                                                                    lblDiameter.Top = intVerticalDistance * intRowNumber
                                                                    lblDiameter.Text = strDiameter
                                                                    lblDiameter.TextAlign = ContentAlignment.MiddleCenter
                                                                    If intRowNumber Mod 2 = 0 Then
                                                                        lblDiameter.BackColor = clrBackColorEvenRow
                                                                        lblDiameter.ForeColor = clrForeColorEvenRow
                                                                    Else
                                                                        lblDiameter.BackColor = clrBackColorOddRow
                                                                        lblDiameter.ForeColor = clrForeColorOddRow
                                                                    End If
                                                                    lblDiameter.Parent = pnlDrillDetails_Right_Body
                                                                    lblDiameter.Parent = pnlDrillDetails_Right_Body

                                                                    Dim lblHoles As New Label
                                                                    lblHoles.Left = lblHoleCount.Left + 1
                                                                    lblHoles.Width = lblHoleCount.Width - 2
                                                                    lblHoles.Height = intLabelHeight
                                                                    lblHoles.Top = intVerticalDistance * intRowNumber
                                                                    lblHoles.Text = strHoleCount
                                                                    lblHoles.TextAlign = ContentAlignment.MiddleCenter
                                                                    If intRowNumber Mod 2 = 0 Then
                                                                        lblHoles.BackColor = clrBackColorEvenRow
                                                                        lblHoles.ForeColor = clrForeColorEvenRow
                                                                    Else
                                                                        lblHoles.BackColor = clrBackColorOddRow
                                                                        lblHoles.ForeColor = clrForeColorOddRow
                                                                    End If
                                                                    lblHoles.Parent = pnlDrillDetails_Right_Body
                                                                    lblHoles.Parent = pnlDrillDetails_Right_Body

                                                                    Dim lblPlating As New Label
                                                                    lblPlating.Left = lblPlatingType.Left + 1
                                                                    lblPlating.Width = lblPlatingType.Width - 2
                                                                    lblPlating.Height = intLabelHeight
                                                                    lblPlating.Top = intVerticalDistance * intRowNumber
                                                                    lblPlating.Text = strPlatingType
                                                                    lblPlating.TextAlign = ContentAlignment.MiddleCenter
                                                                    If intRowNumber Mod 2 = 0 Then
                                                                        lblPlating.BackColor = clrBackColorEvenRow
                                                                        lblPlating.ForeColor = clrForeColorEvenRow
                                                                    Else
                                                                        lblPlating.BackColor = clrBackColorOddRow
                                                                        lblPlating.ForeColor = clrForeColorOddRow
                                                                    End If
                                                                    lblPlating.Parent = pnlDrillDetails_Right_Body
                                                                    lblPlating.Parent = pnlDrillDetails_Right_Body
                                                                    End If
                                                                Next
                                                                ' The custom format "#######" renders 0 as an empty
                                                                ' string, so zero is written out as "0". Any other
                                                                ' count formats normally, for example 12 gives "12".
                                                                If intPlatedToolCodes = 0 Then
                                                                    lblNumberOfPlatedToolCodes.Text = "0"
                                                                Else
                                                                    lblNumberOfPlatedToolCodes.Text = intPlatedToolCodes.ToString("#######", ciCU)
                                                                End If
                                                                If intNonPlatedToolCodes = 0 Then
                                                                    lblNumberOfNonPlatedToolCodes.Text = "0"
                                                                Else
                                                                    lblNumberOfNonPlatedToolCodes.Text = intNonPlatedToolCodes.ToString("#######", ciCU)
                                                                End If
                                                            End If
                                                        ' The hole totals in this branch are displayed as
                                                        ' given; nothing is parsed or summed.
                                                        Case "TotalPlatedDrillsHoleCount"
                                                            lblPlatedHoleCount.Text = XML_LevelTwoChildNode.InnerText
                                                        Case "SmallestPlatedDrillSize"
                                                            ' An empty smallest-size value shows "Not
                                                            ' Applicable", the same wording the Final branch
                                                            ' uses when no tool of that type exists.
                                                            If XML_LevelTwoChildNode.InnerText = "" Then
                                                                lblSmallestPlatedDrillSize.Text = "Not Applicable"
                                                            Else
                                                                lblSmallestPlatedDrillSize.Text = XML_LevelTwoChildNode.InnerText.ToString
                                                            End If
                                                        Case "TotalNonPlatedDrillsHoleCount"
                                                            lblNonPlatedHoleCount.Text = XML_LevelTwoChildNode.InnerText
                                                        Case "SmallestNonPlatedDrillSize"
                                                            If XML_LevelTwoChildNode.InnerText = "" Then
                                                                lblSmallestNonPlatedDrillSize.Text = "Not Applicable"
                                                            Else
                                                                lblSmallestNonPlatedDrillSize.Text = XML_LevelTwoChildNode.InnerText
                                                            End If
                                                    End Select
                                                Next
                                            End If
                                    End Select
                                Next
                            End If
                        End If

                    ' Final reads the preset-sizes rule, whose DFMResults children are each one
                    ' comma-separated line of six values. Unlike Original, tool counts, hole
                    ' totals and smallest diameters are computed here from those rows.
                    Case "Final"
                        XML_Node = GetDFM_RuleNode(xmlDoc, "Only Preset Sizes")
                        If XML_Node IsNot Nothing Then
                            If XML_Node.HasChildNodes = True Then

                                For Each xml_ChildNode In XML_Node.ChildNodes

                                    Select Case xml_ChildNode.Name

                                        Case "DFMResults"

                                            Dim strType As String = ""
                                            Dim strTool As String = ""
                                            Dim strQuantity As String = ""
                                            Dim strHoleCount As String = ""
                                            Dim strPlatingType As String = ""
                                            Dim strUnit As String = ""
                                            Dim intTotalHoleCountPlated As Integer = 0
                                            Dim intTotalHoleCountNonPlated As Integer = 0
                                            Dim intTotalToolCodesPlated As Integer = 0
                                            Dim intTotalToolCodesNonPlated As Integer = 0
                                            Dim dDiameter As Double = 0
                                            ' The smallest-diameter search starts at 10000. Any
                                            ' diameter read lowers it, and a value still equal to
                                            ' 10000 afterwards means no row of that type was seen,
                                            ' which the summary shows as "Not Applicable".
                                            Dim dDiameterSmallestPlated As Double = 10000
                                            Dim dDiameterSmallestNonPlated As Double = 10000
                                            ' Every child of DFMResults takes a row, because the
                                            ' index advances before its text is checked.
                                            intRowNumber = -1

                                            If xml_ChildNode.HasChildNodes = True Then
                                                For Each xml_LevelTwoChildNode As System.Xml.XmlNode In xml_ChildNode.ChildNodes
                                                    intRowNumber += 1
                                                    ' A row such as "PlatedDrills, T01, 0.3, 120, PTH,
                                                    ' mm" splits into six items, so GetUpperBound(0) is
                                                    ' 5. A field that contains a comma adds an item and
                                                    ' fails the check below.
                                                    Dim arrValues() As String = xml_LevelTwoChildNode.InnerText.Split(","c)

                                                    ' A row without exactly six items ends the whole
                                                    ' method through Exit Sub. Rows already added stay
                                                    ' on the panel, while the summary labels and the
                                                    ' board-area and hole-density lookups at the end are
                                                    ' skipped.
                                                    If arrValues.GetUpperBound(0) <> 5 Then
                                                        MessageBox.Show("An unexpected number of arguments found in ""Final"" drill summary." & vbCrLf & vbCrLf & "Expected 6 items." & vbCrLf & "Found " & (arrValues.GetUpperBound(0) + 1) & " items.", "Incorrect Number of Arguments", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                                        Exit Sub
                                                    End If

                                                    ' The fields are positional: type, tool number,
                                                    ' diameter (held in strQuantity), hole count,
                                                    ' plating type and unit. Each is trimmed, which
                                                    ' removes the space that follows each comma.
                                                    strType = arrValues(0).Trim         'PlatedDrills or NonPlatedDrills
                                                    strTool = arrValues(1).Trim         'Tool Number
                                                    strQuantity = arrValues(2).Trim     'Tool Diameter
                                                    strHoleCount = arrValues(3).Trim    'Hole Count
                                                    strPlatingType = arrValues(4).Trim  'PlatingType
                                                    strUnit = arrValues(5).Trim

                                                    'Convert data
                                                    dDiameter = UC.c2dbl(strQuantity, ciUS)

                                                    ' Only the two known type values update the counts,
                                                    ' hole totals and minimums. Because the test is <=,
                                                    ' a diameter equal to the current minimum simply
                                                    ' re-stores the same value.
                                                    Select Case strType
                                                        Case "PlatedDrills"
                                                            intTotalToolCodesPlated += 1
                                                            ' CInt throws if the hole-count field is not
                                                            ' numeric.
                                                            intTotalHoleCountPlated += CInt(strHoleCount)
                                                            If dDiameter <= dDiameterSmallestPlated Then
                                                                dDiameterSmallestPlated = dDiameter
                                                            End If
                                                        Case "NonPlatedDrills"
                                                            intTotalToolCodesNonPlated += 1
                                                            intTotalHoleCountNonPlated += CInt(strHoleCount)
                                                            If dDiameter <= dDiameterSmallestNonPlated Then
                                                                dDiameterSmallestNonPlated = dDiameter
                                                            End If
                                                    End Select

                                                    Dim lblTool As New Label
                                                    lblTool.Left = lblToolNumber.Left + 1
                                                    lblTool.Width = lblToolNumber.Width - 2
                                                    lblTool.Height = intLabelHeight
                                                    ' Row n sits at 25*n, so Final rows run in document
                                                    ' order with no gap between the types.
                                                    lblTool.Top = intVerticalDistance * intRowNumber
                                                    lblTool.Text = strTool
                                                    lblTool.TextAlign = ContentAlignment.MiddleCenter
                                                    If intRowNumber Mod 2 = 0 Then
                                                        lblTool.BackColor = clrBackColorEvenRow
                                                        lblTool.ForeColor = clrForeColorEvenRow
                                                    Else
                                                        lblTool.BackColor = clrBackColorOddRow
                                                        lblTool.ForeColor = clrForeColorOddRow
                                                    End If
                                                    lblTool.Parent = pnlDrillDetails_Right_Body
                                                    lblTool.Parent = pnlDrillDetails_Right_Body

                                                    Dim lblDiameter As New Label
                                                    lblDiameter.Left = lblToolDiameter.Left + 1
                                                    lblDiameter.Width = lblToolDiameter.Width - 2
                                                    lblDiameter.Height = intLabelHeight
                                                    lblDiameter.Top = intVerticalDistance * intRowNumber
                                                    ' The format always shows at least one decimal and
                                                    ' at most seven, followed by the row's unit, so 0.3
                                                    ' with "mm" gives "0.3 mm" and 2 gives "2.0 mm".
                                                    lblDiameter.Text = dDiameter.ToString("#####0.0######", ciCU) & " " & strUnit
                                                    lblDiameter.TextAlign = ContentAlignment.MiddleCenter
                                                    If intRowNumber Mod 2 = 0 Then
                                                        lblDiameter.BackColor = clrBackColorEvenRow
                                                        lblDiameter.ForeColor = clrForeColorEvenRow
                                                    Else
                                                        lblDiameter.BackColor = clrBackColorOddRow
                                                        lblDiameter.ForeColor = clrForeColorOddRow
                                                    End If
                                                    lblDiameter.Parent = pnlDrillDetails_Right_Body
                                                    lblDiameter.Parent = pnlDrillDetails_Right_Body

                                                    Dim lblHoles As New Label
                                                    lblHoles.Left = lblHoleCount.Left + 1
                                                    lblHoles.Width = lblHoleCount.Width - 2
                                                    lblHoles.Height = intLabelHeight
                                                    lblHoles.Top = intVerticalDistance * intRowNumber
                                                    ' The hole count is shown as the trimmed text of the
                                                    ' field, without reformatting.
                                                    lblHoles.Text = strHoleCount
                                                    lblHoles.TextAlign = ContentAlignment.MiddleCenter
                                                    If intRowNumber Mod 2 = 0 Then
                                                        lblHoles.BackColor = clrBackColorEvenRow
                                                        lblHoles.ForeColor = clrForeColorEvenRow
                                                    Else
                                                        lblHoles.BackColor = clrBackColorOddRow
                                                        lblHoles.ForeColor = clrForeColorOddRow
                                                    End If
                                                    lblHoles.Parent = pnlDrillDetails_Right_Body
                                                    lblHoles.Parent = pnlDrillDetails_Right_Body

                                                    Dim lblPlating As New Label
                                                    lblPlating.Left = lblPlatingType.Left + 1
                                                    lblPlating.Width = lblPlatingType.Width - 2
                                                    lblPlating.Height = intLabelHeight
                                                    lblPlating.Top = intVerticalDistance * intRowNumber
                                                    lblPlating.Text = strPlatingType
                                                    lblPlating.TextAlign = ContentAlignment.MiddleCenter
                                                    If intRowNumber Mod 2 = 0 Then
                                                        lblPlating.BackColor = clrBackColorEvenRow
                                                        lblPlating.ForeColor = clrForeColorEvenRow
                                                    Else
                                                        lblPlating.BackColor = clrBackColorOddRow
                                                        lblPlating.ForeColor = clrForeColorOddRow
                                                    End If
                                                    lblPlating.Parent = pnlDrillDetails_Right_Body
                                                    lblPlating.Parent = pnlDrillDetails_Right_Body
                                                Next
                                                ' As in the Original branch, zero is written out
                                                ' because "#######" would render it empty.
                                                If intTotalToolCodesPlated = 0 Then
                                                    lblNumberOfPlatedToolCodes.Text = "0"
                                                Else
                                                    lblNumberOfPlatedToolCodes.Text = intTotalToolCodesPlated.ToString("#######", ciCU)
                                                End If
                                                ' The smallest-size summaries append strUnit as it
                                                ' stands after the loop, which is the unit of the
                                                ' last row read.
                                                If dDiameterSmallestPlated = 10000 Then
                                                    lblSmallestPlatedDrillSize.Text = "Not Applicable"
                                                Else
                                                    ' This format keeps up to six decimals, so a
                                                    ' smallest plated diameter of 0.25 in "mm" shows
                                                    ' "0.25 mm".
                                                    lblSmallestPlatedDrillSize.Text = dDiameterSmallestPlated.ToString("#####0.0#####", ciCU) & " " & strUnit
                                                End If
                                                If intTotalHoleCountPlated = 0 Then
                                                    lblPlatedHoleCount.Text = "0"
                                                Else
                                                    lblPlatedHoleCount.Text = intTotalHoleCountPlated.ToString("#######", ciCU)
                                                End If
                                                If intTotalToolCodesNonPlated = 0 Then
                                                    lblNumberOfNonPlatedToolCodes.Text = "0"
                                                Else
                                                    lblNumberOfNonPlatedToolCodes.Text = intTotalToolCodesNonPlated.ToString("#######", ciCU)
                                                End If
                                                If dDiameterSmallestNonPlated = 10000 Then
                                                    lblSmallestNonPlatedDrillSize.Text = "Not Applicable"
                                                Else
                                                    lblSmallestNonPlatedDrillSize.Text = dDiameterSmallestNonPlated.ToString("#####0.0#####", ciCU) & " " & strUnit
                                                End If
                                                If intTotalHoleCountNonPlated = 0 Then
                                                    lblNonPlatedHoleCount.Text = "0"
                                                Else
                                                    lblNonPlatedHoleCount.Text = intTotalHoleCountNonPlated.ToString("#######", ciCU)
                                                End If
                                                ' Computed total of both types, for example 120
                                                ' plated + 30 non-plated gives "150"; zero is
                                                ' written out for the same format reason as the
                                                ' counts.
                                                If intTotalHoleCountPlated + intTotalHoleCountNonPlated = 0 Then
                                                    lblTotalHoleCount.Text = "0"
                                                Else
                                                    lblTotalHoleCount.Text = (intTotalHoleCountPlated + intTotalHoleCountNonPlated).ToString("########", ciCU)
                                                End If
                                            End If
                                    End Select
                                Next
                            End If
                        End If
                End Select
        End Select
        ' This runs for every DataSource value, after the table is built, unless Exit Sub ended
        ' the method earlier. It takes the Area value under the "Board Dimensions" rule's
        ' DFMValues.
        XML_BoardDimensions = GetDFM_RuleNode(xmlDoc, "Board Dimensions")
        If XML_BoardDimensions IsNot Nothing Then
            If XML_BoardDimensions.HasChildNodes = True Then
                For Each XML_DimensionNode As XmlNode In XML_BoardDimensions.ChildNodes
                    Select Case XML_DimensionNode.Name
                        Case "DFMValues"
                            If XML_DimensionNode.HasChildNodes = True Then
                                For Each XML_LevelTwoChildNode As XmlNode In XML_DimensionNode.ChildNodes
                                    Select Case XML_LevelTwoChildNode.Name
                                        Case "Area"
                                            lblBoardArea.Text = XML_LevelTwoChildNode.InnerText
                                    End Select
                                Next
                            End If
                    End Select
                Next
            End If
        End If
        ' Same lookup pattern for the "Hole Density" rule, whose DFMValues child HoleDensity goes
        ' straight into lblHoleDensity.
        XML_HoleDensity = GetDFM_RuleNode(xmlDoc, "Hole Density")
        If XML_HoleDensity IsNot Nothing Then
            If XML_HoleDensity.HasChildNodes = True Then
                For Each XML_DensityNode As XmlNode In XML_HoleDensity.ChildNodes
                    Select Case XML_DensityNode.Name
                        Case "DFMValues"
                            If XML_DensityNode.HasChildNodes = True Then
                                For Each XML_LevelTwoChildNode As XmlNode In XML_DensityNode.ChildNodes
                                    Select Case XML_LevelTwoChildNode.Name
                                        Case "HoleDensity"
                                            lblHoleDensity.Text = XML_LevelTwoChildNode.InnerText
                                    End Select
                                Next
                            End If
                    End Select
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Parses m_XMLString again on its own and fills board area and hole density for the EZPCBQuote
    ''' layout from the "Board_Dimensions" and "Hole_Density" nodes. For AnalyzeMyDesign it changes
    ''' nothing, and those labels come from the end of AddDrillLabels instead.
    ''' </summary>
    Private Sub PopulateSummaryLabels()
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing

        ' Here the lookups sit inside the Try, so a parse error skips every label update in this
        ' method and only shows the message.
        Try
            Me.Cursor = Cursors.WaitCursor
            xmlDoc.LoadXml(m_XMLString)

            Select Case DataSource
                Case "EZPCBQuote"
                    Dim XML_BoardDimensions As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Board_Dimensions")
                    Dim XML_HoleDensity As XmlNode
                    ' As in AddDrillLabels, a result equal to the document element counts as not
                    ' found, and the label keeps its previous text.
                    If XML_BoardDimensions IsNot xmlDoc.DocumentElement Then
                        If XML_BoardDimensions.HasChildNodes = True Then
                            ' For Each over an XmlNode walks its child nodes, and the class-level
                            ' xml_ChildNode receives each one in turn.
                            For Each xml_ChildNode In XML_BoardDimensions
                                Select Case xml_ChildNode.Name
                                    Case "BoardArea"
                                        ' An empty BoardArea value shows "Error", while a missing
                                        ' BoardArea node leaves the label unchanged.
                                        If xml_ChildNode.InnerText <> "" Then
                                            lblBoardArea.Text = xml_ChildNode.InnerText
                                        Else
                                            lblBoardArea.Text = "Error"
                                        End If
                                End Select
                            Next
                        End If
                    End If
                    XML_HoleDensity = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Hole_Density")
                    If XML_HoleDensity IsNot xmlDoc.DocumentElement Then
                        If XML_HoleDensity.HasChildNodes = True Then
                            For Each XML_DensityNode As XmlNode In XML_HoleDensity.ChildNodes
                                Select Case XML_DensityNode.Name
                                    Case "Density"
                                        If XML_DensityNode.InnerText <> "" Then
                                            lblHoleDensity.Text = XML_DensityNode.InnerText
                                        Else
                                            lblHoleDensity.Text = "Error"
                                        End If
                                        ' The first Density child decides the label, and any later
                                        ' ones are not read.
                                        Exit For
                                End Select
                            Next
                        End If
                    End If
                ' Nothing is done for this layout here.
                Case "AnalyzeMyDesign"

            End Select

        Catch ex As XmlException
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Finds an AnalyzeMyDesign rule by name. Each child of the "AnalyzeMyDesign" node is one rule,
    ''' and the first rule whose "Name" child has inner text exactly equal to strDFMRuleName is
    ''' returned.
    ''' </summary>
    Private Function GetDFM_RuleNode(ByVal xmlDoc As XmlDocument, ByVal strDFMRuleName As String) As XmlNode
        Dim XNRoot As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "AnalyzeMyDesign")
        Dim xn As XmlNode = Nothing
        ' A lookup result that is the document element itself is taken as no match, and the
        ' function falls through to return Nothing.
        If XNRoot IsNot xmlDoc.DocumentElement Then
            If XNRoot.HasChildNodes = True Then
                For Each xn In XNRoot.ChildNodes
                    If xn.HasChildNodes = True Then
                        For Each xn_DFMInfo As XmlNode In xn.ChildNodes
                            ' Only a child named "Name" is compared. On a match the function
                            ' returns the enclosing rule element (xn), not the Name node, so
                            ' callers can walk its DFMValues or DFMResults siblings.
                            If xn_DFMInfo.Name = "Name" Then
                                If xn_DFMInfo.InnerText = strDFMRuleName Then
                                    Return xn
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        End If
        ' Nothing here means no rule matched, and every caller tests for it with IsNot Nothing
        ' before reading children.
        Return Nothing
    End Function

#End Region

End Class
