' Shows a list of DFM rules as tree nodes, where each node's image marks the rule's status, and
' writes those statuses and quantities into the form report as XML. The host drives it through
' AssignDFMProperty with comma-separated commands. Rule names must arrive before the first
' LoadDFMControlFromFormReport builds the tree; later status commands update nodes by index and
' record error and warning quantities in a parallel list. UpdateFormReport reads the tree images
' and that list back, rebuilds the rule elements under the report node and sends the XML out to be
' saved.
Imports System.Collections.ObjectModel
Imports System.Xml

Public Class CMST_Run_DFM_Review
    Inherits DFMUserControl

    ''' <summary>
    ''' The values 0 to 3 are used directly as image indexes, so their order has to match the tree
    ''' view's image list; UpdateFormReport maps them back to status words.
    ''' </summary>
    Enum DFM_Item
        Check_OK
        Question
        Warning
        Cross_Error
    End Enum

    ''' <summary>
    ''' Set by the first LoadDFMControlFromFormReport so that handlers are attached and the tree is
    ''' built only once.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    Dim strPropertyToAssign As String = ""
    Dim strPropertyValueToAssign As String = ""
    ''' <summary>
    ''' Rule names collected by the RunDFMReviewNames command; they become the tree nodes in order,
    ''' so node N is name N.
    ''' </summary>
    Dim cstrRunDFMRuleReviewNames As New Collection(Of String)
    ''' <summary>
    ''' Entry N is "N, errorQty, warningQty" for tree node N; SetTreeViewStatus fills it and
    ''' UpdateFormReport reads it.
    ''' </summary>
    Dim cstrErrorAndWarningQty As New Collection(Of String)
    Dim strErrorQty As String = ""
    Dim strWarningQty As String = ""
    Private Sub AddEventHandlers()
        AddHandler btnStart.Click, AddressOf Button_Click
        AddHandler btnCancel.Click, AddressOf Button_Click
    End Sub
    ''' <summary>
    ''' Dispatches on the control's Name, not its caption, so renaming a button in the designer
    ''' stops its command being sent.
    ''' </summary>
    Private Sub Button_Click(ByVal Sender As Object, _
                            ByVal ea As System.EventArgs)
        Dim btnButtonClicked As Button = CType(Sender, Button)
        Dim strButtonText As String = btnButtonClicked.Name
        Select Case strButtonText
            Case "btnStart"
                SetEZPCBQuoteProperty("Run DFM Review", "")
            Case "btnCancel"
                SetEZPCBQuoteProperty("Cancel DFM Review", "")
            Case Else
                Exit Select
        End Select
    End Sub
    ''' <summary>
    ''' Parses "Property, value" commands. For "SetDFMRuleStatus, 2, Warning, 0, 3" the parts give
    ''' node 2, status Warning, error quantity 0 and warning quantity 3.
    ''' </summary>
    Friend Overrides Sub AssignDFMProperty(ByVal strValue As String)
        Dim i As Integer = -1
        astrNextParts = strValue.Split(",")
        strPropertyToAssign = astrNextParts(0).Trim()
        ' With exactly two parts the value is the second part; otherwise it is all text after the
        ' first comma, so "SetLabelText, Checking A, B" keeps "Checking A, B" whole.
        If (astrNextParts.GetUpperBound(0) = 1) Then
            strPropertyValueToAssign = astrNextParts(1).Trim()
        Else
            strPropertyValueToAssign = strValue.Substring(strValue.IndexOf(","c) + 1).Trim()
        End If
        Select Case strPropertyToAssign
            ' Replaces the names and drops all quantities. Empty items, such as one left by a
            ' trailing comma, are skipped. The tree itself only changes on the first load.
            Case "RunDFMReviewNames"
                If (cstrRunDFMRuleReviewNames.Count <> 0) Then
                    cstrRunDFMRuleReviewNames.Clear()
                End If
                cstrErrorAndWarningQty.Clear()
                For intLoop = 1 To astrNextParts.GetUpperBound(0)
                    If (astrNextParts(intLoop).Trim() <> "") Then
                        cstrRunDFMRuleReviewNames.Add(astrNextParts(intLoop).Trim())
                    End If
                Next
            Case "SetLabelText"
                lblCurrentlyVerifying.Text = strPropertyValueToAssign
            Case "SetDFMRuleStatus"
                ' If the index does not parse, the message is shown and i stays -1.
                Try
                    i = CInt(astrNextParts(1).Trim())
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                ' Needs at least five parts; with fewer, an IndexOutOfRangeException is raised
                ' here. The local strWarningQty shadows the field of the same name.
                Dim strDFMRuleStatus As String = astrNextParts(2).Trim()
                Dim strQty As String = astrNextParts(3).Trim()
                Dim strWarningQty As String = astrNextParts(4).Trim()
                SetTreeViewStatus(i, strDFMRuleStatus, strQty, strWarningQty)
            ' Selection failures, including -1 or an index past the last node, are ignored.
            Case "SelectedNodeIndex"
                Try
                    i = CInt(astrNextParts(1).Trim())
                    tvDFMRulesToVerify.SelectedNode = _
                        tvDFMRulesToVerify.Nodes(i)
                Catch ex As Exception
                    'Default value for property is -1; if -1, 
                    'exception gets thrown, no need to report
                End Try
            Case Else
                MessageBox.Show(
                    "Additional cases need to be handled " & _
                    "in SCQT_Run_DFM_Review.vb; " & _
                    "AssignDFMProperty;", _
                    "Alert to programmer!", _
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Error)
        End Select
    End Sub
    Private Sub SCQT_Run_DFM_Review_Load(ByVal sender As System.Object, _
                                        ByVal e As System.EventArgs) _
                                        Handles MyBase.Load
    End Sub
    Public Overrides Sub LoadDFMControlFromFormReport( _
        ByVal strControlText As String)
        ' Runs once; later calls do nothing, so names sent after the first load never reach the
        ' tree.
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            ' Every rule starts with the Question image until a status command arrives for it.
            PopulateTreeview(cstrRunDFMRuleReviewNames)
            If cstrErrorAndWarningQty.Count <> 0 Then
                cstrErrorAndWarningQty.Clear()
            End If
            blnMeLoadedAlready = True
        End If
    End Sub
    ''' <summary>
    ''' Clears any existing nodes, then adds one node per name, using the name as both key and text.
    ''' </summary>
    Private Sub PopulateTreeview( _
        ByVal cstrRunDFMRuleNames As Collection(Of String))
        If tvDFMRulesToVerify.Nodes.Count <> 0 Then
            tvDFMRulesToVerify.Nodes.Clear()
        End If
        ' SuspendLayout and ResumeLayout keep the tree from redrawing after each added node.
        tvDFMRulesToVerify.SuspendLayout()
        For intLoop = 0 To cstrRunDFMRuleNames.Count - 1
            Dim ndeDFMRule As New TreeNode()
            ndeDFMRule.Name = cstrRunDFMRuleNames(intLoop)
            ndeDFMRule.Text = ndeDFMRule.Name
            ndeDFMRule.ImageIndex = DFM_Item.Question
            ndeDFMRule.SelectedImageIndex = DFM_Item.Question
            tvDFMRulesToVerify.Nodes.Add(ndeDFMRule)
        Next
        tvDFMRulesToVerify.ResumeLayout()
    End Sub
    Private Sub SetTreeViewStatus( _
        ByVal intDFMRuleIndex As Integer, _
        ByVal strDFMRuleStatus As String, _
        ByVal strError_Qty As String, _
        ByVal strWarning_Qty As String)
        ' Status words are case sensitive. An unknown word shows the alert and leaves the image
        ' unchanged, but its quantities are still stored below.
        Select Case strDFMRuleStatus
            Case "OK"
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).ImageIndex = DFM_Item.Check_OK
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).SelectedImageIndex = DFM_Item.Check_OK
            Case "Question"
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).ImageIndex = DFM_Item.Question
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).SelectedImageIndex = DFM_Item.Question
            Case "Warning"
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).ImageIndex = DFM_Item.Warning
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).SelectedImageIndex = DFM_Item.Warning
            Case "Error"
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).ImageIndex = DFM_Item.Cross_Error
                tvDFMRulesToVerify.Nodes(intDFMRuleIndex).SelectedImageIndex = DFM_Item.Cross_Error
                Exit Select
            Case Else
                MessageBox.Show(
                   "Additional cases need to be handled " & _
                   "in SCQT_Run_DFM_Review.vb; " & _
                   "SetTreeViewStatus;", _
                   "Alert to programmer!", _
                   MessageBoxButtons.OK, _
                   MessageBoxIcon.Error)
        End Select
        ' Entry N holds the quantities for tree node N, even for an unknown status; a later call
        ' for the same node replaces its entry. Its fields are split on commas later, so the
        ' quantities must not contain commas.
        If intDFMRuleIndex >= 0 Then
            ' Pads missing entries so the list index lines up with the node index: with an empty
            ' list and index 2, "0, , ", "1, , " and "2, , " are added, then entry 2 is
            ' overwritten.
            While cstrErrorAndWarningQty.Count <= intDFMRuleIndex
                cstrErrorAndWarningQty.Add(cstrErrorAndWarningQty.Count & ", , ")
            End While
            cstrErrorAndWarningQty(intDFMRuleIndex) = intDFMRuleIndex & ", " & strError_Qty & ", " & strWarning_Qty
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the Run_DFM_Review report section from the current tree, with one DFM_Rule element
    ''' per node in tree order.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim strStatus As String = ""
        Dim ndeDFMRule As TreeNode
        Dim xdmXmlDoc As New XmlDocument()
        xdmXmlDoc = GetXMLDocument(XMZFormName)
        Dim xndStatusRoot As XmlNode = _
            XMLReportFile.GetXMLNode(xdmXmlDoc, "DFMRules, Run_DFM_Review")
        ' RemoveAll drops the old rule elements and any attributes on this node, so a repeated
        ' save does not duplicate rules.
        If xndStatusRoot.HasChildNodes Then
            xndStatusRoot.RemoveAll()
        End If
        Dim intCounter As Integer = -1
        For Each ndeDFMRule In tvDFMRulesToVerify.Nodes
            intCounter += 1
            ' Image indexes come from the DFM_Item values, so each known image maps back to the
            ' status word SetTreeViewStatus received.
            Select Case ndeDFMRule.ImageIndex
                Case DFM_Item.Check_OK
                    strStatus = "OK"
                Case DFM_Item.Cross_Error
                    strStatus = "Error"
                Case DFM_Item.Question
                    strStatus = "Question"
                Case DFM_Item.Warning
                    strStatus = "Warning"
                Case Else
                    Exit Select
            End Select
            Dim DFMRule_Node As XmlNode = xdmXmlDoc.CreateElement("DFM_Rule")
            Dim RuleNode As XmlNode = xdmXmlDoc.CreateElement("Name")
            ' Spaces in rule names become underscores in the XML.
            RuleNode.InnerText = ndeDFMRule.Text.Replace(" "c, "_"c)
            Dim StatusNode As XmlNode = _
                xdmXmlDoc.CreateElement("Status")
            StatusNode.InnerText = strStatus
            'cstrErrorAndWarningQty
            If intCounter < cstrErrorAndWarningQty.Count Then
                strNext = cstrErrorAndWarningQty.Item(intCounter)
                astrNextParts = strNext.Split(",")
                strErrorQty = astrNextParts(1).Trim()
                strWarningQty = astrNextParts(2).Trim()
            Else
                strErrorQty = ""
                strWarningQty = ""
            End If
            Dim ErrorQty_Node As XmlNode = xdmXmlDoc.CreateElement("ErrorQty")
            ErrorQty_Node.InnerText = strErrorQty
            Dim WarningQty_Node As XmlNode = xdmXmlDoc.CreateElement("WarningQty")
            WarningQty_Node.InnerText = strWarningQty
            DFMRule_Node.AppendChild(RuleNode)
            DFMRule_Node.AppendChild(StatusNode)
            DFMRule_Node.AppendChild(ErrorQty_Node)
            DFMRule_Node.AppendChild(WarningQty_Node)
            xndStatusRoot.AppendChild(DFMRule_Node)
        Next
        ' The whole document goes out as one string, with the form name and the XML separated by
        ' "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xdmXmlDoc.InnerXml)
    End Sub
End Class
