''' <summary>
''' Lets the user pick a board spec (a layer count with or without mask, or an advanced count from a
''' combo) and four hole and rout checkboxes, and keeps those choices in the "DFMRules,
''' Select_Specs" section of the form's XML document. The first LoadDFMControlFromFormReport wires
''' the handlers, shows controls for the current RuleSetName and checks the 4-layer-with-mask
''' option, then restores any saved choices from the XML. The radio handler keeps a single choice
''' across the two radio groups and the combo, and the checkbox handler mirrors each box into an m_
''' field. UpdateFormReport reads the choice back through DetermineSelectedSpec, writes it and the
''' flags to the XML, sets NumberOfBoardLayers under General_PCB_Info, and passes the document on
''' through SetEZPCBQuoteProperty("SaveXMZFile").
''' </summary>
Public Class PUCM_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Runs only from the first LoadDFMControlFromFormReport, so each handler is attached a single
    ''' time; all ten radio buttons share one handler and all four checkboxes share another.
    ''' </summary>
    Private Sub AddEventHandlers()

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
    ''' The options sit in two group boxes, and WinForms makes radio buttons exclusive only within
    ''' one container, so this handler clears the other side by hand.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim optRB As RadioButton = sender

        ' Unchecking also raises CheckedChanged, and those events are ignored here, so the Checked
        ' = False assignments below re-enter this handler without doing anything.
        If optRB.Checked Then
            Select Case optRB.Name
                ' A without-mask choice clears every with-mask option and leaves the combo as it
                ' is.
                Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask" : opt1LayerCopperOnTopWithMask.Checked = False
                                                                                                                      opt1LayerCopperOnBottomWithMask.Checked = False
                                                                                                                      opt2LayerWithMask.Checked = False
                                                                                                                      opt4LayerWithMask.Checked = False
                                                                                                                      opt6LayerWithMask.Checked = False
                                                                                                                      opt8LayerWithMask.Checked = False
                                                                                                                      opt10LayerWithMask.Checked = False

                ' A with-mask choice clears the three without-mask options and puts the combo back
                ' on "N/A", so no advanced count is shown next to the chosen option.
                Case Else : opt1LayerCopperOnTopWithoutMask.Checked = False
                            opt1LayerCopperOnBottomWithoutMask.Checked = False
                            opt2LayerWithoutMask.Checked = False
                            ' The combo handler is detached so that its "N/A" case does not
                            ' check opt4LayerWithMask over this choice.
                            RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                            cboAdvancedLayerCount.SelectedItem = "N/A"
                            AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

            End Select

        End If

    End Sub

    ''' <summary>
    ''' Mirrors each checkbox into its m_ field; UpdateFormReport writes those fields when the
    ''' Select_Specs section already has children, so they have to track the boxes. A box name not
    ''' listed here shows the programmer alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim chkCB As CheckBox = sender

        Select Case chkCB.Name
            Case "chkPlatedThroughHoles"
                If chkCB.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If chkCB.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If chkCB.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If chkCB.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else : MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' "N/A" falls back to the 4-layer option with mask. A numeric count unchecks every option so
    ''' that DetermineSelectedSpec can fall through to the combo.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim cboCB As ComboBox = sender

        Select Case cboCB.Name
            Case "cboAdvancedLayerCount"
                Dim cboSelectedItem As String = cboAdvancedLayerCount.SelectedItem.ToString
                ' Checking opt4LayerWithMask runs optRB_CheckedChanged, which sets the combo to
                ' "N/A" again with this handler detached, so the two handlers do not call each
                ' other in a loop.
                If cboSelectedItem = "N/A" Then
                    opt4LayerWithMask.Checked = True
                    Exit Sub
                End If

                ' For example, picking "12" clears the three without-mask options by name and
                ' every radio button in grpPCBWithMask, so DetermineSelectedSpec finds nothing
                ' checked and returns "12 Layer".
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                Dim optRB As RadioButton = Nothing
                For Each ctrl As Control In grpPCBWithMask.Controls
                    ' The type-name test passes over labels and any other non-radio controls in
                    ' the group box.
                    If ctrl.GetType.Name = "RadioButton" Then
                        optRB = ctrl
                        optRB.Checked = False
                    End If
                Next ctrl

        End Select

    End Sub

    ''' <summary>
    ''' Last result of DetermineSelectedSpec, in a form such as "4LayerWithMask" or "12 Layer"; it
    ''' stays empty until UpdateFormReport runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    ''' <summary>
    ''' Kept in step by chkCheckBox_CheckedChanged and by the XML load; plated through holes starts
    ''' True and the other three flags start False.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property

    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property

    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property

    Private m_ContainsNonPlatedInternalRouts As Boolean = False
    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property

    ''' <summary>
    ''' Set on the first LoadDFMControlFromFormReport so that handler wiring, PopulateControls and
    ''' the 4-layer default run only once; a second AddHandler would make each event run its handler
    ''' twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    Private Sub PUCM_Select_Specs_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Restores the control from the saved form XML each time it is called, while the one-time
    ''' setup runs only on the first call.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then

            ' Handlers are attached before the default option is checked, so optRB_CheckedChanged
            ' runs for it and clears the other options and the combo.
            AddEventHandlers()
            PopulateControls()

            blnMeLoadedAlready = True

            opt4LayerWithMask.Checked = True

        End If

        Dim doc As New Xml.XmlDocument

        doc = GetXMLDocument(XMZFormName)

        Dim strSelectedSpec As String = ""

        Dim selected As Xml.XmlNode = XMLReportFile.GetXMLNode(doc, "DFMRules, Select_Specs")

        ' Getting the document element back is treated as the Select_Specs section being absent;
        ' then nothing is restored and the current selection stands.
        If selected Is doc.DocumentElement Then

        Else

            ' Children are matched by name, so their order in the file does not matter, and names
            ' not listed below are skipped.
            If selected.HasChildNodes Then

                For Each xmlNode As Xml.XmlNode In selected.ChildNodes

                    Select Case xmlNode.Name
                        Case "SelectedSpec"

                            strSelectedSpec = xmlNode.InnerText

                            ' The cases are the radio button names without their "opt" prefix,
                            ' which is the form DetermineSelectedSpec gives for a checked option.
                            ' A count from the advanced combo, e.g. "12 Layer", is selected there.
                            ' Any other text shows the message and keeps the current selection.
                            Select Case strSelectedSpec

                                Case "1LayerCopperOnTopWithoutMask"
                                    ' Each Checked = True raises optRB_CheckedChanged, which
                                    ' clears the options in the other group.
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
                                ' For example "12 Layer" has length 8, minus 6 for " Layer",
                                ' giving Substring(0, 2) = "12"; selecting that item raises the
                                ' combo handler, which unchecks every option.
                                Case Else : If strSelectedSpec.EndsWith(" Layer") Then
                                                cboAdvancedLayerCount.SelectedItem = strSelectedSpec.Substring(0, strSelectedSpec.Length - " Layer".Length)
                                            Else
                                                MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            End If
                            End Select

                        Case "ContainsPlatedThroughHoles"

                            Select Case xmlNode.InnerText
                                ' The field is set as well as the box because CheckedChanged does
                                ' not fire when the box already holds that value, and the field
                                ' must match either way; "True" and "False" are the texts
                                ' Boolean.ToString gives in UpdateFormReport.
                                Case "True" : m_ContainsPlatedThroughHoles = True : chkPlatedThroughHoles.Checked = True
                                Case "False" : m_ContainsPlatedThroughHoles = False : chkPlatedThroughHoles.Checked = False
                                Case Else : MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"

                            Select Case xmlNode.InnerText
                                Case "True" : m_ContainsNonPlatedThroughHoles = True : chkNonPlatedThroughHoles.Checked = True
                                Case "False" : m_ContainsNonPlatedThroughHoles = False : chkNonPlatedThroughHoles.Checked = False
                                Case Else : MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedInternalRouts"

                            Select Case xmlNode.InnerText
                                Case "True" : m_ContainsPlatedInternalRouts = True : chkPlatedInternalRouts.Checked = True
                                Case "False" : m_ContainsPlatedInternalRouts = False : chkPlatedInternalRouts.Checked = False
                                Case Else : MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedInternalRouts"

                            Select Case xmlNode.InnerText
                                Case "True" : m_ContainsNonPlatedInternalRouts = True : chkNonPlatedInternalRouts.Checked = True
                                Case "False" : m_ContainsNonPlatedInternalRouts = False : chkNonPlatedInternalRouts.Checked = False
                                Case Else : MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                    End Select

                Next xmlNode

                ' The document is handed on as the form name, "|", then its XML text.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & doc.InnerXml)

            End If

        End If

        ' Reached after either branch, so once the method finishes the step reports OK, Next is
        ' enabled and Float is disabled.
        DFMStatus = "OK"

        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Sets visibility by RuleSetName: "Standard" hides the 10-layer option, both internal rout
    ''' boxes and the advanced combo; "Extended" shows the 10-layer option and the rout boxes but
    ''' not the combo; "Advanced" only shows the combo and its label and leaves everything else
    ''' unchanged; any other name shows the programmer alert.
    ''' </summary>
    Private Sub PopulateControls()

        Select Case RuleSetName
            Case "Standard" : grpPCBWithoutMask.Enabled = True
                              opt10LayerWithMask.Visible = False
                              chkNonPlatedInternalRouts.Visible = False
                              chkPlatedInternalRouts.Visible = False
                              lblAdvanced.Visible = False
                              cboAdvancedLayerCount.Visible = False

            Case "Extended" : grpPCBWithoutMask.Enabled = True
                              opt10LayerWithMask.Visible = True
                              chkNonPlatedInternalRouts.Visible = True
                              chkPlatedInternalRouts.Visible = True
                              lblAdvanced.Visible = False
                              cboAdvancedLayerCount.Visible = False

            Case "Advanced" : lblAdvanced.Visible = True
                              cboAdvancedLayerCount.Visible = True

            Case Else : MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select


    End Sub


    ''' <summary>
    ''' Empty; setup for this control runs in LoadDFMControlFromFormReport.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Builds the spec text from the first checked option, looking in grpPCBWithoutMask before
    ''' grpPCBWithMask, and falls back to the combo only when neither group has a checked option.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String

        Dim blnRadioButtonWasChecked As Boolean = False
        m_SelectedSpec = ""
        Dim ctrl As Control = Nothing
        Dim optRB As RadioButton = Nothing

        For Each ctrl In grpPCBWithoutMask.Controls
            If ctrl.GetType.Name = "RadioButton" Then
                optRB = ctrl
                If optRB.Checked Then
                    ' Substring(3) drops the "opt" prefix, e.g. "opt6LayerWithMask" gives
                    ' "6LayerWithMask", the same text LoadDFMControlFromFormReport matches.
                    m_SelectedSpec = optRB.Name.Substring(3)
                    blnRadioButtonWasChecked = True
                    Exit For
                End If
            End If
        Next ctrl

        If blnRadioButtonWasChecked = False Then
            For Each ctrl In grpPCBWithMask.Controls
                If ctrl.GetType.Name = "RadioButton" Then
                    optRB = ctrl
                    If optRB.Checked Then
                        m_SelectedSpec = optRB.Name.Substring(3)
                        blnRadioButtonWasChecked = True
                        Exit For
                    End If
                End If
            Next ctrl
        End If

        If blnRadioButtonWasChecked = False Then
            ' Whatever the combo shows gets " Layer" appended, e.g. "12" gives "12 Layer", which
            ' the load splits back apart.
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Saves the current choices into Select_Specs and the layer count into General_PCB_Info, then
    ''' passes the document on in the same way the load does.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        m_SelectedSpec = DetermineSelectedSpec()

        Dim doc As New Xml.XmlDocument

        doc = GetXMLDocument(XMZFormName)

        Dim selected As Xml.XmlNode = XMLReportFile.GetXMLNode(doc, "DFMRules, Select_Specs")

        ' An empty section gets all five elements, with the flags taken from the checkboxes; a
        ' section that already has children only has its existing named nodes overwritten, from
        ' the m_ fields, and no missing element is added.
        If selected.HasChildNodes = False Then

            Dim SelectedSpecAsElement As Xml.XmlElement
            SelectedSpecAsElement = doc.CreateElement("SelectedSpec")
            SelectedSpecAsElement.InnerText = m_SelectedSpec
            selected.AppendChild(SelectedSpecAsElement)

            Dim ContainsPlatedThroughHolesAsElement As Xml.XmlElement
            ContainsPlatedThroughHolesAsElement = doc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                ContainsPlatedThroughHolesAsElement.InnerText = "True"
            Else
                ContainsPlatedThroughHolesAsElement.InnerText = "False"
            End If
            selected.AppendChild(ContainsPlatedThroughHolesAsElement)

            Dim ContainsNonPlatedThroughHolesAsElement As Xml.XmlElement
            ContainsNonPlatedThroughHolesAsElement = doc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                ContainsNonPlatedThroughHolesAsElement.InnerText = "True"
            Else
                ContainsNonPlatedThroughHolesAsElement.InnerText = "False"
            End If
            selected.AppendChild(ContainsNonPlatedThroughHolesAsElement)

            Dim ContainsPlatedInternalRoutsAsElement As Xml.XmlElement
            ContainsPlatedInternalRoutsAsElement = doc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                ContainsPlatedInternalRoutsAsElement.InnerText = "True"
            Else
                ContainsPlatedInternalRoutsAsElement.InnerText = "False"
            End If
            selected.AppendChild(ContainsPlatedInternalRoutsAsElement)

            Dim ContainsNonPlatedInternalRoutsAsElement As Xml.XmlElement
            ContainsNonPlatedInternalRoutsAsElement = doc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                ContainsNonPlatedInternalRoutsAsElement.InnerText = "True"
            Else
                ContainsNonPlatedInternalRoutsAsElement.InnerText = "False"
            End If
            selected.AppendChild(ContainsNonPlatedInternalRoutsAsElement)

        Else

            For Each xmlNode As Xml.XmlNode In selected.ChildNodes
                Select Case xmlNode.Name
                    Case "SelectedSpec"
                        xmlNode.InnerText = ""
                        xmlNode.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xmlNode.InnerText = ""
                        ' Boolean.ToString gives "True" or "False", the two values
                        ' LoadDFMControlFromFormReport accepts.
                        xmlNode.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xmlNode.InnerText = ""
                        xmlNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xmlNode.InnerText = ""
                        xmlNode.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xmlNode.InnerText = ""
                        xmlNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select

            Next xmlNode

        End If

        Dim xmlGeneral_PCB_Info As Xml.XmlNode = XMLReportFile.GetXMLNode(doc, "DFMRules, General_PCB_Info")

        'update number of board layers from the selected spec
        If xmlGeneral_PCB_Info Is doc.DocumentElement Then
            'didn't find the general info node
        Else

            'check that we have child nodes
            If xmlGeneral_PCB_Info.HasChildNodes Then

                'now we have to loop the child nodes to find the value we want
                For Each xmlNode As Xml.XmlNode In xmlGeneral_PCB_Info.ChildNodes()
                    Select Case xmlNode.Name
                        Case "NumberOfBoardLayers"
                            ' The count is the text before the first "L": "4LayerWithMask" gives
                            ' index 1 and "4", and "10LayerWithMask" gives index 2 and "10".
                            Dim n As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strNumberOfLayers As String = ""
                            If n <> -1 Then
                                strNumberOfLayers = m_SelectedSpec.Substring(0, n)
                                Try
                                    ' If the conversion fails or no "L" is found,
                                    ' intNumberOfBoardLayers keeps its earlier value, and that
                                    ' value is still written to the node below.
                                    intNumberOfBoardLayers = CInt(strNumberOfLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.CrLf & ControlChars.CrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If 'n <> -1 Then

                            xmlNode.InnerText = ""
                            xmlNode.InnerText = intNumberOfBoardLayers.ToString

                            'now we found our node, might as well break 
                            Exit For
                    End Select

                Next xmlNode
            End If
        End If

        ' Handed on as the form name, "|", then the XML text, the same form the load uses.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & doc.InnerXml)

    End Sub

End Class
