''' <summary>
''' A user control that lets the user pick one board build spec and four hole and rout flags, and
''' saves them to and loads them from the Select_Specs node of the form's XML report. The spec comes
''' from twelve radio buttons split between a Without Mask group and a With Mask group, or from an
''' advanced layer count combo box. LoadDFMControlFromFormReport does one-time setup on its first
''' call and then copies saved values into the controls. UpdateFormReport builds the spec string
''' with DetermineSelectedSpec, writes it and the four flags back, updates NumberOfBoardLayers and
''' sends the whole XML on through SetEZPCBQuoteProperty. The change handlers keep at most one spec
''' choice active across both groups and the combo, and they copy each checkbox into an m_Contains
''' field that the save path reads.
''' </summary>
Public Class SOLTAVIK_Select_Specs

#Region "New, Dispose, SetupCustomComponents"
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Handlers are attached here rather than with Handles, so they only run once
    ''' LoadDFMControlFromFormReport has called this. That caller's blnMeLoadedAlready guard lets it
    ''' run just once; attaching the same handler twice would make it fire twice per change.
    ''' </summary>
    Private Sub AddEventHandlers()
        ' All twelve radio buttons share one handler, which works out the group from the sender's
        ' Name.
        AddHandler opt1LayerCopperOnTopWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnTopWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt1LayerCopperOnBottomWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt2LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt4LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt6LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt2LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt4LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt6LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt8LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler opt10LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged

        ' The four checkboxes share a handler that copies Checked into the m_Contains fields. The
        ' combo has its own handler.
        AddHandler chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
    End Sub
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        '***************************************************************************************************************************************
        'Purpose: Keeps only one RadioButton checked across the "Without Mask" and "With Mask" groups.
        Dim rb As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged also fires on the button that loses its check. Only the newly checked
        ' button acts, so the Checked = False lines below re-enter this handler but stop here and
        ' do not start another round of clearing.
        If Not rb.Checked Then
            Exit Sub
        End If
        Dim strName As String = rb.Name
        ' The Name decides the group, so a renamed or newly added Without Mask button would land
        ' in Case Else and be treated as a With Mask button.
        Select Case strName
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask", "opt4LayerWithoutMask", "opt6LayerWithoutMask"
                'Now we must untoggle any radio buttons in the grpPCBWithMask
                'Easiest way to do this is something like this:
                opt1LayerCopperOnTopWithMask.Checked = False
                ' A Without Mask choice clears only the With Mask buttons. The combo keeps its
                ' current item.
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False

            ' Example: checking opt8LayerWithMask clears the five Without Mask buttons, then sets
            ' the combo back to N/A.
            Case Else
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                opt4LayerWithoutMask.Checked = False
                opt6LayerWithoutMask.Checked = False

                'In this screen, the Advanced Layer Count combo box should be set to N/A.
                ' Its handler is detached so that its "N/A" case does not check
                ' opt4LayerWithMask over this choice.
                RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                cboAdvancedLayerCount.SelectedItem = "N/A"
                ' The handler is attached again straight away, so later user changes to the combo
                ' are still handled.
                AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

        End Select

    End Sub
    ''' <summary>
    ''' Copies the sender's Checked state into the matching m_Contains field. When the report node
    ''' already has children, UpdateFormReport writes the flags from those fields.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim ckbx As CheckBox = CType(sender, CheckBox)
        Dim strName As String = ckbx.Name

        Select Case strName
            Case "chkPlatedThroughHoles"
                If ckbx.Checked Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If ckbx.Checked Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If ckbx.Checked Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If ckbx.Checked Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If

            ' This alert only shows if the handler is attached to a checkbox not named in the
            ' cases above.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub
    ''' <summary>
    ''' Reacts to the advanced layer count combo. N/A brings back the default 4LayerWithMask choice.
    ''' Any other item clears every radio button, so the combo alone defines the spec.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        '***************************************************************************************************************************************
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim strName As String = cbo.Name
        Select Case strName
            Case "cboAdvancedLayerCount"
                ' This needs a selected item, because SelectedItem is turned into a string with no
                ' Nothing check.
                Dim strSelection As String = cboAdvancedLayerCount.SelectedItem.ToString
                Select Case strSelection
                    Case "N/A"
                        ' Checking this button runs optRB_CheckedChanged. That clears the Without
                        ' Mask buttons and sets the combo to N/A again with this handler detached,
                        ' so the change does not loop back here.
                        opt4LayerWithMask.Checked = True
                        Exit Sub
                    ' Any other item, for example "12", falls through. Once every button is
                    ' cleared, DetermineSelectedSpec returns "12 Layer".
                    Case Else
                End Select

                'Untoggle any radio buttons in the grpPCBWithMask
                Dim rb As RadioButton = Nothing
                ' The With Mask group also holds lblAdvanced and this combo, which the exact
                ' type-name test skips. The Without Mask buttons are cleared after it, so
                ' DetermineSelectedSpec falls back to the combo.
                For Each ctrl As Control In grpPCBWithMask.Controls
                    If ctrl.GetType.Name = "RadioButton" Then
                        rb = CType(ctrl, RadioButton)
                        ' Clearing a button re-enters optRB_CheckedChanged, which exits at once
                        ' because the button is no longer checked.
                        rb.Checked = False
                    End If
                Next
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                opt4LayerWithoutMask.Checked = False
                opt6LayerWithoutMask.Checked = False
            ' Other combo boxes routed to this handler are ignored.
            Case Else
        End Select

    End Sub
