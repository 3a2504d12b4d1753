' A user control where the user picks a printed circuit board spec and ticks which hole and rout
' types the board contains. The spec comes from radio buttons in a without-mask group, radio
' buttons in a with-mask group, or an advanced layer-count combo. LoadDFMControlFromFormReport
' must run first: its first call wires the event handlers and shows or hides options for
' RuleSetName, and every call restores saved choices from the Select_Specs section of the form's
' XML report. The handlers clear the other group's radio buttons when one is checked, and they
' mirror each checkbox into a private flag. UpdateFormReport turns the checked button or combo
' value into a spec string, writes it and the flags into that section, derives the layer count for
' General_PCB_Info, and hands the whole document to SetEZPCBQuoteProperty to save.
Imports System.Xml

Public Class PCCM_Select_Specs
    Inherits DFMUserControl

#Region "Private Variables"

    ''' <summary>
    ''' Set after the first LoadDFMControlFromFormReport so handlers are attached and controls
    ''' configured only once; attaching again with AddHandler would make each handler run twice per
    ''' event.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' Spec text saved to and read from the report: either a radio button's name without its
    ''' three-letter "opt" prefix, such as "2LayerWithMask", or a combo value plus " Layer", such as
    ''' "12 Layer".
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' Hole and rout flags mirrored from the four checkboxes by chkCheckBox_CheckedChanged. These
    ''' defaults stand until a checkbox changes or the report supplies a value, and they are what
    ''' UpdateFormReport writes over an existing section.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' All ten radio buttons share one handler, as do the four checkboxes, and each handler
    ''' switches on the sender's Name, so a new control needs both a line here and a case in its
    ''' handler.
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
    ''' The two group boxes are separate containers, so checking a button in one does not uncheck
    ''' the other; this handler clears the other group. Unchecking also raises this event, but the
    ''' Checked test makes those calls do nothing, which stops the resets below from recursing.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim rbSender As RadioButton = DirectCast(sender, RadioButton)
        If rbSender.Checked = True Then
            Select Case rbSender.Name
                ' A without-mask choice clears all seven with-mask buttons and leaves the combo's
                ' value as it is.
                Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                    opt1LayerCopperOnTopWithMask.Checked = False
                    opt1LayerCopperOnBottomWithMask.Checked = False
                    opt2LayerWithMask.Checked = False
                    opt4LayerWithMask.Checked = False
                    opt6LayerWithMask.Checked = False
                    opt8LayerWithMask.Checked = False
                    opt10LayerWithMask.Checked = False
                ' Any with-mask choice clears the three without-mask buttons; its siblings inside
                ' the with-mask group are not cleared here.
                Case Else
                    opt1LayerCopperOnTopWithoutMask.Checked = False
                    opt1LayerCopperOnBottomWithoutMask.Checked = False
                    opt2LayerWithoutMask.Checked = False
                    ' The combo handler is detached while "N/A" is set, so it does not check
                    ' opt4LayerWithMask over this choice.
                    RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                    cboAdvancedLayerCount.SelectedItem = "N/A"
                    AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Copies each checkbox's state into its matching field; an unknown sender name only shows the
    ''' programmer alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim chkSender As CheckBox = DirectCast(sender, CheckBox)

        Select Case chkSender.Name
            Case "chkPlatedThroughHoles"
                If chkSender.Checked = True Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If

            Case "chkNonPlatedThroughHoles"
                If chkSender.Checked = True Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If

            Case "chkPlatedInternalRouts"
                If chkSender.Checked = True Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If

            Case "chkNonPlatedInternalRouts"
                If chkSender.Checked = True Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Keeps the combo and the radio buttons in step. Choosing "N/A" checks opt4LayerWithMask,
    ''' which in turn runs optRB_CheckedChanged, so the default spec returns when the advanced count
    ''' is dropped.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim cboSender As ComboBox = DirectCast(sender, ComboBox)

        Select Case cboSender.Name
            Case "cboAdvancedLayerCount"
                Select Case cboAdvancedLayerCount.SelectedItem.ToString
                    Case "N/A"
                        opt4LayerWithMask.Checked = True
                    Case Else
                        ' A numeric count unchecks every radio button in both groups, so
                        ' DetermineSelectedSpec falls through to the combo.
                        opt1LayerCopperOnTopWithoutMask.Checked = False
                        opt1LayerCopperOnBottomWithoutMask.Checked = False
                        opt2LayerWithoutMask.Checked = False
                        Dim objRB As RadioButton = Nothing
                        ' Matches on the exact runtime type name, so only plain RadioButton
                        ' controls in the group are cleared and other controls are skipped.
                        For Each obj As Control In grpPCBWithMask.Controls
                            If obj.GetType.Name = "RadioButton" Then
                                objRB = DirectCast(obj, RadioButton)
                                objRB.Checked = False
                            End If
                        Next

                End Select
        End Select

    End Sub

