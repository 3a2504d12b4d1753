' Lets the user choose one board build spec (a layer count, with or without solder mask) and four
' hole and rout flags, and keeps those choices in the Select_Specs node of the form report XML.
' LoadDFMControlFromFormReport wires the handlers and applies the rule-set layout once, then
' restores the controls from the saved XML. UpdateFormReport reads the controls back through
' DetermineSelectedSpec, rewrites the node, copies the spec's layer count into General_PCB_Info
' and saves. A spec is stored either as a radio button's name without its three-letter prefix or
' as the advanced combo's text plus " Layer", and both load and save depend on that form. The
' event handlers keep the two radio groups and the combo from holding competing choices, and keep
' the m_Contains fields equal to their check boxes.
Imports System.Windows.Forms
Imports System.Xml

Public Class SCCM_Select_Specs

#Region "Global Variables"

    ''' <summary>
    ''' Set True after the first LoadDFMControlFromFormReport so that handlers are attached and
    ''' defaults applied only once; a second AddHandler would make each handler run twice per event.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec text as saved to XML, e.g. "4LayerWithMask" or "12 Layer"; it stays empty until
    ''' DetermineSelectedSpec runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' The four flags mirror their check boxes through chkCheckBox_CheckedChanged and the XML load.
    ''' The existing-node branch of UpdateFormReport writes these fields rather than the boxes, so
    ''' the two must stay in step. These initial values hold until a box changes or saved XML is
    ''' read.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

#End Region

#Region "Added Event Handlers"

    'Note, event handlers are added in LoadDFMControlFromFormReport
    Private Sub AddEventHandlers()
        ' All radio buttons share one handler and all check boxes share another. Each handler
        ' tells its sender apart by Name, so renaming a control also means renaming its string in
        ' the matching Select Case.
        AddHandler opt1LayerCopperOnTopWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnTopWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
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
        AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Radio buttons exclude each other only within their own container, so this handler clears the
    ''' other group whenever a button in either group becomes checked.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim controlObj As RadioButton = sender

        ' The resets below uncheck other buttons, which raises this event again for them. Without
        ' this exit, unchecking opt2LayerWithoutMask after the user picks opt4 would run the first
        ' case and uncheck opt4 again.
        If Not controlObj.Checked Then Exit Sub

        Select Case controlObj.Name
            ' Without-mask choices clear every with-mask button but leave the combo as it is. A
            ' leftover combo value does no harm because DetermineSelectedSpec checks both radio
            ' groups before it reads the combo.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                ' Any with-mask choice resets the Advanced combo. Its handler is detached so that
                ' its "N/A" case does not check opt4LayerWithMask over this choice.
                RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                cboAdvancedLayerCount.SelectedItem = "N/A"
                AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        End Select

    End Sub

    ''' <summary>
    ''' Copies each box's state into its m_Contains field so that UpdateFormReport can write the
    ''' field later. A sender with an unknown name only raises a programmer alert, and no field
    ''' changes.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim controlObj As CheckBox = sender

        Select Case controlObj.Name
            Case "chkPlatedThroughHoles"
                If controlObj.Checked Then m_ContainsPlatedThroughHoles = True Else m_ContainsPlatedThroughHoles = False
            Case "chkNonPlatedThroughHoles"
                If controlObj.Checked Then m_ContainsNonPlatedThroughHoles = True Else m_ContainsNonPlatedThroughHoles = False
            Case "chkPlatedInternalRouts"
                If controlObj.Checked Then m_ContainsPlatedInternalRouts = True Else m_ContainsPlatedInternalRouts = False
            Case "chkNonPlatedInternalRouts"
                If controlObj.Checked Then m_ContainsNonPlatedInternalRouts = True Else m_ContainsNonPlatedInternalRouts = False
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' "N/A" goes back to the default 4-layer with-mask choice, and any other count clears every
    ''' radio. Checking opt4 runs optRB_CheckedChanged, which detaches this handler before it writes
    ''' "N/A" back, so the two handlers don't call each other in a loop.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim controlObj As ComboBox = sender

        Select Case controlObj.Name
            Case "cboAdvancedLayerCount"
                Select Case cboAdvancedLayerCount.SelectedItem.ToString
                    Case "N/A"
                        opt4LayerWithMask.Checked = True
                    Case Else
                        'uncheck all the radiobuttons in the Without Mask and With Mask groups
                        opt1LayerCopperOnTopWithoutMask.Checked = False
                        opt1LayerCopperOnBottomWithoutMask.Checked = False
                        opt2LayerWithoutMask.Checked = False
                        Dim rb As RadioButton
                        ' Choosing a layer count clears every radio, so DetermineSelectedSpec
                        ' finds none and falls back to the combo text.
                        For Each ctl As Control In grpPCBWithMask.Controls
                            ' This matches the exact type name, so only plain RadioButton controls
                            ' are cleared. Each uncheck reaches optRB_CheckedChanged, which
                            ' returns at once because the button is no longer checked.
                            If ctl.GetType.Name = "RadioButton" Then
                                rb = ctl
                                rb.Checked = False
                            End If
                        Next
                End Select
            Case Else
                'Do nothing.
        End Select
    End Sub

