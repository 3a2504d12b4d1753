' Lets the user pick a board build option (layer count, with or without solder mask) and mark
' which hole and internal rout types the board has, and keeps these choices in the "Select_Specs"
' section of the form's XML report. On its first call, LoadDFMControlFromFormReport wires the
' handlers, adapts the controls to the rule set and picks a default; each call then restores state
' from the report. UpdateFormReport reads the choices back, writes them to that section and
' derives the layer count for "General_PCB_Info". The report is fetched with GetXMLDocument and
' returned through SetEZPCBQuoteProperty as the form name and XML joined by a pipe.
Imports System.Xml

Public Class VACM_Select_Specs

    ''' <summary>
    ''' Guards the one-time setup in LoadDFMControlFromFormReport, so handlers are not attached
    ''' twice and the default option does not override a later restore.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Holds the checked option's name without its "opt" prefix, e.g. "4LayerWithMask", or an empty
    ''' string when no option was found checked.
    ''' </summary>
    Dim m_SelectedSpec As String = ""
    ''' <summary>
    ''' The four flags mirror the check boxes. chkCheckBox_CheckedChanged and the report restore
    ''' both update them, and UpdateFormReport writes them when the report elements already exist.
    ''' </summary>
    Dim m_ContainsPlatedThroughHoles As Boolean = True
    Dim m_ContainsNonPlatedThroughHoles As Boolean = False
    Dim m_ContainsPlatedInternalRouts As Boolean = False
    Dim m_ContainsNonPlatedInternalRouts As Boolean = False

    ''' <summary>
    ''' Must run before any option or check box is set in code, because the cross-group clearing and
    ''' the flag mirroring both happen inside these handlers.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.opt1LayerCopperOnTopWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt1LayerCopperOnBottomWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler Me.opt1LayerCopperOnTopWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt1LayerCopperOnBottomWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt2LayerWithoutMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt2LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt4LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt6LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt8LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler Me.opt10LayerWithMask.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler Me.chkPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkNonPlatedThroughHoles.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
        AddHandler Me.chkNonPlatedInternalRouts.CheckedChanged, AddressOf chkCheckBox_CheckedChanged
    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' Only radio buttons are wired to this handler, so the cast does not fail.
        Dim Opt As RadioButton = DirectCast(sender, RadioButton)
        ' A change of selection raises this event twice, for the option being cleared and the
        ' option being checked. Only the checked one acts. The clears below also raise the event,
        ' but they exit here, so the handler does not loop.
        If Opt.Checked = False Then Exit Sub

        Dim strControlName As String = Opt.Name

        ' Radio buttons clear each other only within their own container, so a choice in the
        ' without-mask group must clear every with-mask option, and the reverse.
        Select Case strControlName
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
        End Select

    End Sub

    Private Sub chkCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' Each change is copied into the matching field, so the fields always agree with the
        ' boxes. This agreement lets UpdateFormReport read the boxes on the first write and the
        ' fields on later writes.
        Dim Chk As CheckBox = DirectCast(sender, CheckBox)
        Dim strControlName As String = Chk.Name

        Select Case strControlName
            Case "chkPlatedThroughHoles"
                If Chk.Checked = True Then
                    m_ContainsPlatedThroughHoles = True
                Else
                    m_ContainsPlatedThroughHoles = False
                End If
            Case "chkNonPlatedThroughHoles"
                If Chk.Checked = True Then
                    m_ContainsNonPlatedThroughHoles = True
                Else
                    m_ContainsNonPlatedThroughHoles = False
                End If
            Case "chkPlatedInternalRouts"
                If Chk.Checked = True Then
                    m_ContainsPlatedInternalRouts = True
                Else
                    m_ContainsPlatedInternalRouts = False
                End If
            Case "chkNonPlatedInternalRouts"
                If Chk.Checked = True Then
                    m_ContainsNonPlatedInternalRouts = True
                Else
                    m_ContainsNonPlatedInternalRouts = False
                End If
            Case Else
                ' Reached only if a check box other than the four wired in AddEventHandlers is
                ' attached to this handler.
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; chkCheckBox_CheckedChanged;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

    End Sub

    Private ReadOnly Property SelectedSpec() As String
        Get
            Return Me.m_SelectedSpec
        End Get
    End Property

    ''' <summary>
    ''' Boolean.ToString gives "True" or "False". These are exactly the strings that
    ''' LoadDFMControlFromFormReport matches when it restores the check boxes.
    ''' </summary>
    Private ReadOnly Property ContainsPlatedThroughHoles() As Boolean
        Get
            Return Me.m_ContainsPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedThroughHoles() As Boolean
        Get
            Return Me.m_ContainsNonPlatedThroughHoles
        End Get
    End Property

    Private ReadOnly Property ContainsPlatedInternalRouts() As Boolean
        Get
            Return Me.m_ContainsPlatedInternalRouts
        End Get
    End Property

    Private ReadOnly Property ContainsNonPlatedInternalRouts() As Boolean
        Get
            Return Me.m_ContainsNonPlatedInternalRouts
        End Get
    End Property

    Private Sub VACM_Select_Specs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    ''' <summary>
    ''' Restores the control from the saved report and then sets the status and buttons. The
    ''' handlers are attached before any Checked value is set, so restoring a without-mask option
    ''' clears the default 4-layer option.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' The default 4-layer option is set only on the first call. On later calls the current
        ' choices remain until the report overwrites them.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            PopulateControls()
            blnMeLoadedAlready = True

            'Added default value 20091028
            opt4LayerWithMask.Checked = True

        End If

        Dim DFMformReport As New XmlDocument

        DFMformReport = Me.GetXMLDocument(XMZFormName)

        Dim strSelectedSpec As String = ""
        Dim XMLSelectSpecs As XmlNode = XMLReportFile.GetXMLNode(DFMformReport, "DFMRules, Select_Specs")

        ' The section is treated as present only when the lookup returns a node other than the
        ' document root.
        If (XMLSelectSpecs Is DFMformReport.DocumentElement) = False Then

            'Load control state data from report xml
            If XMLSelectSpecs.HasChildNodes = True Then
                ' Each child element with a known name sets its radio button or check box. The
                ' updated document is saved back only when the section had children, so an empty
                ' section leaves the stored report unchanged.
                For Each ctrl As XmlNode In XMLSelectSpecs.ChildNodes
                    Dim strName As String = ctrl.Name
                    Select Case strName
                        Case "SelectedSpec"

                            strSelectedSpec = ctrl.InnerText
                            ' The saved value is the option name without "opt". Checking the
                            ' option here runs optRB_CheckedChanged, which clears any option in
                            ' the other group.
                            Select Case strSelectedSpec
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
                                    ' Any value not listed, including the empty string written
                                    ' when no option was checked, only raises this alert. The
                                    ' current selection is left as it was.
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsPlatedThroughHoles"

                            Select Case ctrl.InnerText
                                Case "True"
                                    m_ContainsPlatedThroughHoles = True
                                    ' Setting Checked also runs chkCheckBox_CheckedChanged, which
                                    ' sets the same field again. The direct assignment above keeps
                                    ' the field correct even when the Checked value does not
                                    ' change.
                                    chkPlatedThroughHoles.Checked = True
                                Case "False"
                                    m_ContainsPlatedThroughHoles = False
                                    chkPlatedThroughHoles.Checked = False
                                Case Else
                                    MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; LoadDFMControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Select

                        Case "ContainsNonPlatedThroughHoles"

                            Select Case ctrl.InnerText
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

                            Select Case ctrl.InnerText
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

                            Select Case ctrl.InnerText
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
                'Save InnerXml document back to GUI for preservation of object state
                Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & DFMformReport.InnerXml)
            End If
        End If

        'GUI must set the status of the control to indicate if it has already been commited
        Me.DFMStatus = "OK"

        'Set Quote button properties, NextButtonStatus ::: "Enabled" OR "Disabled"
        'FloatButtonStatus ::: "Enabled" OR "Disabled"
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Next is enabled and the float button disabled on every call, whether or not the report
        ' held any saved state.
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Runs once, from the first LoadDFMControlFromFormReport call. Disabling the without-mask
    ''' group blocks only user clicks, so a saved report can still check one of its options in code.
    ''' </summary>
    Private Sub PopulateControls()
        'Do whatever is required to make the control ready for user interaction
        Select Case Me.RuleSetName
            ' The options offered depend on the rule set. Hidden check boxes keep their state and
            ' are still written to the report by UpdateFormReport. BralaRel leaves every option
            ' enabled and visible.
            Case "Standard"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt8LayerWithMask.Visible = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = False
                Me.chkPlatedInternalRouts.Visible = False
            Case "Extended"
                Me.grpPCBWithoutMask.Enabled = False
                Me.opt10LayerWithMask.Visible = False
                Me.chkNonPlatedInternalRouts.Visible = True
                Me.chkPlatedInternalRouts.Visible = True
            Case "BralaRel"
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_Select_Specs; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select


    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'Start the DFM process depending on strAutoOrManual
        'strAutoOrManual ::: "Auto" OR "Manual"
        'strStopAfter ::: "User Input Needed" OR "No Questionable Rules Failed"

    End Sub

    ''' <summary>
    ''' Scans the direct children of both group boxes for a checked radio button and returns its
    ''' name minus "opt". The name convention is what makes the result match the strings
    ''' LoadDFMControlFromFormReport expects.
    ''' </summary>
    Private Function DetermineSelectedSpec() As String
        Dim SelectedControlFound As Boolean = False
        ' Cleared first, so a form with no option checked returns an empty string.
        Me.m_SelectedSpec = ""

        Dim ctrl As Control = Nothing
        Dim optRB As RadioButton = Nothing

        For Each ctrl In Me.grpPCBWithoutMask.Controls

            ' Only controls whose runtime type is exactly RadioButton are considered. The group's
            ' labels and other controls are skipped.
            If ctrl.GetType().Name = "RadioButton" Then
                optRB = DirectCast(ctrl, RadioButton)
                If optRB.Checked = True Then
                    ' Strips the three-character prefix, so "opt1LayerCopperOnTopWithoutMask"
                    ' becomes "1LayerCopperOnTopWithoutMask".
                    Me.m_SelectedSpec = optRB.Name.Substring(3)
                    Exit For
                End If
            End If

        Next

        ' SelectedControlFound stays False, so the with-mask group is always scanned as well, and
        ' a match there replaces any earlier one. optRB_CheckedChanged normally leaves only one
        ' option checked across both groups.
        If SelectedControlFound = False Then
            For Each ctrl In Me.grpPCBWithMask.Controls

                If ctrl.GetType().Name = "RadioButton" Then
                    optRB = DirectCast(ctrl, RadioButton)
                    If optRB.Checked = True Then
                        Me.m_SelectedSpec = optRB.Name.Substring(3)
                        Exit For
                    End If
                End If

            Next

        End If

        Return Me.m_SelectedSpec
    End Function

    ''' <summary>
    ''' Writes the current choices into the Select_Specs section, updates NumberOfBoardLayers from
    ''' the layer count that starts the selected option's name, then saves the document back through
    ''' SetEZPCBQuoteProperty.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Me.m_SelectedSpec = DetermineSelectedSpec()

        Dim DFMformReport As New XmlDocument

        DFMformReport = Me.GetXMLDocument(XMZFormName)

        'Retrieve dfm rules report nodes
        Dim XMLSelectSpecs As XmlNode = XMLReportFile.GetXMLNode(DFMformReport, "DFMRules, Select_Specs")

        ' On the first save, the five elements are created from the check boxes themselves. On
        ' later saves, the existing elements are overwritten from the fields, which match the
        ' boxes through chkCheckBox_CheckedChanged.
        If XMLSelectSpecs.HasChildNodes = False Then
            'Append Control Needs elements for this control/form
            'Add xml tags for state of this control
            Dim eCtrlNeedsElement As XmlElement = Nothing
            eCtrlNeedsElement = DFMformReport.CreateElement("SelectedSpec")
            eCtrlNeedsElement.InnerText = Me.m_SelectedSpec
            XMLSelectSpecs.AppendChild(eCtrlNeedsElement)

            eCtrlNeedsElement = DFMformReport.CreateElement("ContainsPlatedThroughHoles")
            If Me.chkPlatedThroughHoles.Checked = True Then
                eCtrlNeedsElement.InnerText = "True"
            Else
                eCtrlNeedsElement.InnerText = "False"
            End If
            XMLSelectSpecs.AppendChild(eCtrlNeedsElement)

            eCtrlNeedsElement = DFMformReport.CreateElement("ContainsNonPlatedThroughHoles")
            If Me.chkNonPlatedThroughHoles.Checked = True Then
                eCtrlNeedsElement.InnerText = "True"
            Else
                eCtrlNeedsElement.InnerText = "False"
            End If
            XMLSelectSpecs.AppendChild(eCtrlNeedsElement)

            eCtrlNeedsElement = DFMformReport.CreateElement("ContainsPlatedInternalRouts")
            If Me.chkPlatedInternalRouts.Checked = True Then
                eCtrlNeedsElement.InnerText = "True"
            Else
                eCtrlNeedsElement.InnerText = "False"
            End If
            XMLSelectSpecs.AppendChild(eCtrlNeedsElement)

            eCtrlNeedsElement = DFMformReport.CreateElement("ContainsNonPlatedInternalRouts")
            If Me.chkNonPlatedInternalRouts.Checked = True Then
                eCtrlNeedsElement.InnerText = "True"
            Else
                eCtrlNeedsElement.InnerText = "False"
            End If
            XMLSelectSpecs.AppendChild(eCtrlNeedsElement)

        Else
            'Update Control Needs elements for this control/form
            For Each ctrl As XmlNode In XMLSelectSpecs.ChildNodes
                Dim strName As String = ctrl.Name
                Select Case strName
                    Case "SelectedSpec"
                        ctrl.InnerText = ""
                        ctrl.InnerText = Me.m_SelectedSpec
                    Case "ContainsPlatedThroughHoles"
                        ctrl.InnerText = ""
                        ctrl.InnerText = ContainsPlatedThroughHoles.ToString
                    Case "ContainsNonPlatedThroughHoles"
                        ctrl.InnerText = ""
                        ctrl.InnerText = ContainsNonPlatedThroughHoles.ToString
                    Case "ContainsPlatedInternalRouts"
                        ctrl.InnerText = ""
                        ctrl.InnerText = ContainsPlatedInternalRouts.ToString
                    Case "ContainsNonPlatedInternalRouts"
                        ctrl.InnerText = ""
                        ctrl.InnerText = ContainsNonPlatedInternalRouts.ToString
                End Select

            Next

        End If

        'Also update Number Of Board Layers
        Dim XMLGeneralPCBInfo As XmlNode = XMLReportFile.GetXMLNode(DFMformReport, "DFMRules, General_PCB_Info")

        ' The layer count is written only when the General_PCB_Info section is found and has
        ' children.
        If (XMLGeneralPCBInfo Is DFMformReport.DocumentElement) = False Then

            If XMLGeneralPCBInfo.HasChildNodes = True Then

                For Each ctrl As XmlNode In XMLGeneralPCBInfo.ChildNodes
                    Dim strName As String = ctrl.Name
                    Select Case strName
                        Case "NumberOfBoardLayers"

                            ' The digits before the first "L" give the count. "10LayerWithMask"
                            ' has its "L" at index 2, so "10" is parsed as 10.
                            ' "1LayerCopperOnTopWithoutMask" gives 1.
                            Dim intIndex As Integer = Me.m_SelectedSpec.IndexOf("L"c)
                            Dim strNumberOfLayers As String = ""

                            ' An empty spec, meaning no option was checked, has no "L". It shows
                            ' the alert and leaves intNumberOfBoardLayers at whatever value it
                            ' already held.
                            If intIndex <> -1 Then
                                strNumberOfLayers = Me.m_SelectedSpec.Substring(0, intIndex)
                                Try
                                    intNumberOfBoardLayers = CType(strNumberOfLayers, Integer)
                                Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                End Try
                            Else
                                MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." + vbCrLf + vbCrLf + "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If

                            ' The element is written even when parsing failed or no "L" was found,
                            ' so it then receives the previous count.
                            ctrl.InnerText = ""
                            ctrl.InnerText = intNumberOfBoardLayers.ToString
                            ' Stops after the first NumberOfBoardLayers element. Any later element
                            ' with the same name is left unchanged.
                            Exit For

                    End Select
                Next

            End If

        End If

        'Save InnerXml document back to GUI for preservation of object state
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & DFMformReport.InnerXml)

    End Sub


End Class
