''' <summary>
''' Lets the user pick one board build specification from radio buttons in two group boxes, plus
''' four tick boxes for plated and non-plated through holes and internal routs, and stores the
''' choices in the "Select_Specs" section of the form's XML report. LoadDFMControlFromFormReport
''' runs first: on its first call it wires the handlers, adjusts the controls for RuleSetName and
''' checks a default, then restores saved values from the XML. The tick-box handler keeps the four
''' m_Contains fields in step with the boxes. UpdateFormReport writes the chosen spec and those
''' flags back, fills in the board layer count derived from the spec name, and passes the XML on
''' through SetEZPCBQuoteProperty.
''' </summary>
Public Class DRANERIO_Select_Specs
    Inherits TeldeVan.DFMControls.DFMUserControl

    ''' <summary>
    ''' Set once the first load has wired handlers and set up the controls, so later loads only
    ''' re-read the XML; without it each load would add the handlers again and they would run more
    ''' than once per click.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Holds the checked radio button's name minus its "opt" prefix, such as "4LayerWithMask"; it
    ''' is filled by DetermineSelectedSpec, not by the radio handler.
    ''' </summary>
    Private m_SelectedSpec As String = ""

    ''' <summary>
    ''' Mirrors chkPlatedThroughHoles through chkCheckBox_CheckedChanged and the XML load; it is the
    ''' value written when a saved report is updated.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False


    'Handles both radio buttons and check boxes
    Private Sub AddEventHandlers()
        ' The six options sit in two group boxes, so WinForms only makes them exclusive within
        ' each box; optRB_CheckedChanged does the clearing across the boxes.
        AddHandler opt2LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt2LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt4LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt6LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt8LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt10LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
    End Sub

    ''' <summary>
    ''' Makes the spec options behave as one group across both group boxes: picking a without-mask
    ''' option clears every with-mask option, and picking any other option clears
    ''' opt2LayerWithoutMask.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim rb As RadioButton
        rb = CType(sender, RadioButton)

        ' Unchecking also raises CheckedChanged; those events are ignored, so the clearing done
        ' below re-enters this handler but stops here at once.
        If Not rb.Checked Then
            Exit Sub
        Else
        End If

        Select Case rb.Name
            ' Of the names listed, only opt2LayerWithoutMask has this handler attached in
            ' AddEventHandlers.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
                Exit Sub
            Case Else
        End Select

        ' Reached only for a with-mask option; buttons in its own group box are already cleared by
        ' WinForms.
        opt2LayerWithoutMask.Checked = False


    End Sub   'optRB_CheckedChanged

    ''' <summary>
    ''' Copies each tick box's state into its field so UpdateFormReport can write the flags when the
    ''' XML section already exists; a box whose name is not listed only raises the programmer alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim chk As CheckBox = CType(sender, CheckBox)

        Select Case chk.Name
            Case "chkPlatedThroughHoles"
                If chk.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If

            Case "chkNonPlatedThroughHoles"
                If chk.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If

            Case "chkPlatedInternalRouts"
                If chk.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If

            Case "chkNonPlatedInternalRouts"
                If chk.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
                
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' These read-only properties are private and return the backing fields unchanged.
    ''' </summary>
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property


    Private Sub DRANERIO_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Order matters here: handlers are attached before the default option is checked, so checking
    ''' opt4LayerWithMask already clears the without-mask option, and the saved XML values applied
    ''' after it override that default.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            opt4LayerWithMask.Checked = True
        End If

        ' The new XmlDocument is replaced at once by the one GetXMLDocument returns for this form.
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim strCurrentValue As String = ""

        Dim xmlNode_BralaRelLost_Customer_Has As Xml.XmlNode
        xmlNode_BralaRelLost_Customer_Has = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

        ' A returned document element is treated as a sign that the "Select_Specs" node was not
        ' found, and nothing is restored.
        If xmlNode_BralaRelLost_Customer_Has Is xmlDoc.DocumentElement Then
            'v Not Found
        Else

            If xmlNode_BralaRelLost_Customer_Has.HasChildNodes Then

                Dim xmlNodeChild As Xml.XmlNode
                For Each xmlNodeChild In xmlNode_BralaRelLost_Customer_Has.ChildNodes
                    Select Case xmlNodeChild.Name

                        ' The stored text must be one of the six radio button names without "opt";
                        ' any other text, including an empty one, brings up the alert and leaves
                        ' the current option as it is.
                        Case "SelectedSpec"
                            strCurrentValue = xmlNodeChild.InnerText
                            Select Case strCurrentValue
                                Case "2LayerWithoutMask"
                                    opt2LayerWithoutMask.Checked = True
                                Case "2LayerWithMask"
                                    opt2LayerWithMask.Checked = True
                                Case "4LayerWithMask"
                                    opt4LayerWithMask.Checked = True
                                Case "6LayerWithMask"
                                    opt6LayerWithMask.Checked = True
                                Case "8LayerWithMask"
                                    opt8LayerWithMask.Checked = True
                                Case "10LayerWithMask"
                                    opt10LayerWithMask.Checked = True
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        ' Only the exact strings "True" and "False" are accepted. Setting Checked
                        ' also fires chkCheckBox_CheckedChanged, which sets the same field again.
                        Case "ContainsPlatedThroughHoles"
                            strCurrentValue = xmlNodeChild.InnerText
                            Select Case strCurrentValue
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"
                            strCurrentValue = xmlNodeChild.InnerText
                            Select Case strCurrentValue
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedInternalRouts"
                            strCurrentValue = xmlNodeChild.InnerText
                            Select Case strCurrentValue
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedInternalRouts"
                            strCurrentValue = xmlNodeChild.InnerText
                            Select Case strCurrentValue
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                    End Select
                Next
                ' Saved only when the section had children, in the form "name|xml", the same
                ' format UpdateFormReport uses.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
            End If
        End If
        ' The status and button states are set even when the section is missing or empty.
        DFMStatus = "OK"

        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Runs only once, on the first load, so a later change to RuleSetName does not alter the
    ''' controls. Both known rule sets disable the without-mask group; "Standard" hides the 8 and 10
    ''' layer options and the internal rout boxes, "Extended" shows the 10 layer option and the rout
    ''' boxes and leaves opt8LayerWithMask's visibility as it was.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False

            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = True
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Finds the checked radio button by scanning the without-mask group, then the with-mask group;
    ''' the name taken from the first group is replaced if the second group also has a checked
    ''' button. With none checked the result is "".
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnSelected As Boolean = False
        m_SelectedSpec = ""

        Dim c As Control = Nothing
        Dim opt As RadioButton = Nothing
        For Each c In grpPCBWithoutMask.Controls
            ' Compares the run-time type name, so only controls whose type is exactly RadioButton
            ' are taken.
            If c.GetType.Name = "RadioButton" Then
                opt = CType(c, RadioButton)
                If opt.Checked = True Then
                    ' Substring(3) removes the "opt" prefix, e.g. "opt6LayerWithMask" gives
                    ' "6LayerWithMask", the text LoadDFMControlFromFormReport expects to read
                    ' back.
                    m_SelectedSpec = opt.Name.Substring(3)
                    Exit For
                Else
                End If
            End If
        Next

        ' blnSelected is never set to True, so the with-mask group is always scanned.
        If blnSelected Then
            'Do nothing
        Else
            For Each c In grpPCBWithMask.Controls
                If c.GetType.Name = "RadioButton" Then
                    opt = CType(c, RadioButton)
                    If opt.Checked = True Then
                        m_SelectedSpec = opt.Name.Substring(3)
                        Exit For
                    Else
                    End If
                End If
            Next
        End If

        Return m_SelectedSpec

    End Function


    ''' <summary>
    ''' Writes the current choices into the "Select_Specs" section, then updates NumberOfBoardLayers
    ''' in the "General_PCB_Info" section, and hands the whole XML on in one "SaveXMZFile" call.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        m_SelectedSpec = DetermineSelectedSpec()

        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim xmlNode_BralaRelLost_Customer_Has As Xml.XmlNode
        xmlNode_BralaRelLost_Customer_Has = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

        Dim xmlNodeChild As Xml.XmlNode
        Dim NewNode As Xml.XmlNode

        ' An empty section gets all five child elements, built from the tick boxes' Checked state;
        ' an existing section has its children overwritten from the fields, and children with
        ' other names are left as they are.
        If Not xmlNode_BralaRelLost_Customer_Has.HasChildNodes Then
            NewNode = xmlDoc.CreateElement("SelectedSpec")
            NewNode.InnerText = m_SelectedSpec
            xmlNode_BralaRelLost_Customer_Has.AppendChild(NewNode)

            NewNode = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                NewNode.InnerText = "True"
            Else
                NewNode.InnerText = "False"
            End If
            xmlNode_BralaRelLost_Customer_Has.AppendChild(NewNode)

            NewNode = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                NewNode.InnerText = "True"
            Else
                NewNode.InnerText = "False"
            End If
            xmlNode_BralaRelLost_Customer_Has.AppendChild(NewNode)

            NewNode = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                NewNode.InnerText = "True"
            Else
                NewNode.InnerText = "False"
            End If
            xmlNode_BralaRelLost_Customer_Has.AppendChild(NewNode)

            NewNode = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                NewNode.InnerText = "True"
            Else
                NewNode.InnerText = "False"
            End If
            xmlNode_BralaRelLost_Customer_Has.AppendChild(NewNode)


        Else
            For Each xmlNodeChild In xmlNode_BralaRelLost_Customer_Has.ChildNodes
                Select Case xmlNodeChild.Name
                    Case "SelectedSpec"
                        xmlNodeChild.InnerText = ""
                        xmlNodeChild.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xmlNodeChild.InnerText = ""
                        ' Boolean.ToString gives "True" or "False", the exact strings the load
                        ' code accepts.
                        xmlNodeChild.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xmlNodeChild.InnerText = ""
                        xmlNodeChild.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xmlNodeChild.InnerText = ""
                        xmlNodeChild.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xmlNodeChild.InnerText = ""
                        xmlNodeChild.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If


        Dim xmlNode_General_PCB_Info As Xml.XmlNode
        xmlNode_General_PCB_Info = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")

        ' Same not-found test as for "Select_Specs"; if General_PCB_Info is missing or empty, the
        ' layer count is not written.
        If xmlNode_General_PCB_Info Is xmlDoc.DocumentElement Then
            'v Not Found
        Else

            If xmlNode_General_PCB_Info.HasChildNodes Then

                Dim xmlNodeChild2 As Xml.XmlNode
                For Each xmlNodeChild2 In xmlNode_General_PCB_Info.ChildNodes
                    Select Case xmlNodeChild2.Name
                        Case "NumberOfBoardLayers"
                            ' The layer count is the text before the first "L": "10LayerWithMask"
                            ' has "L" at index 2, giving "10" and so 10. A spec of "" has no "L",
                            ' so the alert is shown and intNumberOfBoardLayers is written with the
                            ' value it already held.
                            Dim intIndexOf As Int32 = m_SelectedSpec.IndexOf("L"c)
                            Dim strTemp As String = ""
                            If intIndexOf <> -1 Then
                                strTemp = m_SelectedSpec.Substring(0, intIndexOf)
                                Try
                                    ' A failed conversion only shows the exception message, and
                                    ' the old value of intNumberOfBoardLayers is still written.
                                    intNumberOfBoardLayers = CType(strTemp, Int32)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            xmlNodeChild2.InnerText = ""
                            xmlNodeChild2.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers child is updated; the loop stops
                            ' after it.
                            Exit For

                    End Select
                Next
            End If
        End If

        ' The save happens whether or not the layer count was updated, so the "Select_Specs"
        ' changes are always passed on.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
    End Sub


End Class
