' Helper functions of the AnalyzeMyDesign form that read comma-separated layer records and DFM
' rule results out of the XML report and turn them into display strings. Layer lookups scan the
' cstrLayerNames records, where field 0 is the layer number, and match on name, number or ID. The
' rule readers fetch a rule node through XMLReportFile.GetDFM_RuleNode, walk its DFMResults
' children, split each InnerText on commas and convert lengths from the units saved in the record
' to the rule-set units. Several methods write form-level fields instead of locals, notably
' astrNextParts and strVMEZUnitsWhenSaved, so after a call those hold whatever the last parsed
' record put there. GetMyMinimumSpacing also keeps running minimums in dbl_MyMinimumSpacing,
' dbl_MyMinimumCharacterSpacing and dbl_MyMinimumEdgeClearance. Failures inside the Try blocks are
' shown in a message box, and the caller gets whatever rows were collected up to that point.
Imports System.Collections.ObjectModel
Imports System.Xml
Imports TeldeVan.DFMControls

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes a layer name defined in the DFM Configuration and returns a layer number compliant with the XML file
    ''' </summary>
    ''' <param name="strLayerName">defined in the DFM Configuration</param>
    ''' <param name="cstrLayerNames">collection of Layers defined in the DFM Configuration</param>
    ''' <returns>string compliant with the XML file</returns>
    ''' <remarks>cstrLayerNames array is read from the XML file and contains Layer No, Layer Name, Layer ID, Layer Type, Layer Polarity, and Layer Scratch</remarks>
    Friend Function GetLayerNumberOf(ByVal strLayerName As String, ByVal cstrLayerNames As System.Collections.ObjectModel.Collection(Of String)) As String
        ' Both searches below return field 0 of the first matching record, so with duplicate names
        ' or IDs the earliest record wins; when nothing matches, the initial empty string is
        ' returned.
        Dim strReturnedLayerNumber As String = ""
        Dim strLayerID As String = ""
        ' Maps a default layer name to its layer ID for the fallback search. A name not listed
        ' here leaves strLayerID empty, which skips that search.
        Select Case strLayerName
            Case "Drill"
                strLayerID = "DRI"
            Case "PlatedDrills"
                strLayerID = "PTH"
            Case "NonPlatedDrills"
                strLayerID = "NTH"
            Case "PlatedInternalRouts"
                strLayerID = "RPI"
            Case "NonPlatedInternalRouts"
                strLayerID = "RNI"
            Case "BoardOutline"
                strLayerID = "BOL"
            Case "TopCopper"
                strLayerID = "CPU"
            Case "TopSilkScreen"
                strLayerID = "SKU"
            Case "TopSolderMask"
                strLayerID = "MSU"
            Case "BottomSolderMask"
                strLayerID = "MSL"
            Case "BottomSilkScreen"
                strLayerID = "SKL"
            Case "BottomCopper"
                strLayerID = "CPL"
        End Select
        Dim strTemp As String = ""
        Dim strLayer As String = ""
        ' First pass: each record is split on commas and its trimmed field 1 is compared exactly
        ' with strLayerName. Records must have at least three fields, because the second pass
        ' reads field 2.
        For Each strLayer In cstrLayerNames
            Dim astrParts() As String = strLayer.Split(New Char() {","c})
            If (astrParts(1).Trim = strLayerName) Then
                strReturnedLayerNumber = (astrParts(0).Trim)
                Return strReturnedLayerNumber
            End If
        Next
        'To handle areas where the User may have changed the name from the DEFAULT name (i.g. BoardOutline to BO), search for layer ID now.
        If (strReturnedLayerNumber = "") Then
            ' Example: if the user renamed BoardOutline to BO in a record such as '3, BO, BOL',
            ' the first pass finds no 'BoardOutline', this pass matches the ID BOL in field 2 and
            ' returns '3'.
            If (strLayerID <> "") Then
                For Each strLayer In cstrLayerNames
                    Dim astrParts() As String = strLayer.Split(New Char() {","c})
                    strTemp = (astrParts(2).Trim)
                    If (strTemp = strLayerID) Then
                        strReturnedLayerNumber = (astrParts(0).Trim)
                        Return strReturnedLayerNumber
                    End If
                Next
            End If
        End If
        Return strReturnedLayerNumber
    End Function

    ''' <summary>
    ''' Takes a layer number compliant with the XML file and returns the Layer Type in a form that can be
    ''' displayed in the listview of the AnalyzeMyDesign form
    ''' </summary>
    ''' <param name="strLayerNumber">compliant with the XML file</param>
    ''' <param name="cstrLayerNames">collection of Layers defined in the DFM Configuration</param>
    ''' <returns>string readable by the User</returns>
    ''' <remarks>cstrLayerNames array is read from the XML file and contains Layer No, Layer Name, Layer ID, Layer Type, Layer Polarity, and Layer Scratch</remarks>
    Friend Function GetLayerTypeOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As System.Collections.ObjectModel.Collection(Of String)) As String
        ' Scans for the first record whose trimmed field 0 equals strLayerNumber and returns its
        ' field 2, the same field GetLayerNumberOf matches as the layer ID. An unknown number
        ' yields the empty string.
        Dim strReturnedLayerType As String = ""
        Dim strLayer As String = ""
        For Each strLayer In cstrLayerNames
            Dim astrParts() As String = strLayer.Split(New Char() {","c})
            If (astrParts(0).Trim = strLayerNumber) Then
                strReturnedLayerType = (astrParts(2).Trim)
                Exit For
            End If
        Next
        Return strReturnedLayerType
    End Function

    ''' <summary>
    ''' Takes a layer number compliant with the XML file and returns the Layer Polarity in a form that can be
    ''' displayed in the listview of the AnalyzeMyDesign form
    ''' </summary>
    ''' <param name="strLayerNumber">compliant with the XML file</param>
    ''' <param name="cstrLayerNames">collection of Layers defined in the DFM Configuration</param>
    ''' <returns>string readable by the User</returns>
    ''' <remarks>cstrLayerNames array is read from the XML file and contains Layer No, Layer Name, Layer ID, Layer Type, Layer Polarity, and Layer Scratch</remarks>
    Friend Function GetLayerPolarityOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As System.Collections.ObjectModel.Collection(Of String)) As String
        ' Same scan as GetLayerTypeOf, but returns field 3 of the first record whose field 0
        ' equals strLayerNumber, or the empty string when none does.
        Dim strReturnedLayerPolarity As String = ""
        Dim strLayer As String = ""
        For Each strLayer In cstrLayerNames
            Dim astrParts() As String = strLayer.Split(New Char() {","c})
            If (astrParts(0).Trim = strLayerNumber) Then
                strReturnedLayerPolarity = (astrParts(3).Trim)
                Exit For
            End If
        Next
        Return strReturnedLayerPolarity
    End Function

    ''' <summary>
    ''' Takes a layer number compliant with the XML file and returns the Layer Scratch in a form that can be
    ''' displayed in the listview of the AnalyzeMyDesign form
    ''' </summary>
    ''' <param name="strLayerNumber">compliant with the XML file</param>
    ''' <param name="cstrLayerNames">collection of Layers defined in the DFM Configuration</param>
    ''' <returns>string readable by the User</returns>
    ''' <remarks>cstrLayerNames array is read from the XML file and contains Layer No, Layer Name, Layer ID, Layer Type, Layer Polarity, and Layer Scratch</remarks>
    Friend Function GetLayerScratchOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As System.Collections.ObjectModel.Collection(Of String)) As String
        ' Same scan as GetLayerTypeOf, but returns field 4 of the first matching record, so every
        ' record must have at least five comma-separated fields.
        Dim strReturnedLayerScratch As String = ""
        Dim strLayer As String = ""
        For Each strLayer In cstrLayerNames
            Dim astrParts() As String = strLayer.Split(New Char() {","c})
            If (astrParts(0).Trim = strLayerNumber) Then
                strReturnedLayerScratch = (astrParts(4).Trim)
                Exit For
            End If
        Next
        Return strReturnedLayerScratch
    End Function


    ''' <summary>
    ''' Walks a comma-separated path of element names down from the document element. It returns the
    ''' node named by the last segment, or the document element whenever the walk ends anywhere
    ''' else, so it does not return Nothing while the document has a root.
    ''' </summary>
    Private Function GetXMLNode(ByVal MyXMLDocument As System.Xml.XmlDocument, ByVal strXMLNodeName As String) As System.Xml.XmlNode
        'This function parses strXMLNodeName and returns the XMLNode of interest, if it can be found.
        Dim astrNextWords() As String = strXMLNodeName.Split(New Char() {","c})
        ' The target is the last segment, trimmed; the final name check compares the node reached
        ' against it.
        Dim strNodeName As String = astrNextWords((astrNextWords.GetUpperBound(0))).Trim
        Dim xmlNodeTemp As XmlNode = Nothing
        Dim xmlRoot As XmlElement = MyXMLDocument.DocumentElement
        Dim xmlnode As XmlNode = Nothing
        Dim Istep As Integer = 0
        If (astrNextWords.GetUpperBound(0)) > -1 Then
            ' Istep -1 seeds the walk at the root, so the first segment is matched against the
            ' root's children, not the root itself. Example: 'A, B' looks for child A of the root,
            ' then child B of A.
            For Istep = -1 To (astrNextWords.GetUpperBound(0))
                If (Istep = -1) Then
                    xmlNodeTemp = xmlRoot
                Else  'try to find the next node
                    If (xmlNodeTemp.HasChildNodes) Then
                        ' Takes the first child whose name matches. If none matches, xmlNodeTemp
                        ' is left unchanged and the next segment is searched from that same node.
                        For Each xmlnode In xmlNodeTemp.ChildNodes
                            If (xmlnode.Name = (astrNextWords((Istep)).Trim)) Then
                                xmlNodeTemp = xmlnode
                                Exit For
                            End If
                        Next
                    Else 'Node does not have child nodes
                        ' A leaf in the middle of the path reports the failure and restarts from
                        ' the root, so any later segments are matched against the root's children.
                        MessageBox.Show(("" & (xmlNodeTemp.Name & (" has no child nodes.  Could not find " & (astrNextWords((astrNextWords.GetUpperBound(0))) & ".")))), "Requested node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        xmlNodeTemp = xmlRoot
                    End If
                End If
            Next
        End If
        'Make sure the name of the node you found is the same as the name of the node you were searching for.
        If (xmlNodeTemp.Name <> strNodeName) Then
            ' Any walk that did not end on the target name, including one that skipped a segment,
            ' is reported here and the root is returned in its place.
            MessageBox.Show(("Could not find " & (astrNextWords((astrNextWords.GetUpperBound(0))) & ".")), "Requested node not found.", MessageBoxButtons.OK, MessageBoxIcon.Error)
            xmlNodeTemp = xmlRoot
        End If
        Return xmlNodeTemp
    End Function

    ''' <summary>
    ''' Turns one saved extents record into Width, Height and Area display rows. Fields 1 to 4 are x
    ''' min, y min, x max and y max, and field 5 names the units they were saved in; field 0 is not
    ''' read.
    ''' </summary>
    Private Function GetDimensions(ByVal strCoordinates As String, _
                                   ByVal ciCI As System.Globalization.CultureInfo) As Collection(Of String)
        Dim cstrMarginTypes As New System.Collections.ObjectModel.Collection(Of String)
        Dim strXMin As String = ""
        Dim strYMin As String = ""
        Dim strXMax As String = ""
        Dim strYMax As String = ""
        Dim dblX1 As Double = 0.0R
        Dim dblY1 As Double = 0.0R
        Dim dblX2 As Double = 0.0R
        Dim dblY2 As Double = 0.0R
        Try
            ' astrNextParts and strVMEZUnitsWhenSaved are form-level fields, so this call
            ' overwrites whatever another method left in them.
            astrNextParts = strCoordinates.Split(New Char() {","c})
            strXMin = astrNextParts(1).Trim
            dblX1 = UC.c2dbl(strXMin, ciCI)
            strYMin = astrNextParts(2).Trim
            dblY1 = UC.c2dbl(strYMin, ciCI)
            strXMax = astrNextParts(3).Trim
            dblX2 = UC.c2dbl(strXMax, ciCI)
            strYMax = astrNextParts(4).Trim
            dblY2 = UC.c2dbl(strYMax, ciCI)
            strVMEZUnitsWhenSaved = astrNextParts(5).Trim
            Dim dblWidth As Double = 0.0R
            Dim dblHeight As Double = 0.0R
            Dim dblArea As Double = 0.0R
            Dim strWidth As String
            Dim strHeight As String
            Dim strArea As String
            ' Width and height are converted from the saved units to DFMRuleSetUnits_Size before
            ' the area is formed, so the area comes out in square rule-set units.
            dblWidth = dblX2 - dblX1
            If strVMEZUnitsWhenSaved <> DFMRuleSetUnits_Size Then
                dblWidth = UC.ConvertNumber(dblWidth, strVMEZUnitsWhenSaved, DFMRuleSetUnits_Size)
            End If
            dblHeight = dblY2 - dblY1
            If strVMEZUnitsWhenSaved <> DFMRuleSetUnits_Size Then
                dblHeight = UC.ConvertNumber(dblHeight, strVMEZUnitsWhenSaved, DFMRuleSetUnits_Size)
            End If
            dblArea = dblWidth * dblHeight
            strWidth = ""
            strHeight = ""
            strArea = ""
            ' Areas under 1 keep two or three decimals; larger areas show at most one. Example:
            ' 0.5 by 0.5 gives 0.25, shown as '0.25', while 2.5 by 3.04 gives 7.6, shown as '7.6'.
            If dblArea < 1 Then
                strArea = dblArea.ToString("#,###,##0.00#", m_DFMRuleSetCulture)
            Else
                strArea = (dblArea.ToString("#,###,##0.#", m_DFMRuleSetCulture))
            End If
            'The standard area analysis will display more decimal places if appropriate, so I do the same
            strWidth = (dblWidth.ToString("##,##0.000", m_DFMRuleSetCulture))
            strHeight = (dblHeight.ToString("##,##0.000", m_DFMRuleSetCulture))
            ' Each row is pipe-delimited as label, value and units, e.g. 'Width| 1.250| in', with
            ' width and height always at three decimals.
            cstrMarginTypes.Add("Width| " & (strWidth & ("| " & DFMRuleSetUnits_Size)))
            cstrMarginTypes.Add(("Height| " & (strHeight & ("| " & DFMRuleSetUnits_Size))))
            cstrMarginTypes.Add("Area| " & (strArea & ("| sq " & DFMRuleSetUnits_Size)))
        Catch ex As System.Exception
            ' All three rows are added last, so a failure while parsing or converting leaves the
            ' returned collection empty.
            MessageBox.Show(ex.Message)
        End Try
        Return cstrMarginTypes
    End Function

 
    ''' <summary>
    ''' Reports how far a layer's extents sit inside the board extents on each side, as four 'Side =
    ''' value units' strings. Board extents come from the Board Dimensions rule, and layer extents
    ''' come from the Align Copper Layers record whose field 0 equals strLayerNumberToCheck.
    ''' </summary>
    Private Function GetMarginsToCenterOfBoardOutline(ByVal strLayerNumberToCheck As String) As Collection(Of String)
        Dim cstrOuterMargins As New System.Collections.ObjectModel.Collection(Of String)
        'Variables from the Board Dimensions node  
        Dim strXMin As String = ""
        Dim strYMin As String = ""
        Dim strXMax As String = ""
        Dim strYMax As String = ""
        Dim dblXMin As Double = 0.0R
        Dim dblYMin As Double = 0.0R
        Dim dblXMax As Double = 0.0R
        Dim dblYMax As Double = 0.0R

        'Variables from the Align Copper Layers node
        Dim strXMinCenter As String = ""
        Dim strYMinCenter As String = ""
        Dim strXMaxCenter As String = ""
        Dim strYMaxCenter As String = ""
        Dim dblXMinCenter As Double = 0.0R
        Dim dblYMinCenter As Double = 0.0R
        Dim dblXMaxCenter As Double = 0.0R
        Dim dblYMaxCenter As Double = 0.0R

        'My variables
        Dim strLeftOuterMargin As String = ""
        Dim strRightOuterMargin As String = ""
        Dim strTopOuterMargin As String = ""
        Dim strBottomOuterMargin As String = ""

        'Variables for numeric values that are not simply passed to the strings to display
        Dim dblLeftOuterMargin As Double = 0.0R
        Dim dblRightOuterMargin As Double = 0.0R
        Dim dblBottomOuterMargin As Double = 0.0R
        Dim dblTopOuterMargin As Double = 0.0R

        'Get Board Dimensions
        Dim xmlnodeFeatures As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
        ' If the Board Dimensions node is missing or has no children, the board extents stay 0 in
        ' the margin arithmetic below.
        If Not xmlnodeFeatures Is Nothing Then
            If xmlnodeFeatures.HasChildNodes Then
                ' Every DFMResults item is parsed and the last one's values are kept; the Name
                ' child and any other children are ignored.
                For Each xml_ChildNode In xmlnodeFeatures.ChildNodes
                    Select Case xml_ChildNode.Name
                        Case "Name"
                        Case "DFMResults"
                            With xml_ChildNode
                                If .HasChildNodes Then
                                    For Each xmlItem As System.Xml.XmlNode In xml_ChildNode.ChildNodes
                                        astrNextParts = xmlItem.InnerText.Split(New Char() {","c})
                                        strXMin = astrNextParts(1).Trim
                                        strYMin = astrNextParts(2).Trim
                                        strXMax = astrNextParts(3).Trim
                                        strYMax = astrNextParts(4).Trim
                                    Next
                                    Try
                                        ' Values are parsed with ciUS rather than the rule-set
                                        ' culture.
                                        dblXMin = UC.c2dbl(strXMin, ciUS)
                                        dblYMin = UC.c2dbl(strYMin, ciUS)
                                        dblXMax = UC.c2dbl(strXMax, ciUS)
                                        dblYMax = UC.c2dbl(strYMax, ciUS)
                                    Catch ex As System.Exception
                                        MessageBox.Show(ex.Message)
                                    End Try
                                End If
                            End With
                    End Select
                Next
            End If
        End If


        ' Nothing is added unless this node exists and has children, so without an Align Copper
        ' Layers result the collection comes back empty even when board dimensions were found.
        Dim xmlnodeAlignCopperLayers As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
        If Not xmlnodeAlignCopperLayers Is Nothing Then
            If xmlnodeAlignCopperLayers.HasChildNodes Then
                For Each xml_ChildNode In xmlnodeAlignCopperLayers.ChildNodes
                    Select Case xml_ChildNode.Name
                        Case "DFMResults"
                            With xml_ChildNode
                                If .HasChildNodes Then
                                    For Each xml_Item In xml_ChildNode.ChildNodes
                                        astrNextParts = xml_Item.InnerText.Split(New Char() {","c})
                                        Dim strLayerNumber As String = astrNextParts(0).Trim
                                        ' Only the first record for the layer is used. If none
                                        ' matches, the center values stay 0 and the margins below
                                        ' are measured from the origin.
                                        If strLayerNumber = strLayerNumberToCheck Then
                                            strXMinCenter = astrNextParts(1).Trim
                                            strYMinCenter = (astrNextParts(2).Trim)
                                            strXMaxCenter = astrNextParts(3).Trim
                                            strYMaxCenter = (astrNextParts(4).Trim)
                                            Try
                                                dblXMinCenter = UC.c2dbl(strXMinCenter, ciUS)
                                                dblYMinCenter = UC.c2dbl(strYMinCenter, ciUS)
                                                dblXMaxCenter = UC.c2dbl(strXMaxCenter, ciUS)
                                                dblYMaxCenter = UC.c2dbl(strYMaxCenter, ciUS)
                                            Catch ex As System.Exception
                                                MessageBox.Show(ex.Message)
                                            End Try
                                            Exit For
                                        End If
                                    Next
                                End If
                            End With
                    End Select
                Next
                'Calculate outer margins to board outline
                dblLeftOuterMargin = dblXMinCenter - dblXMin
                ' Each margin is a raw difference in the current strVMEZUnits, not in units saved
                ' with the record, and is converted to DFMRuleSetUnits_Size when the two differ.
                ' Example: board x from 0 to 4 and layer x from 0.5 to 3.6 give left 0.5 and right
                ' 0.4.
                If strVMEZUnits <> DFMRuleSetUnits_Size Then
                    dblLeftOuterMargin = UC.ConvertNumber(dblLeftOuterMargin, strVMEZUnits, DFMRuleSetUnits_Size)
                End If
                dblRightOuterMargin = dblXMax - dblXMaxCenter
                If strVMEZUnits <> DFMRuleSetUnits_Size Then
                    dblRightOuterMargin = UC.ConvertNumber(dblRightOuterMargin, strVMEZUnits, DFMRuleSetUnits_Size)
                End If
                dblTopOuterMargin = dblYMax - dblYMaxCenter
                If strVMEZUnits <> DFMRuleSetUnits_Size Then
                    dblTopOuterMargin = UC.ConvertNumber(dblTopOuterMargin, strVMEZUnits, DFMRuleSetUnits_Size)
                End If
                ' Top is taken from the max y values and bottom from the min y values, so y is
                ' treated as growing toward the top.
                dblBottomOuterMargin = dblYMinCenter - dblYMin
                If strVMEZUnits <> DFMRuleSetUnits_Size Then
                    dblBottomOuterMargin = UC.ConvertNumber(dblBottomOuterMargin, strVMEZUnits, DFMRuleSetUnits_Size)
                End If
                ' Margins use exactly three decimals and come out negative when the layer extends
                ' past the board on that side.
                cstrOuterMargins.Add(("Left = " & ((dblLeftOuterMargin.ToString("##0.000", m_DFMRuleSetCulture) & (" " & DFMRuleSetUnits_Size)))))
                cstrOuterMargins.Add("Right = " & ((dblRightOuterMargin.ToString("##0.000", m_DFMRuleSetCulture) & ((" " & DFMRuleSetUnits_Size)))))
                cstrOuterMargins.Add(("Top = " & ((dblTopOuterMargin.ToString("##0.000", m_DFMRuleSetCulture) & (" " & DFMRuleSetUnits_Size)))))
                cstrOuterMargins.Add("Bottom = " & ((dblBottomOuterMargin.ToString("##0.000", m_DFMRuleSetCulture) & ((" " & DFMRuleSetUnits_Size)))))
            End If
        End If
        Return cstrOuterMargins
    End Function
    ''' <summary>
    ''' Builds one 'layer name| width units' row per Minimum Trace Width result, measuring each
    ''' width as the straight-line distance between the record's two points.
    ''' </summary>
    Private Function GetMinimumTraceWidths() As Collection(Of String)
        Dim cstrMinimumTraceWidths As New System.Collections.ObjectModel.Collection(Of String)
        'Variables from the Minimum Trace Width node
        Dim strXMin As String = ""
        Dim strYMin As String = ""
        Dim strXMax As String = ""
        Dim strYMax As String = ""
        Dim dblXMin As Double = 0.0R
        Dim dblYMin As Double = 0.0R
        Dim dblXMax As Double = 0.0R
        Dim dblYMax As Double = 0.0R
        Dim strStringToDisplay As String = ""
        Dim dblWidth As Double = 0.0R
        Dim strWireTypeNumber As String = ""
        Dim strWireTypeName As String = ""
        'Get Minimum Trace Widths
        Dim xmlnodeFeatures As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
        If Not xmlnodeFeatures Is Nothing Then
            If xmlnodeFeatures.HasChildNodes Then
                For Each xml_ChildNode In xmlnodeFeatures.ChildNodes
                    Select Case xml_ChildNode.Name
                        Case "DFMResults"
                            With xml_ChildNode
                                If .HasChildNodes Then
                                    For Each xmlItem As System.Xml.XmlNode In xml_ChildNode.ChildNodes
                                        astrNextParts = xmlItem.InnerText.Split(New Char() {","c})
                                        strWireTypeNumber = astrNextParts(0).Trim
                                        ' cstrLayerNames is the form-level layer list;
                                        ' GetLayerNameOf resolves field 0 to the name shown at the
                                        ' start of the row.
                                        strWireTypeName = GetLayerNameOf(strWireTypeNumber, cstrLayerNames)
                                        strXMin = astrNextParts(1).Trim
                                        strYMin = astrNextParts(2).Trim
                                        strXMax = astrNextParts(3).Trim
                                        strYMax = astrNextParts(4).Trim
                                        strVMEZUnitsWhenSaved = astrNextParts(5).Trim
                                        Try
                                            dblXMin = UC.c2dbl(strXMin, ciUS)
                                            dblYMin = UC.c2dbl(strYMin, ciUS)
                                            dblXMax = UC.c2dbl(strXMax, ciUS)
                                            dblYMax = UC.c2dbl(strYMax, ciUS)
                                            'Pythagorean theorem
                                            dblWidth = Math.Sqrt((((dblXMax - dblXMin) ^ 2) + ((dblYMax - dblYMin) ^ 2)))
                                            ' Example: points (0, 0) and (0.003, 0.004) give
                                            ' sqrt(0.000009 + 0.000016) = 0.005 in the saved
                                            ' units, which is then converted to
                                            ' DFMRuleSetUnits_Geometry when they differ.
                                            If strVMEZUnitsWhenSaved <> DFMRuleSetUnits_Geometry Then
                                                dblWidth = UC.ConvertNumber(dblWidth, strVMEZUnitsWhenSaved, DFMRuleSetUnits_Geometry)
                                            End If
                                            ' Rounding depends on the target unit: 4 decimals for
                                            ' in, 1 for mil, 3 for cm and 2 for mm, with any other
                                            ' unit left unrounded. Example: 5.06 mil rounds to 5.1
                                            ' and shows as '5.100 mil', because the format keeps
                                            ' at least three decimals.
                                            Select Case DFMRuleSetUnits_Geometry
                                                Case "in"
                                                    dblWidth = Math.Round(dblWidth, 4)
                                                Case "mil"
                                                    dblWidth = Math.Round(dblWidth, 1)
                                                Case "cm"
                                                    dblWidth = Math.Round(dblWidth, 3)
                                                Case "mm"
                                                    dblWidth = Math.Round(dblWidth, 2)
                                            End Select
                                            strStringToDisplay = (dblWidth.ToString("##0.000#", m_DFMRuleSetCulture) & ((" " & DFMRuleSetUnits_Geometry)))
                                            cstrMinimumTraceWidths.Add(strWireTypeName & ("| " & strStringToDisplay))
                                        Catch ex As System.Exception
                                            ' A failing item stops the whole scan. The rows
                                            ' gathered so far are returned and later items are
                                            ' skipped.
                                            MessageBox.Show(ex.Message)
                                            GetMinimumTraceWidths = cstrMinimumTraceWidths
                                            Exit Function
                                        End Try
                                    Next
                                End If
                            End With
                    End Select
                Next
            End If
        End If
        Return cstrMinimumTraceWidths
    End Function

    ''' <summary>
    ''' Gets the Minimum Spacing, Minimum Edge Clearance or Minimum Character Spacing.
    ''' </summary>
    ''' <param name="strDFMRuleName"></param>
    ''' <returns>Collection of strings where each string is a layer name followed by a value and the units, all separated by a delimiter.</returns>
    ''' <remarks></remarks>
    Private Function GetMyMinimumSpacing(ByVal strDFMRuleName As String) As Collection(Of String)
        'Variables from the Minimum Spacing node
        Dim strXMin As String = ""
        Dim strYMin As String = ""
        Dim strXMax As String = ""
        Dim strYMax As String = ""
        Dim dblXMin As Double = 0.0R
        Dim dblYMin As Double = 0.0R
        Dim dblXMax As Double = 0.0R
        Dim dblYMax As Double = 0.0R
        Dim strStringToDisplay As String = ""
        Dim dblSpacing As Double = 0.0R
        Dim strLayerNumber As String = ""
        Dim strLayerName As String = ""
        'Get Minimum Spacing, Minimum Edge Clearance or Minimum Character Spacing
        Select Case strDFMRuleName
            Case "Minimum Spacing"
                dbl_MyMinimumSpacing = 10000.0R 'This is used at the beginning of each analysis to set the program up for finding the minimum spacing
            Case "Minimum Character Spacing"
                dbl_MyMinimumCharacterSpacing = 10000.0R 'This is used at the beginning of each analysis to set the program up for finding the minimum spacing
            Case "Minimum Edge Clearance"
                dbl_MyMinimumEdgeClearance = 10000.0R 'This is used at the beginning of each analysis to set the program up for finding the minimum spacing
            Case Else
                MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; GetMinimumSpacing;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        Dim strMinimumSpacingLayerNumber As String = ""
        Dim strMinimumSpacingLayerName As String = ""
        Dim cstrMinimumSpacings As New System.Collections.ObjectModel.Collection(Of String)
        ' A row is added for every item, including solder mask and zero-distance items, even when
        ' the item updates no minimum.
        Dim xmlnodeFeatures As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, strDFMRuleName)
        If Not xmlnodeFeatures Is Nothing Then
            If xmlnodeFeatures.HasChildNodes Then
                For Each xml_ChildNode In xmlnodeFeatures.ChildNodes
                    Select Case xml_ChildNode.Name
                        Case "DFMResults"
                            With xml_ChildNode
                                If .HasChildNodes Then
                                    For Each xmlItem As System.Xml.XmlNode In xml_ChildNode.ChildNodes
                                        astrNextParts = xmlItem.InnerText.Split(New Char() {","c})
                                        strLayerNumber = astrNextParts(0).Trim
                                        strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                                        strXMin = astrNextParts(1).Trim
                                        strYMin = astrNextParts(2).Trim
                                        strXMax = astrNextParts(3).Trim
                                        strYMax = astrNextParts(4).Trim
                                        strVMEZUnitsWhenSaved = astrNextParts(5).Trim
                                        Try
                                            dblXMin = UC.c2dbl(strXMin, ciUS)
                                            dblYMin = UC.c2dbl(strYMin, ciUS)
                                            dblXMax = UC.c2dbl(strXMax, ciUS)
                                            dblYMax = UC.c2dbl(strYMax, ciUS)
                                            'Pythagorean theorem
                                            dblSpacing = Math.Sqrt((((dblXMax - dblXMin) ^ 2) + ((dblYMax - dblYMin) ^ 2)))
                                            If strVMEZUnitsWhenSaved <> DFMRuleSetUnits_Geometry Then
                                                dblSpacing = UC.ConvertNumber(dblSpacing, strVMEZUnitsWhenSaved, DFMRuleSetUnits_Geometry)
                                            End If

                                            ' Copper items lower dbl_MyMinimumSpacing whatever
                                            ' rule is being read, skipping zero distances.
                                            ' Silkscreen items lower
                                            ' dbl_MyMinimumCharacterSpacing, zeros included.
                                            ' Solder mask and all other layers update neither.
                                            If IsACopperLayer(strLayerName) = True Then
                                                If dblSpacing <> 0 Then
                                                    dbl_MyMinimumSpacing = Math.Min(dbl_MyMinimumSpacing, dblSpacing)
                                                End If
                                            Else
                                                Select Case strLayerName
                                                    Case "TopSilkScreen", "BottomSilkScreen"
                                                        dbl_MyMinimumCharacterSpacing = Math.Min(dbl_MyMinimumCharacterSpacing, dblSpacing)
                                                    Case "TopSolderMask", "BottomSolderMask"
                                                    Case Else
                                                        'do nothing
                                                End Select
                                            End If
                                            Select Case strDFMRuleName
                                                ' Edge clearance takes every item of its own rule,
                                                ' from any layer and including zero distances.
                                                Case "Minimum Edge Clearance"
                                                    dbl_MyMinimumEdgeClearance = Math.Min(dbl_MyMinimumEdgeClearance, dblSpacing)
                                                Case Else
                                                    'do nothing
                                            End Select
                                            ' The minimums above were taken before this rounding,
                                            ' so they keep full precision in
                                            ' DFMRuleSetUnits_Geometry, while the displayed row is
                                            ' rounded per unit as in GetMinimumTraceWidths.
                                            Select Case DFMRuleSetUnits_Geometry
                                                Case "in"
                                                    dblSpacing = Math.Round(dblSpacing, 4)
                                                Case "mil"
                                                    dblSpacing = Math.Round(dblSpacing, 1)
                                                Case "cm"
                                                    dblSpacing = Math.Round(dblSpacing, 3)
                                                Case "mm"
                                                    dblSpacing = Math.Round(dblSpacing, 2)
                                            End Select
                                            strStringToDisplay = (dblSpacing.ToString("##0.000#", m_DFMRuleSetCulture) & ((" " & DFMRuleSetUnits_Geometry)))
                                            cstrMinimumSpacings.Add(strLayerName & ("| " & strStringToDisplay))
                                        Catch ex As System.Exception
                                            ' As with trace widths, a failure returns the rows
                                            ' gathered so far and leaves the minimums at whatever
                                            ' the items already processed made them.
                                            MessageBox.Show(ex.Message)
                                            GetMyMinimumSpacing = cstrMinimumSpacings
                                            Exit Function
                                        End Try
                                    Next
                                End If
                            End With
                    End Select
                Next
            End If
        End If
        Return cstrMinimumSpacings
    End Function

    ''' <summary>
    ''' Rewrites a 'value unit' string, where the unit may be one or two words such as 'sq in', as
    ''' the ciUS rendering of the number followed by the unit.
    ''' </summary>
    Private Function GetMyValueFromString(ByVal strStringToConvert As String, _
                                          ByVal ciCI As System.Globalization.CultureInfo) As String
        Dim strValue As String = ""
        Dim dbl As Double = 0.0R
        Dim strTemp As String = ""
        Dim strReturnedValue As String = ""
        Dim strReturnedUnit As String = ""
        ' Splits on single spaces, so the input must be the value followed by one or two unit
        ' words, each separated by exactly one space. A double space adds an empty token and
        ' changes the count.
        astrNextParts = strStringToConvert.Split(New Char() {" "c})
        Select Case astrNextParts.GetUpperBound(0)
            Case 1
                strReturnedUnit = (astrNextParts(1).Trim)
            Case 2
                strReturnedUnit = (astrNextParts(1).Trim & (" " & astrNextParts(2).Trim))
            Case Else
                ' Any other token count is reported and the unit is left empty, but the value is
                ' still converted below.
                MessageBox.Show("Unexpected value encountered in ""AnalyzeMyDesign; GetMyValueFromString""")
        End Select

        strValue = astrNextParts(0).Trim
        dbl = UC.c2dbl(strValue, ciCI)
        ' The '######.######' format shows up to six decimals, drops trailing zeros and prints no
        ' leading zero, so 2.50 becomes '2.5' and 0.5 becomes '.5'.
        strTemp = dbl.ToString("######.######", ciUS)
        strReturnedValue = (strTemp & (" " & strReturnedUnit))
        Return strReturnedValue
    End Function

End Class
