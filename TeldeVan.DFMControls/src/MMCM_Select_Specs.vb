' Lets the user pick a board spec (a layer count with or without solder mask, or a layer count
' from the advanced combo box) and which hole and rout kinds the board contains, and keeps that
' choice in the Select_Specs section of an XML form report. LoadDFMControlFromFormReport attaches
' the event handlers once and applies the rule set's visibility. It then reads the stored values
' into the radio buttons, combo and checkboxes. The three event handlers keep the two radio groups
' and the combo mutually exclusive, and they copy each checkbox into a field. UpdateFormReport
' turns the current choice into a spec string, writes it and the four flags back, derives the
' board layer count for General_PCB_Info and saves the document.
Imports System.Xml

Public Class MMCM_Select_Specs

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport. Without it, each reload would
    ''' attach every handler again, and each event would then run its handler once per attachment.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Spec text as built by DetermineSelectedSpec: either a radio button name without its first
    ''' three characters, or a combo item followed by " Layer".
    ''' </summary>
    Private m_SelectedSpec As String = ""
    ''' <summary>
    ''' Copies of the four checkboxes, kept in step by chkCheckBox_CheckedChanged and by the load.
    ''' UpdateFormReport writes these when the Select_Specs entries already exist. Plated through
    ''' holes starts out True and the other three start out False.
    ''' </summary>
    Private m_ContainsPlatedThroughHoles As Boolean = True
    Private m_ContainsNonPlatedThroughHoles As Boolean = False
    Private m_ContainsPlatedInternalRouts As Boolean = False
    Private m_ContainsNonPlatedInternalRouts As Boolean = False

