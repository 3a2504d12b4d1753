''' <summary>
''' Lets the user choose one board build, either from radio buttons in two group boxes or, under the
''' Advanced rule set, from a layer-count combo, and tick four hole and rout check boxes. On its
''' first call, LoadDFMControlFromFormReport wires the handlers and sets the defaults, then restores
''' earlier choices from the Select_Specs section of the form's XML report. UpdateFormReport writes
''' the choices back and copies the derived layer count into General_PCB_Info. The three event
''' handlers keep only one choice active across both groups and the combo, and the check-box handler
''' copies each box into its m_Contains field. DetermineSelectedSpec builds the spec string that
''' both load and save use, so its format and the Select Case in the load method must stay in step.
''' </summary>
Public Class PRIROVEX_Select_Specs
    Inherits TeldeVan.DFMControls.DFMUserControl

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport; without it, later calls would add
    ''' the handlers again and each event would run its handler more than once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec string from the last DetermineSelectedSpec call, such as "4LayerWithMask" for a radio
    ''' button or "12 Layer" for the combo.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags copy the check boxes through chkCheckBox_CheckedChanged, and
    ''' UpdateFormReport writes them when the report section already exists. Plated through holes
    ''' starts as True and the other three start as False.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

#Region " Add Event Handlers "

    ''' <summary>
    ''' All radio buttons share one handler and all check boxes share another, and each handler
    ''' branches on the sender's Name, so a control with a new name needs a matching Case there.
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

#End Region
#Region " EventHandlers "

    ''' <summary>
    ''' WinForms radio buttons are only mutually exclusive within one container, and these sit in
    ''' two group boxes, so this handler clears the buttons in the other group by hand.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        '------------- Uncheck all other selections ---------------------
        Dim objOpt As RadioButton = sender
        ' Each Checked = False set below raises this event again for the button being cleared, and
        ' this exit stops those nested calls from clearing anything further.
        If objOpt.Checked = False Then Exit Sub
        Select Case objOpt.Name
            ' The without-mask choices clear every with-mask button but leave the advanced combo
            ' alone.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", _
                "opt2LayerWithoutMask"
                Me.opt1LayerCopperOnTopWithMask.Checked = False
                Me.opt1LayerCopperOnBottomWithMask.Checked = False
                Me.opt2LayerWithMask.Checked = False
                Me.opt4LayerWithMask.Checked = False
                Me.opt6LayerWithMask.Checked = False
                Me.opt8LayerWithMask.Checked = False
                Me.opt10LayerWithMask.Checked = False
            Case Else
                Me.opt1LayerCopperOnTopWithoutMask.Checked = False
                Me.opt1LayerCopperOnBottomWithoutMask.Checked = False
                Me.opt2LayerWithoutMask.Checked = False
                ' Picking a standard with-mask or without-mask option clears any advanced layer
                ' count, so DetermineSelectedSpec does not fall through to the combo. The combo
                ' handler is detached so that its "N/A" case does not check opt4LayerWithMask.
                RemoveHandler Me.cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                ' If the combo already shows "N/A", this line makes no change.
                Me.cboAdvancedLayerCount.SelectedItem = "N/A"
                AddHandler Me.cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        End Select
    End Sub

    ''' <summary>
    ''' Copies the sender's Checked state into the matching m_Contains field, so the fields follow
    ''' both user clicks and the check-box sets done while loading.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim objChk As CheckBox = sender
        Select Case objChk.Name
            Case "chkPlatedThroughHoles"
                If objChk.Checked = True Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If objChk.Checked = True Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If objChk.Checked = True Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If objChk.Checked = True Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            ' A check box wired here but not listed above only shows the developer alert box, and
            ' no field is updated.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; " & _
                    "chkCheckBox_CheckedChanged;", "Alert to programmer!", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' A real advanced layer count replaces the radio choice. Unchecking every radio button in both
    ''' groups leaves DetermineSelectedSpec with no checked button, so it uses the combo text.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        ' Only cboAdvancedLayerCount is wired to this handler, so the outer Select has just one
        ' case.
        Dim objCbo As ComboBox = sender
        Select Case objCbo.Name
            Case "cboAdvancedLayerCount"
                ' SelectedItem must not be Nothing here, because ToString is called on it
                ' directly.
                Select Case Me.cboAdvancedLayerCount.SelectedItem.ToString
                    Case "N/A"
                        ' Going back to "N/A" restores the default 4-layer choice, and that in
                        ' turn runs optRB_CheckedChanged, which clears the without-mask buttons.
                        Me.opt4LayerWithMask.Checked = True
                    Case Else
                        Me.opt1LayerCopperOnTopWithoutMask.Checked = False
                        Me.opt1LayerCopperOnBottomWithoutMask.Checked = False
                        Me.opt2LayerWithoutMask.Checked = False
                        Dim objRB As RadioButton = Nothing
                        ' The with-mask buttons are found by walking the group box, so a button
                        ' added to that group is cleared without any change here. The exact type
                        ' name check skips controls derived from RadioButton.
                        For Each objControl As Control In Me.grpPCBWithMask.Controls
                            If objControl.GetType.Name = "RadioButton" Then
                                objRB = objControl
                                objRB.Checked = False
                            End If
                        Next
                End Select
        End Select
    End Sub

