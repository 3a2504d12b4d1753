' Turns an XML DFM report string into a tree of rules grouped by status, and shows the chosen
' groups in tvDFM. On Load, the handlers are attached, then CreateTreeNodeCollections parses
' XML_String into three TreeNode collections (OK, Errors, Warnings) and fills the total labels.
' After that, BuildTreeView copies the groups named in NodesToDisplay into the tree. Selecting a
' node parses the XML again to show that one rule's error and warning counts. XML_String,
' DataSource and DFMRulesTitle must be set before Load, because the collections are built only
' there.
Imports TeldeVan.DFMControls

Public Class Summary_DFM_Results

    ''' <summary>
    ''' Values run from 0 to 11 and are used as ImageIndex values into the tree's image list. The
    ''' shown code sets only Check_OK, Question, Warning and Cross_Error.
    ''' </summary>
    Enum DFM_Item
        Check_OK
        Question
        Warning
        Cross_Error
        ClosedFolder_OK
        ClosedFolder_Question
        ClosedFolder_Warning
        ClosedFolder_Error
        OpenFolder_OK
        OpenFolder_Question
        OpenFolder_Warning
        OpenFolder_Error
    End Enum
    ''' <summary>
    ''' intLoop, strNext and astrNextParts are used only by BuildTreeView as loop and split state.
    ''' </summary>
    Dim intLoop As Integer = 0

    ''' <summary>
    ''' These hold the values read from one DFM_Rule element in the EZPCBQuote branch of
    ''' CreateTreeNodeCollections.
    ''' </summary>
    Dim strName As String = ""
    Dim strStatus As String = ""
    Dim strErrorQty As String = ""
    Dim strWarningQty As String = ""

    Dim strNext As String = ""
    Dim astrNextParts() As String
    ''' <summary>
    ''' These collections own the rule TreeNodes between rebuilds. BuildTreeView adds these same
    ''' instances to tvDFM, and clearing the tree detaches them so they can be added again.
    ''' </summary>
    Dim cstrDFMRules_OK As New Collections.ObjectModel.Collection(Of TreeNode)
    Dim cstrDFMRules_Errors As New Collections.ObjectModel.Collection(Of TreeNode)
    Dim cstrDFMRules_Warnings As New Collections.ObjectModel.Collection(Of TreeNode)
    ''' <summary>
    ''' This field is shared as the For Each variable by both tvDFM_AfterSelect and
    ''' CreateTreeNodeCollections.
    ''' </summary>
    Dim xml_ChildNode As Xml.XmlNode = Nothing

    Private m_DFMRulesTitle As String = ""
    Private m_NodesToDisplay As String = ""
    Private m_DataSource As String = ""
    Private m_XMLString As String = ""

    ''' <summary>
    ''' The filter in CreateTreeNodeCollections only accepts the rule set whose Name equals this
    ''' value. That method also overwrites the label with "&lt;title&gt; DFM Rule Set" when a match
    ''' is found.
    ''' </summary>
    Public Property DFMRulesTitle() As String
        Get
            Return m_DFMRulesTitle
        End Get
        Set(value As String)
            m_DFMRulesTitle = value
            lblDFMRulesTitle.Text = m_DFMRulesTitle
        End Set
    End Property

    ''' <summary>
    ''' Takes a comma-separated list of "OK", "Errors" and "Warnings". Setting it rebuilds the tree
    ''' at once from whatever the collections hold right now.
    ''' </summary>
    Public Property NodesToDisplay() As String
        Get
            Return m_NodesToDisplay
        End Get
        Set(value As String)
            m_NodesToDisplay = value
            BuildTreeView(m_NodesToDisplay)
        End Set
    End Property

    ''' <summary>
    ''' "AnalyzeMyDesign" and "EZPCBQuote" each select a parse branch in CreateTreeNodeCollections.
    ''' In tvDFM_AfterSelect, any value other than "AnalyzeMyDesign" uses the "DFMRules,
    ''' Run_DFM_Review" path.
    ''' </summary>
    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(value As String)
            m_DataSource = value
        End Set
    End Property


    ''' <summary>
    ''' The value is only stored here. It is parsed once at Load to build the collections and again
    ''' on every selection, so a value set after Load changes only the count lookup.
    ''' </summary>
    Public WriteOnly Property XML_String() As String
        Set(value As String)
            m_XMLString = value
        End Set
    End Property


    ''' <summary>
    ''' Load is the only caller shown, so each handler is attached once per Load.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler tvDFM.BeforeSelect, AddressOf tvDFM_BeforeSelect
        AddHandler tvDFM.AfterSelect, AddressOf tvDFM_AfterSelect
    End Sub

    Private Sub tvDFM_BeforeSelect(sender As Object, tvea As TreeViewCancelEventArgs)

    End Sub

    ''' <summary>
    ''' Looks up the selected rule by name in a fresh parse of the XML and copies its ErrorQty and
    ''' WarningQty into the count labels. If no rule matches, the labels keep their previous values.
    ''' </summary>
    Private Sub tvDFM_AfterSelect(sender As Object, tvea As TreeViewEventArgs)
        ' The node Name equals the rule name given in CreateTreeNodeCollections. The added "Dummy"
        ' node puts "Dummy" here, and normally no rule will match it.
        lblDFMRuleName.Text = tvDFM.SelectedNode.Name

        'Retrieve #'s of Erros and Warnings for this DFMRule
        Dim xmlDocument As New Xml.XmlDocument

        ' Any exception in this block, such as LoadXml failing on an empty string, is swallowed by
        ' the empty Catch and leaves the count labels unchanged.
        Try
            'Load the XML string into the XMLDocument
            xmlDocument.LoadXml(m_XMLString)

            ' The lookup path follows DataSource: the analyzer keeps each rule's counts in a
            ' DFM_Rule child of AnalyzeMyDesign.
            Dim xmlNode_Parent As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDocument, If(DataSource = "AnalyzeMyDesign", "AnalyzeMyDesign", "DFMRules, Run_DFM_Review"))

            ' The node returned by GetXMLNode is compared with the document element, and only a
            ' different node is searched.
            If xmlNode_Parent IsNot xmlDocument.DocumentElement Then
                If xmlNode_Parent.HasChildNodes = True Then
                    For Each xmlNode_DFMRule As Xml.XmlNode In xmlNode_Parent.ChildNodes
                        If xmlNode_DFMRule.HasChildNodes = True Then
                            'Display each Child Node of this DFMRuleSet
                            For Each xml_ChildNode In xmlNode_DFMRule.ChildNodes
                                Dim name As String = xml_ChildNode.Name

                                Select Case name
                                    Case "Name"
                                        ' Node names are matched after underscores become spaces,
                                        ' so Min_Trace_Width matches "Min Trace Width". Names from
                                        ' the AnalyzeMyDesign branch already have spaces.
                                        If xml_ChildNode.InnerText.Replace("_"c, " "c) = lblDFMRuleName.Text Then
                                            'Retrieve the Error/Warning Counts
                                            For Each XMLNode_Temp As Xml.XmlNode In xmlNode_DFMRule.ChildNodes
                                                Dim name_temp As String = XMLNode_Temp.Name

                                                Select Case name_temp
                                                    Case "ErrorQty"
                                                        lblErrorCount.Text = XMLNode_Temp.InnerText
                                                    Case "WarningQty"
                                                        lblWarningCount.Text = XMLNode_Temp.InnerText
                                                End Select
                                            Next
                                            ' The search stops at the first matching rule, so a
                                            ' later rule with the same name is never read.
                                            Exit Sub
                                        End If
                                End Select
                            Next
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Order matters here: the collections must be filled before BuildTreeView, or the tree stays
    ''' empty until NodesToDisplay is set again.
    ''' </summary>
    Private Sub Summary_DFM_Results_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        AddEventHandlers()
        CreateTreeNodeCollections()
        BuildTreeView(m_NodesToDisplay)
    End Sub

    ''' <summary>
    ''' Fills the three collections and the total labels from m_XMLString, using the layout chosen
    ''' by DataSource. An empty string skips LoadXml, and an XmlException is shown and parsing goes
    ''' on with the document as it stands.
    ''' </summary>
    Private Sub CreateTreeNodeCollections()
        Dim xmlDocument As New Xml.XmlDocument
        'Load the XML string into the XMLDocument
        If m_XMLString <> "" Then
            Try
                xmlDocument.LoadXml(m_XMLString)
            Catch ex As Xml.XmlException
                MessageBox.Show(ex.Message)
            End Try
        End If

        'Make sure I have no DFM_Rules currently in memory
        If cstrDFMRules_OK.Count <> 0 Then cstrDFMRules_OK.Clear()
        If cstrDFMRules_Errors.Count <> 0 Then cstrDFMRules_Errors.Clear()
        If cstrDFMRules_Warnings.Count <> 0 Then cstrDFMRules_Warnings.Clear()
        ' The totals mean different things per branch. AnalyzeMyDesign counts rules, while
        ' EZPCBQuote sums each rule's quantities. For example, two Error rules with ErrorQty 3 and
        ' 5 give 2 in the first branch and 8 in the second.
        Dim intTotalErrors As Integer = 0
        Dim intTotalWarnings As Integer = 0

        Select Case DataSource
            Case "AnalyzeMyDesign"
                Dim xmlNode_Parent As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDocument, "AnalyzeMyDesign, DFMResults")

                If xmlNode_Parent IsNot xmlDocument.DocumentElement Then
                    If xmlNode_Parent.HasChildNodes = True Then
                        ' Rules are collected only while the
                        ' most recent rule-set Name equals DFMRulesTitle. The flag starts False
                        ' and is not reset per rule set, so a DFMRule that appears before any Name
                        ' is collected.
                        Dim bolSkipRuleSet As Boolean = False
                        For Each xmlNode_RuleSet As Xml.XmlNode In xmlNode_Parent.ChildNodes
                            If xmlNode_RuleSet.Name = "DFMRuleSet" Then
                                'Display each Child Node of this RuleSet
                                If xmlNode_RuleSet.HasChildNodes = True Then
                                    For Each xml_ChildNode In xmlNode_RuleSet.ChildNodes
                                        ' This is declared inside the loop, so it resets for every
                                        ' child of the rule set. A DFMRule's Name must come before
                                        ' its Status, otherwise the node is created with an empty
                                        ' name.
                                        Dim strDFMRule_Name As String = ""
                                        Select Case xml_ChildNode.Name
                                            Case "Name"
                                                If xml_ChildNode.InnerText <> DFMRulesTitle Then
                                                    bolSkipRuleSet = True
                                                Else
                                                    bolSkipRuleSet = False
                                                    lblDFMRulesTitle.Text = xml_ChildNode.InnerText & " DFM Rule Set"
                                                End If
                                            Case "DFMRule"
                                                If bolSkipRuleSet = False Then
                                                    If xml_ChildNode.HasChildNodes = True Then
                                                        For Each xmlNode_Temp As Xml.XmlNode In xml_ChildNode.ChildNodes
                                                            Select Case xmlNode_Temp.Name
                                                                Case "Name"
                                                                    strDFMRule_Name = xmlNode_Temp.InnerText
                                                                Case "Status"
                                                                    ' A node is created when Status is read. A status
                                                                    ' other than OK, Warning or Error, such as Question,
                                                                    ' creates a node that is never added to any
                                                                    ' collection, so it is dropped.
                                                                    Dim ParentNode As New TreeNode

                                                                    ParentNode.Name = strDFMRule_Name
                                                                    ParentNode.Text = strDFMRule_Name
                                                                    Select Case xmlNode_Temp.InnerText
                                                                        Case "OK"
                                                                            ParentNode.ImageIndex = DFM_Item.Check_OK
                                                                            ParentNode.SelectedImageIndex = DFM_Item.Check_OK
                                                                            cstrDFMRules_OK.Add(ParentNode)
                                                                        Case "Warning"
                                                                            ParentNode.ImageIndex = DFM_Item.Warning
                                                                            ParentNode.SelectedImageIndex = DFM_Item.Warning
                                                                            intTotalWarnings += 1
                                                                            cstrDFMRules_Warnings.Add(ParentNode)
                                                                        Case "Error"
                                                                            ParentNode.ImageIndex = DFM_Item.Cross_Error
                                                                            ParentNode.SelectedImageIndex = DFM_Item.Cross_Error
                                                                            intTotalErrors += 1
                                                                            cstrDFMRules_Errors.Add(ParentNode)
                                                                    End Select
                                                            End Select
                                                        Next
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                        ' The totals are written only when a parent node with children was found;
                        ' otherwise the labels keep their earlier text.
                        lblTotalErrorCount.Text = intTotalErrors.ToString
                        lblTotalWarningCount.Text = intTotalWarnings.ToString
                    End If
                End If

            Case "EZPCBQuote"
                Dim xmlNode_Parent As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDocument, "DFMRules, Run_DFM_Review")

                If xmlNode_Parent IsNot xmlDocument.DocumentElement Then
                    If xmlNode_Parent.HasChildNodes = True Then
                        For Each xmlNode_RuleSet As Xml.XmlNode In xmlNode_Parent.ChildNodes
                            If xmlNode_RuleSet.Name = "DFM_Rule" Then
                                'Display each Child Node of this RuleSet
                                If xmlNode_RuleSet.HasChildNodes = True Then
                                    ' strName, strStatus and the Qty strings are class fields that
                                    ' are reset for each rule. A rule missing one of these elements
                                    ' keeps the default value.
                                    strName = "" : strStatus = "" : strErrorQty = "0" : strWarningQty = "0"
                                    ' Enumerating an XmlNode directly walks its child nodes.
                                    For Each xml_ChildNode In xmlNode_RuleSet
                                        Select Case xml_ChildNode.Name
                                            Case "Name"
                                                ' Converting here makes the TreeNode name match the
                                                ' text that tvDFM_AfterSelect compares against its
                                                ' own converted Name.
                                                strName = xml_ChildNode.InnerText.Replace("_"c, " "c)
                                            Case "Status"
                                                strStatus = xml_ChildNode.InnerText
                                            Case "ErrorQty"
                                                strErrorQty = xml_ChildNode.InnerText
                                            Case "WarningQty"
                                                strWarningQty = xml_ChildNode.InnerText
                                        End Select
                                    Next

                                    ' All fields are read before the node is built, so in this
                                    ' branch the order of Name, Status and the quantities within a
                                    ' DFM_Rule does not matter.
                                    Dim ParentNode As New TreeNode
                                    ParentNode.Name = strName
                                    ParentNode.Text = strName
                                    Select Case strStatus
                                        Case "OK"
                                            ParentNode.ImageIndex = DFM_Item.Check_OK
                                            ParentNode.SelectedImageIndex = DFM_Item.Check_OK
                                            cstrDFMRules_OK.Add(ParentNode)
                                        Case "Question"
                                            ParentNode.ImageIndex = DFM_Item.Question
                                            ParentNode.SelectedImageIndex = DFM_Item.Question
                                            ' After this message the method exits. Rules already
                                            ' added stay in the collections, later rules are
                                            ' skipped, and the total labels are not updated.
                                            MessageBox.Show("Please Contact TeldeVan Technical Support", "Fatal Error Encountered", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            Exit Sub
                                        Case "Warning"
                                            ParentNode.ImageIndex = DFM_Item.Warning
                                            ParentNode.SelectedImageIndex = DFM_Item.Warning
                                            cstrDFMRules_Warnings.Add(ParentNode)
                                            ' strWarningQty defaults to "0" when the element is
                                            ' missing. Text that is not numeric makes CInt throw,
                                            ' and nothing in this method catches it.
                                            intTotalWarnings += CInt(strWarningQty)
                                        Case "Error"
                                            ParentNode.ImageIndex = DFM_Item.Cross_Error
                                            ParentNode.SelectedImageIndex = DFM_Item.Cross_Error
                                            cstrDFMRules_Errors.Add(ParentNode)
                                            intTotalErrors += CInt(strErrorQty)
                                    End Select
                                End If
                            End If
                        Next
                        lblTotalErrorCount.Text = intTotalErrors.ToString
                        lblTotalWarningCount.Text = intTotalWarnings.ToString
                    End If
                End If

            ' Any other DataSource, including the default empty string, leaves all three
            ' collections empty.
            Case Else
                MessageBox.Show("Additional cases need to be handled in Summary_DFM_Results; CreateTreeNodeCollecton;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select


    End Sub

    ''' <summary>
    ''' Clears the tree, then appends whole collections in the order listed. For example, "Errors,
    ''' Warnings" shows the error nodes, then the warning nodes, and no OK nodes. Tokens are trimmed
    ''' and compared case-sensitively, and unknown tokens are ignored.
    ''' </summary>
    Private Sub BuildTreeView(strNodesToDisplay As String)
        Dim tn_DummyParent As TreeNode
        'Initialize the TreeView
        If tvDFM.Nodes.Count <> 0 Then tvDFM.Nodes.Clear()

        ' An empty list leaves the tree empty and adds no dummy node.
        If strNodesToDisplay = "" Then Exit Sub

        'Determine which Nodes to display.
        astrNextParts = strNodesToDisplay.Split(CChar(","))
        ' Split always returns at least one element, so the upper bound is never below 0.
        For intLoop = 0 To astrNextParts.GetUpperBound(0)
            strNext = astrNextParts(intLoop).Trim
            Select Case strNext
                Case "OK"
                    If cstrDFMRules_OK.Count <> 0 Then
                        For Each tn As TreeNode In cstrDFMRules_OK
                            tvDFM.Nodes.Add(tn)
                        Next
                    End If

                Case "Errors"
                    If cstrDFMRules_Errors.Count <> 0 Then
                        For Each tn As TreeNode In cstrDFMRules_Errors
                            tvDFM.Nodes.Add(tn)
                        Next
                    End If

                Case "Warnings"
                    If cstrDFMRules_Warnings.Count <> 0 Then
                        For Each tn As TreeNode In cstrDFMRules_Warnings
                            tvDFM.Nodes.Add(tn)
                        Next
                    End If
            End Select

        Next

        'To overcome issue where the LAST node in any tv CANNOT be opened in designer mode,
        'add the following Dummy node.  This issue is documented to not occur at RunTime.  However,
        'this version of VB is not outputting correctly.
        If tvDFM.Nodes.Count <> 0 Then
            tn_DummyParent = New TreeNode
            tn_DummyParent.Name = "Dummy"
            ' 12 is one past the last DFM_Item value (11). The node has a Name but no Text.
            tn_DummyParent.ImageIndex = 12
            tn_DummyParent.SelectedImageIndex = 12
            tvDFM.Nodes.Add(tn_DummyParent)
        End If
    End Sub
End Class
