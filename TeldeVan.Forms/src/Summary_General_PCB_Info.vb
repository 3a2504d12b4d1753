''' <summary>
''' Shows a printed circuit board summary. On Load, the form parses the XML text passed in through
''' XML_String and copies the children of the General_PCB_Info and Board_Dimensions nodes into
''' labels. XML_String must be set before the form loads, because it is read only at that point.
''' DataSource and DFMRulesTitle are stored and returned but not used by this code.
''' </summary>
Public Class Summary_General_PCB_Info
    ''' <summary>
    ''' Both loops in PopulateLabels reuse this field as their loop variable, so after loading it
    ''' holds the last child visited.
    ''' </summary>
    Dim xml_ChildNode As Xml.XmlNode = Nothing
    Dim m_DataSource As String = ""
    Dim m_DFMRulesTitle As String = ""
    Dim m_XMLString As String = ""

    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property

    Public Property DFMRulesTitle() As String
        Get
            Return m_DFMRulesTitle
        End Get
        Set(ByVal value As String)
            m_DFMRulesTitle = value
        End Set
    End Property

    Public WriteOnly Property XML_String() As String
        Set(ByVal value As String)
            m_XMLString = value
        End Set
    End Property

    Private Sub Summary_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call PopulateLabels()
    End Sub

    Private Sub PopulateLabels()
        Dim xml_Doc As New Xml.XmlDocument
        ' With no resolver, LoadXml does not fetch external resources such as DTDs that the XML
        ' text refers to.
        xml_Doc.XmlResolver = Nothing

        Try
            ' If XML_String was never set, the text is empty, LoadXml throws an XmlException, and
            ' no label is filled.
            xml_Doc.LoadXml(m_XMLString)

            Dim generalPCBInfoNode As Xml.XmlNode
            generalPCBInfoNode = DFMControls.XMLReportFile.GetXMLNode(xml_Doc, "DFMRules, General_PCB_Info")

            ' A section is read only when the node returned is a different object from the
            ' document's root element.
            If generalPCBInfoNode IsNot xml_Doc.DocumentElement Then
                If generalPCBInfoNode.HasChildNodes Then
                    For Each xml_ChildNode In generalPCBInfoNode.ChildNodes
                        Select Case xml_ChildNode.Name

                            Case "BoardThickness"
                                lblPCBThickness.Text = xml_ChildNode.InnerText

                            ' Children are handled in document order, so the shared value can be
                            ' replaced by a later specific entry. For example, CopperWeight 1
                            ' followed by CopperWeight_Outer 2 gives inner 1 and outer 2, while
                            ' the reverse order gives 1 for both.
                            Case "CopperWeight"
                                lblCuWeight_Inner.Text = xml_ChildNode.InnerText
                                lblCuWeight_Outer.Text = xml_ChildNode.InnerText

                            Case "CopperWeight_Outer"
                                lblCuWeight_Outer.Text = xml_ChildNode.InnerText

                            Case "CopperWeight_Inner"
                                lblCuWeight_Inner.Text = xml_ChildNode.InnerText

                            Case "NumberOfBoardLayers"
                                lblNumberOfLayers.Text = xml_ChildNode.InnerText

                            Case "SurfaceFinish"
                                lblSurfaceFinish.Text = xml_ChildNode.InnerText

                            Case "SilkScreenColorTop"
                                lblSilkScreenColorTop.Text = xml_ChildNode.InnerText

                            Case "SilkScreenColorBottom"
                                lblSilkScreenColorBottom.Text = xml_ChildNode.InnerText

                            Case "SolderMaskTop"
                                lblSolderMaskTop.Text = xml_ChildNode.InnerText

                            Case "SolderMaskBottom"
                                lblSolderMaskBottom.Text = xml_ChildNode.InnerText

                            ' Each unlisted child shows its own dialog, and XML comment nodes,
                            ' named "#comment", also land here.
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in Summary_General_PCB_Info; PopulateLabels;", _
                                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select
                    Next
                End If
            End If


            Dim boardDimensionsNode As Xml.XmlNode
            boardDimensionsNode = DFMControls.XMLReportFile.GetXMLNode(xml_Doc, "DFMRules, Board_Dimensions")

            If boardDimensionsNode IsNot xml_Doc.DocumentElement Then
                If boardDimensionsNode.HasChildNodes Then
                    For Each xml_ChildNode In boardDimensionsNode.ChildNodes
                        Select Case xml_ChildNode.Name
                            Case "BoardWidth"
                                lblWidth.Text = xml_ChildNode.InnerText
                            Case "BoardHeight"
                                lblHeight.Text = xml_ChildNode.InnerText
                            ' BoardArea is accepted so it raises no dialog, but no label shows it.
                            Case "BoardArea"
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in Summary_General_PCB_Info; PopulateLabels;", _
                                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select

                    Next
                End If
            End If

        Catch ex As Xml.XmlException
            ' Only XML parse errors are caught; any other exception type leaves this method
            ' uncaught.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try
    End Sub

End Class
