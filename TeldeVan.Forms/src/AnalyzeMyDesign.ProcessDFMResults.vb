' Turns the text results of DFM commands into form state and XML report entries. ProcessDFMResults
' takes a command name from the event argument and gets a collection of result lines from
' UC.ReadDFMResultsFile. It then stores those lines in a per-rule collection, changes the form, or
' rewrites the matching rule node under Doc and passes the whole document XML with SaveXMZFile.
' Many branches set blnDFMRuleFinished, while the trace-width and spacing branches keep collecting
' across calls until blnFinishedCollectingMTWOrMSResults is True. The tree-view helpers fill tvDFM
' with one node per rule name and recolor top-level nodes by selection. GetSelectedSpec reads the
' chosen spec from Doc, DetermineLayersToTest maps it to layer numbers, and GetLayerNameOf reads
' the "number, name" lines that the GetF10LayerNames branch puts in cstrLayerNames.
Imports TeldeVan.DFMControls
Imports System.Collections.ObjectModel

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region "DFM Functions"

    ''' <summary>
    ''' Dispatches on the command name at the front of DoDFM_EventArgument; Status is not read here.
    ''' Every branch that reads results replaces cstrDFMResults with the collection from
    ''' UC.ReadDFMResultsFile(strReturnedFromVMEZQ), so that field only holds the latest command's
    ''' lines. Unknown command names reach the Case Else alert box rather than being passed over
    ''' silently.
    ''' </summary>
    Public Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strAction As String = ""
        Dim strSplitEventArgument() As String

        ' Only the part before the first comma names the command, and it is trimmed:
        ' "GetDimensions, 2" gives "GetDimensions". Without a comma the whole argument is used
        ' untrimmed, so " GetUnits" would fall to Case Else.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            strSplitEventArgument = DoDFM_EventArgument.Split(","c)
            strAction = strSplitEventArgument(0).Trim
        Else
            strAction = DoDFM_EventArgument
        End If

        Select Case strAction
            Case "GetF10LayerNames"
                ' Clear empties the old collection object before the field is pointed at the new
                ' one, so any other reference to that earlier object also sees it emptied. Layer
                ' names come back as "number, name" lines, the shape GetLayerNameOf expects.
                If Me.cstrLayerNames.Count <> 0 Then
                    Me.cstrLayerNames.Clear()
                End If
                Me.cstrLayerNames = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If
                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

                    ' Units come from the first result line, trimmed. An empty result or a failed
                    ' read ends in the Catch, which only shows the message, and blnDFMRuleFinished
                    ' is still set after End Try.
                    Me.strVMEZUnits = Me.cstrDFMResults.Item(0).Trim
                    ' Only "inch" is shortened, to "in"; any other value such as "mm" is kept as
                    ' read and later appended to report items.
                    Select Case Me.strVMEZUnits
                        Case "inch"
                            Me.strVMEZUnits = "in"
                    End Select

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Me.blnDFMRuleFinished = True
            Case "GetExeVersion"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                If Me.cstrDFMResults.Count <> 0 Then
                    ' The first line must hold at least one comma, because its second field,
                    ' trimmed, picks the button state; with no comma strLine(1) throws and this
                    ' branch has no handler.
                    Dim strLine As String() = Me.cstrDFMResults.Item(0).Trim.Split(","c)
                    Dim VeiwMateOrScreenMate As String = strLine(1).Trim
                    Select Case VeiwMateOrScreenMate
                        Case "ViewMate"
                            btnSendToTeldeVan.Visible = False
                            btnSendToTeldeVan.Enabled = False
                        ' Any other second field shows the button; Enabled is not touched here, so
                        ' it keeps whatever state it had before.
                        Case Else
                            btnSendToTeldeVan.Visible = True
                    End Select
                End If
            Case "GetDimensions"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' The same command serves several rules, so strActiveDFMRule decides where the
                ' returned lines go.
                Select Case Me.strActiveDFMRule
                    Case "Board Dimensions"
                        Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")
                        If domNode IsNot Nothing Then
                            ' The rule node is rewritten only when it already has children.
                            ' RemoveAll drops its children and attributes before Name and
                            ' DFMResults are rebuilt, so a node with no children is left as it is
                            ' and nothing is saved.
                            If domNode.HasChildNodes = True Then
                                domNode.RemoveAll()

                                'First, create the name node and write it to the file.
                                Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                                domElemName.InnerText = "Board Dimensions"
                                domNode.AppendChild(domElemName)

                                Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                                If Me.cstrDFMResults.Count <> 0 Then
                                    For Each Me.strNext In Me.cstrDFMResults
                                        Dim ItemNode As System.Xml.XmlNode
                                        ItemNode = Doc.CreateElement("Item")
                                        ' Each result line gets the current units appended: "2.5,
                                        ' 1.8" with units "in" becomes "2.5, 1.8, in". The loop
                                        ' variable is the field strNext, so after the loop it
                                        ' holds the last line.
                                        ItemNode.InnerText = Me.strNext & ", " & Me.strVMEZUnits
                                        DFMResultsNode.AppendChild(ItemNode)
                                    Next
                                End If

                                domNode.AppendChild(DFMResultsNode)
                                ' The whole document, not only this node, is sent as the form
                                ' name, a pipe and Doc.InnerXml.
                                SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If

                        Me.blnDFMRuleFinished = True
                    Case "Drill Data Is Correct Size"
                        ' These per-rule collections grow across calls and are never cleared here,
                        ' and this branch does not set blnDFMRuleFinished.
                        For Each strNext As String In Me.cstrDFMResults
                            Me.cstrDrillDataIsCorrectSize.Add(strNext)
                        Next
                    Case "Rout Data Is Correct Size"
                        For Each strNext As String In Me.cstrDFMResults
                            Me.cstrRoutDataIsCorrectSize.Add(strNext)
                        Next
                    Case "Align Copper Layers"
                        Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
                        If domNode IsNot Nothing Then
                            If domNode.HasChildNodes = True Then
                                domNode.RemoveAll()

                                'First, create the name node and write it to the file.
                                Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                                domElemName.InnerText = "Align Copper Layers"
                                domNode.AppendChild(domElemName)

                                Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                                If Me.cstrDFMResults.Count <> 0 Then
                                    For Each Me.strNext In Me.cstrDFMResults
                                        Dim ItemNode As System.Xml.XmlNode
                                        ItemNode = Doc.CreateElement("Item")
                                        ItemNode.InnerText = Me.strNext & ", " & Me.strVMEZUnits
                                        DFMResultsNode.AppendChild(ItemNode)
                                    Next
                                End If

                                domNode.AppendChild(DFMResultsNode)
                                SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If

                        Me.blnDFMRuleFinished = True
                    ' A rule other than the four above still has its lines read into
                    ' cstrDFMResults, but it only gets the alert box.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Case "OutlineIsUnbrokenPath"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                ' The read, the node rewrite and the save share one Try, so a failure at any step
                ' shows its message and skips the rest. blnDFMRuleFinished is still set after End
                ' Try.
                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

                    Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Outline Is Unbroken Path")
                    If domNode IsNot Nothing Then
                        If domNode.HasChildNodes = True Then
                            domNode.RemoveAll()

                            'First, create the name node and write it to the file.
                            Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                            domElemName.InnerText = "Outline Is Unbroken Path"
                            domNode.AppendChild(domElemName)

                            Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                            For Each Me.strNext In Me.cstrDFMResults
                                Dim ItemNode As System.Xml.XmlNode
                                ItemNode = Doc.CreateElement("Item")
                                ' Outline lines are stored as read, with no units appended, unlike
                                ' the size and clearance rules.
                                ItemNode.InnerText = Me.strNext
                                DFMResultsNode.AppendChild(ItemNode)
                            Next

                            domNode.AppendChild(DFMResultsNode)
                            SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                        End If
                    End If

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                Me.blnDFMRuleFinished = True
            Case "OnlyNCTools"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Lines are appended to cstrOnlyNCTools without clearing it first, and the
                ' finished flag is left alone.
                For Each strNext As String In Me.cstrDFMResults
                    Me.cstrOnlyNCTools.Add(strNext)
                Next
            Case "GetDrillInfo"
                ' Drill info is handled only for the "Only Preset Sizes" rule; for any other rule
                ' the returned lines are not read and no alert is shown.
                Select Case Me.strActiveDFMRule
                    Case "Only Preset Sizes"
                        If Me.cstrDFMResults.Count <> 0 Then
                            Me.cstrDFMResults.Clear()
                        End If

                        Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                        For Each strNext As String In Me.cstrDFMResults
                            Me.cstrOnlyPresetSizes.Add(strNext)
                        Next
                End Select

            Case "IntersectingHoles"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                ' If the read throws, the field still refers to the earlier collection, which was
                ' either already empty or cleared above, so the loop below adds nothing.
                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                For Each strNext As String In Me.cstrDFMResults
                    Me.cstrIntersectingHoles.Add(strNext)
                Next
            Case "GetHoleSpacing"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                For Each strNext As String In Me.cstrDFMResults
                    Me.cstrHoleSpacing.Add(strNext)
                Next
            Case "GetMinimumTraceWidth"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                ' Trace-width lines accumulate in cstrMTWResults over repeated calls, and nothing
                ' in this method clears them.
                If Me.cstrDFMResults.Count <> 0 Then
                    For Each strNext As String In Me.cstrDFMResults
                        Me.cstrMTWResults.Add(strNext)
                    Next
                End If

                ' While the collecting flag is False, the branch stops here without writing the
                ' report or setting blnDFMRuleFinished; this method never sets that flag itself.
                ' Exit Select leaves the command Select, so the method ends.
                If Me.blnFinishedCollectingMTWOrMSResults = False Then
                    Exit Select
                Else
                    'Then, we have the senario were GetMinimumTraceWidth and 
                    'GetMinimumSpacing has been executed on every layer and every
                    'sizing ring on each of the board's layers.  So, now we can 
                    'write into the xml report.
                    Me.cstrMTWResults = ReOrderItemsInCollection(Me.cstrMTWResults)
                    ' The node is rebuilt from the full reordered list that
                    ' ReOrderItemsInCollection has just returned, not from the last call's lines
                    ' in cstrDFMResults.
                    Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                    If domNode IsNot Nothing Then
                        If domNode.HasChildNodes = True Then
                            domNode.RemoveAll()

                            'First, create the name node and write it to the file.
                            Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                            domElemName.InnerText = "Minimum Trace Width"
                            domNode.AppendChild(domElemName)

                            Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                            If Me.cstrMTWResults.Count <> 0 Then
                                For Each Me.strNext In Me.cstrMTWResults
                                    Dim ItemNode As System.Xml.XmlNode
                                    ItemNode = Doc.CreateElement("Item")
                                    ItemNode.InnerText = Me.strNext & ", " & Me.strVMEZUnits
                                    DFMResultsNode.AppendChild(ItemNode)
                                Next
                            End If

                            domNode.AppendChild(DFMResultsNode)
                            SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                        End If
                    End If

                    Me.blnDFMRuleFinished = True
                End If
            Case "GetMinimumSpacing"
                ' Spacing results are read only while strActiveDFMRule is "Minimum Spacing"; under
                ' any other rule the command is ignored without an alert.
                Select Case Me.strActiveDFMRule
                    Case "Minimum Spacing"
                        If Me.cstrDFMResults.Count <> 0 Then
                            Me.cstrDFMResults.Clear()
                        End If

                        Try
                            Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                        Catch ex As Exception
                            MessageBox.Show(ex.Message)
                        End Try
                        If Me.cstrDFMResults.Count <> 0 Then
                            For Each strNext As String In Me.cstrDFMResults
                                Me.cstrMSResults.Add(strNext)
                            Next
                        End If

                        ' Here Exit Select leaves only the inner rule Select, which is the last
                        ' statement of this branch, so the effect is the same early end as in the
                        ' trace-width branch.
                        If Me.blnFinishedCollectingMTWOrMSResults = False Then
                            Exit Select
                        Else
                            'Then, we have the senario were GetMinimumTraceWidth and 
                            'GetMinimumSpacing has been executed on every layer and every
                            'sizing ring on each of the board's layers.  So, now we can 
                            'write into the xml report.
                            Me.cstrMSResults = ReOrderItemsInCollection(Me.cstrMSResults)
                            Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                            If domNode IsNot Nothing Then
                                If domNode.HasChildNodes = True Then
                                    domNode.RemoveAll()

                                    'First, create the name node and write it to the file.
                                    Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                                    domElemName.InnerText = "Minimum Spacing"
                                    domNode.AppendChild(domElemName)

                                    Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                                    If Me.cstrMSResults.Count <> 0 Then
                                        For Each Me.strNext In Me.cstrMSResults
                                            Dim ItemNode As System.Xml.XmlNode
                                            ItemNode = Doc.CreateElement("Item")
                                            ItemNode.InnerText = Me.strNext & ", " & Me.strVMEZUnits
                                            DFMResultsNode.AppendChild(ItemNode)
                                        Next
                                    End If

                                    domNode.AppendChild(DFMResultsNode)
                                    SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                                End If
                            End If

                            Me.blnDFMRuleFinished = True
                        End If

                End Select

            Case "GetMinimumDrillRegions"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Drill-region lines go to cstrMinimumDrillClearancePerLayer, which is appended to
                ' and never cleared here, like the other per-rule collections.
                For Each strNext As String In Me.cstrDFMResults
                    Me.cstrMinimumDrillClearancePerLayer.Add(strNext)
                Next
            Case "GetMinimumEdgeClearance"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Try
                    Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' Unlike the outline branch, the report write sits outside the Try. If the read
                ' throws, the field still refers to an empty collection, so the node gets a Name
                ' and an empty DFMResults and is still saved.
                Dim domNode As System.Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Edge Clearance")
                If domNode IsNot Nothing Then
                    If domNode.HasChildNodes = True Then
                        domNode.RemoveAll()

                        'First, create the name node and write it to the file.
                        Dim domElemName As System.Xml.XmlElement = Doc.CreateElement("Name")
                        domElemName.InnerText = "Minimum Edge Clearance"
                        domNode.AppendChild(domElemName)

                        Dim DFMResultsNode As System.Xml.XmlNode = Doc.CreateElement("DFMResults")
                        If Me.cstrDFMResults.Count <> 0 Then
                            For Each Me.strNext In Me.cstrDFMResults
                                Dim ItemNode As System.Xml.XmlNode
                                ItemNode = Doc.CreateElement("Item")
                                ItemNode.InnerText = Me.strNext & ", " & Me.strVMEZUnits
                                DFMResultsNode.AppendChild(ItemNode)
                            Next
                        End If

                        domNode.AppendChild(DFMResultsNode)
                        SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                Me.blnDFMRuleFinished = True
            Case "ConvertDataToRoutPaths"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                ' This branch and GetRoutInfo only leave the lines in cstrDFMResults. Nothing else
                ' is done with them here and no finished flag is set.
                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetRoutInfo"
                If Me.cstrDFMResults.Count <> 0 Then
                    Me.cstrDFMResults.Clear()
                End If

                Me.cstrDFMResults = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

            ' These commands return nothing to process. Listing them keeps them out of the Case
            ' Else alert, and Exit Sub ends the method at once.
            Case "SetLayerNegative"
                Exit Sub
            Case "SaveBinFile"
                Exit Sub
            Case "SetLayerVisibility"
                Exit Sub
            Case "ExportGeometryFile"
                Exit Sub
            Case "LoadBinFile", "DeleteData"
                Exit Sub
            Case Else
                MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; ProcessDFMResults;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' Walks only the top-level nodes of tvDFM, not their children. The selected node gets the
    ''' selected colors and every other top-level node gets the unselected colors; with no nodes,
    ''' nothing happens.
    ''' </summary>
    Private Sub SetTreeViewNodeColors()
        If Me.tvDFM.Nodes.Count <> 0 Then
            For Each oTreeNode As TreeNode In Me.tvDFM.Nodes
                If oTreeNode.IsSelected Then
                    oTreeNode.BackColor = Me.clrSelectedNode_BackColor
                    oTreeNode.ForeColor = Me.clrSelectedNode_ForeColor
                Else
                    oTreeNode.BackColor = Me.clrUnselectedNode_BackColor
                    oTreeNode.ForeColor = Me.clrUnselectedNode_ForeColor
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Replaces all nodes of tvDFM with one node per string, in collection order, using the string
    ''' as both key and text and the Question image for both states. Duplicate strings give
    ''' duplicate nodes sharing one key. The loop variable is the field strNext.
    ''' </summary>
    Private Sub BuildTreeView(ByVal cstrNodesToDisplay As Collection(Of String))
        If Me.tvDFM.Nodes.Count <> 0 Then
            Me.tvDFM.Nodes.Clear()
        End If
        For Each Me.strNext In cstrNodesToDisplay
            Dim tn As New TreeNode
            tn.Name = Me.strNext
            tn.Text = Me.strNext
            tn.ImageIndex = DFM_Item.Question
            tn.SelectedImageIndex = DFM_Item.Question
            tvDFM.Nodes.Add(tn)
        Next
    End Sub

    ''' <summary>
    ''' Returns the text of the first child named SelectedSpec under the node found for "DFMRules,
    ''' Select_Specs". It returns "Error" when the lookup gives back Doc.DocumentElement or the node
    ''' has no children, and "" when the node has children but none named SelectedSpec.
    ''' </summary>
    Private Function GetSelectedSpec() As String
        Dim SelectedSpec As String = ""
        Dim DFMRulesNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Select_Specs")
        ' A lookup result equal to the document element is treated as not found; a Nothing result
        ' would pass this test and then fail on HasChildNodes.
        If DFMRulesNode IsNot Doc.DocumentElement Then
            If DFMRulesNode.HasChildNodes Then
                For Each NodeLoop_SelectedSpec As System.Xml.XmlNode In DFMRulesNode.ChildNodes
                    If NodeLoop_SelectedSpec.Name = "SelectedSpec" Then
                        SelectedSpec = NodeLoop_SelectedSpec.InnerText
                        'Now, SelectedSpec is set to either: "1LayerCopperOnTopWithoutMask, 1LayerCopperOnTopWithMask,
                        '    1LayerCopperOnBottomWithoutMask, 1LayerCopperOnBottomWithMask, 2LayerWithoutMask, or 2LayerWithMask.
                        Exit For
                    End If
                Next
            Else
                Return "Error"
            End If
        Else
            '"Error: There are no layers to test."
            Return "Error"
        End If
        Return SelectedSpec
    End Function

    ''' <summary>
    ''' Builds a comma-and-space separated list of layer numbers through GetLayerNumberOf over
    ''' cstrLayerNames, so cstrLayerNames must already be filled by the GetF10LayerNames branch.
    ''' One- and two-layer specs give "" for "Inner", and in those cases any other argument is
    ''' handled as "Outer".
    ''' </summary>
    Private Function DetermineLayersToTest(ByVal strInnerOrOuter As String) As String
        Dim LayersToTest As String = ""
        Dim TopOrBottomCopper As String = ""
        Dim LayerNumber As String = ""
        Dim SelectedSpec As String = GetSelectedSpec()
        Select Case SelectedSpec
            Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                Select Case strInnerOrOuter
                    Case "Inner"
                        Return LayersToTest
                    Case Else
                        'Then, strInnerOrOuter equals "Outer"
                        TopOrBottomCopper = "TopCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayerNumber
                End Select
            Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                Select Case strInnerOrOuter
                    Case "Inner"
                        Return LayersToTest
                    Case Else
                        'Then, strInnerOrOuter equals "Outer"
                        TopOrBottomCopper = "BottomCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayerNumber
                End Select
            ' Two-layer specs test both outer layers: if GetLayerNumberOf gave "1" for TopCopper
            ' and "2" for BottomCopper, the result is "1, 2".
            Case "2LayerWithoutMask", "2LayerWithMask"
                Select Case strInnerOrOuter
                    Case "Inner"
                        Return LayersToTest
                    Case Else
                        'Then, strInnerOrOuter equals "Outer"
                        TopOrBottomCopper = "TopCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayerNumber
                        TopOrBottomCopper = "BottomCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayersToTest & ", " & LayerNumber
                End Select
            ' Any other spec, including "Error" and "" from GetSelectedSpec, is treated as
            ' multilayer; here an argument other than "Outer" or "Inner" returns "".
            Case Else
                Select Case strInnerOrOuter
                    Case "Outer"
                        TopOrBottomCopper = "TopCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayerNumber
                        TopOrBottomCopper = "BottomCopper"
                        LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                        LayersToTest = LayersToTest & ", " & LayerNumber
                    Case "Inner"
                        ' Inner layers are looked up by their position written as text. With
                        ' intNumberOfBoardLayers = 4 the loop asks for "2" and "3" and joins the
                        ' two answers; with 2 or fewer layers the loop does not run and the result
                        ' stays "". The counter is the field intLoop.
                        For Me.intLoop = 2 To Me.intNumberOfBoardLayers - 1
                            TopOrBottomCopper = Me.intLoop.ToString
                            LayerNumber = GetLayerNumberOf(TopOrBottomCopper, Me.cstrLayerNames)
                            If LayersToTest = "" Then
                                LayersToTest = LayerNumber
                            Else
                                LayersToTest = LayersToTest & ", " & LayerNumber
                            End If
                        Next
                End Select
        End Select
        Return LayersToTest
    End Function

    ''' <summary>
    ''' Each entry is read as "number, name", and the first entry whose trimmed first field equals
    ''' strLayerNumber wins: from "3, Inner1" the call for "3" returns "Inner1". No match returns
    ''' "". The comparison is case-sensitive and strLayerNumber itself is not trimmed.
    ''' </summary>
    Friend Function GetLayerNameOf(ByVal strLayerNumber As String, ByVal cstrLayerNames As Collection(Of String)) As String
        Dim LayerName As String = ""
        Dim strTemp As String = ""
        For Each strTemp In cstrLayerNames
            Dim strCells() As String = strTemp.Split(","c)
            ' The second field is read only after a match, so an entry without a comma is passed
            ' over unless its lone field matches, in which case strCells(1) throws.
            If strCells(0).Trim = strLayerNumber Then
                LayerName = strCells(1).Trim
                Exit For
            End If
        Next
        Return LayerName
    End Function

#End Region

End Class
