Imports TeldeVan.DFMControls

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region "Private Sub CalculateDFMResult(ByVal strDFMRuleName As String)" ' #################################################################

    ''' <summary>
    ''' Computes the report values for one DFM rule. Each case finds its rule node in Doc and resets
    ''' the shared cstrStatusMessageLines, intErrorQty and intWarningQty. It then writes DFMValues,
    ''' Status_Message, ErrorQty and WarningQty under that node, saves the whole document through
    ''' SetEZPCBQuoteProperty, and sets blnDFMRuleFinished. Hole Density reads DFMValues written by
    ''' the Board Dimensions and Only Drill Tools On Drill Layers cases. Rout Data To Board Outline
    ''' reads DFMValues written by the Align Copper Layers case. Cases that Return before setting
    ''' blnDFMRuleFinished leave it unchanged.
    ''' </summary>
    Private Sub CalculateDFMResult(ByVal strDFMRuleName As String)
        ' ========================================================================================================================
        ' Routine:  CalculateDFMResult(strDFMRuleName)
        '
        '   Inputs: strDFMRuleName = The Name of the DFM Rule.
        ' ========================================================================================================================
        Select Case strDFMRuleName

            ' Each item of the first DFMResults child goes through GetDimensions and becomes one
            ' DFMValues block of Width, Height and Area. The same three values are parsed into
            ' dbl_MyPCBSizeXAxis, dbl_MyPCBSizeYAxis and dbl_MyPCBArea for later use. Any
            ' DFMValues from an earlier run is stripped before the new blocks are added.
            Case "Board Dimensions" ' ############################################

                ' These three texts are declared once for the whole case, not once per item. If an
                ' item's GetDimensions result lacks one of the names, that dimension keeps the
                ' previous item's text, or stays empty for the first item. It is still written
                ' with its unit label, for example " mm" when DFMRuleSetUnits_Size is "mm".
                Dim strMyPCBWidth As String = "", strMyPCBHeight As String = "", strMyPCBArea As String = ""

                ' Every step of this case up to the save sits inside this Try. An exception
                ' anywhere jumps straight to the Catch, and the rest of that item, the status
                ' lines and the save are all skipped. One example is a GetDimensions entry with no
                ' "|" part, which makes astrNextParts(1) throw.
                Try

                    Dim xml_BoardDimens As Xml.XmlNode  ' Here it is.
                    ' The rule node is found by its name. If the result is Nothing, or the node
                    ' has no children, everything below is skipped: no status is written and no
                    ' save is made. The rule is still marked finished after the Try.
                    xml_BoardDimens = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                    If xml_BoardDimens IsNot Nothing Then
                        If xml_BoardDimens.HasChildNodes Then
                            ' =========================================================================================================
                            ' Good Stuff
                            ' =========================================================================================================
                            If cstrStatusMessageLines.Count <> 0 Then
                                ' The status list and both counters are shared by every case of
                                ' this method, so each case empties them before it builds its own
                                ' report. Without this, lines from the previous rule would appear
                                ' in this rule's Status_Message.
                                cstrStatusMessageLines.Clear()
                            End If
                            ' Nothing in this case raises either counter. Both are written out
                            ' below as plain decimal text through ToString.
                            intErrorQty = 0
                            intWarningQty = 0
                            ' =========================================================================================================
                            ' Remove "DFMValues" nodes.
                            ' =========================================================================================================
                            Dim objDFMValueNodes As New ObjectModel.Collection(Of Integer)
                            ' Indices are gathered first and removed afterwards. Removing while
                            ' walking ChildNodes would skip the sibling that slides into each
                            ' removed slot. Any DFMValues already here is cleared so that only the
                            ' values appended below remain.
                            For intLoop = 0 To xml_BoardDimens.ChildNodes.Count - 1
                                ' Only direct children of the rule node are tested here. A
                                ' DFMValues nested further down is not touched.
                                If xml_BoardDimens.ChildNodes.Item(intLoop).Name = "DFMValues" Then
                                    ' The loop runs upward, so the indices are stored in
                                    ' increasing order. The offset arithmetic in the removal loop
                                    ' below depends on that order.
                                    objDFMValueNodes.Add(intLoop)
                                End If
                            Next
                            ' When no DFMValues exists yet, as on a first run, the removal loop is
                            ' skipped entirely.
                            If objDFMValueNodes.Count <> 0 Then
                                Dim k As Integer = 0
                                Dim xml_Root As Xml.XmlNode = Nothing
                                ' Example with three stored indices 1, 3 and 4: the removals
                                ' happen at 1, then at 3 - 1 = 2, then at 4 - 2 = 2.
                                For intLoop = 0 To objDFMValueNodes.Count - 1
                                    ' Each RemoveChild shifts the later siblings one place left,
                                    ' so the saved index is reduced by the number already removed.
                                    ' Example: DFMValues at positions 2 and 5 are removed at 2,
                                    ' then at 5 - 1 = 4.
                                    k = objDFMValueNodes.Item(intLoop) - intLoop
                                    xml_Root = xml_BoardDimens.ChildNodes.Item(k)
                                    ' RemoveChild detaches the node from Doc. It is therefore
                                    ' absent from the InnerXml that is saved below.
                                    xml_BoardDimens.RemoveChild(xml_Root)
                                Next
                            End If
                            ' =========================================================================================================

                            For Each xml_ChildNode In xml_BoardDimens.ChildNodes
                                ' Children such as Name are passed over. Only a child named
                                ' DFMResults leads to any work.
                                Select Case xml_ChildNode.Name
                                    Case "DFMResults"
                                        ' A DFMResults with no items writes nothing, not even a
                                        ' status, and no save is made. The old DFMValues have
                                        ' already been removed from Doc in memory at this point.
                                        If xml_ChildNode.HasChildNodes Then

                                            ' One DFMValues block is appended per item. A
                                            ' DFMResults holding two items therefore leaves two
                                            ' DFMValues on the rule node and two sets of dimension
                                            ' lines in the status list.
                                            For Each xml_Item In xml_ChildNode.ChildNodes
                                                '=================================================================================
                                                Dim objBoardDimens As New ObjectModel.Collection(Of String)
                                                ' GetDimensions returns "Name|value" strings. Only
                                                ' Width, Height and Area are used; other names are
                                                ' ignored.
                                                objBoardDimens = GetDimensions(xml_Item.InnerText, ciUS)
                                                ' Each entry is split on "|", with the dimension
                                                ' name before it and the value text after it.
                                                ' Example: "Width|100.5" sets strMyPCBWidth to
                                                ' "100.5".
                                                For Each strNext In objBoardDimens
                                                    ' astrNextParts is not declared in this method. Each
                                                    ' case here overwrites it with its own Split before
                                                    ' reading it.
                                                    astrNextParts = strNext.Split("|"c)
                                                    Select Case astrNextParts(0).Trim
                                                        Case "Width"
                                                            ' The trimmed text is kept as the report value
                                                            ' whether or not the parse that follows succeeds.
                                                            strMyPCBWidth = astrNextParts(1).Trim
                                                            Try
                                                                ' The value is parsed in the rule-set culture, the
                                                                ' same culture Hole Density later uses to read Area
                                                                ' back. If parsing fails, a message is shown, the
                                                                ' previous value is kept, and the text is still
                                                                ' written to the report.
                                                                dbl_MyPCBSizeXAxis = UC.c2dbl(strMyPCBWidth, m_DFMRuleSetCulture)
                                                            Catch ex As Exception
                                                                ' Only this dimension's parse is abandoned. The loop
                                                                ' carries on with the next entry of the same item.
                                                                MessageBox.Show(ex.Message)
                                                            End Try
                                                        Case "Height"
                                                            ' Height follows the same steps as Width and sets
                                                            ' dbl_MyPCBSizeYAxis.
                                                            strMyPCBHeight = astrNextParts(1).Trim
                                                            Try
                                                                dbl_MyPCBSizeYAxis = UC.c2dbl(strMyPCBHeight, m_DFMRuleSetCulture)
                                                            Catch ex As Exception
                                                                MessageBox.Show(ex.Message)
                                                            End Try
                                                        Case "Area"
                                                            strMyPCBArea = astrNextParts(1).Trim
                                                            Try
                                                                ' dbl_MyPCBArea takes the Area value that
                                                                ' GetDimensions supplies. It is not computed here
                                                                ' from the width and height parsed above.
                                                                dbl_MyPCBArea = UC.c2dbl(strMyPCBArea, m_DFMRuleSetCulture)
                                                            Catch ex As Exception
                                                                MessageBox.Show(ex.Message)
                                                            End Try
                                                    End Select
                                                Next
                                                '-----------------------------------------------------------------------------------------------------------------
                                                ' Scenario # 1: Dimensions Found!
                                                '-----------------------------------------------------------------------------------------------------------------
                                                Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")

                                                Dim xml_Width As Xml.XmlElement = Doc.CreateElement("Width")
                                                ' Example: strMyPCBWidth "100.5" with
                                                ' DFMRuleSetUnits_Size "mm" gives "100.5 mm". The
                                                ' number text is written as received and is not
                                                ' reformatted.
                                                xml_Width.InnerText = strMyPCBWidth & " " & DFMRuleSetUnits_Size
                                                ' The status line repeats the element text, so the
                                                ' report and the status always agree, for example
                                                ' "Board Width = 100.5 mm".
                                                cstrStatusMessageLines.Add("Board Width = " & xml_Width.InnerText)
                                                xml_DFMValues.AppendChild(xml_Width)

                                                Dim xml_Height As Xml.XmlElement = Doc.CreateElement("Height")
                                                xml_Height.InnerText = strMyPCBHeight & " " & DFMRuleSetUnits_Size
                                                cstrStatusMessageLines.Add("Board Height = " & xml_Height.InnerText)
                                                xml_DFMValues.AppendChild(xml_Height)

                                                Dim xml_Area As Xml.XmlElement = Doc.CreateElement("Area")
                                                ' The area text has "sq" between the value and the
                                                ' unit, for example "5000 sq mm". Hole Density later
                                                ' takes the first space-separated token of this text
                                                ' as the number.
                                                xml_Area.InnerText = strMyPCBArea & " sq " & DFMRuleSetUnits_Size
                                                cstrStatusMessageLines.Add("Board Area = " & xml_Area.InnerText)
                                                xml_DFMValues.AppendChild(xml_Area)

                                                ' The new DFMValues goes after every existing child
                                                ' of the rule node, so it ends up behind the
                                                ' DFMResults node being walked.
                                                xml_BoardDimens.AppendChild(xml_DFMValues)
                                                '-----------------------------------------------------------------------------------------------------------------
                                                '.................................................................................
                                            Next
                                            ' Finished with by doing some Status Message;
                                            If intErrorQty = 0 Then
                                                ' intErrorQty was reset above and nothing in this
                                                ' case changes it, so "OK" follows the Width, Height
                                                ' and Area lines.
                                                cstrStatusMessageLines.Add("OK")
                                            End If
                                            ' Status_Message collects one StatusLine per entry of
                                            ' cstrStatusMessageLines, in list order: here the
                                            ' three dimension lines and then "OK".
                                            Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                            For Each strNext In cstrStatusMessageLines
                                                Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                                xml_Status.InnerText = strNext
                                                xml_StatusNode.AppendChild(xml_Status)
                                            Next
                                            xml_BoardDimens.AppendChild(xml_StatusNode)
                                            ' Only DFMValues was removed earlier. Any
                                            ' Status_Message, ErrorQty and WarningQty from an
                                            ' earlier run stay in place, and this new set is added
                                            ' after them.
                                            Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                            xml_ErrorQty.InnerText = intErrorQty.ToString
                                            xml_BoardDimens.AppendChild(xml_ErrorQty)
                                            Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                            xml_WarningQty.InnerText = intWarningQty.ToString
                                            xml_BoardDimens.AppendChild(xml_WarningQty)
                                            ' This saves the whole document, not just this rule
                                            ' node: the argument is the form name, a "|" and
                                            ' Doc.InnerXml. Every case repeats this step after
                                            ' updating its node.
                                            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                                        End If
                                        ' Only the first DFMResults is used. Leaving here also
                                        ' stops the walk before it reaches the DFMValues,
                                        ' Status_Message, ErrorQty and WarningQty nodes appended
                                        ' to this same node during the loop.
                                        Exit For
                                End Select
                            Next
                        End If
                    End If

                Catch ex As Exception
                    ' Only the exception text is shown. By this point Doc may already have lost
                    ' its old DFMValues in memory without the save having run.
                    MessageBox.Show(ex.Message)
                End Try
                ' This line is outside the Try, so the rule is marked finished even when reading
                ' the results threw.
                blnDFMRuleFinished = True

            ' Each item of the first DFMResults is classified by its first four characters: "None"
            ' means no outline, "Open" means a gap with its position, and "Clos" means a closed
            ' outline. This case writes status lines and ErrorQty but produces no DFMValues.
            Case "Outline Is Unbroken Path" ' ############################################

                ' These hold the position of the open. If a parse fails, they keep 0.0 or the
                ' values of an earlier item, and the status then shows those values.
                Dim dbl_X As Double = 0.0, dbl_Y As Double = 0.0
                ' This case has no Try of its own. An exception here, for example from Substring
                ' on an item shorter than four characters, leaves the method without saving and
                ' without setting blnDFMRuleFinished.
                Dim xml_OutlineIsUnbrokenPath As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Outline Is Unbroken Path")
                ' A missing node, or one with no children, writes nothing but still reaches the
                ' finished flag below.
                If xml_OutlineIsUnbrokenPath IsNot Nothing Then
                    If xml_OutlineIsUnbrokenPath.HasChildNodes Then
                        For Each xml_ChildNode In xml_OutlineIsUnbrokenPath.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                ' =========================================================================================================
                                ' Good Stuff
                                ' =========================================================================================================
                                If cstrStatusMessageLines.Count <> 0 Then
                                    ' This reset sits inside the DFMResults branch. A node without
                                    ' a DFMResults child therefore leaves the shared list and
                                    ' counters untouched.
                                    cstrStatusMessageLines.Clear()
                                End If
                                intErrorQty = 0
                                intWarningQty = 0
                                ' =========================================================================================================
                                For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                    '=================================================================================================================
                                    ' Scenario # 1: No Outline Layer and/or No Path Found!
                                    '=================================================================================================================
                                    Dim strOutline As String = xml_Item.InnerText.Substring(0, 4)
                                    ' Example: "Open, 1.25, 3.5" gives the prefix "Open". Any
                                    ' other prefix reaches Case Else, which returns early.
                                    Select Case strOutline
                                        Case "None"
                                            ' The count is set rather than added to, so ErrorQty
                                            ' stays at 1 however many items report a missing
                                            ' outline.
                                            intErrorQty = 1
                                            cstrStatusMessageLines.Add("No Board Outline was Found")
                                        Case "Open"
                                            ' An open item is comma-separated, with X in field 1
                                            ' and Y in field 2. Both use "." decimals and are read
                                            ' with ciUS.
                                            astrNextParts = xml_Item.InnerText.Split(","c)
                                            ' Example: "Open, 1.25, 3.5" splits into "Open", "
                                            ' 1.25" and " 3.5", and the Trim calls remove the
                                            ' spaces. An item with fewer than three fields throws
                                            ' here, outside any Try.
                                            Dim strX As String = astrNextParts(1).Trim
                                            Dim strY As String = astrNextParts(2).Trim
                                            Try
                                                dbl_X = UC.c2dbl(strX, ciUS)
                                                dbl_Y = UC.c2dbl(strY, ciUS)
                                            Catch ex As Exception
                                                ' If either coordinate fails to parse, the message
                                                ' is shown and the status below still reports
                                                ' whatever dbl_X and dbl_Y hold at that point.
                                                MessageBox.Show(ex.Message)
                                            End Try
                                            ' Between three and six decimals are shown, with the
                                            ' rule-set culture's group separators. Example: 1234.5
                                            ' becomes "1,234.500" under en-US. The values are not
                                            ' converted, so they are labelled with strVMEZUnits.
                                            strX = dbl_X.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            strY = dbl_Y.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            ' The count is set rather than incremented, so several
                                            ' problem items still give an ErrorQty of 1.
                                            intErrorQty = 1
                                            cstrStatusMessageLines.Add("The Board Outline contains one or more opens.")
                                            ' Example: when strVMEZUnits is "in", the line reads
                                            ' "The first open is found at X = 1.250 in, Y = 3.500
                                            ' in."
                                            cstrStatusMessageLines.Add("The first open is found at X = " & strX & " " & strVMEZUnits & _
                                                                       ", Y = " & strY & " " & strVMEZUnits & ".")
                                        Case "Clos"
                                            '----------------------------------------------------------------------
                                            If xml_ChildNode.ChildNodes.Count > 1 Then
                                                ' xml_ChildNode is still the DFMResults node here,
                                                ' so this counts its items, not the rule node's
                                                ' children. A single "Clos" item with nothing beside
                                                ' it passes. The check runs for each "Clos" item, so
                                                ' two such items add these two lines twice.
                                                cstrStatusMessageLines.Add("There are elements other than the Board Outline")
                                                cstrStatusMessageLines.Add("located on the Board Outline layer.")
                                                intErrorQty = 1
                                            End If
                                            '----------------------------------------------------------------------
                                        Case Else
                                            MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; CalculateDFMResult;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            ' An unknown prefix leaves without writing a status,
                                            ' saving, or setting blnDFMRuleFinished.
                                            Return
                                    End Select
                                    '.................................................................................................................
                                Next
                                '=====================================================================================================================
                                ' Finished with a Status Message;
                                If intErrorQty = 0 Then
                                    ' "OK" is added only when every item was a "Clos" in a
                                    ' one-item DFMResults, or when DFMResults was empty, because
                                    ' only then is intErrorQty still 0.
                                    cstrStatusMessageLines.Add("OK")
                                End If
                                Dim xml_Status_Message As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                For Each strNext In cstrStatusMessageLines
                                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                    xml_Status.InnerText = strNext
                                    xml_Status_Message.AppendChild(xml_Status)
                                Next
                                ' As in Board Dimensions, earlier Status_Message, ErrorQty and
                                ' WarningQty nodes are not removed. This set is appended after
                                ' them.
                                xml_OutlineIsUnbrokenPath.AppendChild(xml_Status_Message)
                                Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                xml_ErrorQty.InnerText = intErrorQty.ToString
                                xml_OutlineIsUnbrokenPath.AppendChild(xml_ErrorQty)
                                Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                xml_WarningQty.InnerText = intWarningQty.ToString
                                xml_OutlineIsUnbrokenPath.AppendChild(xml_WarningQty)
                                ' The save runs once for this case, after the counts are written,
                                ' and only on the DFMResults path.
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                                ' =========================================================================================================
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' This line is also reached when the node is missing or has no DFMResults child.
                ' In that case nothing has been saved.
                blnDFMRuleFinished = True

            ' The error count builds up in two passes. First, every item of this rule's own
            ' DFMResults adds an error. Then each tool listed under Only Preset Sizes is checked
            ' against the drill layer it sits on, and each mismatch adds another. The tool list,
            ' hole totals and smallest sizes go into a new DFMValues.
            Case "Only Drill Tools On Drill Layers" ' ############################################

                Dim xml_OnlyDrillToolsOnDrillLayers As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                If xml_OnlyDrillToolsOnDrillLayers IsNot Nothing Then
                    ' When the node has no children, the reset below is skipped. intErrorQty and
                    ' the status list then carry over from the previous rule into this rule's
                    ' report.
                    If xml_OnlyDrillToolsOnDrillLayers.HasChildNodes Then
                        ' =========================================================================================================
                        ' Good Stuff
                        ' =========================================================================================================
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        ' =========================================================================================================
                        Dim intPlatedCount As Integer = 0
                        ' These two tallies feed only the status lines below. The error count is
                        ' raised separately for every item, whatever its status.
                        Dim intNonPlatedCount As Integer = 0
                        '-----------------------------------------------------------------------------------------------------------------
                        For Each xml_ChildNode In xml_OnlyDrillToolsOnDrillLayers.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    '=============================================================================================
                                    ' Scenario # 1: Unmapped Tools and/or NonPlated Tools Found!
                                    '=============================================================================================
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        ' Every item counts as an error, including one whose
                                        ' status is neither Unmapped nor NotNC. Only those two
                                        ' statuses are broken down in the status lines.
                                        intErrorQty += 1
                                        ' Only the first comma field is used in this pass. The
                                        ' rest of the item text is ignored here.
                                        astrNextParts = xml_Item.InnerText.Split(","c)
                                        Dim strToolStatus = astrNextParts(0).Trim
                                        Select Case strToolStatus
                                            Case "Unmapped"
                                                ' intPlatedCount tallies "Unmapped" items;
                                                ' intNonPlatedCount below tallies "NotNC" items.
                                                intPlatedCount += 1
                                            Case "NotNC"
                                                intNonPlatedCount += 1
                                        End Select
                                    Next
                                    '.............................................................................................
                                    '---------------------------------------------------------------------------------------------
                                    If intPlatedCount <> 0 Then
                                        If intPlatedCount = 1 Then
                                            cstrStatusMessageLines.Add(intPlatedCount.ToString & " ""Unmapped"" error found.")
                                        Else
                                            cstrStatusMessageLines.Add(intPlatedCount.ToString & " ""Unmapped"" errors found.")
                                        End If
                                    End If
                                    '---------------------------------------------------------------------------------------------
                                    If intNonPlatedCount <> 0 Then
                                        If intNonPlatedCount = 1 Then
                                            cstrStatusMessageLines.Add(intNonPlatedCount.ToString & " ""NotNC"" error found.")
                                        Else
                                            cstrStatusMessageLines.Add(intNonPlatedCount.ToString & " ""NotNC"" errors found.")
                                        End If
                                    End If
                                    '---------------------------------------------------------------------------------------------
                                End If
                                ' Only the first DFMResults is read.
                                Exit For
                                '---------------------------------------------------------------------------------------------
                            End If
                        Next
                        '================================================================================================================================================
                    End If
                End If
                '================================================================================================================================================
                Dim intUsedPlatedToolsOnNonPlatedDrill As Integer = 0, intUsedNonPlatedToolsOnPlatedDrill As Integer = 0
                ' From here on the rule node is used without a Nothing check, so "Only Drill Tools
                ' On Drill Layers" must exist in Doc for this case to complete.
                Dim strLayerType As String = "", strToolCodeNumber1 As String = "", strToolDiameterString As String = "", strToolType As String = "", strHoleCountString As String = _
                    "", strToolUnits As String = ""
                ' 1000.0 means no tool has been seen yet. If it is still 1000.0 at the end, the
                ' smallest size is written as an empty string.
                Dim dblToolDiameter As Double = 0.0, dblSmallestPlatedToolSize As Double = 1000.0, intTotalPlatedToolsHoleCount As Integer = 0
                ' This holds the formatted smallest PlatedDrills size. It stays empty when no
                ' PlatedDrills tool is seen.
                Dim strSmallestPlatDrillSize As String = ""
                Dim intTotalNonPlatedToolsHoleCount As Integer = 0
                Dim dblSmallestNonPlatedToolSize As Double = 1000.0, strSmallestNonPlatDrillSize As String = ""
                ' =========================================================================================================
                Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                ' Any DFMValues left by an earlier run stays in place, and this new one is
                ' appended after it.
                xml_OnlyDrillToolsOnDrillLayers.AppendChild(xml_DFMValues)
                ' =========================================================================================================
                '=========================================================================================================================================================
                ' ToolCodes
                '=========================================================================================================================================================
                Dim xml_ToolCodes = Doc.CreateElement("ToolCodes")
                ' ToolCodes is attached to DFMValues at once and filled in place, so each
                ' NewToolCode added later lands inside it.
                xml_DFMValues.AppendChild(xml_ToolCodes)
                ' The tool list is read from the DFMResults of the "Only Preset Sizes" node, not
                ' from this rule's node. That case rebuilds its DFMResults from the same item
                ' texts, so this read works whether it runs before or after that case.
                Dim xml_OnlyPresetSizes As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Preset Sizes")
                ' With no Only Preset Sizes node, or one without children, ToolCodes stays empty.
                ' Both totals are then written as 0 and both smallest sizes as empty text.
                If xml_OnlyPresetSizes IsNot Nothing Then
                    If xml_OnlyPresetSizes.HasChildNodes Then
                        '-----------------------------------------------------------------------------------------------------------------
                        For Each xml_ChildNode As Xml.XmlNode In xml_OnlyPresetSizes.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                ' An empty DFMResults adds no mismatch errors and no mismatch
                                ' status lines.
                                If xml_ChildNode.HasChildNodes Then
                                    '=============================================================================================
                                    ' Scenario # 1: Unmapped Tools and/or NonPlated Tools Found!
                                    '=============================================================================================
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        ' Each item needs six comma fields: layer type, tool code,
                                        ' diameter, hole count, tool type and units. A shorter
                                        ' item throws, and nothing in this case catches it.
                                        strNext = xml_Item.InnerText
                                        ' Example item: "PlatedDrills,T01,0.0135,42,Plated,in"
                                        ' gives layer type PlatedDrills, tool code T01, diameter
                                        ' 0.0135, 42 holes, tool type Plated and units in.
                                        astrNextParts = strNext.Split(","c)
                                        strLayerType = astrNextParts(0).Trim
                                        strToolCodeNumber1 = astrNextParts(1).Trim
                                        strToolDiameterString = astrNextParts(2).Trim
                                        strHoleCountString = astrNextParts(3).Trim
                                        strToolType = astrNextParts(4).Trim
                                        strToolUnits = astrNextParts(5).Trim

                                        '=============================================================================================
                                        Dim xml_NewToolCode = Doc.CreateElement("NewToolCode")
                                        ' NewToolCode is attached before its children are built,
                                        ' so ToolCodes keeps the tools in item order.
                                        xml_ToolCodes.AppendChild(xml_NewToolCode)

                                        Dim xml_LayerType = Doc.CreateElement("LayerType")
                                        ' The layer type text is copied as it is. Only
                                        ' PlatedDrills and NonPlatedDrills take part in the checks
                                        ' further down.
                                        xml_LayerType.InnerText = strLayerType
                                        xml_NewToolCode.AppendChild(xml_LayerType)

                                        Dim xml_ToolCodeNumber = Doc.CreateElement("ToolCodeNumber")
                                        xml_ToolCodeNumber.InnerText = strToolCodeNumber1
                                        xml_NewToolCode.AppendChild(xml_ToolCodeNumber)

                                        Dim xml_ToolDiameter = Doc.CreateElement("ToolDiameter")
                                        ' The diameter text uses "." decimals and is read with
                                        ' ciUS. It is converted only when its units differ from
                                        ' the drill units, and the converted value is rounded to 5
                                        ' places, so a result such as 0.34290000000000004 is
                                        ' stored as 0.3429.
                                        dblToolDiameter = UC.c2dbl(strToolDiameterString, ciUS)
                                        ' Example: item units "in" with m_DFMRuleSetUnits_Drill
                                        ' "in" skip the conversion and the rounding. The value
                                        ' then keeps the decimals of the item text until the
                                        ' formatting below.
                                        If strToolUnits <> m_DFMRuleSetUnits_Drill Then
                                            dblToolDiameter = UC.ConvertNumber(dblToolDiameter, strToolUnits, m_DFMRuleSetUnits_Drill)
                                            dblToolDiameter = Math.Round(dblToolDiameter, 5)
                                        End If
                                        ' The smallest sizes are tracked by the layer the tool
                                        ' sits on. The hole totals further down follow the tool
                                        ' type instead, so a mismatched tool counts toward the
                                        ' other kind's total.
                                        Select Case strLayerType
                                            Case "PlatedDrills"
                                                ' The test uses "<=", so an equal diameter still
                                                ' replaces the minimum, with no visible effect. A
                                                ' diameter of 1000.0 or more leaves 1000.0 in place,
                                                ' which later counts as no tool seen and writes an
                                                ' empty size.
                                                If dblToolDiameter <= dblSmallestPlatedToolSize Then
                                                    dblSmallestPlatedToolSize = dblToolDiameter
                                                End If
                                            Case "NonPlatedDrills"
                                                If dblToolDiameter <= dblSmallestNonPlatedToolSize Then
                                                    dblSmallestNonPlatedToolSize = dblToolDiameter
                                                End If
                                        End Select

                                        ' The number of decimals depends on the drill units: "in"
                                        ' and "cm" show one to four, "mil" shows one, and "mm"
                                        ' shows one or two. Example: 0.3429 mm becomes "0.34". For
                                        ' any other unit a message is shown, and the raw report
                                        ' text from the item is kept with the drill unit appended.
                                        Select Case m_DFMRuleSetUnits_Drill
                                            ' Example under "in": 0.0135 becomes "0.0135" and 0.5
                                            ' becomes "0.5". At least one decimal is always shown.
                                            Case "in"
                                                strToolDiameterString = dblToolDiameter.ToString("####0.0###", m_DFMRuleSetCulture)
                                            ' Under "mil" exactly one decimal is shown: 13.5 stays
                                            ' "13.5" and 13 becomes "13.0".
                                            Case "mil"
                                                strToolDiameterString = dblToolDiameter.ToString("####0.0", m_DFMRuleSetCulture)
                                            Case "cm"
                                                strToolDiameterString = dblToolDiameter.ToString("####0.0###", m_DFMRuleSetCulture)
                                            Case "mm"
                                                strToolDiameterString = dblToolDiameter.ToString("####0.0#", m_DFMRuleSetCulture)
                                            ' This Select runs inside the item loop, so with an
                                            ' unknown drill unit the message appears once for
                                            ' every tool in the list.
                                            Case Else
                                                MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; CalculateDFMResult.", "Alert to programmer!", _
                                                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        End Select
                                        ' Example: "0.34" with drill units "mm" gives "0.34 mm".
                                        xml_ToolDiameter.InnerText = strToolDiameterString & " " & m_DFMRuleSetUnits_Drill
                                        xml_NewToolCode.AppendChild(xml_ToolDiameter)

                                        Dim xml_HoleCount = Doc.CreateElement("HoleCount")
                                        ' The hole count text is stored unchanged. It becomes a
                                        ' number only for the totals below, where CInt throws on
                                        ' text that is not numeric and nothing in this case
                                        ' catches it.
                                        xml_HoleCount.InnerText = strHoleCountString
                                        xml_NewToolCode.AppendChild(xml_HoleCount)

                                        Dim xml_ToolType = Doc.CreateElement("ToolType")
                                        xml_ToolType.InnerText = strToolType
                                        xml_NewToolCode.AppendChild(xml_ToolType)
                                        '=============================================================================================
                                        Select Case strLayerType
                                            ' A tool on PlatedDrills must have tool type "Plated".
                                            ' Any other type, including an empty one, counts as a
                                            ' non-plated tool on a plated layer. Example: 12 holes
                                            ' of type "Non-plated" here add 12 to the non-plated
                                            ' total and one error.
                                            Case "PlatedDrills"
                                                '------------------------------------------------------------------
                                                If strToolType <> "Plated" Then
                                                    '--------------------------------------------------------------
                                                    intTotalNonPlatedToolsHoleCount += CInt(strHoleCountString)
                                                    '--------------------------------------------------------------
                                                    intUsedNonPlatedToolsOnPlatedDrill += 1
                                                    ' Mismatches add to the count already raised by the
                                                    ' first pass over this rule's own DFMResults, so
                                                    ' ErrorQty is the sum of both passes.
                                                    intErrorQty += 1
                                                    '--------------------------------------------------------------
                                                Else
                                                    '--------------------------------------------------------------
                                                    intTotalPlatedToolsHoleCount += CInt(strHoleCountString)
                                                    '--------------------------------------------------------------
                                                End If
                                                '------------------------------------------------------------------
                                            Case "NonPlatedDrills"
                                                '------------------------------------------------------------------
                                                If strToolType <> "Non-plated" Then
                                                    '--------------------------------------------------------------
                                                    intTotalPlatedToolsHoleCount += CInt(strHoleCountString)
                                                    '--------------------------------------------------------------
                                                    intUsedPlatedToolsOnNonPlatedDrill += 1
                                                    ' On a NonPlatedDrills layer the type must read
                                                    ' "Non-plated", with the hyphen. "Plated", or any
                                                    ' other spelling, counts as a plated tool on a
                                                    ' non-plated layer.
                                                    intErrorQty += 1
                                                    '--------------------------------------------------------------
                                                Else
                                                    '--------------------------------------------------------------
                                                    intTotalNonPlatedToolsHoleCount += CInt(strHoleCountString)
                                                    '--------------------------------------------------------------
                                                End If
                                                '------------------------------------------------------------------
                                        End Select
                                    Next
                                    '.............................................................................................
                                    '---------------------------------------------------------------------------------------------
                                    If intUsedNonPlatedToolsOnPlatedDrill <> 0 Then
                                        If intUsedNonPlatedToolsOnPlatedDrill = 1 Then
                                            cstrStatusMessageLines.Add(intUsedNonPlatedToolsOnPlatedDrill.ToString & _
                                                                       " ""NonPlated"" tool found on ""Plated Drills"" layer.")
                                        Else
                                            cstrStatusMessageLines.Add(intUsedNonPlatedToolsOnPlatedDrill.ToString & _
                                                                       " ""NonPlated"" tools found on ""Plated Drills"" layer.")
                                        End If
                                    End If
                                    '---------------------------------------------------------------------------------------------
                                    If intUsedPlatedToolsOnNonPlatedDrill <> 0 Then
                                        If intUsedPlatedToolsOnNonPlatedDrill = 1 Then
                                            cstrStatusMessageLines.Add(intUsedPlatedToolsOnNonPlatedDrill.ToString & _
                                                                       " ""Plated"" tool found on ""NonPlated Drills"" layer.")
                                        Else
                                            cstrStatusMessageLines.Add(intUsedPlatedToolsOnNonPlatedDrill.ToString & _
                                                                       " ""Plated"" tools found on ""NonPlated Drills"" layer.")
                                        End If
                                    End If
                                    '---------------------------------------------------------------------------------------------
                                End If
                                '.............................................................................................
                            End If
                        Next
                    End If
                End If
                '===================================================================================================================================================    
                Dim xml_TotalPlatedDrillsHoleCount = Doc.CreateElement("TotalPlatedDrillsHoleCount")
                ' This is a whole number with no group separators, so Hole Density can read it
                ' back with CInt.
                xml_TotalPlatedDrillsHoleCount.InnerText = intTotalPlatedToolsHoleCount.ToString("#######0", m_DFMRuleSetCulture)
                ' Example: 1234 holes become "1234". The format adds no group separators and no
                ' decimals.
                xml_DFMValues.AppendChild(xml_TotalPlatedDrillsHoleCount)

                Dim xml_SmallestPlatedDrillSize = Doc.CreateElement("SmallestPlatedDrillSize")
                ' 1000.0 means no PlatedDrills tool was seen, in which case the element is written
                ' empty.
                If Not dblSmallestPlatedToolSize = 1000.0 Then
                    Select Case m_DFMRuleSetUnits_Drill
                        Case "in"
                            ' The formatting here repeats the per-tool rule above, so the smallest
                            ' size looks the same as that tool's ToolDiameter text.
                            strSmallestPlatDrillSize = dblSmallestPlatedToolSize.ToString("####0.0###", m_DFMRuleSetCulture)
                        Case "mil"
                            strSmallestPlatDrillSize = dblSmallestPlatedToolSize.ToString("####0.0", m_DFMRuleSetCulture)
                        Case "cm"
                            strSmallestPlatDrillSize = dblSmallestPlatedToolSize.ToString("####0.0###", m_DFMRuleSetCulture)
                        Case "mm"
                            strSmallestPlatDrillSize = dblSmallestPlatedToolSize.ToString("####0.0#", m_DFMRuleSetCulture)
                        ' With an unknown drill unit the size text stays empty, and the element
                        ' receives only a space and the unit name.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; CalculateDFMResult.", "Alert to programmer!", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    xml_SmallestPlatedDrillSize.InnerText = strSmallestPlatDrillSize & " " & m_DFMRuleSetUnits_Drill
                Else
                    xml_SmallestPlatedDrillSize.InnerText = ""
                End If
                xml_DFMValues.AppendChild(xml_SmallestPlatedDrillSize)

                Dim xml_TotalNonPlatedDrillsHoleCount = Doc.CreateElement("TotalNonPlatedDrillsHoleCount")
                xml_TotalNonPlatedDrillsHoleCount.InnerText = intTotalNonPlatedToolsHoleCount.ToString("#######0", m_DFMRuleSetCulture)
                ' The four values are written in the order plated total, plated smallest,
                ' non-plated total, non-plated smallest.
                xml_DFMValues.AppendChild(xml_TotalNonPlatedDrillsHoleCount)
                ' Here "OK" depends on there being no status lines, not on intErrorQty.
                If cstrStatusMessageLines.Count = 0 Then
                    cstrStatusMessageLines.Add("OK")
                End If

                Dim xml_SmallestNonPlatedDrillSize = Doc.CreateElement("SmallestNonPlatedDrillSize")
                If Not dblSmallestNonPlatedToolSize = 1000.0 Then
                    Select Case m_DFMRuleSetUnits_Drill
                        Case "in"
                            strSmallestNonPlatDrillSize = dblSmallestNonPlatedToolSize.ToString("####0.0###", m_DFMRuleSetCulture)
                        Case "mil"
                            strSmallestNonPlatDrillSize = dblSmallestNonPlatedToolSize.ToString("####0.0", m_DFMRuleSetCulture)
                        Case "cm"
                            strSmallestNonPlatDrillSize = dblSmallestNonPlatedToolSize.ToString("####0.0###", m_DFMRuleSetCulture)
                        Case "mm"
                            strSmallestNonPlatDrillSize = dblSmallestNonPlatedToolSize.ToString("####0.0#", m_DFMRuleSetCulture)
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; CalculateDFMResult.", "Alert to programmer!", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                    xml_SmallestNonPlatedDrillSize.InnerText = strSmallestNonPlatDrillSize & " " & m_DFMRuleSetUnits_Drill
                Else
                    xml_SmallestNonPlatedDrillSize.InnerText = ""
                End If
                xml_DFMValues.AppendChild(xml_SmallestNonPlatedDrillSize)
                '==================================================================================================================================================== 

                Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                ' Each status line becomes one StatusLine. With no own items and no mismatches,
                ' the list holds just "OK".
                For Each strNext In cstrStatusMessageLines
                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                    xml_Status.InnerText = strNext
                    xml_StatusNode.AppendChild(xml_Status)
                Next
                ' As in the other cases, Status_Message, ErrorQty and WarningQty are appended
                ' without removing older copies from the node.
                xml_OnlyDrillToolsOnDrillLayers.AppendChild(xml_StatusNode)

                Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                xml_ErrorQty.InnerText = intErrorQty.ToString
                xml_OnlyDrillToolsOnDrillLayers.AppendChild(xml_ErrorQty)

                Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                xml_WarningQty.InnerText = intWarningQty.ToString
                xml_OnlyDrillToolsOnDrillLayers.AppendChild(xml_WarningQty)
                ' The save includes the new DFMValues with its totals, which Hole Density later
                ' reads back from Doc.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)

                blnDFMRuleFinished = True
                '=====================================================================================================================================================
                Return
                '=====================================================================================================================================================

            Case "Drill Data Is Correct Size" ' ############################################

                '---------------------------------------------------------------------------------------------------------------------------------------------------------
                Dim strPlatedDrillsWidth As String = "", strPlatedDrillsHeight As String = "", strPlatedDrillsArea As String = ""
                ' Each item of the first non-empty DFMResults child yields one DFMValues holding
                ' the layer name and the width, height and area texts from GetDimensions. No check
                ' raises a count here.
                Try
                    ' Any exception in the lookup, the parsing or the save lands in the Catch
                    ' below, and the rest of the case is skipped.
                    Dim xml_DrillDataIsCorrectSize As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Data Is Correct Size")
                    If xml_DrillDataIsCorrectSize IsNot Nothing Then
                        If xml_DrillDataIsCorrectSize.HasChildNodes Then
                            ' =========================================================================================================
                            ' Good Stuff
                            ' =========================================================================================================
                            If cstrStatusMessageLines.Count <> 0 Then
                                cstrStatusMessageLines.Clear()
                            End If
                            intErrorQty = 0
                            intWarningQty = 0
                            ' Unlike Board Dimensions, old DFMValues are not removed here. Each
                            ' run appends a further set after the existing children.
                            For Each xml_ChildNode In xml_DrillDataIsCorrectSize.ChildNodes
                                If xml_ChildNode.Name = "DFMResults" Then
                                    ' An empty DFMResults is passed over and the walk moves on to
                                    ' the next child, because the Exit For sits inside this
                                    ' branch.
                                    If xml_ChildNode.HasChildNodes Then
                                        For Each xml_Item In xml_ChildNode.ChildNodes
                                            '=================================================================================================================
                                            ' Scenario # 1:
                                            '=================================================================================================================
                                            Dim strLayerName As String = ""
                                            Dim objDrillDataDimens As New ObjectModel.Collection(Of String)
                                            ' Example: an item beginning "3," gives strNumber "3".
                                            ' That number goes to GetLayerNameOf together with
                                            ' cstrLayerNames.
                                            Dim astrParts() As String = xml_Item.InnerText.Split(","c)
                                            Dim strNumber As String = astrParts(0).Trim
                                            ' The first comma field of the item is passed to
                                            ' GetLayerNameOf as a layer number.
                                            strLayerName = GetLayerNameOf(strNumber, cstrLayerNames)
                                            ' GetDimensions receives the whole item text,
                                            ' including the leading layer number, together with
                                            ' ciUS.
                                            objDrillDataDimens = GetDimensions(xml_Item.InnerText, ciUS)
                                            For Each strNext In objDrillDataDimens
                                                astrNextParts = strNext.Split("|"c)
                                                Select Case astrNextParts(0).Trim
                                                    Case "Width"
                                                        ' Unlike in Board Dimensions, these strings are not
                                                        ' parsed; the unit label is appended and the text is
                                                        ' written as it is.
                                                        strPlatedDrillsWidth = astrNextParts(1).Trim & " " & DFMRuleSetUnits_Size
                                                    Case "Height"
                                                        strPlatedDrillsHeight = astrNextParts(1).Trim & " " & DFMRuleSetUnits_Size
                                                    Case "Area"
                                                        ' Example: "2500" with DFMRuleSetUnits_Size "mm"
                                                        ' gives "2500 sq mm".
                                                        strPlatedDrillsArea = astrNextParts(1).Trim & " sq " & DFMRuleSetUnits_Size
                                                End Select
                                            Next
                                            '-----------------------------------------------------------------------------------------------------------------
                                            ' Scenario # 1: Dimensions Found!
                                            '-----------------------------------------------------------------------------------------------------------------
                                            Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")

                                            ' In each block LayerName comes first, followed by
                                            ' Width, Height and Area.
                                            Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                                            xml_LayerName.InnerText = strLayerName
                                            xml_DFMValues.AppendChild(xml_LayerName)

                                            Dim xml_Width As Xml.XmlElement = Doc.CreateElement("Width")
                                            xml_Width.InnerText = strPlatedDrillsWidth
                                            xml_DFMValues.AppendChild(xml_Width)

                                            Dim xml_Height As Xml.XmlElement = Doc.CreateElement("Height")
                                            xml_Height.InnerText = strPlatedDrillsHeight
                                            xml_DFMValues.AppendChild(xml_Height)

                                            Dim xml_Area As Xml.XmlElement = Doc.CreateElement("Area")
                                            xml_Area.InnerText = strPlatedDrillsArea
                                            xml_DFMValues.AppendChild(xml_Area)

                                            ' Each block is appended directly to the rule node,
                                            ' after any children it already had.
                                            xml_DrillDataIsCorrectSize.AppendChild(xml_DFMValues)
                                            '-----------------------------------------------------------------------------------------------------------------
                                            '.................................................................................
                                        Next
                                        ' Finished with by doing some Status Message;
                                        If intErrorQty = 0 Then
                                            ' No check in this case raises intErrorQty, so "OK" is
                                            ' the only status line written.
                                            cstrStatusMessageLines.Add("OK")
                                        End If
                                        Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                        For Each strNext In cstrStatusMessageLines
                                            Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                            xml_Status.InnerText = strNext
                                            xml_StatusNode.AppendChild(xml_Status)
                                        Next
                                        xml_DrillDataIsCorrectSize.AppendChild(xml_StatusNode)
                                        Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                        xml_ErrorQty.InnerText = intErrorQty.ToString
                                        xml_DrillDataIsCorrectSize.AppendChild(xml_ErrorQty)
                                        Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                        xml_WarningQty.InnerText = intWarningQty.ToString
                                        xml_DrillDataIsCorrectSize.AppendChild(xml_WarningQty)
                                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                                        ' Only the first DFMResults is used.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                    ' Only the message is shown. Whatever was appended to Doc before the exception
                    ' stays in memory, and the save may not have run.
                    MessageBox.Show(ex.Message)
                End Try
                ' This line is outside the Try, so the rule is finished even after an exception.
                blnDFMRuleFinished = True

            ' The node is cleared and rebuilt from its own first DFMResults. The result texts are
            ' kept, while other children, such as an older Status_Message, are dropped. Only Drill
            ' Tools On Drill Layers reads these items for its tool list.
            Case "Only Preset Sizes" ' ############################################

                Dim strToolCodeNumber As String = "", strToolCodeShape As String = "", strToolCodeSize As String = ""
                Dim dblMyDrillSize As Double = 0.0
                Dim strLayerNumber As String = "", strUnits As String = "", strDrillSize As String = "", strDrillSizeTol As String = ""
                Dim intErrorIndex As Integer = 0, intWarningIndex As Integer = 0
                Dim xml_OnlyPresetSizes As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Preset Sizes")
                ' A missing or empty node leaves Doc unchanged and unsaved, but the rule is still
                ' marked finished.
                If xml_OnlyPresetSizes IsNot Nothing Then
                    If xml_OnlyPresetSizes.HasChildNodes Then
                        '----------------------------------------------------------
                        ' Good Stuff
                        '----------------------------------------------------------
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        '----------------------------------------------------------
                        Dim objDFMResults As New ObjectModel.Collection(Of String)
                        For Each xml_ChildNode In xml_OnlyPresetSizes.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                ' The item texts are copied out first because RemoveAll below
                                ' drops the DFMResults node along with everything else.
                                For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                    ' Only the text of each item is copied. Any attributes or
                                    ' nested markup inside an item do not survive the rebuild.
                                    objDFMResults.Add(xml_Item.InnerText)
                                Next
                                ' Exit For stops at the first DFMResults. Items in any later
                                ' DFMResults are lost in the RemoveAll below.
                                Exit For
                            End If
                        Next
                        ' RemoveAll clears every child and attribute of the rule node. The node is
                        ' rebuilt in the order Name, DFMResults, Status_Message, ErrorQty,
                        ' WarningQty, with each result renamed to "Item".
                        xml_OnlyPresetSizes.RemoveAll()
                        '----------------------------------------------------------
                        ' <Name>Only Preset Sizes</Name>
                        '----------------------------------------------------------
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Only Preset Sizes"
                        ' Name is restored first, since RemoveAll also removed it.
                        xml_OnlyPresetSizes.AppendChild(xml_Name)
                        '----------------------------------------------------------
                        ' <DFMResults>...</DFMResults>
                        '----------------------------------------------------------
                        Dim xml_DFMResults As Xml.XmlNode = Doc.CreateElement("DFMResults")
                        For Each strNext In objDFMResults
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                            xml_Item.InnerText = strNext
                            xml_DFMResults.AppendChild(xml_Item)
                        Next
                        ' With no items copied, DFMResults is still written, as an empty element.
                        xml_OnlyPresetSizes.AppendChild(xml_DFMResults)
                        '----------------------------------------------------------
                        ' <Status_Message>...</Status_Message>
                        '----------------------------------------------------------
                        Dim xml_Status_Message As Xml.XmlNode = Doc.CreateElement("Status_Message")
                        ' No line is added in this case after the status list is cleared, so
                        ' Status_Message is written with no StatusLine and ErrorQty is 0.
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                            xml_Status.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Status)
                        Next
                        xml_OnlyPresetSizes.AppendChild(xml_Status_Message)
                        Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                        xml_ErrorQty.InnerText = intErrorQty.ToString
                        xml_OnlyPresetSizes.AppendChild(xml_ErrorQty)
                        Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                        xml_WarningQty.InnerText = intWarningQty.ToString
                        xml_OnlyPresetSizes.AppendChild(xml_WarningQty)
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If
                blnDFMRuleFinished = True
                Return

            ' Each item is a pair of holes on one drill layer. Every pair adds one error. Status
            ' lines are written only for the first pair met on PlatedDrills and the first met on
            ' NonPlatedDrills. Each reported pair is labelled overlapping or intersecting by
            ' comparing its centre distance with the smaller diameter.
            Case "Intersecting Holes" ' ##########################################################################################################################

                ' These strings are reused for every pair. After formatting they hold display
                ' text, not the raw item fields.
                Dim strNumber1 As String = "", strNumber2 As String = "", strLayerName1 As String = "", strXs1 As String = "", _
                    strYs1 As String = "", strXs2 As String = "", strYs2 As String = ""
                Dim dblXs1 As Double = 0.0, dblYs1 As Double = 0.0, dblXs2 As Double = 0.0, dblYs2 As Double = 0.0
                ' blnVoidFound_Hole1 marks that a PlatedDrills pair has been reported, and
                ' blnVoidFound_Hole2 does the same for NonPlatedDrills. blnVoidFound tells whether
                ' the current pair should add lines.
                Dim blnVoidFound_Hole1 As Boolean = False, blnVoidFound_Hole2 As Boolean = False, blnVoidFound As Boolean = False

                Dim xml_IntersectingHoles As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Intersecting Holes")
                If xml_IntersectingHoles IsNot Nothing Then
                    ' Without children, the node gets no status and no counts, and no save is
                    ' made.
                    If xml_IntersectingHoles.HasChildNodes Then
                        ' =========================================================================================================
                        ' Good Stuff
                        ' =========================================================================================================
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        ' There is no Exit For here, so each DFMResults child writes its own
                        ' Status_Message, ErrorQty and WarningQty from the running list and
                        ' counts.
                        For Each xml_ChildNode In xml_IntersectingHoles.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    ' xml_ChildNode = "DFMResults".
                                    Dim xml_Item As Xml.XmlNode = Nothing
                                    ' Every pair counts as one error, whether or not it produces
                                    ' status lines.
                                    For i As Integer = 0 To xml_ChildNode.ChildNodes.Count - 1  ' 2011/11/22.
                                        intErrorQty += 1 ' 2011/11/22.
                                        ' Items are read by index. Nothing is added to DFMResults
                                        ' during the loop, so Count stays fixed.
                                        xml_Item = xml_ChildNode.ChildNodes.Item(i)

                                        ' =============================================================================================================================================
                                        '      Hole #1:                                             Hole #2:                   Hole #2:
                                        '      Layer              Number1    Xs         Ys         Number2    Xs              Ys
                                        'Strings   1      2                 3         4                   5                       6          " hole1 units = hole2 units  
                                        'optional  1      PlatedDrills      14         0.0615	0.055	      6	      0.1285	0.055		  
                                        ' =============================================================================================================================================

                                        astrNextParts = xml_Item.InnerText.Split(","c)
                                        ' The fields are: layer name, diameter 1, X1, Y1, diameter
                                        ' 2, X2 and Y2. All use "." decimals and are read with
                                        ' ciUS.
                                        strLayerName1 = astrNextParts(0).Trim
                                        ' strNumber1 holds the first diameter text at this point.
                                        ' It is replaced by its formatted form further down.
                                        strNumber1 = astrNextParts(1).Trim

                                        strXs1 = astrNextParts(2).Trim
                                        strYs1 = astrNextParts(3).Trim
                                        ' A failed coordinate parse only shows a message. The pair
                                        ' still goes on to the distance step, using the old values
                                        ' of dblXs1 and dblYs1.
                                        Try
                                            ' ==============================================================================================================================
                                            ' 1. Get the X,Ys of Hole #1.
                                            ' ==============================================================================================================================
                                            dblXs1 = UC.c2dbl(strXs1, ciUS)
                                            dblYs1 = UC.c2dbl(strYs1, ciUS)
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try

                                        ' Fields 4 to 6 describe the second hole in the same order
                                        ' as fields 1 to 3 describe the first.
                                        strNumber2 = astrNextParts(4).Trim

                                        strXs2 = astrNextParts(5).Trim
                                        ' An item with fewer than seven comma fields throws here.
                                        ' This case has no outer Try, so the exception leaves the
                                        ' method.
                                        strYs2 = astrNextParts(6).Trim
                                        Try
                                            ' ==============================================================================================================================
                                            ' 2. Get the X,Ys of Hole #2.
                                            ' ==============================================================================================================================
                                            dblXs2 = UC.c2dbl(strXs2, ciUS)
                                            dblYs2 = UC.c2dbl(strYs2, ciUS)
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try

                                        ' ==============================================================================================================================
                                        ' 3. Calculate the distance between Hole #1 and Hole #2.
                                        ' ==============================================================================================================================
                                        Dim dbl_D As Double = 0.0
                                        ' This is the distance between the centres, in report
                                        ' units. Example: (0.0615, 0.055) and (0.1285, 0.055) are
                                        ' 0.067 apart.
                                        dbl_D = Math.Sqrt((dblXs2 - dblXs1) ^ 2 + (dblYs2 - dblYs1) ^ 2)

                                        ' ==============================================================================================================================
                                        ' 4. Use the smaller of Diameter_1 and Diameter_2, call it d.
                                        ' ==============================================================================================================================
                                        Dim dblD1 As Double = 0.0, dblD2 As Double = 0.0, dblD As Double = 0.0
                                        Try
                                            ' If a diameter fails to parse, the rest of this pair
                                            ' is skipped and it adds no status lines, but it has
                                            ' already been counted in intErrorQty.
                                            dblD1 = UC.c2dbl(strNumber1, ciUS)
                                            dblD2 = UC.c2dbl(strNumber2, ciUS)
                                            ' =========================================================================================
                                            ' 8. Format Xs1, Ys1, Xs2, Ys2 to at least 3 places (ex; ###.a b c).
                                            ' =========================================================================================
                                            strXs1 = dblXs1.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            strYs1 = dblYs1.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            strXs2 = dblXs2.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            strYs2 = dblYs2.ToString("##,###,##0.000###", m_DFMRuleSetCulture)

                                            strNumber1 = dblD1.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            strNumber2 = dblD2.ToString("##,###,##0.000###", m_DFMRuleSetCulture)
                                            ' =========================================================================================
                                            ' 5. Create a variable VoidFound_Hole1 and VoidFound_Hole2 and set it equal to zero.
                                            ' =========================================================================================
                                            ' ( This is already done when it's defined above, BTW. )
                                            ' =========================================================================
                                            ' 6. Check whether the layer name for Hole 1 equals "PlatedDrills" or "NonPlatedDrills".
                                            ' =========================================================================================
                                            Select Case strLayerName1
                                                ' Only the first hole's layer field is examined.
                                                ' Both holes of a pair are reported under that layer
                                                ' name.
                                                Case "PlatedDrills"
                                                    '------------------------------------------------------
                                                    If Not blnVoidFound_Hole1 Then
                                                        ' The first PlatedDrills pair sets both flags, so it
                                                        ' alone produces lines for that layer.
                                                        blnVoidFound = True
                                                        ' Set VoidFound_Hole1 equal to true (1).
                                                        blnVoidFound_Hole1 = True
                                                    Else
                                                        ' Later PlatedDrills pairs still count in
                                                        ' intErrorQty but add no lines.
                                                        blnVoidFound = False
                                                    End If

                                                Case "NonPlatedDrills"
                                                    '------------------------------------------------------
                                                    If Not blnVoidFound_Hole2 Then
                                                        blnVoidFound = True
                                                        ' Set VoidFound_Hole2 equal to true (1).
                                                        blnVoidFound_Hole2 = True
                                                    Else
                                                        blnVoidFound = False
                                                    End If

                                            End Select
                                            ' ==================================================================================
                                            ' Check the distance between the centers of Hole #1 and Hole #2; <-------------------
                                            ' ==================================================================================
                                            ' if it's not more than d, you have overlapping holes.         --------------------
                                            ' ==================================================================================
                                            dblD = Math.Min(dblD1, dblD2)

                                            ' Centres no further apart than the smaller diameter
                                            ' are reported as overlapping; anything further apart
                                            ' is reported as intersecting. Example: diameters 0.04
                                            ' and 0.03 with centres 0.067 apart give d = 0.03, so
                                            ' the pair is intersecting.
                                            If dbl_D <= dblD Then
                                                ' The holes overlap.
                                                If blnVoidFound Then
                                                    ' Example: "Two or more overlapping holes were found
                                                    ' on the PlatedDrills layer.", followed by the
                                                    ' heading line and the location of this pair.
                                                    cstrStatusMessageLines.Add("Two or more overlapping holes were found on the " & strLayerName1 & " layer.")

                                                    cstrStatusMessageLines.Add("The first pair of overlapping holes occurs at:")
                                                    ' The coordinates are shown in strVMEZUnits, without
                                                    ' conversion to the rule-set units.
                                                    cstrStatusMessageLines.Add("(X1 = " & strXs1 & " " & strVMEZUnits & ", Y1 = " & strYs1 & " " & strVMEZUnits & "), (X2 = " & strXs2 & " " & strVMEZUnits & ", Y2 = " & strYs2 & " " & strVMEZUnits & ").")
                                                End If
                                            Else
                                                ' The holes are intersecting.
                                                If blnVoidFound Then
                                                    cstrStatusMessageLines.Add("Two or more intersecting holes were found on the " & strLayerName1 & " layer.")
                                                    cstrStatusMessageLines.Add("The first pair of intersecting holes occurs at:")
                                                    ' Example: when strVMEZUnits is "in", the line reads
                                                    ' "(X1 = 0.0615 in, Y1 = 0.055 in), (X2 = 0.1285 in,
                                                    ' Y2 = 0.055 in)."
                                                    cstrStatusMessageLines.Add("(X1 = " & strXs1 & " " & strVMEZUnits & ", Y1 = " & strYs1 & " " & strVMEZUnits & "), (X2 = " & strXs2 & " " & strVMEZUnits & ", Y2 = " & strYs2 & " " & strVMEZUnits & ").")
                                                End If
                                            End If
                                            ' =============================================================================
                                            ' ==============================================================================================================================

                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try
                                    Next
                                Else
                                    ' An empty DFMResults is the only path that adds "OK" in this
                                    ' case.
                                    cstrStatusMessageLines.Add("OK")
                                End If
                                ' Finished with by doing some Status Message;
                                Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                ' The status holds the lines for both layers when both reported a
                                ' pair, in the order in which the pairs were met.
                                For Each strNext In cstrStatusMessageLines
                                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                    xml_Status.InnerText = strNext
                                    xml_StatusNode.AppendChild(xml_Status)
                                Next
                                xml_IntersectingHoles.AppendChild(xml_StatusNode)
                                Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                ' ErrorQty is the number of pairs. Five items give 5, even if only
                                ' one pair produced lines.
                                xml_ErrorQty.InnerText = intErrorQty.ToString
                                xml_IntersectingHoles.AppendChild(xml_ErrorQty)
                                Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                xml_WarningQty.InnerText = intWarningQty.ToString
                                xml_IntersectingHoles.AppendChild(xml_WarningQty)
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        Next
                    End If
                End If

                blnDFMRuleFinished = True

            ' Each item is a hole pair together with its edge-to-edge spacing. Every pair becomes
            ' an HS element under one shared DFMValues, plus a block of status lines. No count is
            ' raised and no "OK" line is added.
            Case "Hole Spacing" ' #######################################################################################################################################
                Dim strLayerType As String = "", strNumber1 As String = "", strNumber2 As String = "", _
                    strXs1 As String = "", strYs1 As String = "", strXs2 As String = "", strYs2 As String = ""
                Dim dblXs1 As Double = 0.0, dblYs1 As Double = 0.0, dblXs2 As Double = 0.0, dblYs2 As Double = 0.0
                Dim xml_HoleSpacing As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Hole Spacing")
                If xml_HoleSpacing IsNot Nothing Then
                    ' A node with no children is left untouched: no status, no counts and no save.
                    If xml_HoleSpacing.HasChildNodes Then
                        ' =========================================================================================================
                        ' Good Stuff
                        ' =========================================================================================================
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        ' There is no Exit For, so every DFMResults child is processed, each with
                        ' its own DFMValues and its own status block appended to the rule node.
                        For Each xml_ChildNode In xml_HoleSpacing.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                ' ================================================================================================================================================

                                Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")

                                ' An empty DFMResults still gets a Status_Message but no
                                ' DFMValues, because DFMValues is only appended inside the item
                                ' loop.
                                If xml_ChildNode.HasChildNodes Then
                                    ' xml_ChildNode = "DFMResults".
                                    Dim xml_Item As Xml.XmlNode = Nothing
                                    For i As Integer = 0 To xml_ChildNode.ChildNodes.Count - 1  ' 2011/11/22.
                                        xml_Item = xml_ChildNode.ChildNodes.Item(i)

                                        ' =========================================================================================================================
                                        '                                               Hole #1:                               Hole #2:
                                        'Strings  / Ind.  1. LayerName    2. Diameter_1      3. Xs           4. Ys          5. Diameter_2    6. Xs     7. Ys       8. Units
                                        'Optioanl   1    NonPlatedDrills	0.31        0.37	       0.37	      0.31	     1.06	      1.06    phole1 units = holes2 units
                                        ' =========================================================================================================================
                                        astrNextParts = xml_Item.InnerText.Split(","c)
                                        ' The fields are: layer name, diameter 1, X1, Y1, diameter
                                        ' 2, X2 and Y2. All use "." decimals, are read with ciUS,
                                        ' and are in strVMEZUnits.
                                        strLayerType = astrNextParts(0).Trim

                                        ' strNumber1 holds the text of diameter 1. The same text
                                        ' is parsed twice below, once for the spacing and once for
                                        ' HoleDiameter_1.
                                        strNumber1 = astrNextParts(1).Trim
                                        strXs1 = astrNextParts(2).Trim
                                        strYs1 = astrNextParts(3).Trim
                                        Try
                                            ' =====================================================================
                                            ' 1. Get the X,Ys of Hole #1.
                                            ' =====================================================================
                                            dblXs1 = UC.c2dbl(strXs1, ciUS)
                                            dblYs1 = UC.c2dbl(strYs1, ciUS)
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try

                                        strNumber2 = astrNextParts(4).Trim
                                        strXs2 = astrNextParts(5).Trim
                                        strYs2 = astrNextParts(6).Trim
                                        Try
                                            ' =====================================================================
                                            ' 2. Get the X,Ys of Hole #2.
                                            ' =====================================================================
                                            dblXs2 = UC.c2dbl(strXs2, ciUS)
                                            dblYs2 = UC.c2dbl(strYs2, ciUS)
                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try

                                        Dim dblDistance_D As Double = 0.0
                                        ' ==================================================================================
                                        ' 3. Calculate the distance between the centers of Hole #1(D1) and Hole #2 (D2).     <---
                                        ' ==================================================================================
                                        dblDistance_D = Math.Sqrt((dblXs2 - dblXs1) ^ 2 + (dblYs2 - dblYs1) ^ 2)


                                        Dim dblSpacing As Double = 0.0
                                        Try
                                            ' =========================================================================================
                                            ' 4. Subtract 0.5D1 and 0.5D2 from the Hole Center to Hole Center distance (D). <---------
                                            ' =========================================================================================
                                            dblSpacing = UC.c2dbl(strNumber1, ciUS) + UC.c2dbl(strNumber2, ciUS)

                                        Catch ex As Exception
                                            MessageBox.Show(ex.Message)
                                        End Try
                                        ' Continuing the example: |0.975807 - 0.31| = 0.665807.
                                        ' Abs also makes the figure positive when the radii
                                        ' together exceed the centre distance.
                                        Dim dblAbsolute As Double = 0.0
                                        ' =========================================================================  <---
                                        ' 5. Take the absolute value of the difference you just created and call it Dabs.
                                        ' ========================================================================= <---
                                        dblAbsolute = Math.Abs(dblDistance_D - 0.5 * dblSpacing) ' <-------------------------------------------------- <---

                                        ' The conversion is applied only after the subtraction, so
                                        ' the spacing is worked out entirely in strVMEZUnits.
                                        If Not strVMEZUnits = DFMRuleSetUnits_Geometry Then
                                            ' =====================================================================
                                            ' 6. Convert Dabs to the Geometry Units if required.              <---
                                            ' =====================================================================
                                            dblAbsolute = UC.ConvertNumber(dblAbsolute, strVMEZUnits, DFMRuleSetUnits_Geometry)
                                        End If

                                        ' Between three and six decimals are shown. Example: 0.06
                                        ' becomes "0.060".
                                        Dim strSpacing As String = dblAbsolute.ToString("###0.000###", m_DFMRuleSetCulture)

                                        ' The example value is written as "0.665807". Each HS
                                        ' holds LayerType, HoleSpacing, HoleDiameter_1 and
                                        ' HoleDiameter_2, in that order.
                                        Dim xml_HS = Doc.CreateElement("HS")
                                        xml_DFMValues.AppendChild(xml_HS)

                                        Dim xml_LayerType = Doc.CreateElement("LayerType")
                                        xml_LayerType.InnerText = strLayerType
                                        xml_HS.AppendChild(xml_LayerType)

                                        Dim xml_HoleSpacing1 = Doc.CreateElement("HoleSpacing")
                                        ' Example: when DFMRuleSetUnits_Geometry is "in", the text
                                        ' is "0.665807 in".
                                        xml_HoleSpacing1.InnerText = strSpacing & " " & DFMRuleSetUnits_Geometry
                                        xml_HS.AppendChild(xml_HoleSpacing1)

                                        Dim xml_HoleDiameter_1 = Doc.CreateElement("HoleDiameter_1")
                                        ' This parse has no Try. A diameter text that failed above
                                        ' throws here and leaves the method.
                                        Dim dblTemp As Double = UC.c2dbl(strNumber1, ciUS)
                                        If Not strVMEZUnits = m_DFMRuleSetUnits_Geometry Then
                                            dblTemp = UC.ConvertNumber(dblTemp, strVMEZUnits, m_DFMRuleSetUnits_Geometry)
                                            ' The value is rounded to 5 places after conversion,
                                            ' and is not rounded when no conversion is needed.
                                            dblTemp = Math.Round(dblTemp, 5)
                                        End If
                                        ' Example: 0.31 becomes "0.310".
                                        strNumber1 = dblTemp.ToString("###0.000###", m_DFMRuleSetCulture)
                                        xml_HoleDiameter_1.InnerText = strNumber1 & " " & DFMRuleSetUnits_Geometry
                                        xml_HS.AppendChild(xml_HoleDiameter_1)

                                        Dim xml_HoleDiameter_2 = Doc.CreateElement("HoleDiameter_2")
                                        dblTemp = UC.c2dbl(strNumber2, ciUS)
                                        If Not strVMEZUnits = m_DFMRuleSetUnits_Geometry Then
                                            dblTemp = UC.ConvertNumber(dblTemp, strVMEZUnits, m_DFMRuleSetUnits_Geometry)
                                            dblTemp = Math.Round(dblTemp, 5)
                                        End If
                                        strNumber2 = dblTemp.ToString("###0.000###", m_DFMRuleSetCulture)
                                        xml_HoleDiameter_2.InnerText = strNumber2 & " " & DFMRuleSetUnits_Geometry
                                        xml_HS.AppendChild(xml_HoleDiameter_2)

                                        ' The same DFMValues element is appended on every pass.
                                        ' Appending a node that is already in the document moves
                                        ' it to the end instead of copying it. The rule node
                                        ' therefore ends with one DFMValues holding one HS per
                                        ' item.
                                        xml_HoleSpacing.AppendChild(xml_DFMValues)

                                        ' A blank line separates the blocks written for successive
                                        ' items.
                                        If cstrStatusMessageLines.Count <> 0 Then
                                            cstrStatusMessageLines.Add("")
                                        End If
                                        ' Example: "The minimum hole spacing  on the
                                        ' NonPlatedDrills layer is 0.665807 in."
                                        cstrStatusMessageLines.Add("The minimum hole spacing  on the " & strLayerType & " layer is " & strSpacing & " " & DFMRuleSetUnits_Geometry & ".")
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Hole #1 Diameter = " & strNumber1 & " " & DFMRuleSetUnits_Geometry & ".")
                                        ' The locations are the raw report texts, in strVMEZUnits,
                                        ' with no unit labels.
                                        cstrStatusMessageLines.Add("Hole #1 Location; (X = " & strXs1 & ", Y = " & strYs1 & ")")
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Hole #2 Diameter = " & strNumber2 & " " & DFMRuleSetUnits_Geometry & ".")
                                        cstrStatusMessageLines.Add("Hole #2 Location; (X = " & strXs2 & ", Y = " & strYs2 & ")")
                                        ' ============================================================================================================================================================

                                    Next
                                End If
                                ' Finished with by doing some Status Message;
                                Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                For Each strNext In cstrStatusMessageLines
                                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                    xml_Status.InnerText = strNext
                                    xml_StatusNode.AppendChild(xml_Status)
                                Next
                                ' Status_Message is appended after DFMValues, which the last pass
                                ' of the loop moved to the end of the node.
                                xml_HoleSpacing.AppendChild(xml_StatusNode)
                                Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                xml_ErrorQty.InnerText = intErrorQty.ToString
                                xml_HoleSpacing.AppendChild(xml_ErrorQty)
                                Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                xml_WarningQty.InnerText = intWarningQty.ToString
                                xml_HoleSpacing.AppendChild(xml_WarningQty)
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        Next
                    End If
                End If
                blnDFMRuleFinished = True

            ' The hole count comes from the two totals in the first DFMValues of Only Drill Tools
            ' On Drill Layers. The area comes from the Area elements of Board Dimensions. Both of
            ' those rules must therefore have run first for a real result. The node is then
            ' rebuilt with Name, DFMValues/HoleDensity, Status_Message and the counts.
            Case "Hole Density" ' ########################################################################################################################################
                ' strDensity is the only source of the HoleDensity element text.
                Dim strDensity As String = "", dblDensity As Double = 0.0
                ' This local area starts at 0.0 and is separate from the dbl_MyPCBArea that Board
                ' Dimensions sets.
                Dim strMyPCBArea As String = "", dblMyPCBArea As Double = 0.0
                ' The Integer sum is kept alongside a Double copy, and the division below uses the
                ' Double.
                Dim intMyTotalHoleCount As Integer = 0, strMyTotalHoleCount As String = "", dblMyTotalHoleCount As Double = 0.0

                ' If no Area is found here, the area stays 0.
                Dim xml_BoarDimens As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                If xml_BoarDimens IsNot Nothing Then
                    If xml_BoarDimens.HasChildNodes Then
                        ' Every DFMValues child is visited, so when there are several, the Area of
                        ' the last one that parses is the one used.
                        For Each xml_ChildNode In xml_BoarDimens.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item In xml_ChildNode.ChildNodes
                                        If xml_Item.Name = "Area" Then
                                            ' The Board Dimensions case writes Area as "<value> sq
                                            ' <unit>". The first space-separated token is the
                                            ' number, read in the rule-set culture it was written
                                            ' in.
                                            astrNextParts = xml_Item.InnerText.Split(" "c)
                                            strMyPCBArea = astrNextParts(0).Trim
                                            Try
                                                dblMyPCBArea = UC.c2dbl(strMyPCBArea, m_DFMRuleSetCulture)
                                                ' The loop is left at the first Area that parses; a
                                                ' failed parse moves on to the next item.
                                                Exit For
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            End Try
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If
                Dim xml_OnlyDrillToolsOnDrillLayers As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                If xml_OnlyDrillToolsOnDrillLayers IsNot Nothing Then
                    If xml_OnlyDrillToolsOnDrillLayers.HasChildNodes Then
                        For Each xml_ChildNode In xml_OnlyDrillToolsOnDrillLayers.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    ' Both totals are added together. Elements with other names,
                                    ' such as ToolCodes, are skipped.
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        Select Case xml_Item.Name
                                            ' The total counts holes of both kinds, as written by
                                            ' the Only Drill Tools On Drill Layers case. If that
                                            ' node has no DFMValues, the count stays 0 and "No
                                            ' holes found" is reported.
                                            Case "TotalPlatedDrillsHoleCount", "TotalNonPlatedDrillsHoleCount"
                                                ' CInt throws if the text is not numeric. There is
                                                ' no Try at this point, so such text leaves the
                                                ' method.
                                                intMyTotalHoleCount += CInt(xml_Item.InnerText)
                                        End Select
                                    Next
                                    ' Example: 180 plated and 20 non-plated holes give 200,
                                    ' written as "200".
                                    strMyTotalHoleCount = intMyTotalHoleCount.ToString
                                    ' The Integer text has no group separators, so reading it back
                                    ' in the rule-set culture returns the same number.
                                    dblMyTotalHoleCount = UC.c2dbl(strMyTotalHoleCount, m_DFMRuleSetCulture)
                                End If
                                ' Only the first DFMValues of that node is read.
                                Exit For
                            End If
                        Next
                    End If
                End If
                Dim xml_HoleDensity As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Hole Density")
                ' The shared list and the counts are reset only when the node exists. The node is
                ' then cleared of every child before the new ones are added.
                If xml_HoleDensity IsNot Nothing Then
                    If cstrStatusMessageLines.Count <> 0 Then
                        cstrStatusMessageLines.Clear()
                    End If
                    intErrorQty = 0
                    intWarningQty = 0
                End If
                ' This line and those after it use xml_HoleDensity without a Nothing check, so
                ' "Hole Density" must exist in Doc.
                If xml_HoleDensity.HasChildNodes Then
                    '===============
                    xml_HoleDensity.RemoveAll()
                    '===============
                End If
                '=================================================================================================================================================
                Dim xml_Name = Doc.CreateElement("Name")
                xml_Name.InnerText = "Hole Density"
                ' Name is written back before DFMValues, so the rebuilt node begins the same way
                ' as the others.
                xml_HoleDensity.AppendChild(xml_Name)

                ' DFMValues is created here but attached only after HoleDensity has been filled
                ' in.
                Dim xml_DFMValues = Doc.CreateElement("DFMValues")
                '=================================================================================================================================================
                ' 1. Calculate Dh, the Hole Density according to the algorithm (Dh = HC/Area).
                ' 2. Round Dh to three decimal places (as Dh).
                ' =================================================================================================================================================
                If Not dblMyTotalHoleCount = 0.0 Then
                    Try
                        ' The density is holes per unit of area. Example: 250 holes on an area of
                        ' 12.5 give 20. An area of 0 with holes present gives an infinite Double
                        ' rather than an exception, so the Catch does not run.
                        dblDensity = dblMyTotalHoleCount / dblMyPCBArea
                        ' Up to three decimals are shown, none forced. Example: 20 becomes "20"
                        ' and 3.14159 becomes "3.142".
                        strDensity = dblDensity.ToString("###0.###", m_DFMRuleSetCulture)
                        strDensity = strDensity & " holes / sq " & DFMRuleSetUnits_Size
                        ' Example status line: "Hole Density = 20 holes / sq mm".
                        cstrStatusMessageLines.Add("Hole Density = " & strDensity)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                Else
                    ' In this case HoleDensity is written empty.
                    cstrStatusMessageLines.Add("No holes found in drill file.")
                End If
                '=================================================================================================================================================
                ' 3. Put the value of Dh into DFMValues/Hole_Density.
                Dim xml_HoleDensity1 As Xml.XmlElement = Doc.CreateElement("HoleDensity")
                xml_HoleDensity1.InnerText = strDensity
                xml_DFMValues.AppendChild(xml_HoleDensity1)
                xml_HoleDensity.AppendChild(xml_DFMValues)
                '=================================================================================================================================================
                ' 4. Put the status lines into Status_Message.
                ' =================================================================================================================================================
                Dim xml_Status_Message = Doc.CreateElement("Status_Message")
                ' This case adds no "OK". The status holds either the density line or the no-holes
                ' line.
                For Each strNext In cstrStatusMessageLines
                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                    xml_Status.InnerText = strNext
                    xml_Status_Message.AppendChild(xml_Status)
                Next
                xml_HoleDensity.AppendChild(xml_Status_Message)

                Dim xml_ErrorQty = Doc.CreateElement("ErrorQty")
                ' Nothing in this case raises intErrorQty, so ErrorQty is 0 whenever the node
                ' exists.
                xml_ErrorQty.InnerText = intErrorQty.ToString
                xml_HoleDensity.AppendChild(xml_ErrorQty)

                Dim xml_WarningQty = Doc.CreateElement("WarningQty")
                xml_WarningQty.InnerText = intWarningQty.ToString
                xml_HoleDensity.AppendChild(xml_WarningQty)

                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                blnDFMRuleFinished = True

            ' Margins are gathered from the PlatedDrills layer, and from NonPlatedDrills when
            ' blnContainsNonPlatedThroughHoles is set, and written under one NewLayer. Each margin
            ' for which CheckMargin returns below 0 counts an error. The status names each flagged
            ' layer and lists every margin that starts with "-".
            Case "Drill Data To Board Outline" ' #########################################################################################################################

                Dim strDrillLayerNumber As String = ""
                Dim objMyDrillMargins As New ObjectModel.Collection(Of String)
                ' This list stays empty unless the board has non-plated through holes, in which
                ' case the loop that tags its entries does nothing.
                Dim objNonPlatedDrillMargins As New ObjectModel.Collection(Of String)

                ' GetMarginsToCenterOfBoardOutline returns "Side = value" strings for the given
                ' layer number, with Side being Left, Right, Top or Bottom.
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                objMyDrillMargins = GetMarginsToCenterOfBoardOutline(strDrillLayerNumber)

                ' Check for a NonPlatedDrills Layer.
                If blnContainsNonPlatedThroughHoles Then
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    objNonPlatedDrillMargins = GetMarginsToCenterOfBoardOutline(strDrillLayerNumber)
                End If

                Dim objMarginsToCenterOfBoardOutline As New ObjectModel.Collection(Of String)
                For Each strMargin As String In objMyDrillMargins
                    ' Each margin is tagged with its layer so that both layers can share one list.
                    ' Example: "PlatedDrills | Left = 0.25".
                    objMarginsToCenterOfBoardOutline.Add("PlatedDrills | " & strMargin)
                Next
                For Each strMargin As String In objNonPlatedDrillMargins
                    objMarginsToCenterOfBoardOutline.Add("NonPlatedDrills | " & strMargin)
                Next

                If objMarginsToCenterOfBoardOutline.Count <> 0 Then
                    ' 1. Check for a preexisting Drill Data To Board Outline DFM Rule node.
                    Dim xml_DrillDataToBoardOutline As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Data To Board Outline")
                    If xml_DrillDataToBoardOutline IsNot Nothing Then
                        If xml_DrillDataToBoardOutline.HasChildNodes Then
                            ' Status lines and counts are reset only when the node already had
                            ' children. For an empty node they start from whatever the previous
                            ' rule left.
                            If cstrStatusMessageLines.Count <> 0 Then
                                cstrStatusMessageLines.Clear()
                            End If
                            intErrorQty = 0
                            intWarningQty = 0
                        End If
                        ' RemoveAll clears every child and attribute of the node, and the Name
                        ' node is restored straight after.
                        xml_DrillDataToBoardOutline.RemoveAll() ' 2. Delete all child nodes of the node.
                        ' 3. Restore the <Name> node.
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Drill Data To Board Outline"
                        xml_DrillDataToBoardOutline.AppendChild(xml_Name)
                    End If
                    ' 
                    Dim xml_DFMValues = Doc.CreateElement("DFMValues")
                    ' Both drill layers go into this single NewLayer as one flat sequence: a
                    ' LayerName, that layer's margin elements, then the next LayerName.
                    Dim xml_NewLayer = Doc.CreateElement("NewLayer")
                    ' NewLayer is placed in DFMValues before it is filled. DFMValues itself is
                    ' attached to the rule node only after both passes.
                    xml_DFMValues.AppendChild(xml_NewLayer)

                    ' PL marks a failing PlatedDrills margin and NPL a failing NonPlatedDrills
                    ' margin. Each flag decides whether that layer's four summary lines are
                    ' written.
                    Dim blnMarginRtErrorPL As Boolean = False, blnMarginRtErrorNPL As Boolean = False
                    ' This starts empty, so the first entry always differs from it and writes the
                    ' first LayerName.
                    Dim strLayerName = ""
                    Dim aNLParts() As String
                    Dim xml_LayerName As Xml.XmlNode = Nothing
                    For Each strNext In objMarginsToCenterOfBoardOutline
                        ' Example: "PlatedDrills | Left = 0.25" splits on "|" into "PlatedDrills "
                        ' and " Left = 0.25", then on "=" into " Left " and " 0.25". Trim removes
                        ' the spaces.
                        aNLParts = strNext.Split("|"c)
                        astrNextParts = aNLParts(1).Split("="c)
                        ' A LayerName is written only when the layer changes. This relies on all
                        ' PlatedDrills margins coming before all NonPlatedDrills ones, which is
                        ' how the two loops above build the list.
                        If Not aNLParts(0).Trim = strLayerName Then
                            strLayerName = aNLParts(0).Trim
                            xml_LayerName = Doc.CreateElement("LayerName")
                            xml_LayerName.InnerText = strLayerName
                            xml_NewLayer.AppendChild(xml_LayerName)
                        End If
                        ' Side names other than Left, Right, Top and Bottom are skipped, with no
                        ' element and no error.
                        Select Case astrNextParts(0).Trim
                            Case "Left"
                                Dim xml_LeftMargin = Doc.CreateElement("LeftMargin")
                                ' The margin text is stored as received, after Trim, and
                                ' CheckMargin sees the same text.
                                xml_LeftMargin.InnerText = astrNextParts(1).Trim
                                xml_NewLayer.AppendChild(xml_LeftMargin)
                                ' Each side for which CheckMargin returns less than 0 counts one
                                ' error and flags its layer for the summary lines.
                                If CheckMargin(astrNextParts(1).Trim) < 0 Then
                                    ' Each failing side adds one. Two failing sides on
                                    ' PlatedDrills give an ErrorQty of 2.
                                    intErrorQty += 1
                                    Select Case strLayerName
                                        Case "PlatedDrills"
                                            blnMarginRtErrorPL = True
                                        Case "NonPlatedDrills"
                                            blnMarginRtErrorNPL = True
                                    End Select
                                    ' Exit Select leaves the side's Select at once. The margin
                                    ' element has already been appended above.
                                    Exit Select
                                End If
                            Case "Right"
                                Dim xml_RightMargin = Doc.CreateElement("RightMargin")
                                xml_RightMargin.InnerText = astrNextParts(1).Trim
                                xml_NewLayer.AppendChild(xml_RightMargin)
                                If CheckMargin(astrNextParts(1).Trim) < 0 Then
                                    intErrorQty += 1
                                    Select Case strLayerName
                                        Case "PlatedDrills"
                                            blnMarginRtErrorPL = True
                                        Case "NonPlatedDrills"
                                            blnMarginRtErrorNPL = True
                                    End Select
                                    Exit Select
                                End If
                            Case "Top"
                                Dim xml_TopMargin = Doc.CreateElement("TopMargin")
                                xml_TopMargin.InnerText = astrNextParts(1).Trim
                                xml_NewLayer.AppendChild(xml_TopMargin)
                                If CheckMargin(astrNextParts(1).Trim) < 0 Then
                                    intErrorQty += 1
                                    Select Case strLayerName
                                        Case "PlatedDrills"
                                            blnMarginRtErrorPL = True
                                        Case "NonPlatedDrills"
                                            blnMarginRtErrorNPL = True
                                    End Select
                                    Exit Select
                                End If
                            Case "Bottom"
                                Dim xml_BottomMargin = Doc.CreateElement("BottomMargin")
                                xml_BottomMargin.InnerText = astrNextParts(1).Trim
                                xml_NewLayer.AppendChild(xml_BottomMargin)
                                If CheckMargin(astrNextParts(1).Trim) < 0 Then
                                    intErrorQty += 1
                                    Select Case strLayerName
                                        Case "PlatedDrills"
                                            blnMarginRtErrorPL = True
                                        Case "NonPlatedDrills"
                                            blnMarginRtErrorNPL = True
                                    End Select
                                    Exit Select
                                End If
                        End Select
                    Next

                    ' This second pass walks the flat sequence. Each LayerName adds four summary
                    ' lines if that layer was flagged. Each margin whose text starts with "-" adds
                    ' a "Name = value" line, so margin text must not be empty.
                    If xml_NewLayer.HasChildNodes Then
                        ' The second pass reads back the sequence just built rather than the
                        ' original list, so the order of the status lines follows the order of the
                        ' NewLayer children.
                        For Each xml_ChildNode As Xml.XmlNode In xml_NewLayer.ChildNodes
                            Select Case xml_ChildNode.Name
                                Case "LayerName"
                                    strLayerName = xml_ChildNode.InnerText
                                    Select Case strLayerName
                                        Case "PlatedDrills"
                                            If blnMarginRtErrorPL Then
                                                cstrStatusMessageLines.Add("Not all of the data on")
                                                cstrStatusMessageLines.Add("the " & strLayerName & " layer")
                                                cstrStatusMessageLines.Add("is located inside the")
                                                cstrStatusMessageLines.Add("Board Outline.")
                                            End If
                                        Case "NonPlatedDrills"
                                            If blnMarginRtErrorNPL Then
                                                ' The blank line separates this block from earlier
                                                ' lines, whether those are the PlatedDrills block or
                                                ' its margin lines.
                                                If cstrStatusMessageLines.Count <> 0 Then
                                                    cstrStatusMessageLines.Add("")
                                                End If
                                                cstrStatusMessageLines.Add("Not all of the data on")
                                                cstrStatusMessageLines.Add("the " & strLayerName & " layer")
                                                cstrStatusMessageLines.Add("is located inside the")
                                                cstrStatusMessageLines.Add("Board Outline.")
                                            End If
                                    End Select
                                    ' Continue For moves on to the next child, so a LayerName node
                                    ' never reaches the "-" test.
                                    Continue For
                            End Select
                            ' Only the leading "-" is tested here; the error count comes from
                            ' CheckMargin above. Example line: "LeftMargin = -0.012".
                            If xml_ChildNode.InnerText.Substring(0, 1) = "-" Then
                                cstrStatusMessageLines.Add(xml_ChildNode.Name & " = " & xml_ChildNode.InnerText)
                            End If
                        Next
                    End If

                    ' This line runs without a Nothing check, so "Drill Data To Board Outline"
                    ' must exist in Doc.
                    xml_DrillDataToBoardOutline.AppendChild(xml_DFMValues)

                    Dim xml_Status_Message = Doc.CreateElement("Status_Message")
                    If cstrStatusMessageLines.Count <> 0 Then
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                            xml_Status.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Status)
                        Next
                    Else
                        Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                        ' When no side failed and no margin text starts with "-", the single line
                        ' "OK" is written.
                        xml_Status.InnerText = "OK"
                        xml_Status_Message.AppendChild(xml_Status)
                    End If
                    xml_DrillDataToBoardOutline.AppendChild(xml_Status_Message)

                    Dim xml_ErrorQty = Doc.CreateElement("ErrorQty")
                    xml_ErrorQty.InnerText = intErrorQty.ToString
                    xml_DrillDataToBoardOutline.AppendChild(xml_ErrorQty)
                    Dim xml_WarningQty = Doc.CreateElement("WarningQty")
                    xml_WarningQty.InnerText = intWarningQty.ToString
                    xml_DrillDataToBoardOutline.AppendChild(xml_WarningQty)

                    SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                Else
                    ' With no margins for either layer, the case shows a message and returns
                    ' without saving or setting blnDFMRuleFinished.
                    MessageBox.Show("Could not retrieve Drill Data margins", "Please call TeldeVan Technical Support", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If

                blnDFMRuleFinished = True

            ' Every item of every DFMResults child is kept, and the node is rebuilt from them. For
            ' each item's layer number, a NewLayer is added with the layer name from
            ' GetLayerNameOf and the margins from GetMarginsToCenterOfBoardOutline.
            Case "Align Copper Layers" ' #########################################################################################################################
                Dim strNumber As String = "", strLayerName As String = ""
                ' objEntry keeps the item texts across the RemoveAll below, which would otherwise
                ' discard them.
                Dim objEntry As New ObjectModel.Collection(Of String)
                Dim objMarginsToCenterOfBoardOutline As New ObjectModel.Collection(Of String)
                Dim xml_AlignCopperLayers As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
                ' A missing or empty node is left as it is and not saved, but the rule is still
                ' marked finished.
                If xml_AlignCopperLayers IsNot Nothing Then
                    If xml_AlignCopperLayers.HasChildNodes Then
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        For Each xml_ChildNode In xml_AlignCopperLayers.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    ' Items from every DFMResults child are collected, because
                                    ' this loop has no Exit For.
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        objEntry.Add(xml_Item.InnerText)
                                    Next
                                End If
                            End If
                        Next
                        '================================================
                        xml_AlignCopperLayers.RemoveAll()
                        '================================================
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Align Copper Layers"
                        xml_AlignCopperLayers.AppendChild(xml_Name)

                        ' The result texts are written back as "Item" elements, because RemoveAll
                        ' dropped the original DFMResults.
                        Dim xml_DFMResults As Xml.XmlElement = Doc.CreateElement("DFMResults")
                        ' Items are written back in the order they were collected, so DFMResults
                        ' keeps the original order even when it is drawn from several source
                        ' DFMResults.
                        For Each strNext In objEntry
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                            xml_Item.InnerText = strNext
                            xml_DFMResults.AppendChild(xml_Item)
                        Next
                        xml_AlignCopperLayers.AppendChild(xml_DFMResults)

                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        ' This second walk over objEntry builds one NewLayer per item. Two items
                        ' with the same layer number give two NewLayer entries.
                        For Each strNext In objEntry
                            astrNextParts = strNext.Split(","c)
                            ' The first comma field is a layer number. Here LayerName stores the
                            ' name returned by GetLayerNameOf.
                            strNumber = astrNextParts(0).Trim
                            strLayerName = GetLayerNameOf(strNumber, cstrLayerNames)
                            ' NewLayer is not attached until the first margin has been processed;
                            ' see the append inside the margin loop.
                            Dim xml_NewLayer As Xml.XmlElement = Doc.CreateElement("NewLayer")

                            Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                            xml_LayerName.InnerText = strLayerName
                            xml_NewLayer.AppendChild(xml_LayerName)

                            ' The margins are stored as text and are not checked in this case.
                            objMarginsToCenterOfBoardOutline = GetMarginsToCenterOfBoardOutline(strNumber)
                            ' Example: "Left = 0.125" splits on "=" into "Left " and " 0.125",
                            ' giving LeftMargin "0.125".
                            For Each strNext1 As String In objMarginsToCenterOfBoardOutline
                                astrNextParts = strNext1.Split("="c)
                                Select Case astrNextParts(0).Trim
                                    Case "Left"
                                        Dim xml_LeftMargin As Xml.XmlElement = Doc.CreateElement("LeftMargin")
                                        xml_LeftMargin.InnerText = astrNextParts(1).Trim
                                        xml_NewLayer.AppendChild(xml_LeftMargin)
                                    Case "Right"
                                        Dim xml_RightMargin As Xml.XmlElement = Doc.CreateElement("RightMargin")
                                        xml_RightMargin.InnerText = astrNextParts(1).Trim
                                        xml_NewLayer.AppendChild(xml_RightMargin)
                                    Case "Top"
                                        Dim xml_TopMargin As Xml.XmlElement = Doc.CreateElement("TopMargin")
                                        xml_TopMargin.InnerText = astrNextParts(1).Trim
                                        xml_NewLayer.AppendChild(xml_TopMargin)
                                    Case "Bottom"
                                        Dim xml_BottomMargin As Xml.XmlElement = Doc.CreateElement("BottomMargin")
                                        xml_BottomMargin.InnerText = astrNextParts(1).Trim
                                        xml_NewLayer.AppendChild(xml_BottomMargin)
                                End Select
                                ' This append sits inside the margin loop, so the same NewLayer is
                                ' appended once per margin. Each append moves it rather than
                                ' copying it, so it appears once per layer. A layer with no
                                ' margins gets no NewLayer at all.
                                xml_DFMValues.AppendChild(xml_NewLayer)
                            Next
                        Next
                        ' Rout Data To Board Outline later takes the PlatedInternalRouts and
                        ' NonPlatedInternalRouts entries out of this DFMValues.
                        xml_AlignCopperLayers.AppendChild(xml_DFMValues)

                        Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        ' Nothing adds to the status list in this case, so Status_Message has no
                        ' StatusLine and ErrorQty is 0.
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_Item.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Item)
                        Next
                        xml_AlignCopperLayers.AppendChild(xml_Status_Message)
                        '
                        Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                        xml_ErrorQty.InnerText = intErrorQty.ToString
                        xml_AlignCopperLayers.AppendChild(xml_ErrorQty)
                        Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                        xml_WarningQty.InnerText = intWarningQty.ToString
                        xml_AlignCopperLayers.AppendChild(xml_WarningQty)
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)

                    End If
                End If
                blnDFMRuleFinished = True

            Case "Align Remaining Layers", "Convert Rout To Drill" ' ################################################################################################
                ' Nothing is written for these rules; they are only marked finished. Minimum Web,
                ' Minimum Character Thickness and Minimum Character Spacing below do the same.
                blnDFMRuleFinished = True

            ' The node is rebuilt from the texts of all its DFMResults items. DFMValues gets one
            ' NewLayer per GetMinimumTraceWidths entry. The saved values are then read back to
            ' update dbl_MyMinimumTraceWidth and dbl_MyMinimumCharacterThickness. No count is
            ' raised.
            Case "Minimum Trace Width" ' ##################################################################################################################################
                Dim strLayerNumber As String = "", strLayerName As String = "", cstrMinimumTraceWidths As New ObjectModel.Collection(Of String)
                Dim xml_MinimumTraceWidth As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                If xml_MinimumTraceWidth IsNot Nothing Then
                    If xml_MinimumTraceWidth.HasChildNodes Then


                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0

                        ' cstrDFMResults is a shared list reused by several rules, so it is
                        ' emptied first.
                        If cstrDFMResults.Count <> 0 Then
                            cstrDFMResults.Clear()
                        End If

                        ' There is no Exit For, so items from every DFMResults child are gathered
                        ' into cstrDFMResults.
                        For Each xml_ChildNode In xml_MinimumTraceWidth.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        cstrDFMResults.Add(xml_Item.InnerText)
                                    Next
                                End If
                            End If
                        Next
                        '================================================
                        xml_MinimumTraceWidth.RemoveAll()
                        '================================================
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Minimum Trace Width"
                        xml_MinimumTraceWidth.AppendChild(xml_Name)

                        Dim xml_DFMResults As Xml.XmlElement = Doc.CreateElement("DFMResults")
                        For Each strNext In cstrDFMResults
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                            xml_Item.InnerText = strNext
                            xml_DFMResults.AppendChild(xml_Item)
                        Next
                        xml_MinimumTraceWidth.AppendChild(xml_DFMResults)

                        ' DFMValues is attached only when GetMinimumTraceWidths returns entries.
                        ' Otherwise the node keeps just Name and DFMResults in memory, and nothing
                        ' is saved.
                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        ' GetMinimumTraceWidths returns "a|b" strings. The first part is written
                        ' to LayerName and the second to MTW.
                        cstrMinimumTraceWidths = GetMinimumTraceWidths()
                        If cstrMinimumTraceWidths.Count <> 0 Then
                            For Each strNext In cstrMinimumTraceWidths
                                ' Example: "TopSilkScreen|0.2 mm" gives LayerName "TopSilkScreen"
                                ' and MTW "0.2 mm".
                                astrNextParts = strNext.Split("|"c)
                                strLayerNumber = astrNextParts(0).Trim
                                strLayerName = astrNextParts(1).Trim

                                Dim xml_NewLayer As Xml.XmlElement = Doc.CreateElement("NewLayer")

                                Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                                xml_LayerName.InnerText = strLayerNumber
                                xml_NewLayer.AppendChild(xml_LayerName)

                                Dim xml_MTW As Xml.XmlElement = Doc.CreateElement("MTW")
                                xml_MTW.InnerText = strLayerName
                                xml_NewLayer.AppendChild(xml_MTW)

                                xml_DFMValues.AppendChild(xml_NewLayer)
                            Next
                            xml_MinimumTraceWidth.AppendChild(xml_DFMValues)

                            Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                            ' Nothing adds to the status list in this case, so Status_Message is
                            ' written with no StatusLine.
                            For Each strNext In cstrStatusMessageLines
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                                xml_Item.InnerText = strNext
                                xml_Status_Message.AppendChild(xml_Item)
                            Next
                            xml_MinimumTraceWidth.AppendChild(xml_Status_Message)
                            '
                            Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                            xml_ErrorQty.InnerText = intErrorQty.ToString
                            xml_MinimumTraceWidth.AppendChild(xml_ErrorQty)
                            Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                            xml_WarningQty.InnerText = intWarningQty.ToString
                            xml_MinimumTraceWidth.AppendChild(xml_WarningQty)
                            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                        Else
                            ' When GetMinimumTraceWidths returns nothing, the case returns without
                            ' saving or setting blnDFMRuleFinished, and the two minimums below are
                            ' not updated.
                            MessageBox.Show("Unable to calculate Minimum Trace Widths", "Please contact TeldeVan Technical Support", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If
                End If

                ' 100.0 is the starting value. A layer value above 100 never becomes the minimum,
                ' and when no layer matches both values stay at 100.0.
                dbl_MyMinimumCharacterThickness = 100.0
                dbl_MyMinimumTraceWidth = 100.0

                ' This reads back the DFMValues just written. LayerName must come before MTW in
                ' each NewLayer, because MTW is applied to the layer last seen.
                xml_MinimumTraceWidth = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                ' The node is looked up again by name; it is the node rebuilt above, now holding
                ' the fresh DFMValues. When the node is missing, both minimums stay at 100.0.
                If xml_MinimumTraceWidth IsNot Nothing Then
                    For Each xml_ChildNode In xml_MinimumTraceWidth.ChildNodes
                        If xml_ChildNode.Name = "DFMValues" Then
                            ' xml_Lewis is each NewLayer and xml_Clark each of its children, which
                            ' are LayerName followed by MTW.
                            For Each xml_Lewis As Xml.XmlNode In xml_ChildNode.ChildNodes
                                For Each xml_Clark As Xml.XmlNode In xml_Lewis.ChildNodes
                                    Select Case xml_Clark.Name
                                        Case "LayerName"
                                            strLayerNumber = xml_Clark.InnerText
                                        Case "MTW"
                                            ' Only the first space-separated token of the MTW text
                                            ' is parsed.
                                            astrNextParts = xml_Clark.InnerText.Split(" "c)
                                            ' Copper layers feed dbl_MyMinimumTraceWidth, while
                                            ' TopSilkScreen and BottomSilkScreen feed
                                            ' dbl_MyMinimumCharacterThickness. All other layers
                                            ' are ignored.
                                            If IsACopperLayer(strLayerNumber) Then
                                                Try
                                                    ' Example: starting at 100.0, the MTW texts "0.15
                                                    ' mm" and then "0.2 mm" leave
                                                    ' dbl_MyMinimumTraceWidth at 0.15.
                                                    dbl_MyMinimumTraceWidth = Math.Min(dbl_MyMinimumTraceWidth, UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture))
                                                Catch ex As Exception
                                                    ' A text that fails to parse is skipped with a
                                                    ' message, and the current minimum is kept.
                                                    MessageBox.Show(ex.Message)
                                                End Try
                                            ElseIf strLayerNumber = "TopSilkScreen" OrElse _
                                                   strLayerNumber = "BottomSilkScreen" Then
                                                Try
                                                    dbl_MyMinimumCharacterThickness = Math.Min(dbl_MyMinimumCharacterThickness, UC.c2dbl(astrNextParts(0).Trim, m_DFMRuleSetCulture))
                                                Catch ex As Exception
                                                    MessageBox.Show(ex.Message)
                                                End Try
                                            End If
                                    End Select
                                Next
                            Next
                        End If
                    Next
                End If
                blnDFMRuleFinished = True

            ' This works like Minimum Trace Width, but the DFMValues entries come from
            ' GetMyMinimumSpacing("Minimum Spacing") and carry MS. No minimum is read back
            ' afterwards.
            Case "Minimum Spacing" ' ######################################################################################################################################
                Dim strLayerNumber As String = "", strLayerName As String = "", cstrMinimumSpacings As New ObjectModel.Collection(Of String)
                Dim xml_MinimumSpacing As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                If xml_MinimumSpacing IsNot Nothing Then
                    If xml_MinimumSpacing.HasChildNodes Then


                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0

                        If cstrDFMResults.Count <> 0 Then
                            ' cstrDFMResults is emptied so that items left in it by an earlier
                            ' rule are not written into this node.
                            cstrDFMResults.Clear()
                        End If

                        For Each xml_ChildNode In xml_MinimumSpacing.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        cstrDFMResults.Add(xml_Item.InnerText)
                                    Next
                                End If
                            End If
                        Next
                        '================================================
                        xml_MinimumSpacing.RemoveAll()
                        '================================================
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Minimum Spacing"
                        xml_MinimumSpacing.AppendChild(xml_Name)

                        Dim xml_DFMResults As Xml.XmlElement = Doc.CreateElement("DFMResults")
                        For Each strNext In cstrDFMResults
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                            xml_Item.InnerText = strNext
                            xml_DFMResults.AppendChild(xml_Item)
                        Next
                        xml_MinimumSpacing.AppendChild(xml_DFMResults)

                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        ' GetMyMinimumSpacing returns "a|b" strings. The first part goes to
                        ' LayerName and the second to MS.
                        cstrMinimumSpacings = GetMyMinimumSpacing("Minimum Spacing")
                        ' When GetMyMinimumSpacing returns nothing, the node has already been
                        ' cleared and rebuilt up to DFMResults in memory. No save is made, and the
                        ' rule stays unfinished.
                        If cstrMinimumSpacings.Count <> 0 Then
                            For Each strNext In cstrMinimumSpacings
                                ' Example: "TopCopper|0.1 mm" writes LayerName "TopCopper" and MS
                                ' "0.1 mm".
                                astrNextParts = strNext.Split("|"c)
                                strLayerNumber = astrNextParts(0).Trim
                                strLayerName = astrNextParts(1).Trim

                                Dim xml_NewLayer As Xml.XmlElement = Doc.CreateElement("NewLayer")

                                Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                                xml_LayerName.InnerText = strLayerNumber
                                xml_NewLayer.AppendChild(xml_LayerName)

                                Dim xml_MS As Xml.XmlElement = Doc.CreateElement("MS")
                                xml_MS.InnerText = strLayerName
                                xml_NewLayer.AppendChild(xml_MS)

                                xml_DFMValues.AppendChild(xml_NewLayer)
                            Next
                            xml_MinimumSpacing.AppendChild(xml_DFMValues)

                            Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                            For Each strNext In cstrStatusMessageLines
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                                xml_Item.InnerText = strNext
                                xml_Status_Message.AppendChild(xml_Item)
                            Next
                            xml_MinimumSpacing.AppendChild(xml_Status_Message)
                            '
                            Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                            xml_ErrorQty.InnerText = intErrorQty.ToString
                            xml_MinimumSpacing.AppendChild(xml_ErrorQty)
                            Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                            xml_WarningQty.InnerText = intWarningQty.ToString
                            xml_MinimumSpacing.AppendChild(xml_WarningQty)
                            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                        Else
                            MessageBox.Show("Unable to calculate Minimum Spacing", "Please contact TeldeVan Technical Support", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If
                End If
                blnDFMRuleFinished = True

            ' All items of every DFMResults child are kept and rewritten, and DFMValues records
            ' whether any "CVD" item exists. Each CVD item becomes a NewDrillVoid, with hole size
            ' and coordinates in drill units. It also adds one error and a block of status lines.
            Case "Drill Voids" ' #########################################################################################################################################
                Dim strLayerType As String = "", strLayerNumber As String = "", strLayerName As String = "", strToolNumber As String = "", _
                    strMinimumToolClearance As String = "", strHoleXCoordinate As String = "", strHoleYCoordinate As String = ""
                Dim dblHoleXCoordinate As Double = 0.0, dblHoleYCoordinate As Double = 0.0
                Dim strHoleSize As String = "", strUnits As String = ""
                ' This is set by the first CVD item found. It decides both the DrillVoidsFound
                ' text and whether the second pass runs.
                Dim blnDrillVoidFound As Boolean = False
                ' dblTemp is reused in turn for the hole size and both coordinates.
                Dim dblTemp As Double = 0.0

                Dim xml_DrillVoids As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Voids")
                If xml_DrillVoids IsNot Nothing Then
                    If xml_DrillVoids.HasChildNodes Then
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0

                        If cstrDFMResults.Count <> 0 Then
                            cstrDFMResults.Clear()
                        End If

                        For Each xml_ChildNode In xml_DrillVoids.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        ' All items from every DFMResults are kept. This includes
                                        ' the "PD" and "CD" entries that Minimum Annular Ring and
                                        ' Minimum Drill Clearance read from this node.
                                        cstrDFMResults.Add(xml_Item.InnerText)
                                    Next
                                End If
                            End If
                        Next
                        '================================================
                        xml_DrillVoids.RemoveAll()
                        '================================================
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Drill Voids"
                        xml_DrillVoids.AppendChild(xml_Name)

                        Dim xml_DFMResults As Xml.XmlNode = Doc.CreateElement("DFMResults")
                        ' With no items, no DFMResults is appended, and those two rules then find
                        ' no entries here.
                        If cstrDFMResults.Count <> 0 Then
                            For Each strNext In cstrDFMResults
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                                xml_Item.InnerText = strNext
                                xml_DFMResults.AppendChild(xml_Item)
                            Next
                            xml_DrillVoids.AppendChild(xml_DFMResults)
                        End If

                        ' <DFMValues>...</DFMValues>
                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        ' DFMValues is attached before it is filled. It sits after DFMResults
                        ' whenever DFMResults was written.
                        xml_DrillVoids.AppendChild(xml_DFMValues)

                        Dim xml_DrillVoidsFound As Xml.XmlNode = Doc.CreateElement("DrillVoidsFound")
                        ' Drill Voids item fields are: 0 layer type, 1 layer number, 2 kind
                        ' ("CVD", "PD" or "CD"), 3 tool number, 4 clearance, 5 hole size, 6 X, 7 Y
                        ' and 8 units. Field 2 of every item is tested, so each item needs at
                        ' least three fields.
                        For Each xml_Item As Xml.XmlNode In xml_DFMResults.ChildNodes
                            ' This reads the rebuilt DFMResults element even when it was not
                            ' appended to the node. With no items it has no children, and the loop
                            ' does nothing.
                            astrNextParts = xml_Item.InnerText.Split(","c)
                            ' Only "CVD" items are drill voids. This pass only decides the value
                            ' of DrillVoidsFound.
                            If astrNextParts(2).Trim = "CVD" Then
                                blnDrillVoidFound = True
                                ' Exit For stops at the first CVD item. The voids themselves are
                                ' counted in the second pass.
                                Exit For
                            End If
                        Next
                        If blnDrillVoidFound Then
                            xml_DrillVoidsFound.InnerText = "True"
                        Else
                            xml_DrillVoidsFound.InnerText = "False"
                        End If
                        xml_DFMValues.AppendChild(xml_DrillVoidsFound)

                        '========================================================================================================================================================
                        If blnDrillVoidFound Then
                            For Each xml_Item As Xml.XmlNode In xml_DFMResults.ChildNodes
                                astrNextParts = xml_Item.InnerText.Split(","c)
                                If astrNextParts(2).Trim = "CVD" Then
                                    ' Each CVD item counts as one error.
                                    intErrorQty += 1
                                    ' A CVD item needs nine fields, indices 0 to 8. A shorter one
                                    ' throws here, and this case has no Try.
                                    strLayerType = astrNextParts(0).Trim
                                    strLayerNumber = astrNextParts(1).Trim
                                    strToolNumber = astrNextParts(3).Trim
                                    strHoleSize = astrNextParts(5).Trim
                                    strHoleXCoordinate = astrNextParts(6).Trim
                                    strHoleYCoordinate = astrNextParts(7).Trim
                                    strUnits = astrNextParts(8).Trim
                                    '=====================================
                                    Dim xml_NewDrillVoid As Xml.XmlElement = Doc.CreateElement("NewDrillVoid")
                                    ' One NewDrillVoid is added per CVD item, in item order, after
                                    ' DrillVoidsFound.
                                    xml_DFMValues.AppendChild(xml_NewDrillVoid)

                                    Dim xml_LayerType As Xml.XmlElement = Doc.CreateElement("LayerType")
                                    xml_LayerType.InnerText = strLayerType
                                    xml_NewDrillVoid.AppendChild(xml_LayerType)

                                    Dim xml_LayerNumber As Xml.XmlElement = Doc.CreateElement("LayerNumber")
                                    xml_LayerNumber.InnerText = strLayerNumber
                                    xml_NewDrillVoid.AppendChild(xml_LayerNumber)

                                    Dim xml_ToolNumber As Xml.XmlElement = Doc.CreateElement("ToolNumber")
                                    xml_ToolNumber.InnerText = strToolNumber
                                    xml_NewDrillVoid.AppendChild(xml_ToolNumber)

                                    Dim xml_HoleDiameter As Xml.XmlElement = Doc.CreateElement("HoleDiameter")
                                    ' The hole size and coordinates are converted to the drill
                                    ' units when needed and shown with one to six decimals.
                                    ' Example: 0.1234567 becomes "0.123457".
                                    dblTemp = UC.c2dbl(strHoleSize, ciUS)
                                    ' The conversion runs only when strVMEZUnits differs from
                                    ' m_DFMRuleSetUnits_Drill. Unlike in Only Drill Tools On Drill
                                    ' Layers, no rounding follows it.
                                    If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                        dblTemp = UC.ConvertNumber(dblTemp, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                    End If
                                    ' Example: 2 becomes "2.0" and 0.05 stays "0.05".
                                    strHoleSize = dblTemp.ToString("##0.0#####", m_DFMRuleSetCulture)
                                    xml_HoleDiameter.InnerText = strHoleSize & " " & m_DFMRuleSetUnits_Drill
                                    xml_NewDrillVoid.AppendChild(xml_HoleDiameter)

                                    Dim xml_XCoordinate As Xml.XmlElement = Doc.CreateElement("XCoordinate")
                                    dblTemp = UC.c2dbl(strHoleXCoordinate, ciUS)
                                    If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                        dblTemp = UC.ConvertNumber(dblTemp, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                    End If
                                    strHoleXCoordinate = dblTemp.ToString("##0.0#####", m_DFMRuleSetCulture)
                                    xml_XCoordinate.InnerText = strHoleXCoordinate & " " & m_DFMRuleSetUnits_Drill
                                    xml_NewDrillVoid.AppendChild(xml_XCoordinate)

                                    Dim xml_YCoordinate As Xml.XmlElement = Doc.CreateElement("YCoordinate")
                                    dblTemp = UC.c2dbl(strHoleYCoordinate, ciUS)
                                    If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                        dblTemp = UC.ConvertNumber(dblTemp, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                    End If
                                    strHoleYCoordinate = dblTemp.ToString("##0.0#####", m_DFMRuleSetCulture)
                                    xml_YCoordinate.InnerText = strHoleYCoordinate & " " & m_DFMRuleSetUnits_Drill
                                    xml_NewDrillVoid.AppendChild(xml_YCoordinate)

                                    ' A blank line goes between the blocks of successive voids.
                                    If cstrStatusMessageLines.Count <> 0 Then
                                        cstrStatusMessageLines.Add("")
                                    End If
                                    ' Example: The "PlatedDrills" layer has a "Drill Void"
                                    cstrStatusMessageLines.Add("The """ & strLayerType & """ layer has a ""Drill Void""")
                                    strLayerName = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                                    ' TopCopper and BottomCopper are named in the message; any
                                    ' other layer is reported as an internal layer.
                                    If strLayerName = "TopCopper" OrElse _
                                       strLayerName = "BottomCopper" Then
                                        cstrStatusMessageLines.Add("on the " & strLayerName & " layer.")
                                    Else
                                        ' Any name other than TopCopper or BottomCopper is
                                        ' inserted as given after "internal layer number".
                                        cstrStatusMessageLines.Add("on internal layer number " & strLayerName & ".")
                                    End If
                                    cstrStatusMessageLines.Add("")
                                    cstrStatusMessageLines.Add("Drill Void Details:")
                                    cstrStatusMessageLines.Add("   Tool Number = " & strToolNumber)
                                    ' The detail lines reuse the element texts, so they show the
                                    ' converted values with the drill unit, for example "   Hole
                                    ' Diameter = 0.35 mm".
                                    cstrStatusMessageLines.Add("   Hole Diameter = " & xml_HoleDiameter.InnerText)
                                    cstrStatusMessageLines.Add("   X Coordinate = " & xml_XCoordinate.InnerText)
                                    cstrStatusMessageLines.Add("   Y Coordinate = " & xml_YCoordinate.InnerText)
                                End If
                            Next
                        End If
                        '=======================================================================================================================================================

                        Dim xml_Status_Message As Xml.XmlNode = Doc.CreateElement("Status_Message")
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                            xml_Status.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Status)
                        Next
                        xml_DrillVoids.AppendChild(xml_Status_Message)
                        '
                        Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                        xml_ErrorQty.InnerText = intErrorQty.ToString
                        xml_DrillVoids.AppendChild(xml_ErrorQty)
                        Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                        xml_WarningQty.InnerText = intWarningQty.ToString
                        xml_DrillVoids.AppendChild(xml_WarningQty)
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    Else
                        ' An empty Drill Voids node shows a message and returns without saving or
                        ' setting blnDFMRuleFinished.
                        MessageBox.Show("Unable to calculate Drill Spacing", "Please contact TeldeVan Technical Support", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If
                blnDFMRuleFinished = True

            ' The node keeps its first DFMResults and gets a DFMValues that lists every "PD" item
            ' of the Drill Voids DFMResults as a NewAnnularRing, converted to drill units. The
            ' smallest clearance for PlatedDrills and for NonPlatedDrills is then copied into a
            ' NewMinimumAnnularRing summary and described in the status. No count is raised.
            Case "Minimum Annular Ring" ' #################################################################################################################################
                Dim strNumber As String = "", strLayerType As String = "", strLayerNumber As String = "", strLayerName As String = "", _
                    strToolNumber As String = "", strMinimumToolClearance As String = "", strHoleSize As String = "", strHoleXCoordinate As String = "", _
                    strHoleYCoordinate As String = "", strUnits As String = ""
                Dim dblMinimumToolClearance As Double = 0.0
                ' 10000.0 is the starting value of the running minimum. intPD_Index records the
                ' position of the entry that currently holds the minimum.
                Dim dblMyMinimumPD_ToolClearance As Double = 10000.0, intPD_Index As Integer = -1
                Dim dblMyMinimumNPD_ToolClearance As Double = 10000.0, intNPD_Index As Integer = -1
                Dim xml_DFMResults As Xml.XmlElement = Nothing

                Dim xml_MinimumDrillClearance As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Annular Ring")
                If xml_MinimumDrillClearance IsNot Nothing Then
                    ' An empty node shows the error message and returns without saving or marking
                    ' the rule finished.
                    If xml_MinimumDrillClearance.HasChildNodes Then
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        ' Item returns the first child element named DFMResults. It is taken
                        ' before RemoveAll so that the same element, with its items, can be
                        ' re-attached once the node has been cleared.
                        xml_DFMResults = xml_MinimumDrillClearance.Item("DFMResults")
                        xml_MinimumDrillClearance.RemoveAll()
                        ' <Name>...</Name>
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Minimum Annular Ring"
                        xml_MinimumDrillClearance.AppendChild(xml_Name)
                        ' A node without a DFMResults child is rebuilt without one.
                        If xml_DFMResults IsNot Nothing Then
                            xml_MinimumDrillClearance.AppendChild(xml_DFMResults)
                        End If
                        ' <DFMValues>...</DFMValues>
                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        xml_MinimumDrillClearance.AppendChild(xml_DFMValues)

                        '========================================================================================================================================================
                        Dim xml_DrillVoids As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Voids")
                        ' If Drill Voids is missing, DFMValues stays empty and both parts of the
                        ' status report that nothing was found.
                        If xml_DrillVoids IsNot Nothing Then
                            For Each xml_ChildNode As Xml.XmlNode In xml_DrillVoids.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMResults"
                                        ' intCounter is the position of each NewAnnularRing inside
                                        ' DFMValues, starting at 0. This holds because exactly one
                                        ' entry is appended per "PD" item.
                                        Dim intCounter = -1
                                        For Each xml_Item In xml_ChildNode.ChildNodes
                                            astrNextParts = xml_Item.InnerText.Split(","c)
                                            ' Items whose third field is not "PD", such as "CVD"
                                            ' or "CD", are skipped and do not advance intCounter.
                                            If astrNextParts(2).Trim() = "PD" Then
                                                intCounter += 1
                                                ' Each PD item needs nine fields, indices 0 to 8.
                                                ' This case has no Try, so a shorter item throws out
                                                ' of the method.
                                                strLayerType = astrNextParts(0).Trim
                                                strLayerNumber = astrNextParts(1).Trim
                                                strToolNumber = astrNextParts(3).Trim
                                                strMinimumToolClearance = astrNextParts(4).Trim
                                                strHoleSize = astrNextParts(5).Trim
                                                strHoleXCoordinate = astrNextParts(6).Trim
                                                strHoleYCoordinate = astrNextParts(7).Trim
                                                strUnits = astrNextParts(8).Trim
                                                '=====================================
                                                Dim xml_NewAnnularRing = Doc.CreateElement("NewAnnularRing")
                                                xml_DFMValues.AppendChild(xml_NewAnnularRing)

                                                Dim xml_LayerType = Doc.CreateElement("LayerType")
                                                xml_LayerType.InnerText = strLayerType
                                                xml_NewAnnularRing.AppendChild(xml_LayerType)

                                                Dim xml_LayerNumber = Doc.CreateElement("LayerNumber")
                                                xml_LayerNumber.InnerText = strLayerNumber
                                                xml_NewAnnularRing.AppendChild(xml_LayerNumber)

                                                Dim xml_ToolNumber = Doc.CreateElement("ToolNumber")
                                                xml_ToolNumber.InnerText = strToolNumber
                                                xml_NewAnnularRing.AppendChild(xml_ToolNumber)

                                                Dim xml_MinimumAnnularRing = Doc.CreateElement("MinimumAnnularRing")
                                                ' The clearance is converted from strVMEZUnits
                                                ' before the comparison whenever the two units
                                                ' differ, so the minimums are compared in drill
                                                ' units.
                                                dblMinimumToolClearance = UC.c2dbl(strMinimumToolClearance, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                ' Strict "<" keeps the first of several equal
                                                ' minimums. Because the start value is 10000.0, a
                                                ' clearance of 10000 or more is never chosen. An
                                                ' index of -1 means there is no entry of that layer
                                                ' type.
                                                Select Case strLayerType
                                                    Case "PlatedDrills"
                                                        ' Example: PlatedDrills clearances of 0.2, 0.15 and
                                                        ' 0.15 at positions 0, 1 and 2 leave intPD_Index at
                                                        ' 1.
                                                        If dblMinimumToolClearance < dblMyMinimumPD_ToolClearance Then
                                                            dblMyMinimumPD_ToolClearance = dblMinimumToolClearance
                                                            intPD_Index = intCounter
                                                        End If
                                                    Case "NonPlatedDrills"
                                                        If dblMinimumToolClearance < dblMyMinimumNPD_ToolClearance Then
                                                            dblMyMinimumNPD_ToolClearance = dblMinimumToolClearance
                                                            intNPD_Index = intCounter
                                                        End If
                                                End Select
                                                ' Example: 0.15 becomes "0.15" and 3 becomes "3.0".
                                                strMinimumToolClearance = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_MinimumAnnularRing.InnerText = strMinimumToolClearance & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewAnnularRing.AppendChild(xml_MinimumAnnularRing)

                                                Dim xml_HoleDiameter = Doc.CreateElement("HoleDiameter")
                                                ' The variable is reused for the hole size and the
                                                ' coordinates only after the clearance has been
                                                ' compared above. Moving that comparison below this
                                                ' line would compare the wrong value.
                                                dblMinimumToolClearance = UC.c2dbl(strHoleSize, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleSize = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_HoleDiameter.InnerText = strHoleSize & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewAnnularRing.AppendChild(xml_HoleDiameter)

                                                Dim xml_XCoordinate = Doc.CreateElement("XCoordinate")
                                                dblMinimumToolClearance = UC.c2dbl(strHoleXCoordinate, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleXCoordinate = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_XCoordinate.InnerText = strHoleXCoordinate & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewAnnularRing.AppendChild(xml_XCoordinate)

                                                Dim xml_YCoordinate = Doc.CreateElement("YCoordinate")
                                                dblMinimumToolClearance = UC.c2dbl(strHoleYCoordinate, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleYCoordinate = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_YCoordinate.InnerText = strHoleYCoordinate & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewAnnularRing.AppendChild(xml_YCoordinate)
                                            End If
                                        Next
                                End Select
                            Next
                        End If
                        '=======================================================================================================================================================
                        '=======================================================================================================================================================

                        ' Add "NewMinimumAnnularRing"
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Add("")
                        End If
                        If Not intPD_Index = -1 Then
                            ' The summary element is created empty. Its content is copied from the
                            ' chosen entry below.
                            Dim xml_NewMinimimDrillClearance = Doc.CreateElement("NewMinimumAnnularRing")
                            ' The only DFMValues child of the rule node is the xml_DFMValues built
                            ' above, so this loop finds it.
                            For Each xml_ChildNode As Xml.XmlNode In xml_MinimumDrillClearance.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMValues"
                                        ' At this point DFMValues holds only the NewAnnularRing
                                        ' entries, in the order they were appended, so intPD_Index
                                        ' picks the entry with the smallest PlatedDrills
                                        ' clearance. Copying InnerXml gives a new element holding
                                        ' copies of that entry's children; the entry itself stays
                                        ' in place.
                                        xml_NewMinimimDrillClearance.InnerXml = xml_ChildNode.ChildNodes.Item(intPD_Index).InnerXml
                                        xml_DFMValues.AppendChild(xml_NewMinimimDrillClearance)
                                        cstrStatusMessageLines.Add("The ""PlatedDrills""")
                                        cstrStatusMessageLines.Add("""Minimum Annular Ring"" was found")
                                        ' Item("LayerNumber") returns the first LayerNumber child
                                        ' of the copied summary, whose text is the layer number
                                        ' from the PD item.
                                        strLayerName = GetLayerNameOf(xml_NewMinimimDrillClearance.Item("LayerNumber").InnerText, cstrLayerNames)
                                        If strLayerName = "TopCopper" OrElse _
                                           strLayerName = "BottomCopper" Then
                                            ' Example: a layer name of TopCopper gives "on the
                                            ' TopCopper layer.".
                                            cstrStatusMessageLines.Add("on the " & strLayerName & " layer.")
                                        Else
                                            cstrStatusMessageLines.Add("on internal layer number " & strLayerName & ".")
                                        End If
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Minimum Annular Ring Details:")
                                        ' The details come from the copied children in their
                                        ' stored order: ToolNumber, MinimumAnnularRing,
                                        ' HoleDiameter, XCoordinate and YCoordinate. LayerType and
                                        ' LayerNumber are not listed.
                                        For Each xml_node As Xml.XmlNode In xml_NewMinimimDrillClearance.ChildNodes
                                            Select Case xml_node.Name
                                                Case "ToolNumber"
                                                    cstrStatusMessageLines.Add("Tool Number = " & xml_node.InnerText)
                                                Case "MinimumAnnularRing"
                                                    cstrStatusMessageLines.Add("Annular Ring = " & xml_node.InnerText)
                                                Case "HoleDiameter"
                                                    cstrStatusMessageLines.Add("Hole Diameter = " & xml_node.InnerText)
                                                Case "XCoordinate"
                                                    cstrStatusMessageLines.Add("X Coordinate = " & xml_node.InnerText)
                                                Case "YCoordinate"
                                                    cstrStatusMessageLines.Add("Y Coordinate = " & xml_node.InnerText)
                                            End Select
                                        Next
                                        Exit For
                                End Select
                            Next
                        Else
                            ' When there is no entry of this type, these lines are written instead
                            ' and no summary element is added.
                            cstrStatusMessageLines.Add("No ""PlatedDrills"" Annular Rings were found")
                            cstrStatusMessageLines.Add("on any of the copper layers.")
                        End If
                        If Not intNPD_Index = -1 Then
                            ' The blank line separates the NonPlatedDrills block from the
                            ' PlatedDrills block, or from the not-found lines, that came before
                            ' it.
                            cstrStatusMessageLines.Add("")
                            Dim xml_NewMinimimDrillClearance = Doc.CreateElement("NewMinimumAnnularRing")
                            For Each xml_ChildNode As Xml.XmlNode In xml_MinimumDrillClearance.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMValues"
                                        ' The PlatedDrills summary was appended after all entries,
                                        ' so the entry positions are unchanged and intNPD_Index
                                        ' still selects the right one.
                                        xml_NewMinimimDrillClearance.InnerXml = xml_ChildNode.ChildNodes.Item(intNPD_Index).InnerXml
                                        xml_DFMValues.AppendChild(xml_NewMinimimDrillClearance)
                                        cstrStatusMessageLines.Add("The ""NonPlatedDrills""")
                                        cstrStatusMessageLines.Add("""Minimum Annular Ring"" was found")
                                        strLayerName = GetLayerNameOf(xml_NewMinimimDrillClearance.Item("LayerNumber").InnerText, cstrLayerNames)
                                        If strLayerName = "TopCopper" OrElse _
                                           strLayerName = "BottomCopper" Then
                                            cstrStatusMessageLines.Add("on the " & strLayerName & " layer.")
                                        Else
                                            cstrStatusMessageLines.Add("on internal layer number " & strLayerName & ".")
                                        End If
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Minimum Annular Ring Details:")
                                        For Each xml_node As Xml.XmlNode In xml_NewMinimimDrillClearance.ChildNodes
                                            Select Case xml_node.Name
                                                Case "ToolNumber"
                                                    cstrStatusMessageLines.Add("Tool Number = " & xml_node.InnerText)
                                                Case "MinimumAnnularRing"
                                                    cstrStatusMessageLines.Add("Annular Ring = " & xml_node.InnerText)
                                                Case "HoleDiameter"
                                                    cstrStatusMessageLines.Add("Hole Diameter = " & xml_node.InnerText)
                                                Case "XCoordinate"
                                                    cstrStatusMessageLines.Add("X Coordinate = " & xml_node.InnerText)
                                                Case "YCoordinate"
                                                    cstrStatusMessageLines.Add("Y Coordinate = " & xml_node.InnerText)
                                            End Select
                                        Next
                                        Exit For
                                End Select
                            Next
                        Else
                            cstrStatusMessageLines.Add("")
                            cstrStatusMessageLines.Add("No ""NonPlatedDrills"" Annular Rings were found")
                            cstrStatusMessageLines.Add("on any of the copper layers.")
                        End If

                        Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        ' The status always holds both a PlatedDrills part and a NonPlatedDrills
                        ' part, each being either a summary or a not-found line pair.
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_Item.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Item)
                        Next
                        xml_MinimumDrillClearance.AppendChild(xml_Status_Message)
                        '
                        Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                        ' No check in this case changes intErrorQty, so ErrorQty is 0.
                        xml_ErrorQty.InnerText = intErrorQty.ToString
                        xml_MinimumDrillClearance.AppendChild(xml_ErrorQty)
                        Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                        xml_WarningQty.InnerText = intWarningQty.ToString
                        xml_MinimumDrillClearance.AppendChild(xml_WarningQty)
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    Else
                        MessageBox.Show("Unable to calculate Drill Spacing", "Please contact TeldeVan Technical Support", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If
                blnDFMRuleFinished = True

            Case "Minimum Drill Clearance" ' ##############################################################################################################################
                Dim strNumber As String = "", strLayerType As String = "", strLayerNumber As String = _
                        "", strLayerName As String = "", strToolNumber As String = "", strMinimumToolClearance As String = "", strHoleSize As String = _
                        "", strHoleXCoordinate As String = "", strHoleYCoordinate As String = "", strUnits As String = ""
                Dim dblMinimumToolClearance As Double = 0.0
                Dim dblMyMinimumPD_ToolClearance As Double = 10000.0, intPD_Index As Integer = -1
                Dim dblMyMinimumNPD_ToolClearance As Double = 10000.0, intNPD_Index As Integer = -1
                Dim xml_DFMResults As Xml.XmlElement = Nothing

                ' This case follows the same steps as Minimum Annular Ring, but for Drill Voids
                ' items of kind "CD". It writes NewDrillClearance entries and a
                ' NewMinimumDrillClearance summary.
                Dim xml_MinimumDrillClearance As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Drill Clearance")
                If xml_MinimumDrillClearance IsNot Nothing Then
                    If xml_MinimumDrillClearance.HasChildNodes Then
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0
                        ' Taken before RemoveAll and re-attached afterwards, as in Minimum Annular
                        ' Ring.
                        xml_DFMResults = xml_MinimumDrillClearance.Item("DFMResults")
                        xml_MinimumDrillClearance.RemoveAll()
                        ' <Name>...</Name>
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Minimum Drill Clearance"
                        xml_MinimumDrillClearance.AppendChild(xml_Name)
                        If xml_DFMResults IsNot Nothing Then
                            xml_MinimumDrillClearance.AppendChild(xml_DFMResults)
                        End If
                        ' <DFMValues>...</DFMValues>
                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        xml_MinimumDrillClearance.AppendChild(xml_DFMValues)

                        '========================================================================================================================================================
                        Dim xml_DrillVoids As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Voids")
                        ' When Drill Voids is missing, DFMValues stays empty and both parts of the
                        ' status say that no clearances were found.
                        If xml_DrillVoids IsNot Nothing Then
                            For Each xml_ChildNode As Xml.XmlNode In xml_DrillVoids.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMResults"
                                        ' intCounter is the position of each NewDrillClearance
                                        ' inside DFMValues, because exactly one is appended per
                                        ' "CD" item.
                                        Dim intCounter = -1
                                        For Each xml_Item In xml_ChildNode.ChildNodes
                                            astrNextParts = xml_Item.InnerText.Split(","c)
                                            ' Only items whose third field is "CD" are used. The
                                            ' others do not advance intCounter.
                                            If astrNextParts(2).Trim() = "CD" Then
                                                intCounter += 1
                                                ' Each CD item needs nine fields. This case has no
                                                ' Try, so a shorter item throws out of the method.
                                                strLayerType = astrNextParts(0).Trim
                                                strLayerNumber = astrNextParts(1).Trim
                                                strToolNumber = astrNextParts(3).Trim
                                                strMinimumToolClearance = astrNextParts(4).Trim
                                                strHoleSize = astrNextParts(5).Trim
                                                strHoleXCoordinate = astrNextParts(6).Trim
                                                strHoleYCoordinate = astrNextParts(7).Trim
                                                strUnits = astrNextParts(8).Trim
                                                '=====================================
                                                Dim xml_NewDrillClearance = Doc.CreateElement("NewDrillClearance")
                                                xml_DFMValues.AppendChild(xml_NewDrillClearance)

                                                Dim xml_LayerType = Doc.CreateElement("LayerType")
                                                xml_LayerType.InnerText = strLayerType
                                                xml_NewDrillClearance.AppendChild(xml_LayerType)

                                                Dim xml_LayerNumber = Doc.CreateElement("LayerNumber")
                                                xml_LayerNumber.InnerText = strLayerNumber
                                                xml_NewDrillClearance.AppendChild(xml_LayerNumber)

                                                Dim xml_ToolNumber = Doc.CreateElement("ToolNumber")
                                                xml_ToolNumber.InnerText = strToolNumber
                                                xml_NewDrillClearance.AppendChild(xml_ToolNumber)

                                                Dim xml_MinimumClearance = Doc.CreateElement("MinimumDrillClearance")
                                                ' Example: with strVMEZUnits "in" and drill units
                                                ' "in", a clearance text of "0.008" is compared as
                                                ' 0.008, with no conversion.
                                                dblMinimumToolClearance = UC.c2dbl(strMinimumToolClearance, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                Select Case strLayerType
                                                    Case "PlatedDrills"
                                                        ' Strict "<" keeps the first of several equal
                                                        ' minimums. With PlatedDrills clearances of 0.01,
                                                        ' 0.008 and 0.008, the entry at position 1 is
                                                        ' chosen.
                                                        If dblMinimumToolClearance < dblMyMinimumPD_ToolClearance Then
                                                            dblMyMinimumPD_ToolClearance = dblMinimumToolClearance
                                                            intPD_Index = intCounter
                                                        End If
                                                    Case "NonPlatedDrills"
                                                        If dblMinimumToolClearance < dblMyMinimumNPD_ToolClearance Then
                                                            dblMyMinimumNPD_ToolClearance = dblMinimumToolClearance
                                                            intNPD_Index = intCounter
                                                        End If
                                                End Select
                                                strMinimumToolClearance = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_MinimumClearance.InnerText = strMinimumToolClearance & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewDrillClearance.AppendChild(xml_MinimumClearance)

                                                Dim xml_HoleDiameter = Doc.CreateElement("HoleDiameter")
                                                ' The clearance has already been compared above
                                                ' before the variable is reused for size and
                                                ' coordinates.
                                                dblMinimumToolClearance = UC.c2dbl(strHoleSize, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleSize = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_HoleDiameter.InnerText = strHoleSize & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewDrillClearance.AppendChild(xml_HoleDiameter)

                                                Dim xml_XCoordinate = Doc.CreateElement("XCoordinate")
                                                dblMinimumToolClearance = UC.c2dbl(strHoleXCoordinate, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleXCoordinate = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_XCoordinate.InnerText = strHoleXCoordinate & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewDrillClearance.AppendChild(xml_XCoordinate)

                                                Dim xml_YCoordinate = Doc.CreateElement("YCoordinate")
                                                dblMinimumToolClearance = UC.c2dbl(strHoleYCoordinate, ciUS)
                                                If Not strVMEZUnits = m_DFMRuleSetUnits_Drill Then
                                                    dblMinimumToolClearance = UC.ConvertNumber(dblMinimumToolClearance, strVMEZUnits, m_DFMRuleSetUnits_Drill)
                                                End If
                                                strHoleYCoordinate = dblMinimumToolClearance.ToString("##0.0#####", m_DFMRuleSetCulture)
                                                xml_YCoordinate.InnerText = strHoleYCoordinate & " " & m_DFMRuleSetUnits_Drill
                                                xml_NewDrillClearance.AppendChild(xml_YCoordinate)
                                            End If
                                        Next
                                End Select
                            Next
                        End If
                        '=======================================================================================================================================================
                        '=======================================================================================================================================================

                        ' Add "NewMinimumDrillClearance"
                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Add("")
                        End If
                        If Not intPD_Index = -1 Then
                            Dim xml_NewMinimimDrillClearance = Doc.CreateElement("NewMinimumDrillClearance")
                            For Each xml_ChildNode As Xml.XmlNode In xml_MinimumDrillClearance.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMValues"
                                        ' DFMValues holds only the NewDrillClearance entries here,
                                        ' so the index selects the smallest PlatedDrills
                                        ' clearance.
                                        xml_NewMinimimDrillClearance.InnerXml = xml_ChildNode.ChildNodes.Item(intPD_Index).InnerXml
                                        xml_DFMValues.AppendChild(xml_NewMinimimDrillClearance)
                                        cstrStatusMessageLines.Add("The ""PlatedDrills""")
                                        cstrStatusMessageLines.Add("""Minimum Drill Clearance"" was found")
                                        strLayerName = GetLayerNameOf(xml_NewMinimimDrillClearance.Item("LayerNumber").InnerText, cstrLayerNames)
                                        If strLayerName = "TopCopper" OrElse _
                                           strLayerName = "BottomCopper" Then
                                            cstrStatusMessageLines.Add("on the " & strLayerName & " layer.")
                                        Else
                                            cstrStatusMessageLines.Add("on internal layer number " & strLayerName & ".")
                                        End If
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Minimum Drill Clearance Details:")
                                        For Each xml_node As Xml.XmlNode In xml_NewMinimimDrillClearance.ChildNodes
                                            Select Case xml_node.Name
                                                Case "ToolNumber"
                                                    cstrStatusMessageLines.Add("Tool Number = " & xml_node.InnerText)
                                                Case "MinimumDrillClearance"
                                                    ' The clearance is labelled "Clearance Distance" in
                                                    ' the status, while its element is named
                                                    ' MinimumDrillClearance.
                                                    cstrStatusMessageLines.Add("Clearance Distance = " & xml_node.InnerText)
                                                Case "HoleDiameter"
                                                    cstrStatusMessageLines.Add("Hole Diameter = " & xml_node.InnerText)
                                                Case "XCoordinate"
                                                    cstrStatusMessageLines.Add("X Coordinate = " & xml_node.InnerText)
                                                Case "YCoordinate"
                                                    cstrStatusMessageLines.Add("Y Coordinate = " & xml_node.InnerText)
                                            End Select
                                        Next
                                        Exit For
                                End Select
                            Next
                        Else
                            ' With no PlatedDrills CD item, these two lines stand for that layer
                            ' and no summary is added to DFMValues.
                            cstrStatusMessageLines.Add("No ""PlatedDrills"" Clearances were found")
                            cstrStatusMessageLines.Add("on any of the copper layers.")
                        End If
                        If Not intNPD_Index = -1 Then
                            cstrStatusMessageLines.Add("")
                            Dim xml_NewMinimimDrillClearance = Doc.CreateElement("NewMinimumDrillClearance")
                            For Each xml_ChildNode As Xml.XmlNode In xml_MinimumDrillClearance.ChildNodes
                                Select Case xml_ChildNode.Name
                                    Case "DFMValues"
                                        ' The PlatedDrills summary sits after all entries, so
                                        ' intNPD_Index still points at the right entry.
                                        xml_NewMinimimDrillClearance.InnerXml = xml_ChildNode.ChildNodes.Item(intNPD_Index).InnerXml
                                        xml_DFMValues.AppendChild(xml_NewMinimimDrillClearance)
                                        cstrStatusMessageLines.Add("The ""NonPlatedDrills""")
                                        cstrStatusMessageLines.Add("""Minimum Drill Clearance"" was found")
                                        strLayerName = GetLayerNameOf(xml_NewMinimimDrillClearance.Item("LayerNumber").InnerText, cstrLayerNames)
                                        If strLayerName = "TopCopper" OrElse _
                                           strLayerName = "BottomCopper" Then
                                            cstrStatusMessageLines.Add("on the " & strLayerName & " layer.")
                                        Else
                                            cstrStatusMessageLines.Add("on internal layer number " & strLayerName & ".")
                                        End If
                                        cstrStatusMessageLines.Add("")
                                        cstrStatusMessageLines.Add("Minimum Drill Clearance Details:")
                                        For Each xml_node As Xml.XmlNode In xml_NewMinimimDrillClearance.ChildNodes
                                            Select Case xml_node.Name
                                                Case "ToolNumber"
                                                    cstrStatusMessageLines.Add("Tool Number = " & xml_node.InnerText)
                                                Case "MinimumDrillClearance"
                                                    cstrStatusMessageLines.Add("Clearance Distance = " & xml_node.InnerText)
                                                Case "HoleDiameter"
                                                    cstrStatusMessageLines.Add("Hole Diameter = " & xml_node.InnerText)
                                                Case "XCoordinate"
                                                    cstrStatusMessageLines.Add("X Coordinate = " & xml_node.InnerText)
                                                Case "YCoordinate"
                                                    cstrStatusMessageLines.Add("Y Coordinate = " & xml_node.InnerText)
                                            End Select
                                        Next
                                        Exit For
                                End Select
                            Next
                        Else
                            cstrStatusMessageLines.Add("")
                            cstrStatusMessageLines.Add("No ""NonPlatedDrills"" Clearances were found")
                            cstrStatusMessageLines.Add("on any of the copper layers.")
                        End If

                        Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        For Each strNext In cstrStatusMessageLines
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_Item.InnerText = strNext
                            xml_Status_Message.AppendChild(xml_Item)
                        Next
                        xml_MinimumDrillClearance.AppendChild(xml_Status_Message)
                        '
                        Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                        ' ErrorQty stays 0 here. The summary lines are information and are not
                        ' counted as errors.
                        xml_ErrorQty.InnerText = intErrorQty.ToString
                        xml_MinimumDrillClearance.AppendChild(xml_ErrorQty)
                        Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                        xml_WarningQty.InnerText = intWarningQty.ToString
                        xml_MinimumDrillClearance.AppendChild(xml_WarningQty)
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    Else
                        MessageBox.Show("Unable to calculate Drill Spacing", "Please contact TeldeVan Technical Support", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If
                blnDFMRuleFinished = True

            ' This works like Minimum Spacing, but the last result item is first tested for a "No
            ' path" text, which ends the rule with one error and an explanatory line. Otherwise
            ' DFMValues holds one NewLayer per GetMyMinimumSpacing("Minimum Edge Clearance")
            ' entry, with the value in MEC.
            Case "Minimum Edge Clearance" ' ###############################################################################################################################
                Dim strLayerNumber As String = "", strLayerName As String = "", cstrMinimumSpacings As New ObjectModel.Collection(Of String)
                Dim xml_MinimumEdgeClearance As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Edge Clearance")
                If xml_MinimumEdgeClearance IsNot Nothing Then
                    If xml_MinimumEdgeClearance.HasChildNodes Then


                        If cstrStatusMessageLines.Count <> 0 Then
                            cstrStatusMessageLines.Clear()
                        End If
                        intErrorQty = 0
                        intWarningQty = 0

                        If cstrDFMResults.Count <> 0 Then
                            cstrDFMResults.Clear()
                        End If

                        For Each xml_ChildNode In xml_MinimumEdgeClearance.ChildNodes
                            If xml_ChildNode.Name = "DFMResults" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        cstrDFMResults.Add(xml_Item.InnerText)
                                    Next
                                End If
                            End If
                        Next
                        '================================================
                        xml_MinimumEdgeClearance.RemoveAll()
                        '================================================
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Minimum Edge Clearance"
                        xml_MinimumEdgeClearance.AppendChild(xml_Name)

                        Dim xml_DFMResults As Xml.XmlElement = Doc.CreateElement("DFMResults")
                        For Each strNext In cstrDFMResults
                            Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                            xml_Item.InnerText = strNext
                            xml_DFMResults.AppendChild(xml_Item)
                        Next
                        xml_MinimumEdgeClearance.AppendChild(xml_DFMResults)

                        Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                        ' Only the last DFMResults item is tested for "No path".
                        If cstrDFMResults.Count <> 0 AndAlso cstrDFMResults(cstrDFMResults.Count - 1).StartsWith("No path", System.StringComparison.Ordinal) Then
                            ' StartsWith with Ordinal compares case-sensitively, so the item must
                            ' begin with "No path" exactly as written.
                            Dim xml_Status_Message = Doc.CreateElement("Status_Message")
                            cstrStatusMessageLines.Add("No path was found on the Board Outline layer. This test cannot be performed.")
                            For Each strNext In cstrStatusMessageLines
                                Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                xml_Status.InnerText = strNext
                                xml_Status_Message.AppendChild(xml_Status)
                            Next
                            xml_MinimumEdgeClearance.AppendChild(xml_Status_Message)
                            ' ErrorQty is set to 1 regardless of how many items the node had.
                            intErrorQty = 1
                            Dim xml_ErrorQty = Doc.CreateElement("ErrorQty")
                            xml_ErrorQty.InnerText = intErrorQty.ToString
                            xml_MinimumEdgeClearance.AppendChild(xml_ErrorQty)
                            Dim xml_WarningQty = Doc.CreateElement("WarningQty")
                            xml_WarningQty.InnerText = intWarningQty.ToString
                            xml_MinimumEdgeClearance.AppendChild(xml_WarningQty)
                            ' In this path no DFMValues is appended. The case saves, marks the
                            ' rule finished and returns.
                            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            blnDFMRuleFinished = True
                            Return
                        End If

                        ' GetMyMinimumSpacing returns "a|b" strings here too; the second part goes
                        ' to MEC.
                        cstrMinimumSpacings = GetMyMinimumSpacing("Minimum Edge Clearance")
                        If cstrMinimumSpacings.Count <> 0 Then
                            For Each strNext In cstrMinimumSpacings
                                ' Example: "BottomCopper|0.25 mm" writes LayerName "BottomCopper"
                                ' and MEC "0.25 mm".
                                astrNextParts = strNext.Split("|"c)
                                strLayerNumber = astrNextParts(0).Trim
                                strLayerName = astrNextParts(1).Trim

                                Dim xml_NewLayer As Xml.XmlElement = Doc.CreateElement("NewLayer")

                                Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                                xml_LayerName.InnerText = strLayerNumber
                                xml_NewLayer.AppendChild(xml_LayerName)

                                Dim xml_MEC As Xml.XmlElement = Doc.CreateElement("MEC")
                                xml_MEC.InnerText = strLayerName
                                xml_NewLayer.AppendChild(xml_MEC)

                                xml_DFMValues.AppendChild(xml_NewLayer)
                            Next
                            xml_MinimumEdgeClearance.AppendChild(xml_DFMValues)

                            Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                            For Each strNext In cstrStatusMessageLines
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("StatusLine")
                                xml_Item.InnerText = strNext
                                xml_Status_Message.AppendChild(xml_Item)
                            Next
                            xml_MinimumEdgeClearance.AppendChild(xml_Status_Message)
                            '
                            Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                            xml_ErrorQty.InnerText = intErrorQty.ToString
                            xml_MinimumEdgeClearance.AppendChild(xml_ErrorQty)
                            Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                            xml_WarningQty.InnerText = intWarningQty.ToString
                            xml_MinimumEdgeClearance.AppendChild(xml_WarningQty)
                            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                        Else
                            MessageBox.Show("Unable to calculate Minimum Edge Clearance", "Please contact TeldeVan Technical Support", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return
                        End If
                    End If
                End If
                blnDFMRuleFinished = True

            Case "Minimum Web" ' ##########################################################################################################################################
                ' ***************************************************************************************************************
                ' Procedure:
                '   1. Pass.
                ' ***************************************************************************************************************
                blnDFMRuleFinished = True

            Case "Minimum Character Thickness" ' ##########################################################################################################################
                ' ***************************************************************************************************************
                ' Conditions in XMZ File:
                '   1. Not used.
                ' ***************************************************************************************************************
                blnDFMRuleFinished = True ' Not used.

            Case "Minimum Character Spacing" ' ############################################################################################################################
                ' **********************************************************************************************************************
                ' Procedure:
                '   1. Pass.
                ' **********************************************************************************************************************
                blnDFMRuleFinished = True

            ' The steps match Drill Data Is Correct Size. Each item of the first non-empty
            ' DFMResults gives a DFMValues with LayerName, Width, Height and Area texts from
            ' GetDimensions.
            Case "Rout Data Is Correct Size" ' ###########################################################################################################################
                '-------------------------------------------------------------------------------------------------------------------------------
                ' Obtained from DFM Results XML Node.
                '-------------------------------------------------------------------------------------------------------------------------------
                Dim strRoutDataWidth As String = "", strRoutDataHeight As String = "", strRoutDataArea As String = ""
                ' The Try covers the whole case. A failing item stops the rest of the case,
                ' including the save, but the rule is still marked finished.
                Try
                    Dim xml_Rout_Data_Is_Correct_Size As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Rout Data Is Correct Size")
                    If xml_Rout_Data_Is_Correct_Size IsNot Nothing Then
                        If xml_Rout_Data_Is_Correct_Size.HasChildNodes Then
                            ' =========================================================================================================
                            ' Good Stuff
                            ' =========================================================================================================
                            If cstrStatusMessageLines.Count <> 0 Then
                                cstrStatusMessageLines.Clear()
                            End If
                            intErrorQty = 0
                            intWarningQty = 0

                            ' Old DFMValues are not removed here either, so each run adds its set
                            ' after the existing children.
                            For Each xml_ChildNode In xml_Rout_Data_Is_Correct_Size.ChildNodes
                                If xml_ChildNode.Name = "DFMResults" Then
                                    If xml_ChildNode.HasChildNodes Then
                                        For Each xml_Item In xml_ChildNode.ChildNodes
                                            '----------------------------------------------------------------------------------------------------------
                                            ' Scenario # 1: PCB Size OK.
                                            '----------------------------------------------------------------------------------------------------------
                                            Dim strLayerName As String = ""
                                            Dim objMyRoutDimens As New ObjectModel.Collection(Of String)
                                            Dim astrParts() As String = xml_Item.InnerText.Split(","c)
                                            ' Example: an item beginning "12," gives strNumber
                                            ' "12", the layer number handed to GetLayerNameOf.
                                            Dim strNumber As String = astrParts(0).Trim
                                            ' The first comma field of the item is passed to
                                            ' GetLayerNameOf as a layer number.
                                            strLayerName = GetLayerNameOf(strNumber, cstrLayerNames)
                                            objMyRoutDimens = GetDimensions(xml_Item.InnerText, ciUS)
                                            For Each strNext In objMyRoutDimens
                                                astrNextParts = strNext.Split("|"c)
                                                Select Case astrNextParts(0).Trim
                                                    ' These texts persist across items. An item whose
                                                    ' GetDimensions result lacks a name repeats the
                                                    ' previous item's text for it.
                                                    Case "Width"
                                                        strRoutDataWidth = astrNextParts(1).Trim & " " & DFMRuleSetUnits_Size
                                                    Case "Height"
                                                        strRoutDataHeight = astrNextParts(1).Trim & " " & DFMRuleSetUnits_Size
                                                    Case "Area"
                                                        strRoutDataArea = astrNextParts(1).Trim & " sq " & DFMRuleSetUnits_Size
                                                End Select
                                            Next
                                            '-----------------------------------------------------------------------------------------------------------------
                                            ' Scenario # 1: Width and Height Found!
                                            '-----------------------------------------------------------------------------------------------------------------
                                            Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")

                                            Dim xml_LayerName As Xml.XmlElement = Doc.CreateElement("LayerName")
                                            xml_LayerName.InnerText = strLayerName
                                            xml_DFMValues.AppendChild(xml_LayerName)

                                            Dim xml_Width As Xml.XmlElement = Doc.CreateElement("Width")
                                            xml_Width.InnerText = strRoutDataWidth
                                            xml_DFMValues.AppendChild(xml_Width)

                                            Dim xml_Height As Xml.XmlElement = Doc.CreateElement("Height")
                                            xml_Height.InnerText = strRoutDataHeight
                                            xml_DFMValues.AppendChild(xml_Height)

                                            Dim xml_Area As Xml.XmlElement = Doc.CreateElement("Area")
                                            xml_Area.InnerText = strRoutDataArea
                                            xml_DFMValues.AppendChild(xml_Area)

                                            xml_Rout_Data_Is_Correct_Size.AppendChild(xml_DFMValues)
                                            '-----------------------------------------------------------------------------------------------------------------
                                        Next
                                        ' Finished with by doing some Status Message;
                                        If intErrorQty = 0 Then
                                            ' No check here raises intErrorQty, so "OK" is the
                                            ' only status line.
                                            cstrStatusMessageLines.Add("OK")
                                        End If
                                        Dim xml_StatusNode As Xml.XmlNode = Doc.CreateElement("Status_Message")
                                        For Each strNext In cstrStatusMessageLines
                                            Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                                            xml_Status.InnerText = strNext
                                            xml_StatusNode.AppendChild(xml_Status)
                                        Next
                                        xml_Rout_Data_Is_Correct_Size.AppendChild(xml_StatusNode)
                                        Dim xml_ErrorQty As Xml.XmlNode = Doc.CreateElement("ErrorQty")
                                        xml_ErrorQty.InnerText = intErrorQty.ToString
                                        xml_Rout_Data_Is_Correct_Size.AppendChild(xml_ErrorQty)
                                        Dim xml_WarningQty As Xml.XmlNode = Doc.CreateElement("WarningQty")
                                        xml_WarningQty.InnerText = intWarningQty.ToString
                                        xml_Rout_Data_Is_Correct_Size.AppendChild(xml_WarningQty)
                                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                                        ' This Exit For sits inside the non-empty branch, so an
                                        ' empty DFMResults is skipped and a later one is used.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' This line is outside the Try, so the rule is finished even after an exception.
                blnDFMRuleFinished = True

            ' Entries for PlatedInternalRouts and NonPlatedInternalRouts are moved from the Align
            ' Copper Layers DFMValues into a fresh DFMValues here. Each of their margins that
            ' CheckMargin puts below 0 counts one error. The status then names each flagged layer
            ' and lists every margin whose text starts with "-".
            Case "Rout Data To Board Outline" ' ##########################################################################################################################
                Dim xml_Rout_Data_To_Board_Outline As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Rout Data To Board Outline")
                If xml_Rout_Data_To_Board_Outline IsNot Nothing Then
                    If cstrStatusMessageLines.Count <> 0 Then
                        cstrStatusMessageLines.Clear()
                    End If
                    ' The counts are reset whether or not the node has children, unlike in Drill
                    ' Data To Board Outline.
                    intErrorQty = 0
                    intWarningQty = 0
                    ' Item returns only the first DFMValues child, so only that one is removed
                    ' before a fresh one is appended.
                    If xml_Rout_Data_To_Board_Outline.Item("DFMValues") IsNot Nothing Then
                        xml_Rout_Data_To_Board_Outline.RemoveChild(xml_Rout_Data_To_Board_Outline.Item("DFMValues"))
                    End If
                    Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                    ' DFMValues is attached before it is filled, so the moves below place the rout
                    ' entries straight into the rule node.
                    xml_Rout_Data_To_Board_Outline.AppendChild(xml_DFMValues)
                    '****************************************************************************************************************************************************
                    Dim strRoutLayerName As String = ""
                    ' PRL records a failing margin on PlatedInternalRouts and NPRL one on
                    ' NonPlatedInternalRouts.
                    Dim blnMarginRtErrorPRL As Boolean = False, blnMarginRtErrorNPRL As Boolean = False
                    ' objRoutLayerName is the Align Copper Layers node. Its DFMValues, written by
                    ' that case, supplies the PlatedInternalRouts and NonPlatedInternalRouts
                    ' entries.
                    Dim objRoutLayerName As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
                    ' If Align Copper Layers is missing or empty, DFMValues stays empty, the
                    ' status is "OK" and ErrorQty is 0.
                    If objRoutLayerName IsNot Nothing Then
                        If objRoutLayerName.HasChildNodes Then
                            For Each xml_ChildNode As Xml.XmlNode In objRoutLayerName.ChildNodes
                                If xml_ChildNode.Name = "DFMValues" Then
                                    If xml_ChildNode.HasChildNodes Then
                                        ' The NewLayer entries are copied into a separate list
                                        ' first. Each AppendChild below takes its node out of this
                                        ' ChildNodes list, and walking the live list while it
                                        ' shrinks would skip entries.
                                        Dim objItems As New ObjectModel.Collection(Of Xml.XmlNode)
                                        For Each xml_Node As Xml.XmlNode In xml_ChildNode.ChildNodes
                                            objItems.Add(xml_Node)
                                        Next
                                        For Each xml_Item As Xml.XmlNode In objItems
                                            If xml_Item.HasChildNodes Then
                                                ' A NewLayer is matched by the text of its LayerName
                                                ' child. An entry with any other name stays in Align
                                                ' Copper Layers.
                                                For Each xml_SubItem As Xml.XmlNode In xml_Item.ChildNodes
                                                    Select Case xml_SubItem.Name
                                                        Case "LayerName"
                                                            Select Case xml_SubItem.InnerText
                                                                Case "PlatedInternalRouts", "NonPlatedInternalRouts"
                                                                    ' AppendChild moves this NewLayer rather than
                                                                    ' copying it. The entry leaves the Align Copper
                                                                    ' Layers DFMValues and becomes a child of this
                                                                    ' rule's DFMValues. After this rule runs, Align
                                                                    ' Copper Layers no longer holds those entries until
                                                                    ' that rule is run again.
                                                                    xml_DFMValues.AppendChild(xml_Item)
                                                            End Select
                                                    End Select
                                                Next
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    End If
                    '****************************************************************************************************************************************************
                    For Each xml_ChildNode In xml_Rout_Data_To_Board_Outline.ChildNodes
                        If xml_ChildNode.HasChildNodes Then
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        If xml_Item.HasChildNodes Then
                                            For Each xml_SubItem As Xml.XmlNode In xml_Item.ChildNodes
                                                Select Case xml_SubItem.Name
                                                    Case "LayerName"
                                                        strRoutLayerName = xml_SubItem.InnerText
                                                        ' Continue For inside the Select continues the
                                                        ' enclosing For, so the margin check is skipped for
                                                        ' the LayerName element.
                                                        Continue For
                                                End Select
                                                ' Each child other than LayerName, such as a
                                                ' LeftMargin, has its text passed to CheckMargin. A
                                                ' result below 0 adds one error and flags the
                                                ' current rout layer.
                                                If CheckMargin(xml_SubItem.InnerText) < 0 Then
                                                    intErrorQty += 1
                                                    Select Case strRoutLayerName
                                                        Case "PlatedInternalRouts"
                                                            blnMarginRtErrorPRL = True
                                                        Case "NonPlatedInternalRouts"
                                                            blnMarginRtErrorNPRL = True
                                                    End Select
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                    ' ===================================================================================================================================
                    ' <Status_Message>
                    '   <StatusLine>...</StatusLine>
                    '   <StatusLine>...</StatusLine>
                    '   <StatusLine>...</StatusLine>
                    '   <StatusLine>...</StatusLine>
                    ' </Status_Message>
                    ' ===================================================================================================================================
                    For Each xml_ChildNode As Xml.XmlNode In xml_Rout_Data_To_Board_Outline.ChildNodes
                        ' This second walk goes over the same children as the first and produces
                        ' the status lines in the order in which the entries were moved in.
                        If xml_ChildNode.HasChildNodes Then
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_Item As Xml.XmlNode In xml_ChildNode.ChildNodes
                                        If xml_Item.HasChildNodes Then
                                            For Each xml_SubItem As Xml.XmlNode In xml_Item.ChildNodes
                                                Select Case xml_SubItem.Name
                                                    Case "LayerName"
                                                        strRoutLayerName = xml_SubItem.InnerText
                                                        Select Case strRoutLayerName
                                                            Case "PlatedInternalRouts"
                                                                If blnMarginRtErrorPRL Then
                                                                    cstrStatusMessageLines.Add("Not all of the data on")
                                                                    cstrStatusMessageLines.Add("the " & strRoutLayerName & " layer")
                                                                    cstrStatusMessageLines.Add("is located inside the")
                                                                    cstrStatusMessageLines.Add("Board Outline.")
                                                                End If
                                                            Case "NonPlatedInternalRouts"
                                                                If blnMarginRtErrorNPRL Then
                                                                    ' The blank line separates this block from any lines
                                                                    ' already added for PlatedInternalRouts.
                                                                    If cstrStatusMessageLines.Count <> 0 Then
                                                                        cstrStatusMessageLines.Add("")
                                                                    End If
                                                                    cstrStatusMessageLines.Add("Not all of the data on")
                                                                    cstrStatusMessageLines.Add("the " & strRoutLayerName & " layer")
                                                                    cstrStatusMessageLines.Add("is located inside the")
                                                                    cstrStatusMessageLines.Add("Board Outline.")
                                                                End If
                                                        End Select
                                                        Continue For
                                                End Select
                                                ' Substring(0, 1) throws on an empty margin text,
                                                ' and nothing in this case catches it.
                                                If xml_SubItem.InnerText.Substring(0, 1) = "-" Then
                                                    cstrStatusMessageLines.Add(xml_SubItem.Name & " = " & xml_SubItem.InnerText)
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
                ' From here on the node is used without a Nothing check, so "Rout Data To Board
                ' Outline" must exist in Doc.
                Dim xml_Status_Message As Xml.XmlElement = Doc.CreateElement("Status_Message")
                ' "OK" is written only when no summary line or margin line was added.
                If cstrStatusMessageLines.Count <> 0 Then
                    For Each strNext In cstrStatusMessageLines
                        Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                        xml_Status.InnerText = strNext
                        xml_Status_Message.AppendChild(xml_Status)
                    Next
                Else
                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                    xml_Status.InnerText = "OK"
                    xml_Status_Message.AppendChild(xml_Status)
                End If
                ' Status_Message goes after the new DFMValues and after any older status nodes
                ' still on the rule node.
                xml_Rout_Data_To_Board_Outline.AppendChild(xml_Status_Message)
                ' =========================================================================================================
                Dim xml_ErrorQty As Xml.XmlElement = Doc.CreateElement("ErrorQty")
                xml_ErrorQty.InnerText = intErrorQty.ToString
                xml_Rout_Data_To_Board_Outline.AppendChild(xml_ErrorQty)
                Dim xml_WarningQty As Xml.XmlElement = Doc.CreateElement("WarningQty")
                xml_WarningQty.InnerText = intWarningQty.ToString
                xml_Rout_Data_To_Board_Outline.AppendChild(xml_WarningQty)
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                blnDFMRuleFinished = True

            ' DFMResults is rebuilt from the shared cstrRoutData and cstrRoutInfo lists. When
            ' cstrRoutInfo has lines, DFMValues gets a RoutInfo tree of tool sizes, path counts
            ' and path lengths for the Default and Smallest tools on three layers. Warning counts
            ' from cstrRoutData are then filled into that tree, summarised in the status, and set
            ' as WarningQty.
            Case "Format Rout Data" ' ####################################################################################################################################
                ' <Name>Format Rout Data</Name>
                ' =========================================================================================================================================================================================================================
                Dim xml_FormatRoutData As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Format Rout Data")
                If xml_FormatRoutData IsNot Nothing Then
                    If cstrStatusMessageLines.Count <> 0 Then
                        cstrStatusMessageLines.Clear()
                    End If
                    intErrorQty = 0
                    intWarningQty = 0
                    ' If the node exists but is empty, nothing is rebuilt, and the DFMValues
                    ' appended below goes into the empty node.
                    If xml_FormatRoutData.HasChildNodes Then
                        xml_FormatRoutData.RemoveAll()
                        Dim xml_Name As Xml.XmlElement = Doc.CreateElement("Name")
                        xml_Name.InnerText = "Format Rout Data"
                        xml_FormatRoutData.AppendChild(xml_Name)


                        ' DFMResults is rebuilt from the shared cstrRoutData lines followed by the
                        ' cstrRoutInfo lines, not from the node's earlier content.
                        Dim xml_DFMResults As Xml.XmlElement = Doc.CreateElement("DFMResults")
                        xml_FormatRoutData.AppendChild(xml_DFMResults)
                        '===============================
                        If cstrRoutData.Count <> 0 Then
                            ' The cstrRoutData lines come first in DFMResults, followed by the
                            ' cstrRoutInfo lines, with each line becoming one Item.
                            For Each strRoutItem As String In cstrRoutData
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                                xml_Item.InnerText = strRoutItem
                                xml_DFMResults.AppendChild(xml_Item)
                            Next
                        End If
                        '================================
                        If cstrRoutInfo.Count <> 0 Then
                            For Each strRoutItem As String In cstrRoutInfo
                                Dim xml_Item As Xml.XmlElement = Doc.CreateElement("Item")
                                xml_Item.InnerText = strRoutItem
                                xml_DFMResults.AppendChild(xml_Item)
                            Next

                        End If
                        '=========================================
                    End If
                End If
                '================================
                Dim xml_DFMValues As Xml.XmlElement = Doc.CreateElement("DFMValues")
                ' This line runs without a Nothing check, so "Format Rout Data" must exist in Doc.
                xml_FormatRoutData.AppendChild(xml_DFMValues)
                '----------------------------------------------------------------------------------------------------------------

                Dim strLayerType As String = "", strLayerName As String = "", strNumberOfPaths As String = "", strToolSize As String = "", _
                    strSmallestToolSize As String = "", dblToolDiameter As Double = 0.0, strDefaultPathLength As String = "", strSmallestPathLength As String = "", _
                    strBoardOutline_NumberOfPaths_Default As String = "0", intBoardOutline_NumberOfPaths_Default As Integer = 0, _
                    strNonPlatedInternalRouts_NumberOfPaths_Default As String = "0", intNonPlatedInternalRouts_NumberOfPaths_Default As Integer = 0, _
                    strPlatedInternalRouts_NumberOfPaths_Default As String = "0", intPlatedInternalRouts_NumberOfPaths_Defualt As Integer = 0, _
                    strTotalNumberOfPaths_All_Layers As String = "0", intTotalNumberOfPaths_All_Layers As Integer = 0, _
                    strBoardOutline_PathLength_Default As String = "0", dblBoardOutline_PathLength_Default As Double = 0.0, _
                    strNonPlatedInternalRouts_PathLength_Default As String = "0", dblNonPlatedInternalRouts_PathLength_Default As Double = 0.0, _
                    strPlatedInternalRouts_PathLength_Default As String = "0", dblPlatedInternalRouts_PathLength_Default As Double = 0.0, _
                    strTotalPathLength_Default As String = "0", dblTotalPathLength_Default As Double = 0.0, _
                    strBoardOutline_NumberOfPaths_Smallest As String = "0", intBoardOutline_NumberOfPaths_Smallest As Integer = 0, _
                    strNonPlatedInternalRouts_NumberOfPaths_Smallest As String = "0", intNonPlatedInternalRouts_NumberOfPaths_Smallest As Integer = 0, _
                    strPlatedInternalRouts_NumberOfPaths_Smallest As String = "0", intPlatedInternalRouts_NumberOfPaths_Smallest As Integer = 0, _
                    strTotalNumberOfPaths_All_Layers_Smallest As String = "0", intTotalNumberOfPaths_All_Layers_Smallest As Integer = 0, _
                    strBoardOutline_PathLength_Smallest As String = "0", dblBoardOutline_PathLength_Smallest As Double = 0.0, _
                    strNonPlatedInternalRouts_PathLength_Smallest As String = "0", dblNonPlatedInternalRouts_PathLength_Smallest As Double = 0.0, _
                    strPlatedInternalRouts_PathLength_Smallest As String = "0", dblPlatedInternalRouts_PathLength_Smallest As Double = 0.0, _
                    strTotalPathLength_Smallest As String = "0", dblTotalPathLength_Smallest As Double = 0.0

                ' cstrRoutInfo lines are "|"-separated. Field 1 is "Default" or "Smallest", field
                ' 2 is the layer name, and field 3 is a comma list whose field 1 is the tool size,
                ' field 2 the number of paths and field 4 the path length. Unknown types or layers
                ' are skipped.
                If cstrRoutInfo.Count <> 0 Then
                    ' A line with fewer than four "|" fields throws on astrNextParts(3), and its
                    ' comma list needs at least five fields. No Try surrounds this loop.
                    For Each info As String In cstrRoutInfo
                        astrNextParts = info.Split("|"c)
                        strLayerType = astrNextParts(1).Trim
                        strLayerName = astrNextParts(2).Trim
                        ' Example: "1|Default|BoardOutline|x,0.125,3,y,12.5" gives tool size
                        ' "0.125", 3 paths and a path length of "12.5" for the BoardOutline
                        ' Default entry. Field 0 of the comma list is not read.
                        astrNextParts = astrNextParts(3).Split(","c)
                        Select Case strLayerType
                            Case "Default"
                                Select Case strLayerName
                                    Case "BoardOutline"
                                        ' strToolSize is overwritten for each Default layer, so
                                        ' the size shown is the one from the last Default line
                                        ' read. strSmallestToolSize behaves the same way for
                                        ' Smallest lines.
                                        strToolSize = astrNextParts(1).Trim
                                        strBoardOutline_NumberOfPaths_Default = astrNextParts(2).Trim
                                        strDefaultPathLength = astrNextParts(3).Trim
                                        strBoardOutline_PathLength_Default = astrNextParts(4).Trim
                                    Case "NonPlatedInternalRouts"
                                        strToolSize = astrNextParts(1).Trim
                                        strNonPlatedInternalRouts_NumberOfPaths_Default = astrNextParts(2).Trim
                                        strDefaultPathLength = astrNextParts(3).Trim
                                        strNonPlatedInternalRouts_PathLength_Default = astrNextParts(4).Trim
                                    Case "PlatedInternalRouts"
                                        strToolSize = astrNextParts(1).Trim
                                        strPlatedInternalRouts_NumberOfPaths_Default = astrNextParts(2).Trim
                                        strDefaultPathLength = astrNextParts(3).Trim
                                        strPlatedInternalRouts_PathLength_Default = astrNextParts(4).Trim
                                End Select
                            Case "Smallest"
                                Select Case strLayerName
                                    Case "BoardOutline"
                                        strSmallestToolSize = astrNextParts(1).Trim
                                        strBoardOutline_NumberOfPaths_Smallest = astrNextParts(2).Trim
                                        strSmallestPathLength = astrNextParts(3).Trim
                                        strBoardOutline_PathLength_Smallest = astrNextParts(4).Trim
                                    Case "NonPlatedInternalRouts"
                                        strSmallestToolSize = astrNextParts(1).Trim
                                        strNonPlatedInternalRouts_NumberOfPaths_Smallest = astrNextParts(2).Trim
                                        strSmallestPathLength = astrNextParts(3).Trim
                                        strNonPlatedInternalRouts_PathLength_Smallest = astrNextParts(4).Trim
                                    Case "PlatedInternalRouts"
                                        strSmallestToolSize = astrNextParts(1).Trim
                                        strPlatedInternalRouts_NumberOfPaths_Smallest = astrNextParts(2).Trim
                                        strSmallestPathLength = astrNextParts(3).Trim
                                        strPlatedInternalRouts_PathLength_Smallest = astrNextParts(4).Trim
                                End Select
                        End Select
                    Next
                    ' Time to put all that stuff (shown above) to the page.
                    '---------------------------------------------------------------------------------------------------------------------------
                    Dim xml_RoutInfo = Doc.CreateElement("RoutInfo")
                    ' RoutInfo is built only on this branch. Without cstrRoutInfo lines DFMValues
                    ' stays empty, and the warning pass below finds nothing to fill.
                    xml_DFMValues.AppendChild(xml_RoutInfo)
                    '---------------------------------------------------------------------------------------------------------------------------
                    Dim xml_ToolInfo_DefaultSize = Doc.CreateElement("ToolInfo_DefaultSize")
                    ' ToolInfo_DefaultSize holds ToolSize, then three LayerInfo blocks in the
                    ' order BoardOutline, NonPlatedInternalRouts, PlatedInternalRouts, then
                    ' TotalNumberOfPaths, TotalPathLength and TotalNumberOfWarnings.
                    xml_RoutInfo.AppendChild(xml_ToolInfo_DefaultSize)

                    Dim xml_ToolSize_Default = Doc.CreateElement("ToolSize")
                    Try
                        ' The tool size is converted from strVMEZUnits to the rout units when the
                        ' two differ. Decimals shown: "in" one to five, "mil" one or two, "cm" one
                        ' to four, "mm" one to three. With any other unit the raw text is kept,
                        ' without a unit label.
                        dblToolDiameter = UC.c2dbl(strToolSize, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblToolDiameter = UC.ConvertNumber(dblToolDiameter, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        Select Case m_DFMRuleSetUnits_Rout
                            Case "in"
                                ' Example: 0.125 with rout units "in" becomes "0.125 in", and
                                ' 0.0625 becomes "0.0625 in".
                                strToolSize = dblToolDiameter.ToString("####0.0####", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "mil"
                                ' Example: 125 under "mil" becomes "125.0 mil".
                                strToolSize = dblToolDiameter.ToString("####0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "cm"
                                strToolSize = dblToolDiameter.ToString("####0.0###", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "mm"
                                ' Example: 3.175 under "mm" becomes "3.175 mm".
                                strToolSize = dblToolDiameter.ToString("####0.0##", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                        End Select
                    Catch ex As Exception
                        ' If parsing or conversion throws, the message is shown and ToolSize
                        ' receives the unconverted text, without a unit.
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_ToolSize_Default.InnerText = strToolSize
                    xml_ToolInfo_DefaultSize.AppendChild(xml_ToolSize_Default)

                    Dim xml_LayerInfo_Default_1 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_DefaultSize.AppendChild(xml_LayerInfo_Default_1)

                    Dim xml_Name_BoardOutline = Doc.CreateElement("Name")
                    xml_Name_BoardOutline.InnerText = "BoardOutline"
                    xml_LayerInfo_Default_1.AppendChild(xml_Name_BoardOutline)

                    ' The count text is written as it was read; only the integer sum uses CInt. A
                    ' layer with no Default line keeps "0".
                    Dim xml_NumberOfPaths_BoardOutline = Doc.CreateElement("NumberOfPaths")
                    Try
                        ' Example: "3" adds 3 to the Default path total. An empty text makes CInt
                        ' throw; the message is shown and the total is not raised.
                        intBoardOutline_NumberOfPaths_Default = CInt(strBoardOutline_NumberOfPaths_Default)
                        intTotalNumberOfPaths_All_Layers += intBoardOutline_NumberOfPaths_Default
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_BoardOutline.InnerText = strBoardOutline_NumberOfPaths_Default
                    xml_LayerInfo_Default_1.AppendChild(xml_NumberOfPaths_BoardOutline)

                    Dim xml_PathLength_BoardOutline = Doc.CreateElement("PathLength")
                    Try
                        dblBoardOutline_PathLength_Default = UC.c2dbl(strBoardOutline_PathLength_Default, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblBoardOutline_PathLength_Default = UC.ConvertNumber(dblBoardOutline_PathLength_Default, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Default = dblTotalPathLength_Default + dblBoardOutline_PathLength_Default
                        ' One or two decimals are shown. Example: 12.5 becomes "12.5" and 3
                        ' becomes "3.0". The converted length is added to
                        ' dblTotalPathLength_Default before it is formatted.
                        strBoardOutline_PathLength_Default = dblBoardOutline_PathLength_Default.ToString("########0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    ' If the parse failed, PathLength keeps the raw text without a unit, and
                    ' nothing is added to the total.
                    xml_PathLength_BoardOutline.InnerText = strBoardOutline_PathLength_Default
                    xml_LayerInfo_Default_1.AppendChild(xml_PathLength_BoardOutline)

                    Dim xml_NumberOfWarnings_BoardOutline = Doc.CreateElement("NumberOfWarnings")
                    ' NumberOfWarnings is left empty here and is filled after the cstrRoutData
                    ' lines are counted below.
                    xml_LayerInfo_Default_1.AppendChild(xml_NumberOfWarnings_BoardOutline)
                    '=================================================================================================================================================
                    Dim xml_LayerInfo_Default_2 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_DefaultSize.AppendChild(xml_LayerInfo_Default_2)

                    Dim xml_Name_NonPlatedInternalRouts_Default = Doc.CreateElement("Name")
                    xml_Name_NonPlatedInternalRouts_Default.InnerText = "NonPlatedInternalRouts"
                    xml_LayerInfo_Default_2.AppendChild(xml_Name_NonPlatedInternalRouts_Default)

                    Dim xml_NumberOfPaths_NonPlatedInternalRouts = Doc.CreateElement("NumberOfPaths")
                    Try
                        intNonPlatedInternalRouts_NumberOfPaths_Default = CInt(strNonPlatedInternalRouts_NumberOfPaths_Default)
                        intTotalNumberOfPaths_All_Layers += intNonPlatedInternalRouts_NumberOfPaths_Default
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_NonPlatedInternalRouts.InnerText = strNonPlatedInternalRouts_NumberOfPaths_Default
                    xml_LayerInfo_Default_2.AppendChild(xml_NumberOfPaths_NonPlatedInternalRouts)

                    Dim xml_PathLength_NonPlatedInternalRouts = Doc.CreateElement("PathLength")
                    Try
                        dblNonPlatedInternalRouts_PathLength_Default = UC.c2dbl(strNonPlatedInternalRouts_PathLength_Default, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblNonPlatedInternalRouts_PathLength_Default = UC.ConvertNumber(dblNonPlatedInternalRouts_PathLength_Default, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Default = dblTotalPathLength_Default + dblNonPlatedInternalRouts_PathLength_Default
                        strNonPlatedInternalRouts_PathLength_Default = dblNonPlatedInternalRouts_PathLength_Default.ToString("########0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_PathLength_NonPlatedInternalRouts.InnerText = strNonPlatedInternalRouts_PathLength_Default
                    xml_LayerInfo_Default_2.AppendChild(xml_PathLength_NonPlatedInternalRouts)

                    Dim xml_NumberOfWarnings_NonPlatedInternalRouts = Doc.CreateElement("NumberOfWarnings")
                    xml_LayerInfo_Default_2.AppendChild(xml_NumberOfWarnings_NonPlatedInternalRouts)
                    '=================================================================================================================================================
                    Dim xml_LayerInfo_Default_3 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_DefaultSize.AppendChild(xml_LayerInfo_Default_3)

                    Dim xml_Name_PlatedInternalRouts_Default = Doc.CreateElement("Name")
                    xml_Name_PlatedInternalRouts_Default.InnerText = "PlatedInternalRouts"
                    xml_LayerInfo_Default_3.AppendChild(xml_Name_PlatedInternalRouts_Default)

                    Dim xml_NumberOfPaths_PlatedInternalRouts = Doc.CreateElement("NumberOfPaths")
                    Try
                        intPlatedInternalRouts_NumberOfPaths_Defualt = CInt(strPlatedInternalRouts_NumberOfPaths_Default)
                        intTotalNumberOfPaths_All_Layers += intPlatedInternalRouts_NumberOfPaths_Defualt
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_PlatedInternalRouts.InnerText = strPlatedInternalRouts_NumberOfPaths_Default
                    xml_LayerInfo_Default_3.AppendChild(xml_NumberOfPaths_PlatedInternalRouts)

                    Dim xml_PathLength_PlatedInternalRouts = Doc.CreateElement("PathLength")
                    Try
                        dblPlatedInternalRouts_PathLength_Default = UC.c2dbl(strPlatedInternalRouts_PathLength_Default, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblPlatedInternalRouts_PathLength_Default = UC.ConvertNumber(dblPlatedInternalRouts_PathLength_Default, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Default = dblTotalPathLength_Default + dblPlatedInternalRouts_PathLength_Default
                        strPlatedInternalRouts_PathLength_Default = dblPlatedInternalRouts_PathLength_Default.ToString("########0.0#", m_DFMRuleSetCulture) & _
                            " " & m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_PathLength_PlatedInternalRouts.InnerText = strPlatedInternalRouts_PathLength_Default
                    xml_LayerInfo_Default_3.AppendChild(xml_PathLength_PlatedInternalRouts)

                    Dim xml_NumberOfWarnings_PlatedInternalRouts = Doc.CreateElement("NumberOfWarnings")
                    xml_LayerInfo_Default_3.AppendChild(xml_NumberOfWarnings_PlatedInternalRouts)
                    '=================================================================================================================================================
                    Dim xml_TotalNumberOfPaths = Doc.CreateElement("TotalNumberOfPaths")
                    ' A "#" after the decimal point prints no decimals for a whole number, so 7
                    ' becomes "7".
                    strTotalNumberOfPaths_All_Layers = intTotalNumberOfPaths_All_Layers.ToString("########0.#", m_DFMRuleSetCulture)
                    xml_TotalNumberOfPaths.InnerText = strTotalNumberOfPaths_All_Layers
                    xml_ToolInfo_DefaultSize.AppendChild(xml_TotalNumberOfPaths)

                    Dim xml_TotalPathLength = Doc.CreateElement("TotalPathLength")
                    ' Example: lengths of 12.5, 0 and 4.25 give "16.75 in" when the rout units are
                    ' "in".
                    xml_TotalPathLength.InnerText = dblTotalPathLength_Default.ToString("########0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    xml_ToolInfo_DefaultSize.AppendChild(xml_TotalPathLength)

                    Dim xml_TotalNumberOfWarnings = Doc.CreateElement("TotalNumberOfWarnings")
                    ' TotalNumberOfWarnings is filled in later from the cstrRoutData counts, as
                    ' each NumberOfWarnings is.
                    xml_ToolInfo_DefaultSize.AppendChild(xml_TotalNumberOfWarnings)
                    '---------------------------------------------------------------------------------------------------------------------------
                    Dim xml_ToolInfo_SmallestSize = Doc.CreateElement("ToolInfo_SmallestSize")
                    ' ToolInfo_SmallestSize mirrors the Default block, using the Smallest lines
                    ' and its own totals.
                    xml_RoutInfo.AppendChild(xml_ToolInfo_SmallestSize)

                    Dim xml_ToolSize_Smallest = Doc.CreateElement("ToolSize")
                    Try
                        dblToolDiameter = UC.c2dbl(strSmallestToolSize, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblToolDiameter = UC.ConvertNumber(dblToolDiameter, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        Select Case m_DFMRuleSetUnits_Rout
                            Case "in"
                                strSmallestToolSize = dblToolDiameter.ToString("####0.0####", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "mil"
                                strSmallestToolSize = dblToolDiameter.ToString("####0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "cm"
                                strSmallestToolSize = dblToolDiameter.ToString("####0.0###", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                            Case "mm"
                                strSmallestToolSize = dblToolDiameter.ToString("####0.0##", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                        End Select
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_ToolSize_Smallest.InnerText = strSmallestToolSize
                    xml_ToolInfo_SmallestSize.AppendChild(xml_ToolSize_Smallest)

                    Dim xml_LayerInfo_Smallest_1 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_SmallestSize.AppendChild(xml_LayerInfo_Smallest_1)

                    Dim xml_Name_BoardOutline_Smallest = Doc.CreateElement("Name")
                    xml_Name_BoardOutline_Smallest.InnerText = "BoardOutline"
                    xml_LayerInfo_Smallest_1.AppendChild(xml_Name_BoardOutline_Smallest)

                    Dim xml_NumberOfPaths_BoardOutline_Smallest = Doc.CreateElement("NumberOfPaths")
                    Try
                        intBoardOutline_NumberOfPaths_Smallest = CInt(strBoardOutline_NumberOfPaths_Smallest)
                        intTotalNumberOfPaths_All_Layers_Smallest += intBoardOutline_NumberOfPaths_Smallest
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_BoardOutline_Smallest.InnerText = strBoardOutline_NumberOfPaths_Smallest
                    xml_LayerInfo_Smallest_1.AppendChild(xml_NumberOfPaths_BoardOutline_Smallest)

                    Dim xml_PathLength_BoardOutline_Smallest = Doc.CreateElement("PathLength")
                    Try
                        dblBoardOutline_PathLength_Smallest = UC.c2dbl(strBoardOutline_PathLength_Smallest, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblBoardOutline_PathLength_Smallest = UC.ConvertNumber(dblBoardOutline_PathLength_Smallest, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Smallest = dblTotalPathLength_Smallest + dblBoardOutline_PathLength_Smallest
                        strBoardOutline_PathLength_Smallest = dblBoardOutline_PathLength_Smallest.ToString("########0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_PathLength_BoardOutline_Smallest.InnerText = strBoardOutline_PathLength_Smallest
                    xml_LayerInfo_Smallest_1.AppendChild(xml_PathLength_BoardOutline_Smallest)

                    Dim xml_NumberOfWarnings_BoardOutline_Smallest = Doc.CreateElement("NumberOfWarnings")
                    xml_LayerInfo_Smallest_1.AppendChild(xml_NumberOfWarnings_BoardOutline_Smallest)
                    '=================================================================================================================================================
                    Dim xml_LayerInfo_Smallest_2 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_SmallestSize.AppendChild(xml_LayerInfo_Smallest_2)

                    Dim xml_Name_NonPlatedInternalRouts_Smallest = Doc.CreateElement("Name")
                    xml_Name_NonPlatedInternalRouts_Smallest.InnerText = "NonPlatedInternalRouts"
                    xml_LayerInfo_Smallest_2.AppendChild(xml_Name_NonPlatedInternalRouts_Smallest)

                    Dim xml_NumberOfPaths_NonPlatedInternalRouts_Smallest = Doc.CreateElement("NumberOfPaths")
                    Try
                        intNonPlatedInternalRouts_NumberOfPaths_Smallest = CInt(strNonPlatedInternalRouts_NumberOfPaths_Smallest)
                        intTotalNumberOfPaths_All_Layers_Smallest += intNonPlatedInternalRouts_NumberOfPaths_Smallest
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_NonPlatedInternalRouts_Smallest.InnerText = strNonPlatedInternalRouts_NumberOfPaths_Smallest
                    xml_LayerInfo_Smallest_2.AppendChild(xml_NumberOfPaths_NonPlatedInternalRouts_Smallest)

                    Dim xml_PathLength_NonPlatedInternalRouts_Smallest = Doc.CreateElement("PathLength")
                    Try
                        dblNonPlatedInternalRouts_PathLength_Smallest = UC.c2dbl(strNonPlatedInternalRouts_PathLength_Smallest, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblNonPlatedInternalRouts_PathLength_Smallest = UC.ConvertNumber(dblNonPlatedInternalRouts_PathLength_Smallest, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Smallest = dblTotalPathLength_Smallest + dblNonPlatedInternalRouts_PathLength_Smallest
                        strNonPlatedInternalRouts_PathLength_Smallest = dblNonPlatedInternalRouts_PathLength_Smallest.ToString("########0.0#", m_DFMRuleSetCulture) & " " & _
                                                                        m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_PathLength_NonPlatedInternalRouts_Smallest.InnerText = strNonPlatedInternalRouts_PathLength_Smallest
                    xml_LayerInfo_Smallest_2.AppendChild(xml_PathLength_NonPlatedInternalRouts_Smallest)

                    Dim xml_NumberOfWarnings_NonPlatedInternalRouts_Smallest = Doc.CreateElement("NumberOfWarnings")
                    xml_LayerInfo_Smallest_2.AppendChild(xml_NumberOfWarnings_NonPlatedInternalRouts_Smallest)
                    '=================================================================================================================================================
                    Dim xml_LayerInfo_Smallest_3 = Doc.CreateElement("LayerInfo")
                    xml_ToolInfo_SmallestSize.AppendChild(xml_LayerInfo_Smallest_3)

                    Dim xml_Name_PlatedInternalRouts_Smallest = Doc.CreateElement("Name")
                    xml_Name_PlatedInternalRouts_Smallest.InnerText = "PlatedInternalRouts"
                    xml_LayerInfo_Smallest_3.AppendChild(xml_Name_PlatedInternalRouts_Smallest)

                    Dim xml_NumberOfPaths_PlatedInternalRouts_Smallest = Doc.CreateElement("NumberOfPaths")
                    Try
                        intPlatedInternalRouts_NumberOfPaths_Smallest = CInt(strPlatedInternalRouts_NumberOfPaths_Smallest)
                        intTotalNumberOfPaths_All_Layers_Smallest += intPlatedInternalRouts_NumberOfPaths_Smallest
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_NumberOfPaths_PlatedInternalRouts_Smallest.InnerText = strPlatedInternalRouts_NumberOfPaths_Smallest
                    xml_LayerInfo_Smallest_3.AppendChild(xml_NumberOfPaths_PlatedInternalRouts_Smallest)

                    Dim xml_PathLength_PlatedInternalRouts_Smallest = Doc.CreateElement("PathLength")
                    Try
                        dblPlatedInternalRouts_PathLength_Smallest = UC.c2dbl(strPlatedInternalRouts_PathLength_Smallest, ciUS)
                        If Not strVMEZUnits = m_DFMRuleSetUnits_Rout Then
                            dblPlatedInternalRouts_PathLength_Smallest = UC.ConvertNumber(dblPlatedInternalRouts_PathLength_Smallest, strVMEZUnits, m_DFMRuleSetUnits_Rout)
                        End If
                        dblTotalPathLength_Smallest = dblTotalPathLength_Smallest + dblPlatedInternalRouts_PathLength_Smallest
                        strPlatedInternalRouts_PathLength_Smallest = dblPlatedInternalRouts_PathLength_Smallest.ToString("########0.0#", m_DFMRuleSetCulture) & " " & _
                                                                        m_DFMRuleSetUnits_Rout
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                    xml_PathLength_PlatedInternalRouts_Smallest.InnerText = strPlatedInternalRouts_PathLength_Smallest
                    xml_LayerInfo_Smallest_3.AppendChild(xml_PathLength_PlatedInternalRouts_Smallest)

                    Dim xml_NumberOfWarnings_PlatedInternalRouts_Smallest = Doc.CreateElement("NumberOfWarnings")
                    xml_LayerInfo_Smallest_3.AppendChild(xml_NumberOfWarnings_PlatedInternalRouts_Smallest)
                    '=================================================================================================================================================
                    Dim xml_TotalNumberOfPaths_Smallest = Doc.CreateElement("TotalNumberOfPaths")
                    strTotalNumberOfPaths_All_Layers_Smallest = intTotalNumberOfPaths_All_Layers_Smallest.ToString("########0.#", m_DFMRuleSetCulture)
                    xml_TotalNumberOfPaths_Smallest.InnerText = strTotalNumberOfPaths_All_Layers_Smallest
                    xml_ToolInfo_SmallestSize.AppendChild(xml_TotalNumberOfPaths_Smallest)

                    Dim xml_TotalPathLength_Smallest = Doc.CreateElement("TotalPathLength")
                    xml_TotalPathLength_Smallest.InnerText = dblTotalPathLength_Smallest.ToString("########0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    xml_ToolInfo_SmallestSize.AppendChild(xml_TotalPathLength_Smallest)

                    Dim xml_TotalNumberOfWarnings_Smallest = Doc.CreateElement("TotalNumberOfWarnings")
                    xml_ToolInfo_SmallestSize.AppendChild(xml_TotalNumberOfWarnings_Smallest)
                    '----------------------------------------------------------------------------------------------------------------------------


                    Dim xml_TotalNumberOfPaths_AllLayers = Doc.CreateElement("TotalNumberOfPaths_AllLayers")
                    ' The all-layers count adds both path totals. Example: 3 Default paths
                    ' and 2 Smallest paths give 5.
                    Dim dblTemp1 As Double = intTotalNumberOfPaths_All_Layers + intTotalNumberOfPaths_All_Layers_Smallest
                    ' The Double is printed with no decimal places: 5 becomes "5".
                    xml_TotalNumberOfPaths_AllLayers.InnerText = dblTemp1.ToString("#######0", m_DFMRuleSetCulture)
                    xml_RoutInfo.AppendChild(xml_TotalNumberOfPaths_AllLayers)

                    Dim xml_TotalPathLength_AllLayers_Default = Doc.CreateElement("TotalPathLength_AllLayers_Default")
                    ' This is the same sum as TotalPathLength under ToolInfo_DefaultSize,
                    ' recomputed from the three layer lengths.
                    Dim dblTemp2 As Double = dblBoardOutline_PathLength_Default + dblNonPlatedInternalRouts_PathLength_Default + dblPlatedInternalRouts_PathLength_Default
                    ' Example: 12.5 + 0 + 4.25 gives "16.75", with the rout unit appended.
                    xml_TotalPathLength_AllLayers_Default.InnerText = dblTemp2.ToString("#######0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    xml_RoutInfo.AppendChild(xml_TotalPathLength_AllLayers_Default)

                    Dim xml_TotalNumberOfWarnings_AllLayers_Default = Doc.CreateElement("TotalNumberOfWarnings_AllLayers_Default")
                    xml_RoutInfo.AppendChild(xml_TotalNumberOfWarnings_AllLayers_Default)

                    Dim xml_TotalPathLength_AllLayers_Smallest = Doc.CreateElement("TotalPathLength_AllLayers_Smallest")
                    Dim dblTemp3 As Double = dblBoardOutline_PathLength_Smallest + dblNonPlatedInternalRouts_PathLength_Smallest + _
                        dblPlatedInternalRouts_PathLength_Smallest
                    xml_TotalPathLength_AllLayers_Smallest.InnerText = dblTemp3.ToString("#######0.0#", m_DFMRuleSetCulture) & " " & m_DFMRuleSetUnits_Rout
                    xml_RoutInfo.AppendChild(xml_TotalPathLength_AllLayers_Smallest)

                    Dim xml_TotalNumberOfWarnings_AllLayers_Smallest = Doc.CreateElement("TotalNumberOfWarnings_AllLayers_Smallest")
                    ' The two all-layer warning totals are left empty here and filled in by the
                    ' warning pass.
                    xml_RoutInfo.AppendChild(xml_TotalNumberOfWarnings_AllLayers_Smallest)

                End If ' <--- If there's routing (Did something) . . .
                '===============================================================================================================================================
                intWarningQty = cstrRoutData.Count ' Marking for errors after csv hand-off
                ' There are six warning tallies, one per layer and tool kind, counted from
                ' cstrRoutData below.
                Dim intNumOfWarningsDefaultOutline As Integer = 0
                Dim intNumOfWarningsDefaultNonPlated As Integer = 0
                Dim intNumOfWarningsDefaultPlated As Integer = 0
                Dim intNumOfWarningsSmallOutline As Integer = 0
                Dim intNumOfWarningsSmallNonPlated As Integer = 0
                Dim intNumOfWarningsSmallPlated As Integer = 0
                Dim strToolSizeDefault As String = ""
                ' Both tool size texts start empty. With no cstrRoutData line of a kind, the
                ' status then reads "...tool size of " with nothing after it.
                Dim strToolSizeSmallest As String = ""

                ' Lines are "|"-separated: field 1 is the layer, field 2 is "Default" or
                ' "Smallest", and field 3 is the text shown as the tool size. The last line of
                ' each kind sets that text.
                For Each info As String In cstrRoutData
                    ' 1|BoardOutline|Default|DelVM|25
                    ' 1|BoardOutline|Smallest|DelVM|10
                    ' 1|BoardOutline|Default|UseVME|7
                    ' 1|BoardOutline|Smallest|UseVME|3
                    astrNextParts = info.Split("|"c)
                    ' Each line needs at least four "|" fields. There is no Try here, so a shorter
                    ' line throws out of the method.
                    strLayerName = astrNextParts(1).Trim ' BoardOutline
                    strLayerType = astrNextParts(2).Trim ' Smallest, Default
                    Select Case strLayerType
                        Case "Default"
                            strToolSizeDefault = astrNextParts(3).Trim
                        Case "Smallest"
                            strToolSizeSmallest = astrNextParts(3).Trim
                    End Select
                    ' Lines for layers other than the three known ones still set a tool size text
                    ' but add to no tally.
                    Select Case strLayerName
                        Case "BoardOutline"
                            Select Case strLayerType
                                Case "Default"
                                    intNumOfWarningsDefaultOutline = intNumOfWarningsDefaultOutline + 1
                                Case "Smallest"
                                    intNumOfWarningsSmallOutline = intNumOfWarningsSmallOutline + 1
                            End Select
                        Case "NonPlatedInternalRouts"
                            Select Case strLayerType
                                Case "Default"
                                    intNumOfWarningsDefaultNonPlated = intNumOfWarningsDefaultNonPlated + 1
                                Case "Smallest"
                                    intNumOfWarningsSmallNonPlated = intNumOfWarningsSmallNonPlated + 1
                            End Select
                        Case "PlatedInternalRouts"
                            Select Case strLayerType
                                Case "Default"
                                    intNumOfWarningsDefaultPlated = intNumOfWarningsDefaultPlated + 1
                                Case "Smallest"
                                    intNumOfWarningsSmallPlated = intNumOfWarningsSmallPlated + 1
                            End Select

                    End Select
                Next

                ' The Board Outline blocks are always written. The internal rout blocks are
                ' written only when blnContainsNonPlatedInternalRouts or
                ' blnContainsPlatedInternalRouts is set, whatever the counts are.
                Select Case intNumOfWarningsDefaultOutline
                    ' Example: a count of 0 gives "No warnings found on the", 1 gives "One warning
                    ' found on the", and 4 gives "4 warnings found on the".
                    Case 0
                        cstrStatusMessageLines.Add("No warnings found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                    Case 1
                        cstrStatusMessageLines.Add("One warning found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                    Case Else
                        cstrStatusMessageLines.Add(intNumOfWarningsDefaultOutline & " warnings found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                End Select

                cstrStatusMessageLines.Add("")
                Select Case intNumOfWarningsSmallOutline
                    Case 0
                        cstrStatusMessageLines.Add("No warnings found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                    Case 1
                        cstrStatusMessageLines.Add("One warning found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                    Case Else
                        cstrStatusMessageLines.Add(intNumOfWarningsSmallOutline & " warnings found on the")
                        cstrStatusMessageLines.Add("Board Outline layer using")
                        cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                End Select
                If blnContainsNonPlatedInternalRouts Then
                    cstrStatusMessageLines.Add("")
                    Select Case intNumOfWarningsDefaultNonPlated
                        Case 0
                            cstrStatusMessageLines.Add("No warnings found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                        Case 1
                            cstrStatusMessageLines.Add("One warning found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                        Case Else
                            cstrStatusMessageLines.Add(intNumOfWarningsDefaultNonPlated & " warnings found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                    End Select
                    cstrStatusMessageLines.Add("")
                    Select Case intNumOfWarningsSmallNonPlated
                        Case 0
                            cstrStatusMessageLines.Add("No warnings found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                        Case 1
                            cstrStatusMessageLines.Add("One warning found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                        Case Else
                            cstrStatusMessageLines.Add(intNumOfWarningsSmallNonPlated & " warnings found on the")
                            cstrStatusMessageLines.Add("NonPlated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                    End Select
                End If

                If blnContainsPlatedInternalRouts Then
                    cstrStatusMessageLines.Add("")
                    Select Case intNumOfWarningsDefaultPlated
                        Case 0
                            cstrStatusMessageLines.Add("No warnings found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                        Case 1
                            cstrStatusMessageLines.Add("One warning found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                        Case Else
                            cstrStatusMessageLines.Add(intNumOfWarningsDefaultPlated & " warnings found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the default tool size of " & strToolSizeDefault)
                    End Select
                    cstrStatusMessageLines.Add("")
                    Select Case intNumOfWarningsSmallPlated
                        Case 0
                            cstrStatusMessageLines.Add("No warnings found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                        Case 1
                            cstrStatusMessageLines.Add("One warning found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                        Case Else
                            cstrStatusMessageLines.Add(intNumOfWarningsSmallPlated & " warnings found on the")
                            cstrStatusMessageLines.Add("Plated Internal Routs layer using")
                            cstrStatusMessageLines.Add("the smallest tool size of " & strToolSizeSmallest)
                    End Select

                End If
                '-------------------------------------------------------------------------------------------------------------------------------------------

                For Each xml_ChildNode As Xml.XmlNode In xml_DFMValues.ChildNodes
                    ' The walk looks for the RoutInfo tree built above. When there is no such
                    ' tree, it passes over DFMValues without effect.
                    Select Case xml_ChildNode.Name
                        Case "RoutInfo"
                            If xml_ChildNode.HasChildNodes Then
                                For Each xml_RoutNode As Xml.XmlNode In xml_ChildNode.ChildNodes
                                    Select Case xml_RoutNode.Name
                                        Case "ToolInfo_DefaultSize"
                                            If xml_RoutNode.HasChildNodes Then
                                                For Each xml1 As Xml.XmlNode In xml_RoutNode.ChildNodes
                                                    Select Case xml1.Name
                                                        Case "LayerInfo"
                                                            If xml1.HasChildNodes Then
                                                                ' strLayerName is set by each LayerInfo's Name,
                                                                ' which comes before its NumberOfWarnings, so each
                                                                ' block receives its own layer's tally.
                                                                For Each xml2 As Xml.XmlNode In xml1.ChildNodes
                                                                    Select Case xml2.Name
                                                                        Case "Name"
                                                                            strLayerName = xml2.InnerText
                                                                    End Select
                                                                    Select Case xml2.Name
                                                                        Case "NumberOfWarnings"
                                                                            Select Case strLayerName
                                                                                Case "BoardOutline"
                                                                                    ' The text is first set to empty and then to the
                                                                                    ' count, so it ends up holding just the count, for
                                                                                    ' example "2".
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsDefaultOutline.ToString
                                                                                Case "NonPlatedInternalRouts"
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsDefaultNonPlated.ToString
                                                                                Case "PlatedInternalRouts"
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsDefaultPlated.ToString
                                                                            End Select
                                                                    End Select
                                                                Next
                                                            End If

                                                        ' This is the sum of the three Default counts.
                                                        ' Example: 2 + 0 + 1 = 3.
                                                        Case "TotalNumberOfWarnings"
                                                            xml1.InnerText = ""
                                                            xml1.InnerText = _
                                                                (intNumOfWarningsDefaultOutline + intNumOfWarningsDefaultNonPlated + intNumOfWarningsDefaultPlated).ToString
                                                    End Select
                                                Next

                                            End If

                                        Case "ToolInfo_SmallestSize"
                                            If xml_RoutNode.HasChildNodes Then
                                                For Each xml1 As Xml.XmlNode In xml_RoutNode.ChildNodes
                                                    Select Case xml1.Name
                                                        Case "LayerInfo"
                                                            If xml1.HasChildNodes Then
                                                                For Each xml2 As Xml.XmlNode In xml1.ChildNodes
                                                                    Select Case xml2.Name
                                                                        Case "Name"
                                                                            strLayerName = xml2.InnerText
                                                                    End Select
                                                                    Select Case xml2.Name
                                                                        Case "NumberOfWarnings"
                                                                            Select Case strLayerName
                                                                                Case "BoardOutline"
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsSmallOutline.ToString
                                                                                Case "NonPlatedInternalRouts"
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsSmallNonPlated.ToString
                                                                                Case "PlatedInternalRouts"
                                                                                    xml2.InnerText = ""
                                                                                    xml2.InnerText = intNumOfWarningsSmallPlated.ToString
                                                                            End Select
                                                                    End Select
                                                                Next
                                                            End If
                                                        Case "TotalNumberOfWarnings"
                                                            xml1.InnerText = ""
                                                            xml1.InnerText = _
                                                                (intNumOfWarningsSmallOutline + intNumOfWarningsSmallNonPlated + intNumOfWarningsSmallPlated).ToString
                                                    End Select
                                                Next
                                            End If

                                        Case "TotalNumberOfWarnings_AllLayers_Default"
                                            ' Example: Default counts of 2, 0 and 1 give "3", the
                                            ' same figure as TotalNumberOfWarnings under
                                            ' ToolInfo_DefaultSize.
                                            xml_RoutNode.InnerText = _
                                            (intNumOfWarningsDefaultOutline + intNumOfWarningsDefaultNonPlated + intNumOfWarningsDefaultPlated).ToString

                                        Case "TotalNumberOfWarnings_AllLayers_Smallest"
                                            xml_RoutNode.InnerText = _
                                            (intNumOfWarningsSmallOutline + intNumOfWarningsSmallNonPlated + intNumOfWarningsSmallPlated).ToString

                                    End Select

                                Next
                            End If
                    End Select

                Next

                ' Status_Message holds the warning summary blocks, with a blank line between each
                ' block.
                Dim xml_Status_Message = Doc.CreateElement("Status_Message")
                If cstrStatusMessageLines.Count <> 0 Then
                    For Each strNext In cstrStatusMessageLines
                        Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                        xml_Status.InnerText = strNext
                        xml_Status_Message.AppendChild(xml_Status)
                    Next
                Else
                    Dim xml_Status As Xml.XmlNode = Doc.CreateElement("StatusLine")
                    xml_Status.InnerText = "OK"
                    xml_Status_Message.AppendChild(xml_Status)
                End If
                xml_FormatRoutData.AppendChild(xml_Status_Message)

                ' No check in this case raises intErrorQty, so ErrorQty is written as 0.
                Dim xml_ErrorQty = Doc.CreateElement("ErrorQty")
                xml_ErrorQty.InnerText = intErrorQty.ToString
                xml_FormatRoutData.AppendChild(xml_ErrorQty)

                Dim xml_WarningQty = Doc.CreateElement("WarningQty")
                xml_WarningQty.InnerText = intWarningQty.ToString ' Marking for errors after csv hand-off
                xml_FormatRoutData.AppendChild(xml_WarningQty)

                ' This save carries the RoutInfo tree with its warning counts, because the fill
                ' pass ran before it.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                blnDFMRuleFinished = True


            Case Else
                ' An unknown rule name only shows a message; nothing is saved and
                ' blnDFMRuleFinished is not set.
                MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; CalculateDFMResult; " & strDFMRuleName, "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

#End Region ' #######################################################################################################################################################

End Class
