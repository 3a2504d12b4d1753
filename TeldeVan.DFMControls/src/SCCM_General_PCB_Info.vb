''' <summary>
''' Lets the user pick general board options (thickness, copper weight, surface finish, silkscreen
''' and solder mask) and moves them between seven combo boxes, read-only properties and the
''' General_PCB_Info section of the form report XML. LoadDFMControlFromFormReport attaches the
''' shared handler once and fills every list with defaults through PopulateControls, chosen by rule
''' set and selected spec. It then replays saved XML values into the combos, and UpdateFormReport
''' writes the current selections back in the same element order. cboCB_SelectedIndexChanged keeps
''' the backing fields in step with user choices, mirrors solder mask between the two sides and
''' rebuilds the thickness list when copper weight changes. The blnDontRespond flag mutes that
''' handler whenever the code changes a selection itself, so those paths must copy selections into
''' the fields by hand.
''' </summary>
Public Class SCCM_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Makes AddEventHandlers run only on the first load; a second AddHandler call would wire the
    ''' handler twice, so each selection change would run it twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' A plain flag rather than a counter: each muted block sets it True and back to False at its
    ''' own end, so muted blocks must not nest or the outer one is unmuted early.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' All seven combos share one handler that tells them apart by control Name, so renaming a
    ''' combo in the designer silently stops its case from matching.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

    End Sub

    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)

        ' Set while the code changes selections itself, in PopulateControls, when mirroring
        ' solder mask and when restoring a saved mask, so those changes don't re-run this logic.
        If blnDontRespond Then Exit Sub

        ' Only combos are wired to this handler, so the implicit conversion of sender holds.
        Dim c As ComboBox = sender
        Dim strControlName As String = c.Name

        ' The case labels are the designer names of the combos and must match them exactly, as
        ' string comparison is case-sensitive.
        Select Case strControlName
            Case "cboSelectBoardThickness"
                m_BoardThickness = c.SelectedItem.ToString
                Select Case Me.RuleSetName
                    Case "Standard"
                    Case "Extended"
                    Case Else
                End Select

            Case "cboSelectCopperWeight"
                'Add boardthicknesses depending on number of layers
                m_CopperWeight = c.SelectedItem.ToString
                ' Captured before the list is rebuilt so the earlier choice can be reselected when
                ' the new list still offers it. Selecting in the rebuilt list re-enters this
                ' handler when not muted, and that updates m_BoardThickness.
                Dim strSaved As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                ' intNumberOfBoardLayers comes from the spec prefix parsed in PopulateControls. A
                ' weight other than these two leaves the thickness list empty with no selection.
                Select Case m_CopperWeight
                    Case "0.5 oz"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                ' Example: 0.5 oz on a 2-layer board gives the list ["0.062 in"];
                                ' a saved "0.062 in" is reselected, and anything else falls back
                                ' to index 0.
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                'Restore board thickness after adding items
                                If cboSelectBoardThickness.Items.IndexOf(strSaved) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSaved
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                        End Select

                    Case "1.0 oz"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                'Restore board thickness after adding items
                                If cboSelectBoardThickness.Items.IndexOf(strSaved) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSaved
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                ' Layer counts other than 1, 2, 4 and 6 get "0.093 in" under 1.0
                                ' oz; for example an 8-layer board ends with just that one entry
                                ' selected.
                                cboSelectBoardThickness.Items.Add("0.093 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                        End Select

                        'Enable the board thickness combo box
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                End Select

                '----
            Case "cboSelectSurfaceFinish"
                'Customer selected the surface finish
                m_SurfaceFinish = c.SelectedItem.ToString

            Case "cboSilkScreenColorBottom"
                'Customer selected the silkscreen color bottom of board
                m_SilkScreenColorBottom = c.SelectedItem.ToString()

            Case "cboSilkScreenColorTop"
                'Customer selected the silkscreen color top of board
                m_SilkScreenColorTop = c.SelectedItem.ToString

            Case "cboSolderMaskBottom"
                'Customer selected the solder mask for the bottom of the board
                m_SolderMaskBottom = c.SelectedItem.ToString
                ' Top and bottom mask are kept equal on a user change; the restore path in
                ' LoadDFMControlFromFormReport is the only place they can differ.
                m_SolderMaskTop = m_SolderMaskBottom

                ' "None" drops the HAL finish and reselects the first finish, which runs the
                ' handler and updates m_SurfaceFinish. Any other mask puts HAL back at the front
                ' of the list.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If

                'Duplicate change
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = c.SelectedItem
                blnDontRespond = False

            Case "cboSolderMaskTop"
                'Customer selected the solder mask for the top of the board
                m_SolderMaskTop = c.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop

                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If

                'Duplicate change
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = c.SelectedItem
                blnDontRespond = False

        End Select


    End Sub

    ''' <summary>
    ''' Holds the layer count as label text, which can come from the saved report.
    ''' intNumberOfBoardLayers holds the integer parsed from the spec, and the two can differ.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property

    ''' <summary>
    ''' Each backing field holds the text of a combo's selected item; only the handler,
    ''' PopulateControls and the mask restore write them, since the properties are read-only.
    ''' </summary>
    Private m_BoardThickness As String = ""
    Public ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property

    Private m_CopperWeight As String = ""
    Public ReadOnly Property CopperWeight() As String
        Get
            Return m_CopperWeight
        End Get
    End Property

    Private m_SurfaceFinish As String = ""
    Public ReadOnly Property SurfaceFinish() As String
        Get
            Return m_SurfaceFinish
        End Get
    End Property

    Private m_SilkScreenColorTop As String = ""
    Public ReadOnly Property SilkScreenColorTop() As String
        Get
            Return m_SilkScreenColorTop
        End Get
    End Property

    ''' <summary>
    ''' Equal to SolderMaskBottom after any user change, because the handler mirrors the two sides.
    ''' </summary>
    Private m_SolderMaskTop As String = ""
    Public ReadOnly Property SolderMaskTop() As String
        Get
            Return m_SolderMaskTop
        End Get
    End Property

    Private m_SilkScreenColorBottom As String = ""
    Public ReadOnly Property SilkScreenColorBottom() As String
        Get
            Return m_SilkScreenColorBottom
        End Get
    End Property


    Private m_SolderMaskBottom As String = ""
    Public ReadOnly Property SolderMaskBottom() As String
        Get
            Return m_SolderMaskBottom
        End Get
    End Property

    Private Sub SCCM_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The order matters: handlers first, then defaults with the handler muted, then saved values
    ''' with it live so their side effects run, then status and buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        'Get the selected spec
        strSelectedSpec = GetSelectedSpec()

        'Populate the controls
        PopulateControls()

        Dim xmlDoc As New System.Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        ' The section path is the same one UpdateFormReport writes, so values saved there are
        ' found here.
        Dim thisNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")

        ' When the lookup yields the document root itself, no saved values are applied and only
        ' the post-load steps run.
        If thisNode Is xmlDoc.DocumentElement Then GoTo PostLoad

        If thisNode.HasChildNodes Then

            For Each cn As System.Xml.XmlNode In thisNode.ChildNodes

                ' Setting SelectedItem here fires the handlers, so element order matters. A later
                ' CopperWeight rebuilds the thickness list.
                Select Case cn.Name
                    Case "BoardThickness"
                        ' Runs the handler, which sets m_BoardThickness; a CopperWeight element
                        ' read afterwards rebuilds the list and keeps this value when it is still
                        ' offered.
                        If cn.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = cn.InnerText
                    Case "CopperWeight"
                        If cn.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = cn.InnerText
                    Case "NumberOfBoardLayers"
                        ' Only the label changes here; intNumberOfBoardLayers keeps the value
                        ' parsed from the spec, so the thickness rules in the copper-weight case
                        ' still use the spec's count.
                        If cn.InnerText <> "" Then lblNumberOfBoardLayers.Text = cn.InnerText
                    Case "SurfaceFinish"
                        If cn.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = cn.InnerText
                    Case "SilkScreenColorTop"
                        If cn.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = cn.InnerText
                    Case "SilkScreenColorBottom"
                        If cn.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = cn.InnerText
                    Case "SolderMaskTop"
                        ' The handler is muted while each saved mask is restored, so a restored
                        ' mask does not mirror to the other side or reset the surface finish,
                        ' and the backing field is set here instead.
                        If cn.InnerText <> "" Then
                            blnDontRespond = True
                            cboSolderMaskTop.SelectedItem = cn.InnerText
                            ' Read back from the combo rather than from the XML text, so the field
                            ' holds whatever the combo actually selected.
                            m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
                            blnDontRespond = False
                        End If
                    Case "SolderMaskBottom"
                        If cn.InnerText <> "" Then
                            blnDontRespond = True
                            cboSolderMaskBottom.SelectedItem = cn.InnerText
                            m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
                            blnDontRespond = False
                        End If

                    ' An unknown element shows one error box per element, and loading continues
                    ' with the next child.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;",
                                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

            Next

        End If

PostLoad:

        ' Taken after the saved values are replayed, so it reflects a saved layer count when
        ' present and the spec prefix otherwise.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

        'Set the status of this DFM control
        DFMStatus = "OK"
        'Set the property in Quote to enable the following buttons
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Property names and values are passed as plain strings, so they must match what the quote
        ' side expects.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Example: finishes ["HAL Lead Free", "X"] with "X" selected become ["X"], with index 0
    ''' selected again. The Count test treats any nonzero count as True and guards against
    ''' SelectedIndex = 0 on an empty list.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()

        'Remove the HAL surface finish from the surface finish list
        Dim intHALIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intHALIndex <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(intHALIndex)
        End If
        ' Selecting index 0 happens whether or not HAL was present or selected, and it runs the
        ' handler, which updates m_SurfaceFinish.
        If cboSelectSurfaceFinish.Items.Count Then cboSelectSurfaceFinish.SelectedIndex = 0
    End Sub

    Private Sub AddHALSurfaceFinish()
        'add the HAL surface finish to the surface finish list
        Dim intHALIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        ' Inserted only when absent, so repeated non-None mask choices never duplicate it; the
        ' current selection is left alone.
        If intHALIndex = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' The handler is muted for the whole method, so none of the selections made here reach the
    ''' backing fields until they are copied at the end.
    ''' </summary>
    Private Sub PopulateControls()

        blnDontRespond = True

        ' This local hides the field of the same name and is filled by its own GetSelectedSpec
        ' call below.
        Dim strSelectedSpec As String

        ' "None" is put back only when a list already had items, keeping it at index 0 ahead of
        ' the process names; an empty list gets only the process names.
        If cboSilkScreenColorTop.Items.Count <> 0 Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If cboSilkScreenColorBottom.Items.Count <> 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        If cboSolderMaskTop.Items.Count <> 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If cboSolderMaskBottom.Items.Count <> 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        ' An empty array has upper bound -1, so nothing is added.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If

        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        ' Extended and Advanced replace this list below with two fixed thicknesses.
        If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If

        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        'Set number of board layers
        Dim intIndexOfL As Integer
        strSelectedSpec = GetSelectedSpec()


        ' The layer count is the text before the first uppercase L. Example: in
        ' "1LayerCopperOnTopWithMask" the L is at index 1, so Substring(0, 1) gives "1" and the
        ' count is 1.
        intIndexOfL = strSelectedSpec.IndexOf("L"c)
        If intIndexOfL <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, intIndexOfL)
            Try
                ' A non-numeric prefix makes CInt throw: the message is shown, the label keeps the
                ' text and intNumberOfBoardLayers is left unchanged.
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                           "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""",
                           "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Needs at least one surface finish; SelectedIndex = 0 on an empty list throws.
        cboSelectSurfaceFinish.SelectedIndex = 0
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        Select Case Me.RuleSetName
            Case "Standard"
                lblInstruction.Text = ""

                ' Relies on "None" being in the list, which holds only when the list had items
                ' before PopulateControls cleared it.
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = False

                If cboSilkScreenColorTop.Items.Count < 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                ' Standard locks thickness and copper weight to the first entries of their
                ' configured lists.
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False

                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        ' Index 1 is the first mask process when "None" sits at index 0; at least
                        ' one mask process is needed or this throws.
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedItem = "None"
                        cboSolderMaskBottom.Enabled = False
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cboSolderMaskTop.SelectedItem = "None"
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select

                '---Extended and Advanced
            Case "Extended", "Advanced"
                lblInstruction.Text = ""
                'Populate the board thickness options
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                cboSelectBoardThickness.Items.Add("0.062 in")
                cboSelectBoardThickness.Items.Add("0.093 in")
                cboSelectBoardThickness.Enabled = True
                cboSelectBoardThickness.SelectedIndex = 0

                If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
                cboSelectCopperWeight.Items.Add("0.5 oz")
                cboSelectCopperWeight.Items.Add("1.0 oz")
                cboSelectCopperWeight.Enabled = True
                cboSelectCopperWeight.SelectedIndex = 1

                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True

                ' Top silkscreen is enabled only when a real color exists besides the first entry.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedItem = "None"
                        cboSolderMaskBottom.Enabled = False
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cboSolderMaskTop.SelectedItem = "None"
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select

                '----
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;",
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        'Match member private variables to form values
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        ' Matches the "None" selected for bottom silkscreen in every rule set branch above.
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString


        ' Reached only if nothing above threw; otherwise the flag stays True and the handler
        ' ignores every later change.
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        'See if there is an event name passed
        Dim strEventName As String = ""
        ' The event name is the trimmed text before the first comma; for example "Refresh, 3"
        ' gives "Refresh". Without a comma the whole argument is used untrimmed.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strEventArguments() As String = DoDFM_EventArgument.Split(","c)
            strEventName = strEventArguments(0).Trim
        Else
            strEventName = DoDFM_EventArgument
        End If


    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim XmlDoc As New System.Xml.XmlDocument
        XmlDoc = GetXMLDocument(XMZFormName)
        Dim CommonInfoNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(XmlDoc, "DFMRules, General_PCB_Info")
        ' When the section isn't found the method returns without saving anything.
        If CommonInfoNode Is XmlDoc.DocumentElement Then Exit Sub

        'If the node has child nodes, erase them
        If CommonInfoNode.HasChildNodes Then
            Dim node As System.Xml.XmlNode
            ' The count is taken once because ChildNodes is live and shrinks with each removal, so
            ' removing the first child that many times empties the section.
            Dim length As Integer = CommonInfoNode.ChildNodes.Count
            For intLoop = 0 To length - 1
                node = CommonInfoNode.FirstChild
                CommonInfoNode.RemoveChild(node)
            Next
        End If

        'Update the form report from the controls
        Dim xmlBoardThickness As System.Xml.XmlNode = XmlDoc.CreateElement("BoardThickness")
        xmlBoardThickness.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlBoardThickness)

        Dim xmlCopperWeight As System.Xml.XmlNode = XmlDoc.CreateElement("CopperWeight")
        xmlCopperWeight.InnerText = Me.cboSelectCopperWeight.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlCopperWeight)

        Dim xmlNumberOfBoardLayers As System.Xml.XmlNode = XmlDoc.CreateElement("NumberOfBoardLayers")
        ' The layer count is taken from the label, so a count loaded from an earlier report is
        ' written back as it was.
        xmlNumberOfBoardLayers.InnerText = Me.lblNumberOfBoardLayers.Text
        CommonInfoNode.AppendChild(xmlNumberOfBoardLayers)

        Dim xmlSurfaceFinish As System.Xml.XmlNode = XmlDoc.CreateElement("SurfaceFinish")
        xmlSurfaceFinish.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlSurfaceFinish)

        Dim xmlSilkScreenColorTop As System.Xml.XmlNode = XmlDoc.CreateElement("SilkScreenColorTop")
        xmlSilkScreenColorTop.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlSilkScreenColorTop)

        Dim xmlSilkScreenColorBottom As System.Xml.XmlNode = XmlDoc.CreateElement("SilkScreenColorBottom")
        xmlSilkScreenColorBottom.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlSilkScreenColorBottom)

        Dim xmlSolderMaskTop As System.Xml.XmlNode = XmlDoc.CreateElement("SolderMaskTop")
        xmlSolderMaskTop.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlSolderMaskTop)

        Dim xmlSolderMaskBottom As System.Xml.XmlNode = XmlDoc.CreateElement("SolderMaskBottom")
        xmlSolderMaskBottom.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString
        CommonInfoNode.AppendChild(xmlSolderMaskBottom)

        ' The whole document goes out as one string: the form name, a pipe, then the XML.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XmlDoc.InnerXml)

    End Sub


End Class
