''' <summary>
''' Look-ups in the form report and the other XML files (rule sets, QuoteParameters,
''' XMLParameters.xml). Shared members, so callers use XMLReportFile.GetXMLNode, or import the
''' class and call GetXMLNode alone.
''' </summary>
Public Class XMLReportFile

    ''' <summary>
    ''' strXMLNodeName is a comma-separated path of child names below the document element, e.g.
    ''' "DFMRules, Board_Dimensions" finds child DFMRules of the root and then child
    ''' Board_Dimensions of DFMRules. The root's own name is not part of the path, and each step
    ''' takes the first child element with that name. When any step finds none, the document
    ''' element itself is returned, so callers test the result against DocumentElement.
    ''' </summary>
    Public Shared Function GetXMLNode(ByVal MyXMLDocument As XmlDocument, ByVal strXMLNodeName As String) As XmlNode
        Dim xmlRoot As XmlNode = MyXMLDocument.DocumentElement
        Dim xmlNodeTemp As XmlNode = xmlRoot
        For Each strNodeName As String In strXMLNodeName.Split(New Char() {","c})
            If xmlNodeTemp Is Nothing Then Exit For
            xmlNodeTemp = xmlNodeTemp.Item(strNodeName.Trim)
        Next
        ' A step that found nothing leaves Nothing, which stands for "not found".
        If xmlNodeTemp Is Nothing Then Return xmlRoot
        Return xmlNodeTemp
    End Function

    ''' <summary>
    ''' Scans the direct children of AnalyzeMyDesign for the first one holding a Name child whose
    ''' text equals strDFMRuleName exactly, e.g. "Board Dimensions". Returns Nothing when
    ''' AnalyzeMyDesign is not found or no rule matches.
    ''' </summary>
    Public Shared Function GetDFM_RuleNode(ByVal xmlDoc As XmlDocument, _
    ByVal strDFMRuleName As String) As XmlNode

        Dim xmlNodeAnalyzeMyDesign As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "AnalyzeMyDesign")
        Dim xmlNodeDFMRule As XmlNode = Nothing
        If Not xmlNodeAnalyzeMyDesign Is xmlDoc.DocumentElement Then
            If xmlNodeAnalyzeMyDesign.HasChildNodes Then
                For Each xmlNode As XmlNode In xmlNodeAnalyzeMyDesign.ChildNodes
                    'Notice: xmlNode is the Parent node.
                    xmlNodeDFMRule = xmlNode
                    If xmlNode.HasChildNodes Then
                        For Each xmlChildNode As XmlNode In xmlNode.ChildNodes
                            If xmlChildNode.Name = "Name" Then
                                If xmlChildNode.InnerText = strDFMRuleName Then
                                    Return xmlNodeDFMRule
                                End If
                            End If
                        Next
                    End If
                Next

            End If
        End If
        Return Nothing
    End Function

End Class