#End Region

#Region " Class Level Properties "

    ''' <summary>
    ''' Returns the value stored by the last DetermineSelectedSpec call, not a fresh reading of the
    ''' controls.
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
#Region " Overridden Control Methods "

    ''' <summary>
    ''' Setup is done in LoadDFMControlFromFormReport instead of here.
    ''' </summary>
    Private Sub PRIROVEX_Select_Specs_Load(ByVal sender As System.Object, _
            ByVal ea As System.EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Restores this step from the saved report. On the first call only, it wires the handlers,
    ''' applies the rule-set layout and checks the 4-layer default, then lets any saved values
    ''' override those defaults.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            ' The handlers are wired before the default is checked, so checking opt4LayerWithMask
            ' runs optRB_CheckedChanged and sets the combo to "N/A".
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True
            Me.opt4LayerWithMask.Checked = True
        End If

        '*** If this module has reported earlier, then get those results and update the form 
        '*** accordingly.
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(Me.XMZFormName)  'Me is this module instance
        Dim strSpec As String = ""
        ' The section path is a comma-separated list of element names.
        Dim ndeSubTree As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' When the path is not found, GetXMLNode returns the document root, so this comparison
        ' means "no saved selections".
        If ndeSubTree Is xmlDoc.DocumentElement Then
            'No 'Select_Specs node had been found so Do Nothing
        ElseIf ndeSubTree.HasChildNodes Then
            For Each ndeChild As Xml.XmlNode In ndeSubTree.ChildNodes
                Select Case ndeChild.Name
                    Case "SelectedSpec"
                        ' These names match DetermineSelectedSpec output: the radio button name
                        ' without its "opt" prefix.
                        strSpec = ndeChild.InnerText
                        Select Case strSpec
                            Case "1LayerCopperOnTopWithoutMask"
                                ' Setting Checked runs optRB_CheckedChanged, which clears the
                                ' other group, the same as a user click.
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
                                If strSpec.EndsWith(" Layer") Then
                                    ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                    Me.cboAdvancedLayerCount.SelectedItem = strSpec.Substring(0, strSpec.Length - " Layer".Length)
                                Else
                                    MessageBox.Show("Additional cases need to be handled in " & _
                                    "PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                        End Select
                    Case "ContainsPlatedThroughHoles"
                        Select Case ndeChild.InnerText
                            Case "True"
                                Me.m_ContainsPlatedThroughHoles = True
                                ' The field is also updated by the check-box handler when the
                                ' Checked value changes; setting it here keeps it right when
                                ' Checked is already equal to the saved value.
                                Me.chkPlatedThroughHoles.Checked = True
                            Case "False"
                                Me.m_ContainsPlatedThroughHoles = False
                                Me.chkPlatedThroughHoles.Checked = False
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in " & _
                                    "PLCM_Select_Specs; LoadDFMControlFromFormReport;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Case "ContainsNonPlatedThroughHoles"
                        Select Case ndeChild.InnerText
                            Case "True"
                                Me.m_ContainsNonPlatedThroughHoles = True
                                Me.chkNonPlatedThroughHoles.Checked = True
                            Case "False"
                                Me.m_ContainsNonPlatedThroughHoles = False
                                Me.chkNonPlatedThroughHoles.Checked = False
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in " & _
                                    "PLCM_Select_Specs; LoadDFMControlFromFormReport;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Case "ContainsPlatedInternalRouts"
                        Select Case ndeChild.InnerText
                            Case "True"
                                Me.m_ContainsPlatedInternalRouts = True
                                Me.chkPlatedInternalRouts.Checked = True
                            Case "False"
                                Me.m_ContainsPlatedInternalRouts = False
                                Me.chkPlatedInternalRouts.Checked = False
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in " & _
                                    "PLCM_Select_Specs; LoadDFMControlFromFormReport;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Case "ContainsNonPlatedInternalRouts"
                        Select Case ndeChild.InnerText
                            Case "True"
                                Me.m_ContainsNonPlatedInternalRouts = True
                                Me.chkNonPlatedInternalRouts.Checked = True
                            Case "False"
                                Me.m_ContainsNonPlatedInternalRouts = False
                                Me.chkNonPlatedInternalRouts.Checked = False
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in " & _
                                    "PLCM_Select_Specs; LoadDFMControlFromFormReport;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                End Select
            Next
            ' The report is saved again as the form name and the XML joined by "|"; this happens
            ' only when saved selections were found.
            SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)
        End If

        ' Because this step only takes input, it is always marked OK with Next enabled, whatever
        ' was restored.
        Me.DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled") 'Do not display Float Button
    End Sub
    ''' <summary>
    ''' Shapes the layout by RuleSetName. Standard disables the without-mask group and hides the 8
    ''' and 10 layer options, the internal-rout boxes and the advanced combo. Extended hides only
    ''' the 10 layer option and the combo. Advanced shows the combo and leaves every other control
    ''' as designed.
    ''' </summary>
    Private Sub PopulateControls()

        Select Case Me.RuleSetName
            Case "Standard"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt8LayerWithMask.Visible = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = False
                Me.chkPlatedInternalRouts.Visible = False
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False
            Case "Extended"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = True
                Me.chkPlatedInternalRouts.Visible = True
                Me.lblAdvanced.Visible = False
                Me.cboAdvancedLayerCount.Visible = False
            Case "Advanced"
                Me.lblAdvanced.Visible = True
                Me.cboAdvancedLayerCount.Visible = True
            ' An unknown rule set gets the developer alert and keeps the designer layout.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; " & _
                    "PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
        End Select
    End Sub

    ''' <summary>
    ''' This step needs only user input, so it has nothing to run.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
            ByVal strStopAfter As String, ByVal strDFMTitle As String)

        '*** This is a user input module only.

    End Sub
    ''' <summary>
    ''' Returns the first checked radio button, searching the without-mask group first and then the
    ''' with-mask group. If neither group has one checked, it uses the advanced combo. It also
    ''' stores the result in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String

        Dim blnSelectionFound As Boolean = False
        m_SelectedSpec = ""
        Dim objCtl As Control = Nothing
        Dim objRB As RadioButton = Nothing

        '*** Check radiobuttons one by one to see which, if any, have been selected.
        For Each objCtl In Me.grpPCBWithoutMask.Controls
            If objCtl.GetType.Name = "RadioButton" Then
                objRB = objCtl
                If objRB.Checked = True Then
                    ' Substring(3) drops the "opt" prefix, so opt2LayerWithMask gives
                    ' "2LayerWithMask".
                    m_SelectedSpec = objRB.Name.Substring(3)
                    blnSelectionFound = True
                    Exit For
                End If
            End If
        Next

        If blnSelectionFound = False Then
            For Each objCtl In Me.grpPCBWithMask.Controls
                If objCtl.GetType.Name = "RadioButton" Then
                    objRB = objCtl
                    If objRB.Checked = True Then
                        m_SelectedSpec = objRB.Name.Substring(3)
                        blnSelectionFound = True
                        Exit For
                    End If
                End If
            Next
        End If

        If blnSelectionFound = False Then
            ' The combo item gets " Layer" added, so "12" becomes "12 Layer", the form
            ' LoadDFMControlFromFormReport recognises through EndsWith. The combo must have a
            ' selected item whenever no radio button is checked.
            m_SelectedSpec = Me.cboAdvancedLayerCount.SelectedItem.ToString() & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Saves this step into the Select_Specs section, then updates the board layer count in
    ''' General_PCB_Info from the spec string.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        '*** Load current xml report, which includes all current node values
        m_SelectedSpec = DetermineSelectedSpec()
        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc = Me.GetXMLDocument(Me.XMZFormName)
        Dim ndeSubTree As Xml.XmlNode = _
            XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        ' On a first save the section is empty, so five elements are created in a fixed order from
        ' the controls. Later saves overwrite the existing elements in place.
        If Not ndeSubTree.HasChildNodes Then
            Dim ndeSelectedSpec As Xml.XmlElement = xmlDoc.CreateElement("SelectedSpec")
            ndeSelectedSpec.InnerText = m_SelectedSpec
            ndeSubTree.AppendChild(ndeSelectedSpec)
            Dim ndeContainsPlatedThroughHoles As Xml.XmlElement = _
                xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If Me.chkPlatedThroughHoles.Checked = True Then
                ndeContainsPlatedThroughHoles.InnerText = "True"
            Else
                ndeContainsPlatedThroughHoles.InnerText = "False"
            End If
            ndeSubTree.AppendChild(ndeContainsPlatedThroughHoles)
            Dim ndeContainsNonPlatedThroughHoles As Xml.XmlElement = _
                xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If Me.chkNonPlatedThroughHoles.Checked = True Then
                ndeContainsNonPlatedThroughHoles.InnerText = "True"
            Else
                ndeContainsNonPlatedThroughHoles.InnerText = "False"
            End If
            ndeSubTree.AppendChild(ndeContainsNonPlatedThroughHoles)
            Dim ndeContainsPlatedInternalRouts As Xml.XmlElement = _
                xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If Me.chkPlatedInternalRouts.Checked = True Then
                ndeContainsPlatedInternalRouts.InnerText = "True"
            Else
                ndeContainsPlatedInternalRouts.InnerText = "False"
            End If
            ndeSubTree.AppendChild(ndeContainsPlatedInternalRouts)
            Dim ndeContainsNonPlatedInternalRouts As Xml.XmlElement = _
                xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If Me.chkNonPlatedInternalRouts.Checked = True Then
                ndeContainsNonPlatedInternalRouts.InnerText = "True"
            Else
                ndeContainsNonPlatedInternalRouts.InnerText = "False"
            End If
            ndeSubTree.AppendChild(ndeContainsNonPlatedInternalRouts)
        Else
            ' Only elements with the five known names are overwritten; any other children are left
            ' as they are. The values come from the m_Contains fields, and Boolean.ToString gives
            ' "True" or "False", which the load method matches.
            For Each ndeChild As Xml.XmlNode In ndeSubTree.ChildNodes
                Select Case ndeChild.Name
                    Case "SelectedSpec"
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = Me.m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = Me.m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = Me.m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = Me.m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        '*******************************************************************************

        Dim ndeSubTreeGPI As Xml.XmlNode = _
            XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' As on load, getting the root back means the General_PCB_Info section does not exist, so
        ' no layer count is written.
        If ndeSubTreeGPI Is xmlDoc.DocumentElement Then
            'No 'General_PCB_Info node had been found so Do Nothing
        ElseIf ndeSubTreeGPI.HasChildNodes Then
            For Each ndeChild As Xml.XmlNode In ndeSubTreeGPI.ChildNodes
                Select Case ndeChild.Name
                    Case "NumberOfBoardLayers"
                        ' The layer count is the text before the first "L". For "4LayerWithMask"
                        ' the position is 1, giving "4"; for "12 Layer" the position is 3, giving
                        ' "12 ".
                        Dim intPosition As Integer = m_SelectedSpec.IndexOf("L"c)
                        Dim strNumberOfBoardLayersFromSpec As String = ""
                        If intPosition <> -1 Then
                            strNumberOfBoardLayersFromSpec = m_SelectedSpec.Substring(0, intPosition)
                            Try
                                ' If the conversion fails, only a message box is shown, and
                                ' intNumberOfBoardLayers keeps whatever value it held before. That
                                ' value is still written below.
                                intNumberOfBoardLayers = CType(strNumberOfBoardLayersFromSpec, Integer)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        Else
                            MessageBox.Show("Could not determine number of board layers.  " & _
                                "Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                                "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", _
                                "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        ndeChild.InnerText = ""
                        ndeChild.InnerText = intNumberOfBoardLayers.ToString
                        ' Only the first NumberOfBoardLayers element is updated.
                        Exit For
                End Select
            Next
        End If

        '*** Set properties
        SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)


    End Sub


#End Region


End Class
