' Lets the user choose a board layer-count and solder-mask spec plus four hole and rout flags, and
' stores them in an XML form report. The choice comes from radio buttons in two group boxes or
' from an advanced layer-count combo box; the handlers clear choices in the other group or in the
' combo when one is made. LoadDFMControlFromFormReport must run first. On its first call it wires
' the handlers, adapts the controls to the rule set and checks the 4-layer default, and on every
' call it restores saved choices from the "Select_Specs" node. UpdateFormReport later builds the
' spec string from the chosen control, writes it and the four flags to that node, updates the
' board layer count under "General_PCB_Info", and passes the XML back for saving. The spec string
' is either the radio button's name without its three-letter prefix or the combo text plus "
' Layer", and loading maps those same strings back to controls.
Imports System.Xml

Public Class PLCM_Select_Specs
    ''' <summary>
    ''' Set on the first LoadDFMControlFromFormReport call, so later calls skip the setup and the
    ''' handlers are never attached a second time, which would make each handler fire twice per
    ''' change.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec string last built by DetermineSelectedSpec, such as "4LayerWithMask" or "12 Layer". It
    ''' is written to the SelectedSpec XML child and also parsed for the board layer count.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags mirror the checkboxes. chkCheckBox_CheckedChanged and the loader keep them
    ''' in step, and UpdateFormReport writes them when the XML children already exist. Only plated
    ''' through holes starts as true.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False


    ''' <summary>
    ''' All radio buttons share one handler and all checkboxes share another, and each handler
    ''' dispatches on the sender's Name. A renamed control must therefore also be renamed in those
    ''' Select Case lists.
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

    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim ctlRadioButton As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged also fires when a button is unchecked. Leaving early here means the
        ' unchecks this handler makes below do not run its logic again.
        If Not ctlRadioButton.Checked Then Exit Sub

        Select Case ctlRadioButton.Name
            ' A without-mask choice clears every with-mask button but leaves the combo as it is.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask" 
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False

            ' Any with-mask choice clears the three without-mask buttons and resets the combo to
            ' "N/A".
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                ' The combo handler is detached so that its "N/A" case does not check
                ' opt4LayerWithMask over this choice.
                RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                cboAdvancedLayerCount.SelectedItem = "N/A"
                AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

        End Select
    End Sub

    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim ctlCheckBox As CheckBox = CType(sender, CheckBox)

        ' Each box copies its Checked state into its own field, so the fields always match the
        ' last user change.
        Select Case ctlCheckBox.Name
            Case "chkPlatedThroughHoles"
                If ctlCheckBox.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If ctlCheckBox.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If ctlCheckBox.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If ctlCheckBox.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If

            ' A checkbox wired in AddEventHandlers but missing from this list only produces the
            ' programmer alert, and its state is not stored.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' N/A falls back to 4 layers with mask. Any numeric count unchecks every radio button, so
    ''' DetermineSelectedSpec falls through to the combo box text.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim ctlComboBox As ComboBox = CType(sender, ComboBox)

        Select Case ctlComboBox.Name
            Case "cboAdvancedLayerCount"
                ' The combo's current item text picks the mode. For example, choosing "12"
                ' unchecks every radio button, so only the combo defines the spec.
                Dim strLayerCount As String = cboAdvancedLayerCount.SelectedItem.ToString()
                Select Case strLayerCount
                    Case "N/A"
                        ' Checking the 4-layer button runs optRB_CheckedChanged. Its with-mask
                        ' branch sets the combo back to "N/A" with this handler detached, so the
                        ' two handlers do not call each other in a loop.
                        opt4LayerWithMask.Checked = True

                    Case Else
                        opt1LayerCopperOnTopWithoutMask.Checked = False
                        opt1LayerCopperOnBottomWithoutMask.Checked = False
                        opt2LayerWithoutMask.Checked = False
                        Dim ctlTempRadioButton As RadioButton = Nothing
                        For Each ctlTempControl As Control In grpPCBWithMask.Controls
                            ' The check compares the exact runtime type name, so a control derived
                            ' from RadioButton would be skipped. Each uncheck fires
                            ' optRB_CheckedChanged, which returns at once because the button is no
                            ' longer checked.
                            If ctlTempControl.GetType().Name = "RadioButton" Then
                                ctlTempRadioButton = CType(ctlTempControl, RadioButton)
                                ctlTempRadioButton.Checked = False
                            End If
                        Next

                End Select
        End Select
    End Sub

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

    Private Sub PLCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' The first call does the one-time setup. Every call then restores saved choices from the
    ''' form's XML and sets the step status and the navigation buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not Me.blnMeLoadedAlready Then
            'Add event handlers
            Me.AddEventHandlers()

            'Populate controls
            Me.PopulateControls()

            'Set defaults
            Me.blnMeLoadedAlready = True
            ' The handlers are already attached at this point, so checking the default also sets
            ' the combo to "N/A". Saved values read below override this default.
            opt4LayerWithMask.Checked = True
        End If

        Dim xmldoc As New XmlDocument
        xmldoc = GetXMLDocument(XMZFormName) ' Me.XMZFormName passed in to this sub from calling software
        Dim strTemp As String = ""
        ' Looks up the "Select_Specs" node under "DFMRules", where UpdateFormReport writes this
        ' step's choices.
        Dim xmlNodeToSearch As XmlNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, Select_Specs")
        ' A result equal to the document element is treated as an absent node. The restore is
        ' skipped, but the status settings at the end still run.
        If xmlNodeToSearch Is xmldoc.DocumentElement Then
            'node doesn't exist, don't populate the form
        Else
            If xmlNodeToSearch.HasChildNodes Then
                Dim x As XmlNode
                For Each x In xmlNodeToSearch.ChildNodes
                    Select Case x.Name
                        Case "SelectedSpec"
                            strTemp = x.InnerText
                            ' Each known spec string checks its radio button, and that button's
                            ' handler clears the opposite group. These strings match what
                            ' DetermineSelectedSpec builds by dropping the "opt" prefix.
                            Select Case strTemp
                                Case "1LayerCopperOnTopWithoutMask"
                                    Me.opt1LayerCopperOnTopWithoutMask.Checked = True
                                Case "1LayerCopperOnBottomWithoutMask"
                                    Me.opt1LayerCopperOnBottomWithoutMask.Checked = True
                                Case "2LayerWithoutMask"
                                    Me.opt2LayerWithoutMask.Checked = True
                                Case "1LayerCopperOnTopWithMask"
                                    Me.opt1LayerCopperOnTopWithMask.Checked = True
                                Case "1LayerCopperOnBottomWithMask"
                                    Me.opt1LayerCopperOnBottomWithMask.Checked = True
                                Case "2LayerWithMask"
                                    Me.opt2LayerWithMask.Checked = True
                                Case "4LayerWithMask"
                                    Me.opt4LayerWithMask.Checked = True
                                Case "6LayerWithMask"
                                    Me.opt6LayerWithMask.Checked = True
                                Case "8LayerWithMask"
                                    Me.opt8LayerWithMask.Checked = True
                                Case "10LayerWithMask"
                                    Me.opt10LayerWithMask.Checked = True
                                Case Else
                                    ' For example, "12 Layer" has length 8. Removing the 6
                                    ' characters of " Layer" leaves "12", and selecting that item
                                    ' runs the combo handler, which unchecks every radio button.
                                    If strTemp.EndsWith(" Layer") Then
                                        ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                        Me.cboAdvancedLayerCount.SelectedItem = strTemp.Substring(0, strTemp.Length - " Layer".Length)
                                    Else
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select

                        Case "ContainsPlatedThroughHoles"
                            Dim strBoolean As String = x.InnerText
                            ' Only the exact texts "True" and "False", as Boolean.ToString()
                            ' writes them, are accepted. The field is set directly as well as the
                            ' checkbox, because no CheckedChanged event fires when the box already
                            ' has that state.
                            Select Case strBoolean
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    Me.chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    Me.chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        ' Same restore pattern as above, for the non-plated through hole flag.
                        Case "ContainsNonPlatedThroughHoles"
                            Dim strBoolean As String = x.InnerText
                            Select Case strBoolean
                                Case "True"
                                    m_ContainsNonPlatedThroughHoles = True
                                    Me.chkNonPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsNonPlatedThroughHoles = False
                                    Me.chkNonPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        ' Same restore pattern, for the plated internal rout flag. The box may be
                        ' hidden by PopulateControls, but its state is still restored.
                        Case "ContainsPlatedInternalRouts"
                            Dim strBoolean As String = x.InnerText
                            Select Case strBoolean
                                Case "True"
                                    m_ContainsPlatedInternalRouts = True
                                    Me.chkPlatedInternalRouts.Checked = True
                                Case "False"
                                    m_ContainsPlatedInternalRouts = False
                                    Me.chkPlatedInternalRouts.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                        ' Same restore pattern, for the non-plated internal rout flag.
                        Case "ContainsNonPlatedInternalRouts"
                            Dim strBoolean As String = x.InnerText
                            Select Case strBoolean
                                Case "True"
                                    m_ContainsNonPlatedInternalRouts = True
                                    Me.chkNonPlatedInternalRouts.Checked = True

                                Case "False"
                                    m_ContainsNonPlatedInternalRouts = False
                                    Me.chkNonPlatedInternalRouts.Checked = False

                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select


                    End Select
                Next
                'Make edits to the XML DOM as required
                Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmldoc.InnerXml)
            End If
        End If

        'This update is OK, if the DFM results were reviewed.
        Me.DFMStatus = "OK"
        ' The Next and Float button states are set on every call, whether or not a saved node was
        ' found.
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")


    End Sub

    ''' <summary>
    ''' Adapts the visible choices to RuleSetName. Hidden or disabled controls keep their Checked
    ''' state, so DetermineSelectedSpec and UpdateFormReport still read them.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                ' Standard disables the whole without-mask group and hides the 8 and 10 layer
                ' buttons, both internal-rout boxes and the advanced combo.
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt8LayerWithMask.Visible = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = False
                Me.chkPlatedInternalRouts.Visible = False
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False


            ' Extended also disables the without-mask group but keeps 8 layers and shows the
            ' internal-rout boxes. Only 10 layers and the combo stay hidden.
            Case "Extended"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = True
                Me.chkPlatedInternalRouts.Visible = True
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False


            ' Advanced only shows the combo and its label; every other control keeps its designed
            ' state.
            Case "Advanced"
                Me.lblAdvanced.Visible = True
                Me.cboAdvancedLayerCount.Visible = True


            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' The without-mask group is searched first, then the with-mask group, and the combo is used
    ''' only if neither has a checked button. Only direct children of each group box are examined,
    ''' and the first checked button wins.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim foundOne As Boolean = False
        m_SelectedSpec = ""
        Dim ctlTempControl As Control = Nothing
        Dim ctlTempRadioButton As RadioButton = Nothing

        For Each ctlTempControl In grpPCBWithoutMask.Controls
            If ctlTempControl.GetType().Name = "RadioButton" Then
                ctlTempRadioButton = CType(ctlTempControl, RadioButton)
                If ctlTempRadioButton.Checked Then
                    ' Substring(3) drops the "opt" prefix, so "opt2LayerWithoutMask" becomes
                    ' "2LayerWithoutMask".
                    m_SelectedSpec = ctlTempRadioButton.Name.Substring(3)
                    foundOne = True
                    Exit For
                End If
            End If
        Next

        If Not foundOne Then
            For Each ctlTempControl In grpPCBWithMask.Controls
                If ctlTempControl.GetType().Name = "RadioButton" Then
                    ctlTempRadioButton = CType(ctlTempControl, RadioButton)
                    If ctlTempRadioButton.Checked Then
                        m_SelectedSpec = ctlTempRadioButton.Name.Substring(3)
                        foundOne = True
                        Exit For
                    End If
                End If
            Next
        End If

        If Not foundOne Then
            ' For example, combo item "12" gives "12 Layer", which the loader recognises by its "
            ' Layer" suffix.
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString() & " Layer"
        End If

        Return m_SelectedSpec

    End Function
    ''' <summary>
    ''' The current spec is worked out first, because both the Select_Specs node and the
    ''' NumberOfBoardLayers child are derived from it.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Me.m_SelectedSpec = Me.DetermineSelectedSpec()

        Dim xmldoc As New XmlDocument
        xmldoc = GetXMLDocument(XMZFormName) ' Me.XMZFormName passed in to this sub from calling software

        'Update existing node
        Dim xmlNodeToSearch As XmlNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, Select_Specs")
        ' When the node has no children, all five are created. Here the flags are read straight
        ' from the checkboxes, which the handlers keep equal to the fields.
        If Not xmlNodeToSearch.HasChildNodes Then


            'node didn't exist, and wasn't updated above, so add child nodes now
            'Create New Node
            Dim xmlChild As XmlElement
            xmlChild = xmldoc.CreateElement("SelectedSpec")
            xmlChild.InnerText = Me.m_SelectedSpec
            xmlNodeToSearch.AppendChild(xmlChild)

            'Create New Node
            xmlChild = xmldoc.CreateElement("ContainsPlatedThroughHoles")
            ' Writing the text "True" or "False" matches the loader's accepted values.
            If Me.chkPlatedThroughHoles.Checked Then
                xmlChild.InnerText = "True"
            Else
                xmlChild.InnerText = "False"
            End If
            xmlNodeToSearch.AppendChild(xmlChild)


            'Create New Node
            xmlChild = xmldoc.CreateElement("ContainsNonPlatedThroughHoles")
            If Me.chkNonPlatedThroughHoles.Checked Then
                xmlChild.InnerText = "True"
            Else
                xmlChild.InnerText = "False"
            End If
            xmlNodeToSearch.AppendChild(xmlChild)


            'Create New Node
            xmlChild = xmldoc.CreateElement("ContainsPlatedInternalRouts")
            If Me.chkPlatedInternalRouts.Checked Then
                xmlChild.InnerText = "True"
            Else
                xmlChild.InnerText = "False"
            End If
            xmlNodeToSearch.AppendChild(xmlChild)


            'Create New Node
            xmlChild = xmldoc.CreateElement("ContainsNonPlatedInternalRouts")
            If Me.chkNonPlatedInternalRouts.Checked Then
                xmlChild.InnerText = "True"
            Else
                xmlChild.InnerText = "False"
            End If
            xmlNodeToSearch.AppendChild(xmlChild)

        Else
            Dim x As XmlNode
            ' Existing children are overwritten in place from the fields. Children with other
            ' names are left alone, and a missing child is not added on this path.
            For Each x In xmlNodeToSearch.ChildNodes
                Select Case x.Name
                    Case "SelectedSpec"
                        x.InnerText = ""
                        x.InnerText = Me.m_SelectedSpec
                        

                    Case "ContainsPlatedThroughHoles"
                        x.InnerText = ""
                        x.InnerText = m_ContainsPlatedThroughHoles.ToString()
                    Case "ContainsNonPlatedThroughHoles"
                        x.InnerText = ""
                        x.InnerText = m_ContainsNonPlatedThroughHoles.ToString()
                    Case "ContainsPlatedInternalRouts"
                        x.InnerText = ""
                        x.InnerText = m_ContainsPlatedInternalRouts.ToString()
                    Case "ContainsNonPlatedInternalRouts"
                        x.InnerText = ""
                        x.InnerText = m_ContainsNonPlatedInternalRouts.ToString()
                End Select
            Next
        End If


        ' The layer count under "General_PCB_Info" is updated only if that node exists and already
        ' has children.
        Dim xmlNodeTempToSearch As XmlNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, General_PCB_Info")
        If xmlNodeTempToSearch Is xmldoc.DocumentElement Then
            'node doesn't exist, can't update
        Else
            If xmlNodeTempToSearch.HasChildNodes Then
                Dim xTemp As XmlNode
                For Each xTemp In xmlNodeTempToSearch.ChildNodes
                    Select Case xTemp.Name
                        Case "NumberOfBoardLayers"
                            'Update board layers in General_PCB_Info node, start by getting the number
                            Dim intPos As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strTemp As String = ""
                            If intPos <> -1 Then
                                strTemp = m_SelectedSpec.Substring(0, intPos)
                                ' If the prefix does not convert, the message is shown and
                                ' intNumberOfBoardLayers keeps its earlier value, which is still
                                ' written below.
                                Try
                                    intNumberOfBoardLayers = CInt(strTemp)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ChrW(13) & ChrW(10) & ChrW(13) & ChrW(10) & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                            End If

                            xTemp.InnerText = ""
                            xTemp.InnerText = intNumberOfBoardLayers.ToString()

                            ' Only the first NumberOfBoardLayers child is updated.
                            Exit For

                    End Select
                Next
            End If
        End If


        'Make edits to the XML DOM as required
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmldoc.InnerXml)

    End Sub

End Class