#End Region

#Region "Private Properties"
    ''' <summary>
    ''' Holds the last spec string built by DetermineSelectedSpec, such as "4LayerWithMask" or "12
    ''' Layer". It stays empty until UpdateFormReport runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    Private ReadOnly Property SelectedSpec() As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    ''' <summary>
    ''' Starting flag values: plated through holes assumed present, the other three assumed absent.
    ''' The loader and the checkbox handler overwrite them.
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
#End Region

    ''' <summary>
    ''' Set at the end of the one-time setup in LoadDFMControlFromFormReport, so handlers are not
    ''' attached twice and visibility is not reapplied when the method is called again.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Left empty. All setup happens in LoadDFMControlFromFormReport.
    ''' </summary>
    Private Sub SOLTAVIK_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills the controls from the report. Handlers are attached before the default button is
    ''' checked and before saved values are applied. Because of that order, checking a saved button
    ''' clears the default opt4LayerWithMask through optRB_CheckedChanged instead of leaving two
    ''' buttons checked.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        '*****************************************************************************************************************

        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            ' Visibility and enabled state are set by rule set before the default selection is
            ' applied.
            PopulateControls()
            blnMeLoadedAlready = True

            'This is the initial value of a Brand New report.  This property is not exposed in the gui anywhere.
            'If your GUI has a checkbox or radiobutton for this property, then this line shouldn't exist and 
            'instead should be loaded from the xml in the loop below.
            opt4LayerWithMask.Checked = True
        End If

        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(Me.XMZFormName)
        Dim strTempSpecValue As String = ""
        Dim x_Select_Specs As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' If the lookup returns the document element itself, the Select_Specs node is treated as
        ' absent. Nothing is loaded and the defaults stay in place.
        If Not (x_Select_Specs Is xmlDoc.DocumentElement) Then
            If x_Select_Specs.HasChildNodes Then
                For Each xNode As Xml.XmlNode In x_Select_Specs.ChildNodes
                    Select Case xNode.Name
                        Case "SelectedSpec"
                            strTempSpecValue = xNode.InnerText
                            ' Values are the radio button names without "opt", as produced by
                            ' DetermineSelectedSpec, or an advanced count such as "12 Layer". Any
                            ' other text shows the alert and leaves the current selection.
                            Select Case strTempSpecValue
                                Case "1LayerCopperOnTopWithoutMask"
                                    opt1LayerCopperOnTopWithoutMask.Checked = True
                                Case "1LayerCopperOnBottomWithoutMask"
                                    opt1LayerCopperOnBottomWithoutMask.Checked = True
                                Case "2LayerWithoutMask"
                                    opt2LayerWithoutMask.Checked = True
                                Case "4LayerWithoutMask"
                                    opt4LayerWithoutMask.Checked = True
                                Case "6LayerWithoutMask"
                                    opt6LayerWithoutMask.Checked = True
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
                                    ' An advanced value ends in " Layer". Example: "12 Layer" has
                                    ' its last 6 characters removed to give "12", and selecting
                                    ' that item runs the combo handler, which clears every radio
                                    ' button.
                                    If strTempSpecValue.EndsWith(" Layer") Then
                                        cboAdvancedLayerCount.SelectedItem = strTempSpecValue.Substring(0, strTempSpecValue.Length - " Layer".Length)
                                    Else
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select

                        ' For each flag, the exact text "True" or "False" sets both the field and
                        ' the checkbox. The checkbox handler then sets the same field again. Any
                        ' other text shows the alert and leaves both unchanged.
                        Case "ContainsPlatedThroughHoles"
                            Dim strTempValue As String = xNode.InnerText
                            Select Case strTempValue
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select
                        Case "ContainsNonPlatedThroughHoles"
                            Dim strTempValue As String = xNode.InnerText
                            Select Case strTempValue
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
                            Dim strTempValue As String = xNode.InnerText
                            Select Case strTempValue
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
                            Dim strTempValue As String = xNode.InnerText
                            Select Case strTempValue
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
            End If
        End If
        ' These statuses are set on every call, whether or not anything was read from the report.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Shows, hides, enables or disables controls according to RuleSetName, and alerts on a rule
    ''' set name it does not know.
    ''' </summary>
    Private Sub PopulateControls()
        '******************************************************************************************************************************
        Select Case RuleSetName
            Case "Standard"
                ' Under Standard, the Without Mask group cannot be used, 8 and 10 layers are
                ' hidden, and so are the internal rout checkboxes and the advanced combo. The
                ' default opt4LayerWithMask stays available.
                grpPCBWithoutMask.Enabled = False
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False

                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False

            ' Extended enables the Without Mask group and the rout checkboxes and hides only the
            ' 10 layer option.
            Case "Extended"
                grpPCBWithoutMask.Enabled = True
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True

                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False

            ' Advanced changes only the label and combo. Every other control keeps its designer
            ' state.
            Case "Advanced"
                lblAdvanced.Visible = True
                cboAdvancedLayerCount.Visible = True
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' This step runs no DFM check. The control only gathers choices that UpdateFormReport saves.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        '*********************************************************************************************************************************************************************
        ' No common DFM code
    End Sub
    ''' <summary>
    ''' Returns the spec for the first checked radio button, looking in the Without Mask group first
    ''' and then the With Mask group. If none is checked it uses the combo. The result is also
    ''' stored in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        'Uses the checked RadioButton if there is one; otherwise falls back to the Advanced Layer Count combo box.
        Dim blnSelectedSpecWasSet As Boolean = False
        m_SelectedSpec = ""
        Dim ctrl As Control = Nothing
        Dim rb As RadioButton = Nothing

        For Each ctrl In grpPCBWithoutMask.Controls
            ' The exact type-name test skips the label and combo box in the With Mask group.
            If ctrl.GetType.Name = "RadioButton" Then
                rb = CType(ctrl, RadioButton)
                If rb.Checked Then
                    ' Removing the three-letter prefix gives the saved form: "opt2LayerWithMask"
                    ' becomes "2LayerWithMask", which matches a case in
                    ' LoadDFMControlFromFormReport.
                    m_SelectedSpec = rb.Name.Substring(3)
                    blnSelectedSpecWasSet = True

                    Exit For
                End If
            End If
        Next
        If Not blnSelectedSpecWasSet Then
            For Each ctrl In grpPCBWithMask.Controls
                If ctrl.GetType.Name = "RadioButton" Then
                    rb = CType(ctrl, RadioButton)
                    If rb.Checked Then
                        m_SelectedSpec = rb.Name.Substring(3)
                        blnSelectedSpecWasSet = True

                        Exit For
                    End If
                End If
            Next
        End If
        If Not blnSelectedSpecWasSet Then   'Default to the Advanced item from the Combo box
            ' Example: combo item "12" gives "12 Layer". The loader later recognises this by its "
            ' Layer" ending.
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' Saves the current choices into Select_Specs, updates the layer count in General_PCB_Info and
    ''' passes the whole document on for saving.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        '***************************************************************************************************************************************
        m_SelectedSpec = DetermineSelectedSpec()
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(Me.XMZFormName)
        Dim x_Select_Specs As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' On the first save, five elements are created in a fixed order and the flags are taken
        ' from the checkboxes. On later saves, only existing elements are rewritten by name from
        ' the m_Contains fields. An element that is missing is not added.
        If x_Select_Specs.HasChildNodes() = False Then
            Dim Xel_Select_Specs_SelectedSpec As Xml.XmlElement = xmlDoc.CreateElement("SelectedSpec")
            Xel_Select_Specs_SelectedSpec.InnerText = m_SelectedSpec
            x_Select_Specs.AppendChild(Xel_Select_Specs_SelectedSpec)

            Dim Xel_Select_Specs_ContainsPlatedThroughHoles As Xml.XmlElement = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                Xel_Select_Specs_ContainsPlatedThroughHoles.InnerText = "True"
            Else
                Xel_Select_Specs_ContainsPlatedThroughHoles.InnerText = "False"
            End If
            x_Select_Specs.AppendChild(Xel_Select_Specs_ContainsPlatedThroughHoles)

            Dim Xel_Select_Specs_ContainsNonPlatedThroughHoles As Xml.XmlElement = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                Xel_Select_Specs_ContainsNonPlatedThroughHoles.InnerText = "True"
            Else
                Xel_Select_Specs_ContainsNonPlatedThroughHoles.InnerText = "False"
            End If
            x_Select_Specs.AppendChild(Xel_Select_Specs_ContainsNonPlatedThroughHoles)

            Dim Xel_Select_Specs_ContainsPlatedInternalRouts As Xml.XmlElement = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                Xel_Select_Specs_ContainsPlatedInternalRouts.InnerText = "True"
            Else
                Xel_Select_Specs_ContainsPlatedInternalRouts.InnerText = "False"
            End If
            x_Select_Specs.AppendChild(Xel_Select_Specs_ContainsPlatedInternalRouts)

            Dim Xel_Select_Specs_ContainsNonPlatedInternalRouts As Xml.XmlElement = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                Xel_Select_Specs_ContainsNonPlatedInternalRouts.InnerText = "True"
            Else
                Xel_Select_Specs_ContainsNonPlatedInternalRouts.InnerText = "False"
            End If
            x_Select_Specs.AppendChild(Xel_Select_Specs_ContainsNonPlatedInternalRouts)

        Else
            For Each xNode As Xml.XmlNode In x_Select_Specs.ChildNodes
                Select Case xNode.Name
                    Case "SelectedSpec"
                        xNode.InnerText = ""
                        xNode.InnerText = m_SelectedSpec

                    Case "ContainsPlatedThroughHoles"
                        xNode.InnerText = ""
                        ' Boolean.ToString gives "True" or "False", which are exactly the strings
                        ' the loader accepts.
                        xNode.InnerText = m_ContainsPlatedThroughHoles.ToString

                    Case "ContainsNonPlatedThroughHoles"
                        xNode.InnerText = ""
                        xNode.InnerText = m_ContainsNonPlatedThroughHoles.ToString

                    Case "ContainsPlatedInternalRouts"
                        xNode.InnerText = ""
                        xNode.InnerText = m_ContainsPlatedInternalRouts.ToString

                    Case "ContainsNonPlatedInternalRouts"
                        xNode.InnerText = ""
                        xNode.InnerText = m_ContainsNonPlatedInternalRouts.ToString

                End Select
            Next
        End If

        ' NumberOfBoardLayers is set from the spec string, so it follows every change of the
        ' selected spec.
        Dim x_GeneralPCBInfo As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If Not (x_GeneralPCBInfo Is xmlDoc.DocumentElement) Then
            If x_GeneralPCBInfo.HasChildNodes() Then
                For Each xNode As Xml.XmlNode In x_GeneralPCBInfo.ChildNodes
                    Select Case xNode.Name
                        Case "NumberOfBoardLayers"
                            ' The count is the text before the first capital L. Example:
                            ' "10LayerWithMask" has L at index 2, which gives "10" and so 10
                            ' layers. An empty spec has no L, so the message below is shown
                            ' instead.
                            Dim intIndexOfL As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strTemp As String = ""
                            If Not intIndexOfL = -1 Then
                                strTemp = m_SelectedSpec.Substring(0, intIndexOfL)
                                Try
                                    ' If the conversion fails, the message is shown and
                                    ' intNumberOfBoardLayers keeps its earlier value, which is
                                    ' still written below.
                                    intNumberOfBoardLayers = CInt(strTemp)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            xNode.InnerText = ""
                            xNode.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers element is updated.
                            Exit For

                    End Select
                Next
            End If
        End If

        ' The form name and the full XML text are joined with "|" into one value for SaveXMZFile.
        SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub
End Class