#End Region

#Region "Class Properties"
    ''' <summary>
    ''' These private read-only properties only return their backing fields.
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


    Private Sub PCCM_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The first call does the one-time setup. Every call then reloads the Select_Specs section and
    ''' marks the step OK with Next enabled and Float disabled, whether or not the section held any
    ''' values.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True

            ' Special line of code to make sure that the selected rule set is setting
            ' This code will not survive a regression; but is necessary to quickly review program
            opt4LayerWithMask.Checked = True
        End If

        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim xmlNode As XmlNode
        Dim strCurVal As String = ""

        ' Because the handlers are attached by now, the default check above already ran
        ' optRB_CheckedChanged and set the combo to "N/A"; a saved spec read below replaces that
        ' default. A lookup result equal to the document element is treated as no section, and
        ' then nothing is restored or saved.
        xmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")
        If Not xmlNode Is xmlDoc.DocumentElement Then
            If xmlNode.HasChildNodes Then
                ' Elements are applied in document order and unknown names are ignored, so if an
                ' element appears twice the later one wins.
                For Each xn1 As XmlNode In xmlNode.ChildNodes
                    Select Case xn1.Name
                        Case "SelectedSpec"
                            strCurVal = xn1.InnerText
                            ' Each case is a radio button name without "opt", the form
                            ' DetermineSelectedSpec writes. If a button is renamed, reports saved
                            ' under the old name fall through to the alert below.
                            Select Case strCurVal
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
                                    If strCurVal.EndsWith(" Layer") Then
                                        ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                        cboAdvancedLayerCount.SelectedItem = strCurVal.Substring(0, strCurVal.Length - " Layer".Length)
                                    Else
                                        ' Any other spec text only shows this message and leaves
                                        ' the current selection unchanged.
                                        MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                            End Select
                        Case "ContainsPlatedThroughHoles"
                            ' Only the exact texts "True" and "False" are accepted, which are what
                            ' UpdateFormReport writes. The field and the checkbox are set together
                            ' so both write paths in UpdateFormReport agree.
                            Select Case xn1.InnerText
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
                            Select Case xn1.InnerText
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
                            Select Case xn1.InnerText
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
                            Select Case xn1.InnerText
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
                ' The document is saved back even though it was only read, passing the form name
                ' and the XML joined by "|".
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
            End If
        End If
        ' These three settings run on every call, including when no saved section was found.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Runs only once, from the first load, so a later change to RuleSetName is not reflected.
    ''' "Advanced" only shows the combo and its label and leaves other controls as designed. The
    ''' other two rule sets disable the without-mask group and hide the highest layer counts, and
    ''' "Standard" also hides the internal-rout checkboxes.
    ''' </summary>
    Private Sub PopulateControls()
        Select Case RuleSetName
            Case "Standard"
                'PCB Without Mask Group Box
                grpPCBWithoutMask.Enabled = False
                'PCB With Mask Group Box
                opt8LayerWithMask.Visible = False
                opt10LayerWithMask.Visible = False
                'My PCB Contains Group Box
                chkNonPlatedInternalRouts.Visible = False
                chkPlatedInternalRouts.Visible = False
                'Advanced Label and Advanced Layer Count Combo
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
            Case "Extended"
                'PCB Without Mask Group Box
                grpPCBWithoutMask.Enabled = False
                'PCB With Mask Group Box
                opt10LayerWithMask.Visible = False
                'My PCB Contains Group Box
                chkNonPlatedInternalRouts.Visible = True
                chkPlatedInternalRouts.Visible = True
                'Advanced Label and Advanced Layer Count Combo
                lblAdvanced.Visible = False
                cboAdvancedLayerCount.Visible = False
            Case "Advanced"
                'Advanced Label and Advanced Layer Count Combo
                lblAdvanced.Visible = True
                cboAdvancedLayerCount.Visible = True
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select
    End Sub

    ''' <summary>
    ''' Does nothing for this control; its work happens in LoadDFMControlFromFormReport and
    ''' UpdateFormReport.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                                        ByVal strStopAfter As String, _
                                        ByVal strDFMTitle As String)
    End Sub

    ''' <summary>
    ''' Takes the first checked radio button in the without-mask group, then in the with-mask group,
    ''' and only then the combo. For example, a checked opt6LayerWithMask gives "6LayerWithMask",
    ''' while no checked button with "12" in the combo gives "12 Layer". The result is also stored
    ''' in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnRadioButton_Checked As Boolean = False
        Dim strSpecName As String = ""
        m_SelectedSpec = ""
        Dim objRB As RadioButton = Nothing
        ' A checked button here is still found when PopulateControls has disabled this group,
        ' because disabling does not change Checked.
        For Each obj As Control In grpPCBWithoutMask.Controls
            If obj.GetType.Name = "RadioButton" Then
                objRB = DirectCast(obj, RadioButton)
                If objRB.Checked = True Then
                    strSpecName = objRB.Name
                    ' Substring(3) drops the three-character "opt" prefix that every radio button
                    ' name here carries.
                    m_SelectedSpec = strSpecName.Substring(3)
                    blnRadioButton_Checked = True
                    Exit For
                End If
            End If
        Next

        If blnRadioButton_Checked = False Then
            For Each obj As Control In grpPCBWithMask.Controls
                If obj.GetType.Name = "RadioButton" Then
                    objRB = DirectCast(obj, RadioButton)
                    If objRB.Checked = True Then
                        strSpecName = objRB.Name
                        m_SelectedSpec = strSpecName.Substring(3)
                        blnRadioButton_Checked = True
                        Exit For
                    End If
                End If
            Next
        End If

        ' The user may have selected an advanced layer count
        If blnRadioButton_Checked = False Then
            ' Reached only when no radio button is checked, as after a numeric combo choice.
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If
        Return m_SelectedSpec
    End Function

    ''' <summary>
    ''' Writes the current choices into the Select_Specs section, updates NumberOfBoardLayers in
    ''' General_PCB_Info from the spec, then saves the whole document through SetEZPCBQuoteProperty.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlNode As XmlNode
        Dim xmlElem As XmlElement

        m_SelectedSpec = DetermineSelectedSpec()

        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim xmlNode1 As XmlNode
        xmlNode1 = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

        ' An empty section gets all five elements, with the flag values taken from the checkbox
        ' states.
        If xmlNode1.HasChildNodes = False Then
            xmlElem = xmlDoc.CreateElement("SelectedSpec")
            xmlElem.InnerText = m_SelectedSpec
            xmlNode1.AppendChild(xmlElem)

            xmlElem = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked = True Then
                xmlElem.InnerText = "True"
            Else
                xmlElem.InnerText = "False"
            End If
            xmlNode1.AppendChild(xmlElem)

            xmlElem = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked = True Then
                xmlElem.InnerText = "True"
            Else
                xmlElem.InnerText = "False"
            End If
            xmlNode1.AppendChild(xmlElem)

            xmlElem = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked = True Then
                xmlElem.InnerText = "True"
            Else
                xmlElem.InnerText = "False"
            End If
            xmlNode1.AppendChild(xmlElem)

            xmlElem = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked = True Then
                xmlElem.InnerText = "True"
            Else
                xmlElem.InnerText = "False"
            End If
            xmlNode1.AppendChild(xmlElem)
        Else
            ' An existing section only has its known elements overwritten, from the fields rather
            ' than the checkboxes; an element missing from the section is not added.
            For Each xn1 As XmlNode In xmlNode1.ChildNodes
                Select Case xn1.Name
                    Case "SelectedSpec"
                        xn1.InnerText = ""
                        xn1.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        xn1.InnerText = ""
                        xn1.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        xn1.InnerText = ""
                        xn1.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        xn1.InnerText = ""
                        xn1.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        xn1.InnerText = ""
                        xn1.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next
        End If

        ' Retrieve the number of board layers to update the General_PCB_Info XMZ Report
        xmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If Not xmlNode Is xmlDoc.DocumentElement Then
            If xmlNode.HasChildNodes Then
                For Each xn1 As XmlNode In xmlNode.ChildNodes
                    Select Case xn1.Name
                        Case "NumberOfBoardLayers"
                            ' The layer count is the text before the first capital L.
                            ' "4LayerWithMask" gives "4" and so 4,
                            ' "1LayerCopperOnBottomWithoutMask" gives 1, and "12 Layer" passes "12
                            ' " to CInt.
                            Dim intCharLocation As Integer = m_SelectedSpec.IndexOf("L"c)
                            Dim strBoardLayers As String = ""
                            If intCharLocation <> -1 Then
                                strBoardLayers = m_SelectedSpec.Substring(0, intCharLocation)
                                ' If CInt fails, the error is shown and intNumberOfBoardLayers
                                ' keeps its earlier value, which is still written below.
                                Try
                                    intNumberOfBoardLayers = CInt(strBoardLayers)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.NewLine _
                                                & ControlChars.NewLine & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""" _
                                                , "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            xn1.InnerText = ""
                            xn1.InnerText = intNumberOfBoardLayers.ToString
                            ' Only the first NumberOfBoardLayers element is updated.
                            Exit For
                    End Select
                Next
            End If
        End If

        ' The same document now holds both changed sections, so this one save covers them.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
    End Sub

End Class
