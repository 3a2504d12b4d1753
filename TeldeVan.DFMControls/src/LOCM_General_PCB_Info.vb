''' <summary>
''' Presents a board's general PCB options (layer count, thickness, copper weight, surface finish,
''' and silkscreen and solder mask per side) as combo boxes. It limits the choices by rule set and
''' selected spec, and round-trips them through the General_PCB_Info section of the form's XML
''' report. LoadDFMControlFromFormReport drives the flow: it wires the change handler once, then
''' calls PopulateControls to rebuild every list and default with events muted. It then replays the
''' saved XML values so the handler applies its dependent rules as each one is selected. The m_
''' fields mirror the current selections and back the read-only properties, and UpdateFormReport
''' writes the combos back into the same XML section and hands the document on for saving.
''' </summary>
Public Class LOCM_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Makes AddEventHandlers run only on the first load; attaching again on each reload would make
    ''' one selection run cboCB_SelectedIndexChanged once per attachment.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once, so PopulateControls and the solder
    ''' mask mirroring can set selections without triggering the dependent rules.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    ''' <summary>
    ''' Spec text taken at load time; PopulateControls reads the spec again into its own local of
    ''' the same name.
    ''' </summary>
    Dim strSelectedSpec As String = ""
    'Returned Values
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

    ''' <summary>
    ''' All seven combos share one handler that branches on the sender's Name, so a renamed combo no
    ''' longer matches its case.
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

    ''' <summary>
    ''' Copies the new selection into the matching m_ field and applies dependent rules. Copper
    ''' weight rebuilds the thickness list, and a change to either solder mask is mirrored to the
    ''' other side and adds or removes HAL Lead Free among the surface finishes.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        If blnDontRespond Then Exit Sub

        ' The cast holds because AddEventHandlers attaches only combos; each case below calls
        ' ToString on SelectedItem, so the sender needs a selection.
        Dim cb As ComboBox = DirectCast(sender, ComboBox)
        Dim n As String = cb.Name
        Select Case n
            Case "cboSelectBoardThickness"
                m_BoardThickness = cb.SelectedItem.ToString

                Select Case RuleSetName
                    Case "Standard"
                        'Nothing to do
                    Case "Extended"
                        'Nothing to do
                    Case Else
                End Select
            Case "cboSelectCopperWeight"
                m_CopperWeight = cb.SelectedItem.ToString

                ' Keeps the thickness chosen before the clear, because selecting an entry in the
                ' rebuilt list fires this handler for the thickness combo and overwrites
                ' m_BoardThickness.
                Dim tempThickNess As String = m_BoardThickness

                'Clear thickness combo
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()

                'Determine which thickness should be available based on copper weight and number of layers
                Select Case m_CopperWeight
                    Case "35 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                ' The earlier thickness is kept only if the new list still offers
                                ' it; otherwise the first entry is selected.
                                If cboSelectBoardThickness.Items.IndexOf(tempThickNess) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = tempThickNess
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Select
                    Case "70 µm"
                        ' Example: 70 µm on a 1-layer board with "0,8 mm" chosen before gives "1,6
                        ' mm" and "2,0 mm"; "0,8 mm" is not found, so index 0 ("1,6 mm") is
                        ' selected. An 8-layer board gets only "1,8 mm".
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(tempThickNess) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = tempThickNess
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case 8
                                cboSelectBoardThickness.Items.Add("1,8 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Select
                        ' With one thickness there is nothing to choose, so the combo is disabled;
                        ' with two it is enabled. Example: 8 layers at 70 µm disables it.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                End Select
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cb.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cb.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cb.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cb.SelectedItem.ToString
                ' After a change in either solder mask combo, both m_ fields hold the same value;
                ' PopulateControls can leave them different because the handler is muted there.
                m_SolderMaskTop = m_SolderMaskBottom
                'Add or remove HAL depending on board color
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                'update other combo box without firing change event on it
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cb.SelectedItem
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cb.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                'Add or remove HAL depending on board color
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                'update other combo box without firing change event on it
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cb.SelectedItem
                blnDontRespond = False

            Case Else
        End Select
    End Sub

#Region "Define Returned Values"
    ''' <summary>
    ''' Each property returns the string last recorded by PopulateControls or the handler;
    ''' NumberOfBoardLayers can also come from the report file during load.
    ''' </summary>
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property
    Public ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property
    Public ReadOnly Property CopperWeight() As String
        Get
            Return m_CopperWeight
        End Get
    End Property
    Public ReadOnly Property SurfaceFinish() As String
        Get
            Return m_SurfaceFinish
        End Get
    End Property
    Public ReadOnly Property SilkScreenColorTop() As String
        Get
            Return m_SilkScreenColorTop
        End Get
    End Property
    Public ReadOnly Property SolderMaskTop() As String
        Get
            Return m_SolderMaskTop
        End Get
    End Property
    Public ReadOnly Property SilkScreenColorBottom() As String
        Get
            Return m_SilkScreenColorBottom
        End Get
    End Property
    Public ReadOnly Property SolderMaskBottom() As String
        Get
            Return m_SolderMaskBottom
        End Get
    End Property
#End Region

    Private Sub LOCM_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Called each time the step is loaded. The order matters: handlers first, then
    ''' PopulateControls (muted, sets defaults), then saved values applied with events live so the
    ''' copper weight and solder mask rules run as each value is set.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()

        'Insert available options to combo boxes
        PopulateControls()

        'Get report file XMLDoc object
        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        'Get General_PCB_Info node
        Dim CNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")

        ' A node that is the document element is treated as no General_PCB_Info section, so the
        ' defaults from PopulateControls stand.
        If Not CNode Is xmlDoc.DocumentElement Then
            If CNode.HasChildNodes Then
                'For each child node
                Dim strSavedThickness As String = ""

                ' Each stored value is applied by selecting it in its combo, which fires the
                ' handler and updates the m_ field. A value equal to the current selection raises
                ' no SelectedIndexChanged: a saved "35 µm" that is already selected leaves the
                ' thickness list as PopulateControls built it. Empty text keeps the default.
                For Each childNode As Xml.XmlNode In CNode.ChildNodes
                    'Select Case based on Name of childNode
                    Select Case childNode.Name
                        Case "BoardThickness"
                            If childNode.InnerText <> "" Then
                                strSavedThickness = childNode.InnerText
                            End If
                        Case "CopperWeight"
                            If childNode.InnerText <> "" Then
                                cboSelectCopperWeight.SelectedItem = childNode.InnerText
                            End If
                        ' The layer count from the file replaces the label and
                        ' m_NumberOfBoardLayers, but intNumberOfBoardLayers, which drives the
                        ' thickness rules, keeps the value parsed from the spec.
                        Case "NumberOfBoardLayers"
                            If childNode.InnerText <> "" Then
                                lblNumberOfBoardLayers.Text = childNode.InnerText
                                m_NumberOfBoardLayers = childNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If childNode.InnerText <> "" Then
                                cboSelectSurfaceFinish.SelectedItem = childNode.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If childNode.InnerText <> "" Then
                                cboSilkScreenColorTop.SelectedItem = childNode.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If childNode.InnerText <> "" Then
                                cboSilkScreenColorBottom.SelectedItem = childNode.InnerText
                            End If
                        ' Each solder mask selection is mirrored to the other side, so whichever
                        ' of the two nodes comes later in the file sets both. UpdateFormReport
                        ' writes SolderMaskTop first, so SolderMaskBottom decides for files it
                        ' wrote.
                        Case "SolderMaskTop"
                            If childNode.InnerText <> "" Then
                                cboSolderMaskTop.SelectedItem = childNode.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If childNode.InnerText <> "" Then
                                cboSolderMaskBottom.SelectedItem = childNode.InnerText
                            End If
                        ' An unknown child name shows an alert, and the loop goes on with the next
                        ' node.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Next
                ' Thickness is selected after copper weight, which rebuilds the thickness list.
                If strSavedThickness <> "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If
            End If
        End If


        'Set DFMStatus
        DFMStatus = "OK"
        'Set the Next, Previous, and Float buttons
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Status and button states are set the same way whether or not a saved section was found.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Removing HAL Lead Free may drop the selected finish, so the first remaining finish is
    ''' selected; with events live, this also updates m_SurfaceFinish through the handler.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        'Find Index for HAL surface finish; delete if exists
        Dim intIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex <> -1 Then cboSelectSurfaceFinish.Items.RemoveAt(intIndex)

        'Force combo to select the first surface finish
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Inserting at index 0 puts HAL Lead Free at the head of the list without selecting it. The
    ''' IndexOf check prevents a duplicate when non-None masks are chosen one after another.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        'Find Index for HAL surface finish; add if not exists
        Dim intIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every list from the shared arrays, derives the layer count from the spec, then
    ''' applies rule-set defaults and locks. Runs with blnDontRespond True so no handler rules fire,
    ''' and copies the m_ fields from the combos at the end.
    ''' </summary>
    Private Sub PopulateControls()
        'RuleSetName = Standard, Extended, BralaRel
        Dim strSelectedSpec As String
        Dim intSelectedSpec As Integer
        blnDontRespond = True
        'Silk screen color: None should be on by default.
        If cboSilkScreenColorTop.Items.Count <> 0 Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If cboSilkScreenColorBottom.Items.Count <> 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        'Solder mask: None should be on by default.
        If cboSolderMaskTop.Items.Count <> 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If cboSolderMaskBottom.Items.Count <> 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        'Load Available Combobox Options
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            ' Top and bottom mask combos receive the same entries in the same order, which the
            ' handler's top/bottom mirroring relies on.
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        'Board thickness
        If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        'Cu Weight
        If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If

        'Surface finishes
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        strSelectedSpec = GetSelectedSpec()

        'Begin setting default values, and limiting choices according to specs
        intSelectedSpec = strSelectedSpec.IndexOf("L"c)
        If intSelectedSpec <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, intSelectedSpec)
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.CrLf & ControlChars.CrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If

        ' The first finish is the default, and the combo is enabled only when there is more than
        ' one finish to choose.
        cboSelectSurfaceFinish.SelectedIndex = 0 'Default to the first surface finish
        If cboSelectSurfaceFinish.Items.Count > 1 Then cboSelectSurfaceFinish.Enabled = True Else cboSelectSurfaceFinish.Enabled = False

        Select Case RuleSetName
            ' Standard fixes thickness and copper weight to the first array entries and disables
            ' them, along with the bottom silkscreen and both masks. The top silkscreen is set to
            ' its first entry without changing whether it is enabled.
            Case "Standard"
                'Board Thickness
                'Copper Weight
                'SolderMask Processes
                'SilkScreen Processes
                lblInstruction.Text = "" 'No instruction should be necessary - only one possible thickness
                ' The bottom silkscreen is fixed to None in every rule set, which is why
                ' m_SilkScreenColorBottom is set to "None" directly below.
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = False
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                'Select the first board thickness and copper weight
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False

                ' Index 1 is the first entry after "None", the first solder mask process. A
                ' top-copper single-layer spec masks only the top, a bottom-copper one only the
                ' bottom, and any other spec both sides; WithMask and WithoutMask are treated
                ' alike. Events are muted, so no HAL rule or mirroring is applied here.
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
                    Case Else '2,4,6,8 layer
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select

            ' Extended replaces the copper list with 35 µm and 70 µm, defaulting to 35 µm, and
            ' offers the same thicknesses as the handler's 35 µm branch. Example: a 2-layer board
            ' gets "0,8 mm" and "1,6 mm" with "1,6 mm" selected; 4, 6 or 8 layers get only "1,6
            ' mm", locked.
            Case "Extended"
                'Board Thickness many options
                'Copper Weight 35 and 70
                'SolderMask Processes
                'SilkScreen Processes
                lblInstruction.Text = ""
                cboSelectCopperWeight.Enabled = True
                If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0

                cboSelectBoardThickness.Enabled = True
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                Select Case intNumberOfBoardLayers
                    Case 1, 2
                        cboSelectBoardThickness.Items.Add("0,8 mm")
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 1
                        cboSelectBoardThickness.Enabled = True
                    Case 4, 6, 8
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 0
                        cboSelectBoardThickness.Enabled = False
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Select

                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
                ' The top silkscreen is enabled only when at least one process follows "None" in
                ' its list.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0 'Default to None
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

            ' BralaRel and unknown rule sets only pick default entries and leave each combo's
            ' enabled state as it was.
            Case "BralaRel" 'Not implemented yet
                'Board Thickness many options
                'Copper Weight 35 and 70
                'SolderMask Processes
                'SilkScreen Processes
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        'Set return values to be accessible by other forms/controls
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        ' If the spec had no L, this is the label's earlier text.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Takes the trimmed text before the first comma as the item to process; "Thickness, 2" gives
    ''' "Thickness", and text without a comma is used whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, _
                                           ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strProcessWhat As String = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim sa() As String = DoDFM_EventArgument.Split(","c)
            strProcessWhat = sa(0).Trim
        Else
            strProcessWhat = DoDFM_EventArgument
        End If

    End Sub

    ''' <summary>
    ''' Store nodes with their inner text
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlDoc As New Xml.XmlDocument
        'Get report file XMLDoc object
        xmlDoc = GetXMLDocument(XMZFormName)

        'Get General_PCB_Info node
        Dim CNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' Without a General_PCB_Info section, nothing is written or saved.
        If CNode Is xmlDoc.DocumentElement Then Exit Sub

        Dim childBoardThickness, childCopperWeight, childNumberOfBoardLayers, childSurfaceFinish, childSilkScreenColorTop, childSilkScreenColorBottom, childSolderMaskTop, childSolderMaskBottom As Xml.XmlNode

        'delete existing nodes
        If CNode.HasChildNodes Then
            ' ChildNodes.Count is read once when the loop starts, so removing FirstChild that many
            ' times empties the node even though the collection shrinks on each pass.
            For intLoop = 0 To CNode.ChildNodes.Count - 1
                Dim n As Xml.XmlNode = CNode.FirstChild
                CNode.RemoveChild(n)
            Next
        End If

        'Save the UI Values

        'BoardThickness
        childBoardThickness = xmlDoc.CreateElement("BoardThickness")
        ' Values are read from the combos, not the m_ fields. BoardThickness is written before
        ' CopperWeight, which is harmless because loading applies the saved thickness only after
        ' the copper weight has rebuilt the list.
        childBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        CNode.AppendChild(childBoardThickness)

        'CopperWeight
        childCopperWeight = xmlDoc.CreateElement("CopperWeight")
        childCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        CNode.AppendChild(childCopperWeight)

        'NumberOfBoardLayers
        childNumberOfBoardLayers = xmlDoc.CreateElement("NumberOfBoardLayers")
        ' The label text is saved so a reload can restore the layer count shown.
        childNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        CNode.AppendChild(childNumberOfBoardLayers)

        'SurfaceFinish
        childSurfaceFinish = xmlDoc.CreateElement("SurfaceFinish")
        childSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        CNode.AppendChild(childSurfaceFinish)

        'SilkScreenColorTop
        childSilkScreenColorTop = xmlDoc.CreateElement("SilkScreenColorTop")
        childSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        CNode.AppendChild(childSilkScreenColorTop)

        'SilkScreenColorBottom
        childSilkScreenColorBottom = xmlDoc.CreateElement("SilkScreenColorBottom")
        childSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        CNode.AppendChild(childSilkScreenColorBottom)

        'SolderMaskTop
        childSolderMaskTop = xmlDoc.CreateElement("SolderMaskTop")
        childSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        CNode.AppendChild(childSolderMaskTop)

        'SolderMaskBottom
        childSolderMaskBottom = xmlDoc.CreateElement("SolderMaskBottom")
        childSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        CNode.AppendChild(childSolderMaskBottom)


        ' The form name and the full XML text are joined with "|" into one SaveXMZFile value, so
        ' the document is passed on as a whole, not just this section.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub
End Class
