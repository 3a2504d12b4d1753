' Lets the user pick one board specification and four hole and rout flags, and keeps them in the
' "DFMRules, Select_Specs" section of an XML report. The specification is either a radio button
' from the without-mask or with-mask group, or a count from the advanced layer combo box.
' LoadDFMControlFromFormReport must run first: on its first call it attaches the event handlers,
' sets which controls are visible for RuleSetName and checks the 4-layer with-mask default, then
' restores the saved values. The change handlers clear one kind of choice when another is made and
' copy the checkboxes into the m_ flags. UpdateFormReport turns the current choice into a spec
' string, writes it and the flags back, derives NumberOfBoardLayers for General_PCB_Info, and
' saves the document through SetEZPCBQuoteProperty.
Imports System.Xml

Public Class TPEL_Select_Specs
    Inherits DFMUserControl

    ''' <summary>
    ''' Set after the first LoadDFMControlFromFormReport call so the handlers are attached only
    ''' once; a second AddHandler for the same event would make each handler run twice per change.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec text built by DetermineSelectedSpec, e.g. "6LayerWithMask" or "12 Layer"; it stays
    ''' empty until that function runs.
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' These four flags follow the checkboxes through chkCheckBox_CheckedChanged and are written by
    ''' UpdateFormReport when the section already exists; the defaults hold until a checkbox changes
    ''' or a saved value is read.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

    ''' <summary>
    ''' Runs before any control is set by code, so the default selection and the restored values set
    ''' afterwards already pass through these handlers.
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


        ' All four checkboxes share one handler, which tells them apart by control name.
        AddHandler chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged

        AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' The unchecking event is ignored, so the Checked = False assignments below re-enter this
    ''' handler and return at once. WinForms keeps radio buttons exclusive only within one
    ''' container, so a choice in one set clears every button of the other set here.
    ''' </summary>
    Private Sub optRB_CheckedChanged(sender As Object, ea As EventArgs)
        Dim c As RadioButton = CType(sender, RadioButton)
        If c.Checked = False Then Exit Sub

        Select Case c.Name
            ' A without-mask choice leaves the combo box as it is; DetermineSelectedSpec still
            ' returns the checked button because it scans the groups before reading the combo.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            ' Any with-mask button, including the 1-layer and 2-layer ones, clears the
            ' without-mask set and puts the combo back on "N/A".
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

    ''' <summary>
    ''' Copies the sender's Checked state into the matching flag. The match is by control name, so a
    ''' renamed checkbox lands in the alert branch.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(sender As Object, ea As EventArgs)
        Dim c As CheckBox = CType(sender, CheckBox)
        Select Case c.Name
            Case "chkPlatedThroughHoles"
                If c.Checked = True Then m_ContainsPlatedThroughHoles = True Else m_ContainsPlatedThroughHoles = False
            Case "chkNonPlatedThroughHoles"
                If c.Checked = True Then m_ContainsNonPlatedThroughHoles = True Else m_ContainsNonPlatedThroughHoles = False
            Case "chkPlatedInternalRouts"
                If c.Checked = True Then m_ContainsPlatedInternalRouts = True Else m_ContainsPlatedInternalRouts = False
            Case "chkNonPlatedInternalRouts"
                If c.Checked = True Then m_ContainsNonPlatedInternalRouts = True Else m_ContainsNonPlatedInternalRouts = False
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' "N/A" falls back to the 4-layer with-mask button. A numeric count clears every radio
    ''' button, so DetermineSelectedSpec reaches the combo box.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(sender As Object, ea As EventArgs)
        Dim c As ComboBox = CType(sender, ComboBox)
        Select Case c.Name
            Case "cboAdvancedLayerCount"
                ' Choosing "N/A" checks opt4LayerWithMask. Its handler then sets the combo to
                ' "N/A" again with this handler detached, so the two handlers do not call each
                ' other in a loop.
                Select Case cboAdvancedLayerCount.SelectedItem.ToString
                    Case "N/A"
                        opt4LayerWithMask.Checked = True
                    Case Else
                        ' The three without-mask buttons are cleared by name, and the with-mask
                        ' group is cleared by walking its controls.
                        opt1LayerCopperOnTopWithoutMask.Checked = False
                        opt1LayerCopperOnBottomWithoutMask.Checked = False
                        opt2LayerWithoutMask.Checked = False
                        Dim BtnLayerCtrl As RadioButton = Nothing
                        ' This code is just meant to un-check anything if the user is increasing the board layer count; We don't look to change the selected spec here automatically
                        For Each ctrl As Control In grpPCBWithMask.Controls
                            ' The type is matched by its exact name, so only plain RadioButton
                            ' controls are cleared.
                            If ctrl.GetType.Name = "RadioButton" Then
                                BtnLayerCtrl = CType(ctrl, RadioButton)
                                BtnLayerCtrl.Checked = False
                            End If
                        Next
                End Select

        End Select

    End Sub


    Private ReadOnly Property SelectedSpec As String
        Get
            Return m_SelectedSpec
        End Get
    End Property

    Private ReadOnly Property ContainsPlatedThroughHoles As Boolean
        Get
            Return m_ContainsPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedThroughHoles As Boolean
        Get
            Return m_ContainsNonPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsPlatedInternalRouts As Boolean
        Get
            Return m_ContainsPlatedInternalRouts
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedInternalRouts As Boolean
        Get
            Return m_ContainsNonPlatedInternalRouts
        End Get
    End Property


    Private Sub TPEL_Select_Specs_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    ''' <summary>
    ''' Runs setup once, then restores saved values from the XMZ document and leaves the navigation
    ''' buttons ready. Setting Checked or SelectedItem here fires the handlers attached on the first
    ''' call, so restoring a spec also clears the competing choices.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        ' If this is the first time this procedure is being executed for the assigned Control Instance, Invoke the method that will fill dropdowns 
        If blnMeLoadedAlready = False Then
            'First; Populate Controls
            AddEventHandlers()
            PopulateControls()

            blnMeLoadedAlready = True
            ' This is the default for a new report. Because the handlers are already attached, it
            ' also puts the combo box on "N/A". A saved SelectedSpec read below overrides it.
            opt4LayerWithMask.Checked = True

        End If

        'Second; populate the controls from the data fileReport
        Dim xdoc As XmlDocument = New XmlDocument
        xdoc = GetXMLDocument(XMZFormName)
        Dim strSelected As String = ""

        Dim xnlCurrentControl As XmlNode = TeldeVan.DFMControls.XMLReportFile.GetXMLNode(xdoc, "DFMRules, Select_Specs")
        ' A returned node equal to the document element is treated as the section being absent. In
        ' that case nothing is restored or saved, and only the status settings at the end apply.
        If Not xnlCurrentControl Is xdoc.DocumentElement Then
            If xnlCurrentControl.HasChildNodes Then
                For Each xnlChild As XmlNode In xnlCurrentControl.ChildNodes
                    Dim strChildName As String = xnlChild.Name
                    Select Case strChildName
                        ' The saved text is a radio button name without its "opt" prefix, e.g.
                        ' "6LayerWithMask" from opt6LayerWithMask, or a combo box count followed
                        ' by " Layer". Renaming a button means changing this list too.
                        Case "SelectedSpec"
                            strSelected = xnlChild.InnerText
                            Select Case strSelected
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
                                    ' Setting the combo item fires its handler, which clears every
                                    ' radio button so that DetermineSelectedSpec falls through to
                                    ' the combo. For "12 Layer" the length is 8 and the suffix is
                                    ' 6, so Substring(0, 2) gives "12".
                                    If strSelected.EndsWith(" Layer") Then
                                        ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                        cboAdvancedLayerCount.SelectedItem = strSelected.Substring(0, strSelected.Length - " Layer".Length)
                                    Else
                                        MessageBox.Show("Additional cases need to be handled in PLCM_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        ' Each flag sets both the field and the checkbox, and the checkbox handler
                        ' then sets the same field again. Only the exact texts "True" and "False"
                        ' are accepted, which are what Boolean.ToString writes when saving.
                        Case "ContainsPlatedThroughHoles"
                            Dim strInnerText As String = xnlChild.InnerText
                            Select Case strInnerText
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
                            Dim strInnerText As String = xnlChild.InnerText
                            Select Case strInnerText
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
                            Dim strInnerText As String = xnlChild.InnerText
                            Select Case strInnerText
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
                            Dim strInnerText As String = xnlChild.InnerText
                            Select Case strInnerText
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

                ' Saving happens only when the section had children; the payload is the form name
                ' and the whole document XML joined by "|".
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xdoc.InnerXml)

            End If

        End If

        ' Finally: Don't forget to set appropriate EZPCBQuote.Label properties & configure the button status
        Me.DFMStatus = "OK"
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub


    ''' <summary>
    ''' RuleSetName decides which options are shown. "Standard" hides the 10-layer button and both
    ''' internal rout checkboxes, "Extended" shows them, and both of these hide the advanced combo.
    ''' "Advanced" only shows the combo and its label and leaves the other controls as the designer
    ''' set them.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                grpPCBWithoutMask.Enabled = True
                opt10LayerWithMask.Visible = False
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
            Case "Extended"
                grpPCBWithoutMask.Enabled = True
                opt10LayerWithMask.Visible = True
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
            Case "Advanced"
                lblAdvanced.Visible = True
                cboAdvancedLayerCount.Visible = True

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        '''''' Nothing to do here '''''''''
    End Sub

    ''' <summary>
    ''' Returns the first checked radio button found, scanning the without-mask group before the
    ''' with-mask group, and otherwise the combo value. The button name minus its three-letter "opt"
    ''' prefix becomes the spec, so opt6LayerWithMask gives "6LayerWithMask"; with no button checked
    ''' and "12" in the combo the result is "12 Layer". LoadDFMControlFromFormReport matches this
    ''' same text when restoring.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnOptionSelected As Boolean = False
        m_SelectedSpec = ""
        'grpPCBWithoutMask, grpPCBWithMask
        Dim ctrl As Control = Nothing, BtnLayerCtrl As RadioButton = Nothing
        For Each ctrl In grpPCBWithoutMask.Controls
            If ctrl.GetType.Name = "RadioButton" Then
                BtnLayerCtrl = CType(ctrl, RadioButton)
                If BtnLayerCtrl.Checked Then
                    m_SelectedSpec = BtnLayerCtrl.Name.Substring(3)
                    blnOptionSelected = True
                    Exit For
                End If
            End If
        Next
        If Not blnOptionSelected Then
            For Each ctrl In grpPCBWithMask.Controls
                If ctrl.GetType.Name = "RadioButton" Then
                    BtnLayerCtrl = CType(ctrl, RadioButton)
                    If BtnLayerCtrl.Checked Then
                        m_SelectedSpec = BtnLayerCtrl.Name.Substring(3)
                        blnOptionSelected = True
                        Exit For
                    End If
                End If
            Next
        End If
        ' With no button checked, the combo is expected to hold a count, because choosing "N/A" or
        ' any with-mask button leaves a button checked.
        If Not blnOptionSelected Then
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Builds the spec, writes this control's section, then updates General_PCB_Info and saves the
    ''' whole document.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        ' Determine the current select field values...
        m_SelectedSpec = DetermineSelectedSpec()

        ' If needed, this procedure shall create the data Elements assigned to this Control... If they already exist this procedure shall update the Data Elements assigned to this Control
        '''''' In TOOLING SPECS type form Controls, the only DFM Rule that could get added here is the DFM Warning that describes the selected PCB Specification... Then again, maybe all the
        '''''' rules that were invoked while this DFM Form Control was active should roll up to this specific DFM form Control...
        Dim xdoc As XmlDocument = New XmlDocument
        xdoc = GetXMLDocument(XMZFormName)

        Dim xnlCurrentControl As XmlNode = TeldeVan.DFMControls.XMLReportFile.GetXMLNode(xdoc, "DFMRules, Select_Specs")
        ' An empty section gets all five elements in this order. The flag values come from the
        ' checkboxes, which the handler keeps equal to the fields.
        If Not xnlCurrentControl.HasChildNodes Then
            ' Must be called for the very first time, let's insert the Layer Counts
            Dim xelChild As XmlElement
            xelChild = xdoc.CreateElement("SelectedSpec")
            xelChild.InnerText = m_SelectedSpec
            xnlCurrentControl.AppendChild(xelChild)

            xelChild = xdoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then xelChild.InnerText = "True" Else xelChild.InnerText = "False"
            xnlCurrentControl.AppendChild(xelChild)

            xelChild = xdoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then xelChild.InnerText = "True" Else xelChild.InnerText = "False"
            xnlCurrentControl.AppendChild(xelChild)

            xelChild = xdoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then xelChild.InnerText = "True" Else xelChild.InnerText = "False"
            xnlCurrentControl.AppendChild(xelChild)

            xelChild = xdoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then xelChild.InnerText = "True" Else xelChild.InnerText = "False"
            xnlCurrentControl.AppendChild(xelChild)
        Else
            ' An existing section is updated element by element, by name; an element missing from
            ' it is not added here.
            For Each xnlChild As XmlNode In xnlCurrentControl.ChildNodes
                Dim strChildName As String = xnlChild.Name
                Select Case strChildName
                    Case "SelectedSpec"
                        xnlChild.InnerText = ""
                        xnlChild.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xnlChild.InnerText = ""
                        xnlChild.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xnlChild.InnerText = ""
                        xnlChild.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xnlChild.InnerText = ""
                        xnlChild.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xnlChild.InnerText = ""
                        xnlChild.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        Dim xnlLayer As XmlNode = TeldeVan.DFMControls.XMLReportFile.GetXMLNode(xdoc, "DFMRules, General_PCB_Info")
        ' Same absent-section test as in loading; without a General_PCB_Info section the layer
        ' count is not written.
        If Not xnlLayer Is xdoc.DocumentElement Then
            If xnlLayer.HasChildNodes Then
                For Each xnlChild As XmlNode In xnlLayer.ChildNodes
                    Dim strChildName As String = xnlChild.Name
                    Select Case strChildName
                        Case "NumberOfBoardLayers"
                            ' Since this Select Specs Form control is used to also populate General_PCB_Info key, do this here instead of another "DFMControl"
                            Dim intIndex As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strNumber As String = ""
                            If intIndex <> -1 Then
                                strNumber = m_SelectedSpec.Substring(0, intIndex)
                                ' If the conversion fails, the message is shown and
                                ' intNumberOfBoardLayers keeps its previous value, which is still
                                ' written below.
                                Try
                                    intNumberOfBoardLayers = CInt(strNumber)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf &
                                                "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""",
                                                "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            ' Only the first NumberOfBoardLayers element is updated, and the other
                            ' children of General_PCB_Info are left unchanged.
                            xnlChild.InnerText = ""
                            xnlChild.InnerText = intNumberOfBoardLayers.ToString
                            Exit For
                    End Select
                Next
            End If
        End If
        ' Unlike loading, this save runs on every call, even when General_PCB_Info is not found.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xdoc.InnerXml) ' If a value has changed, record the new value in the XMZ

    End Sub


End Class