#Region " Inherited Methods, Properties and Functions "

    ''' <summary>
    ''' Attaches one shared handler per control kind. Each handler tells controls apart by Name, so
    ''' a renamed control also needs its string changed in that handler's Select Case.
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
    ''' Makes the without-mask and with-mask groups behave as one set of choices. Each group sits in
    ''' its own container, so checking a button in one group does not by itself clear the buttons of
    ''' the other.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)

        Dim ctl As RadioButton = CType(sender, RadioButton)
        ' Unchecking the other buttons below raises this event again for each of them. Returning
        ' early for an unchecked button stops that from recursing or undoing the new choice.
        If ctl.Checked Then
        Else
            Return ' Only take action if a radiobutton was checked.
        End If

        ' Test on the name of the radiobutton.
        Select Case ctl.Name
            ' Example: checking opt2LayerWithoutMask clears all seven with-mask buttons and leaves
            ' the combo as it is.
            Case "opt1LayerCopperOnTopWithoutMask", "opt1LayerCopperOnBottomWithoutMask", "opt2LayerWithoutMask"
                ' A radiobutton set in the grpPCBWithoutMask was checked.
                ' Therefore, we uncheck all the radiobuttons in the grpPCBWithMask.
                opt1LayerCopperOnTopWithMask.Checked = False
                opt1LayerCopperOnBottomWithMask.Checked = False
                opt2LayerWithMask.Checked = False
                opt4LayerWithMask.Checked = False
                opt6LayerWithMask.Checked = False
                opt8LayerWithMask.Checked = False
                opt10LayerWithMask.Checked = False
            Case Else
                ' NOTE: This Case statement should match exactly all the optRadioButtons in the group grpPCBWithMask.
                ' A radiobutton in the grpPCBWithMask was checked.
                ' Therefore, we uncheck the radiobutton in grpPCBWithoutMask and
                ' and set the cboAdvancedLayerCount back to "N/A".
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                ' The combo handler is detached while "N/A" is set, so its "N/A" branch does not
                ' check opt4LayerWithMask over this choice.
                RemoveHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
                cboAdvancedLayerCount.SelectedItem = "N/A"
                AddHandler cboAdvancedLayerCount.SelectedIndexChanged, AddressOf cboComboBox_SelectedIndexChanged
        End Select

    End Sub

    ''' <summary>
    ''' Copies the new checked state of whichever of the four checkboxes changed into its matching
    ''' field. Any other sender only brings up the programmer alert.
    ''' </summary>
    Private Sub chkCheckBox_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)

        Dim ctl As CheckBox = CType(sender, CheckBox)

        ' Check on the name of the checkbox (ctl).
        Select Case ctl.Name
            Case "chkPlatedThroughHoles"
                If ctl.Checked = True Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If ctl.Checked = True Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If ctl.Checked = True Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If ctl.Checked = True Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    ''' <summary>
    ''' Handles a layer count picked in the advanced combo. "N/A" hands the choice back to the radio
    ''' buttons by checking opt4LayerWithMask. Any other item clears every radio button, so
    ''' DetermineSelectedSpec falls through to the combo.
    ''' </summary>
    Private Sub cboComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)

        Dim ctl As ComboBox = CType(sender, ComboBox)

        ' Check on the name of the combobox (box).
        Select Case ctl.Name

            Case "cboAdvancedLayerCount"
                Dim strItem As String = cboAdvancedLayerCount.SelectedItem.ToString
                Select Case strItem
                    Case "N/A"
                        ' Force a selection in the grpPCBWithMask radiobuttons
                        opt4LayerWithMask.Checked = True
                        ' Checking opt4LayerWithMask runs optRB_CheckedChanged, which sets "N/A"
                        ' again with this handler detached, so no loop follows.
                        Return
                    Case Else
                End Select
                ' A layer count from the combobox has been selected, so uncheck the grpPCBWithoutMask and grpPCBWithMask radiobuttons
                opt1LayerCopperOnTopWithoutMask.Checked = False
                opt1LayerCopperOnBottomWithoutMask.Checked = False
                opt2LayerWithoutMask.Checked = False
                ' Clearing these buttons raises optRB_CheckedChanged, which returns at once for an
                ' unchecked button, so the combo item stays selected.
                Dim objRB As RadioButton = Nothing
                For Each ctlMask As Control In grpPCBWithMask.Controls
                    ' Compares the exact runtime type name, so a control of a class derived from
                    ' RadioButton would be skipped here and in DetermineSelectedSpec.
                    If ctlMask.GetType.Name = "RadioButton" Then
                        objRB = DirectCast(ctlMask, RadioButton)
                        objRB.Checked = False
                    End If
                Next
            Case Else
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' SelectedSpec reflects only the last DetermineSelectedSpec run, not the live controls.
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


#Region " Inherited Functions "

    Private Sub MMCM_Select_Specs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Restores the control from the stored report. One-time setup runs first, then each known
    ''' child of Select_Specs is applied to the controls, and last the step is marked OK and the
    ''' navigation buttons are set.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then
            ' The form was loaded for the first time
            ' Initialize all the event handlers, populate the comboboxes, etc...
            AddEventHandlers()
            PopulateControls()
            ' The flag is set before the default is checked. Checking opt4LayerWithMask next runs
            ' optRB_CheckedChanged, which clears the without-mask buttons and sets the combo to
            ' "N/A". Any SelectedSpec read below then replaces that default.
            blnMeLoadedAlready = True
            ' Default setting
            opt4LayerWithMask.Checked = True
        End If

        ' Read from the XMZ file the proper property and populate the form.
        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim strValue As String = ""
        Dim NodeSelectSpecs As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, Select_Specs")

        ' A lookup result equal to the document element itself counts as "section not found". In
        ' that case, or when the section is empty, nothing is read or saved, and only the status
        ' and buttons below are set.
        If NodeSelectSpecs IsNot xmlDoc.DocumentElement AndAlso NodeSelectSpecs.HasChildNodes Then
            For Each nodeElement As XmlNode In NodeSelectSpecs.ChildNodes
                Select Case nodeElement.Name
                    Case "SelectedSpec"
                        ' The stored names are the radio button names without their "opt" prefix,
                        ' as DetermineSelectedSpec writes them. A renamed button needs its case
                        ' here changed too. Each checked button's handler clears the other group.
                        strValue = nodeElement.InnerText
                        ' Enable the correct RadioButton

                        Select Case strValue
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
                                ' Example: "12 Layer" loses its 6-character suffix and selects
                                ' item "12" in the combo. The combo handler then clears every
                                ' radio button.
                                If strValue.EndsWith(" Layer") Then
                                    ' Saved from the advanced layer count combo, e.g. "12 Layer"
                                    cboAdvancedLayerCount.SelectedItem = strValue.Substring(0, strValue.Length - " Layer".Length)
                                Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                        End Select

                    ' Each flag accepts only the exact text "True" or "False", which is what
                    ' Boolean.ToString produces in UpdateFormReport. The field is set here, and
                    ' again through chkCheckBox_CheckedChanged when the box state actually
                    ' changes.
                    Case "ContainsPlatedThroughHoles"
                        strValue = nodeElement.InnerText
                        Select Case strValue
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
                        strValue = nodeElement.InnerText
                        Select Case strValue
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
                        strValue = nodeElement.InnerText
                        Select Case strValue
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
                        strValue = nodeElement.InnerText
                        Select Case strValue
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
            ' Make sure the changes have been SAVED
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
        End If ' nodeParent.HasChildNodes
        ' Runs whether or not the Select_Specs section was found, so the step is reported OK and
        ' the next button enabled after every load that gets this far.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Adjusts which choices the rule set offers. Standard disables the without-mask group and
    ''' hides the 8 and 10 layer buttons, the internal rout boxes and the combo. Extended disables
    ''' that group and hides the 10 layer button and the combo. Advanced only shows the combo and
    ''' its label. The default opt4LayerWithMask stays visible under each.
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
            Case "Extended"
                grpPCBWithoutMask.Enabled = False
                opt10LayerWithMask.Visible = False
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
    End Sub

    ''' <summary>
    ''' Builds the spec string from the live controls, looking at the without-mask group first, then
    ''' the with-mask group, then the combo. Example: with opt6LayerWithMask checked it gives
    ''' "6LayerWithMask"; with no button checked and combo item "12" it gives "12 Layer". The result
    ''' is also stored in m_SelectedSpec.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim blnOptRBChecked As Boolean = False
        m_SelectedSpec = "" ' Default setting
        Dim ctl As Control = Nothing
        Dim rbutton As RadioButton = Nothing

        ' Check grpPCBWithoutMask RadioButtons
        For Each ctl In grpPCBWithoutMask.Controls
            If ctl.GetType.Name = "RadioButton" Then
                rbutton = CType(ctl, RadioButton)
                If rbutton.Checked Then
                    ' Substring(3) drops the three-character "opt" prefix, so the saved spec text
                    ' is tied to the control name.
                    m_SelectedSpec = rbutton.Name.Substring(3)
                    blnOptRBChecked = True
                    Exit For
                End If
            End If
        Next

        If blnOptRBChecked = False Then
            For Each ctl In grpPCBWithMask.Controls
                If ctl.GetType.Name = "RadioButton" Then
                    rbutton = CType(ctl, RadioButton)
                    If rbutton.Checked Then
                        m_SelectedSpec = rbutton.Name.Substring(3)
                        blnOptRBChecked = True
                        Exit For
                    End If
                End If
            Next
        End If

        ' Reached only when no radio button in either group is checked. The combo handler causes
        ' that for any item other than "N/A".
        If blnOptRBChecked = False Then
            ' Selected spec found in the cboAdvancedLayerCount
            m_SelectedSpec = cboAdvancedLayerCount.SelectedItem.ToString & " Layer"
        End If

        Return m_SelectedSpec

    End Function

    ''' <summary>
    ''' Saves the current choice into the report. The Select_Specs entries are overwritten when
    ''' present or created when the section is empty. The board layer count in General_PCB_Info is
    ''' derived from the spec, and the whole document is handed on for saving.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        m_SelectedSpec = DetermineSelectedSpec()

        ' Create an instance of the Specs being selected in this control
        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        ' Check to see if there is a node with the Child Nodes for this control's category
        Dim nodeParent As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, " & "Select_Specs")
        ' When the section is missing, nothing is written to it, but General_PCB_Info is still
        ' updated and the document is still saved.
        If nodeParent Is xmlDoc.DocumentElement Then ' the node was not found, so the section is not written
        ElseIf nodeParent.HasChildNodes Then ' Node exists, so just update it
            ' Only elements already present are updated, so an entry missing from a non-empty
            ' section stays missing.
            For Each nodeElement As XmlNode In nodeParent.ChildNodes
                Select Case nodeElement.Name
                    Case "SelectedSpec"
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = m_ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = m_ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = m_ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = m_ContainsNonPlatedInternalRouts.ToString
                End Select
            Next

        Else ' Node does not exist yet and must be created
            '-----------------------------------------------
            Dim el As XmlElement
            ' The created entries read the checkboxes directly, while the update branch reads the
            ' fields. Both agree as long as chkCheckBox_CheckedChanged has kept them in step.
            el = xmlDoc.CreateElement("SelectedSpec")
            el.InnerText = m_SelectedSpec
            nodeParent.AppendChild(el)

            el = xmlDoc.CreateElement("ContainsPlatedThroughHoles")
            If chkPlatedThroughHoles.Checked Then
                el.InnerText = "True"
            Else
                el.InnerText = "False"
            End If
            nodeParent.AppendChild(el)

            el = xmlDoc.CreateElement("ContainsNonPlatedThroughHoles")
            If chkNonPlatedThroughHoles.Checked Then
                el.InnerText = "True"
            Else
                el.InnerText = "False"
            End If
            nodeParent.AppendChild(el)

            el = xmlDoc.CreateElement("ContainsPlatedInternalRouts")
            If chkPlatedInternalRouts.Checked Then
                el.InnerText = "True"
            Else
                el.InnerText = "False"
            End If
            nodeParent.AppendChild(el)

            el = xmlDoc.CreateElement("ContainsNonPlatedInternalRouts")
            If chkNonPlatedInternalRouts.Checked Then
                el.InnerText = "True"
            Else
                el.InnerText = "False"
            End If
            nodeParent.AppendChild(el)

        End If

        ' Make sure the changes have been SAVED to General_PCB_Info
        Dim nodeParent2 As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If nodeParent2 IsNot xmlDoc.DocumentElement AndAlso nodeParent2.HasChildNodes Then
            For Each nodeElement As XmlNode In nodeParent2.ChildNodes
                Select Case nodeElement.Name
                    Case "NumberOfBoardLayers"
                        ' The layer count is the text before the first capital L. Example:
                        ' "4LayerWithMask" gives "4" and "1LayerCopperOnTopWithoutMask" gives "1".
                        ' For "12 Layer" the text is "12 ", with its trailing space, before
                        ' conversion.
                        Dim intindex As Integer = m_SelectedSpec.IndexOf("L"c)
                        Dim strNumber As String = ""
                        If intindex <> -1 Then
                            strNumber = m_SelectedSpec.Substring(0, intindex)
                            ' Convert the string to an Integer.
                            Try
                                ' A failed conversion only shows the exception message.
                                ' intNumberOfBoardLayers keeps its previous value, and that value
                                ' is still written below.
                                intNumberOfBoardLayers = CInt(strNumber)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                        Else
                            ' An empty spec, or one without a capital L, leaves
                            ' intNumberOfBoardLayers as it was, and that value is still written
                            ' below.
                            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                                            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        nodeElement.InnerText = ""
                        nodeElement.InnerText = intNumberOfBoardLayers.ToString
                        ' Stops after the first NumberOfBoardLayers element.
                        Exit For
                End Select
            Next
        End If ' nodeParent.HasChildNodes

        ' Hands the full document to the host under the form name, joined by "|", the same way the
        ' load does after reading.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

#End Region

End Class