#End Region

#Region "DFM Properties"

    ''' <summary>
    ''' These getters only return the backing fields; SelectedSpec reflects the last
    ''' DetermineSelectedSpec call.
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
#End Region

    Private Sub SCCM_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Restores this step from the form report. The XML is read again on every call, but handler
    ''' wiring, the rule-set layout and the 4-layer default happen only on the first call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            ' Handlers are attached before the default is set, so checking opt4 below already runs
            ' optRB_CheckedChanged and resets the advanced combo.
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True

            'In the user control code, initialize all controls to be default selection
            opt4LayerWithMask.Checked = True
        End If

        Dim XMZFormDoc As New XmlDocument
        'Open XMZ Form Report's DFM Results Form.XMZ/DFMData/DFMResultsForm.XML in an XMLdocument
        XMZFormDoc = GetXMLDocument(XMZFormName)

        'Read the XML file to get control states from the previous layer counting and populate the controls.
        Dim SelectSpecXMLNode As XmlNode = XMLReportFile.GetXMLNode(XMZFormDoc, "DFMRules, Select_Specs")

        ' GetXMLNode's result is compared with the document element to tell whether the node
        ' exists. When it is missing or empty, the defaults set above stay in place and nothing is
        ' saved.
        If SelectSpecXMLNode IsNot XMZFormDoc.DocumentElement Then  'if the node was found
            If SelectSpecXMLNode.HasChildNodes Then     'if node has data
                For Each XMLNode As XmlNode In SelectSpecXMLNode.ChildNodes
                    Select Case XMLNode.Name
                        Case "SelectedSpec"
                            ' The strings match DetermineSelectedSpec's output, the button's Name
                            ' without "opt". Checking a button runs optRB_CheckedChanged, which
                            ' clears the other group.
                            Select Case XMLNode.InnerText
                                Case "1LayerCopperOnTopWithoutMask"
                                    opt1LayerCopperOnTopWithoutMask.Checked = True
                                Case "1LayerCopperOnBottomWithoutMask"
                                    opt1LayerCopperOnBottomWithoutMask.Checked = True
                                Case "2LayerWithoutMask"
                                    opt2LayerWithoutMask.Checked = True

                                Case "1LayerCopperOnTopWithMask"
                                    opt1LayerCopperOnTopWithMask.Checked = True
                                Case "1LayerCopperOnBottomWithMask"
                                    opt1LayerCopperOnBottomWithMask.Checked = True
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
                                    ' Setting the combo item raises
                                    ' cboComboBox_SelectedIndexChanged, which clears the default
                                    ' 4-layer radio, so the combo value becomes the spec again.
                                    If XMLNode.InnerText.EndsWith(" Layer") Then
                                        ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                        cboAdvancedLayerCount.SelectedItem = XMLNode.InnerText.Substring(0, XMLNode.InnerText.Length - " Layer".Length)
                                    Else
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            Select Case XMLNode.InnerText
                                Case "True"
                                    ' The field is set directly as well, because assigning a
                                    ' Checked value that is already set raises no CheckedChanged.
                                    ' A saved "False" for a box that is already clear is one
                                    ' example.
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            Select Case XMLNode.InnerText
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsPlatedInternalRouts"
                            Select Case XMLNode.InnerText
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedInternalRouts"
                            Select Case XMLNode.InnerText
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    chkNonPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    chkNonPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                    End Select
                Next
                'Set XMZ Form Report's DFM Results Form.XMZ/DFMData/DFMResultsForm.XML with updated data.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMZFormDoc.InnerXml)
            End If
        End If


        ' Marks the step OK and enables Next whether or not saved data was found.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Adjusts the layout for RuleSetName. Standard and Extended disable the without-mask group and
    ''' hide the advanced combo; Standard also hides the 8- and 10-layer buttons and the rout boxes.
    ''' Advanced shows the combo and leaves the other controls as they were. This runs only once, so
    ''' anything hidden here stays hidden.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
                Exit Select
            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
                Exit Select
            Case "Advanced"
                lblAdvanced.Visible = True
                cboAdvancedLayerCount.Visible = True
                Exit Select
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)


    End Sub

    ''' <summary>
    ''' Checks the without-mask group first, then the with-mask group, then the combo. For example,
    ''' "opt6LayerWithMask" gives "6LayerWithMask" and a combo item "12" gives "12 Layer". These are
    ''' the forms LoadDFMControlFromFormReport recognises, so renaming a radio button changes the
    ''' saved value.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String

        Dim AnOptWasChecked As Boolean = False
        m_SelectedSpec = ""

        Dim ctl As Control = Nothing
        Dim rb As RadioButton = Nothing
        For Each ctl In grpPCBWithoutMask.Controls
            If ctl.GetType.Name = "RadioButton" Then
                rb = ctl
                If rb.Checked Then
                    m_SelectedSpec = rb.Name.Substring(3)
                    AnOptWasChecked = True
                    Exit For
                End If
            End If
        Next

        If Not AnOptWasChecked Then
            For Each ctl In grpPCBWithMask.Controls
                If ctl.GetType.Name = "RadioButton" Then
                    rb = ctl
                    If rb.Checked Then
                        m_SelectedSpec = rb.Name.Substring(3)
                        AnOptWasChecked = True
                        Exit For
                    End If
                End If
            Next
        End If

        If Not AnOptWasChecked Then
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Saves the step in order: it computes the spec, writes the Select_Specs children, updates the
    ''' General_PCB_Info layer count, then saves the document once.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        m_SelectedSpec = DetermineSelectedSpec()


        'Write the Select_Specs XMZ Form file data
        'Open XMZ Form Report's DFM Results Form.XMZ/DFMData/DFMResultsForm.XML in an XMLdocument
        Dim XMZFormDoc As New XmlDocument
        XMZFormDoc = GetXMLDocument(XMZFormName)

        Dim SelectSpecsDFMXMLNode As XmlNode = XMLReportFile.GetXMLNode(XMZFormDoc, "DFMRules, Select_Specs")

        'Check if our node has a child. If it does not, create the whole child structure. If it does, just replce the values.
        If Not SelectSpecsDFMXMLNode.HasChildNodes Then
            'write SelectSpecsDFMXMLNode
            Dim xmlNewElement As XmlElement

            ' On the first write, five children are created. Their texts come straight from the
            ' check boxes, as "True" or "False", which are the only values the loader accepts. The
            ' loader matches children by name, so their order does not matter.
            xmlNewElement = XMZFormDoc.CreateElement("SelectedSpec")
            xmlNewElement.InnerText = m_SelectedSpec
            SelectSpecsDFMXMLNode.AppendChild(xmlNewElement)

            xmlNewElement = XMZFormDoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                xmlNewElement.InnerText = "True"
            Else
                xmlNewElement.InnerText = "False"
            End If
            SelectSpecsDFMXMLNode.AppendChild(xmlNewElement)

            xmlNewElement = XMZFormDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                xmlNewElement.InnerText = "True"
            Else
                xmlNewElement.InnerText = "False"
            End If
            SelectSpecsDFMXMLNode.AppendChild(xmlNewElement)

            xmlNewElement = XMZFormDoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                xmlNewElement.InnerText = "True"
            Else
                xmlNewElement.InnerText = "False"
            End If
            SelectSpecsDFMXMLNode.AppendChild(xmlNewElement)

            xmlNewElement = XMZFormDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                xmlNewElement.InnerText = "True"
            Else
                xmlNewElement.InnerText = "False"
            End If
            SelectSpecsDFMXMLNode.AppendChild(xmlNewElement)
        Else
            'write SelectSpecsDFMXMLNode
            For Each XMLNode As XmlNode In SelectSpecsDFMXMLNode.ChildNodes
                ' Existing children are overwritten by name from the m_Contains fields.
                ' Boolean.ToString gives "True" or "False", which matches what the loader expects.
                ' A child missing from an existing node is not added back.
                Select Case XMLNode.Name
                    Case "SelectedSpec"
                        XMLNode.InnerText = ""
                        XMLNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        XMLNode.InnerText = ""
                        XMLNode.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        XMLNode.InnerText = ""
                        XMLNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        XMLNode.InnerText = ""
                        XMLNode.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        XMLNode.InnerText = ""
                        XMLNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If


        'overwrite General_PCB_Info.NumberOfBoardLayers with the layer count of the selected spec.
        'This is need for external layer calculations
        Dim DFM_General_PCB_Info As XmlNode = XMLReportFile.GetXMLNode(XMZFormDoc, "DFMRules, General_PCB_Info")
        If DFM_General_PCB_Info IsNot XMZFormDoc.DocumentElement Then  'if the node was found
            If DFM_General_PCB_Info.HasChildNodes Then     'if node has data
                For Each XMLNode As XmlNode In DFM_General_PCB_Info.ChildNodes
                    Select Case XMLNode.Name
                        Case "NumberOfBoardLayers"
                            ' The layer count is the spec text before its first "L". For example,
                            ' "4LayerWithMask" gives "4", "1LayerCopperOnTopWithMask" gives "1",
                            ' and the combo form "12 Layer" gives "12 " with its trailing space.
                            Dim Loc_OfLAsInStr As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim NumberOfBoardLayersInStr As String = ""
                            If Loc_OfLAsInStr <> -1 Then
                                NumberOfBoardLayersInStr = m_SelectedSpec.Substring(0, Loc_OfLAsInStr)
                                ' If the conversion fails, the message is shown and
                                ' intNumberOfBoardLayers keeps the value it held before, and that
                                ' value is still written to the node below.
                                Try
                                    intNumberOfBoardLayers = CInt(NumberOfBoardLayersInStr)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try

                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                                                 "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", _
                                                  MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            XMLNode.InnerText = ""
                            XMLNode.InnerText = intNumberOfBoardLayers.ToString()
                            ' Only the first NumberOfBoardLayers child is updated.
                            Exit For

                        Case Else
                            Continue For
                    End Select
                Next
            End If
        End If

        ' This one save carries both the Select_Specs and the General_PCB_Info changes, passed as
        ' the form name and the document's XML joined by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMZFormDoc.InnerXml)

    End Sub

End Class
