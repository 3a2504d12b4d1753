''' <summary>
''' Lets the user pick the general parameters of a printed circuit board: layer count, board
''' thickness, copper weight, surface finish, and silk screen and solder mask per side. It also
''' stores these choices in the General_PCB_Info node of an XML form report.
''' LoadDFMControlFromFormReport attaches the combo handlers once and calls PopulateControls to fill
''' every list and apply the defaults of the rule set. It then replays the saved values through the
''' live handlers, so the copper weight rebuilds the thickness list and the mask adds or removes
''' "HAL Lead Free". UpdateFormReport writes the current selections back and passes the whole
''' document on through SetEZPCBQuoteProperty. The blnDontRespond flag is shared by PopulateControls
''' and the handler, and it keeps selections made in code from setting off the handler's side
''' effects.
''' </summary>
Public Class AMEU_General_PCB_Info
    Inherits DFMUserControl
    'Standard for DFM Controls
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. PopulateControls sets it for its
    ''' whole run, and each solder-mask branch sets it while it mirrors the other mask combo, so the
    ''' mirrored change does not bounce back.
    ''' </summary>
    Private blnDontRespond As Boolean = False

    ''' <summary>
    ''' Set from GetSelectedSpec on each load. PopulateControls declares a local of the same name
    ''' and reads the spec again, so this field is not what PopulateControls uses.
    ''' </summary>
    Private strSelectedSpec As String = ""
    ''' <summary>
    ''' All seven combos are routed to the one handler, which tells them apart by control Name. This
    ''' runs only once per instance, guarded by blnMeLoadedAlready; attaching again would run the
    ''' handler twice for every change.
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
    ''' Backing values for the read-only properties. PopulateControls fills them all at the end of
    ''' its run, and afterwards the handler keeps each one in step with its combo. The layer count
    ''' is copied from the label, not from a combo.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        If blnDontRespond = True Then Exit Sub
        ' Matching uses the designer control names, so renaming a combo sends its events to no
        ' branch and its field stops updating.
        Dim strComboBox As String = CType(sender, ComboBox).Name
        Select Case strComboBox
            Case "cboSelectBoardThickness"
                m_BoardThickness = CType(sender, ComboBox).SelectedItem.ToString()
                Select Case RuleSetName
                    Case "Standard"

                    Case "Extended"

                End Select

            Case "cboSelectCopperWeight"
                m_CopperWeight = CType(sender, ComboBox).SelectedItem.ToString()
                ' The current thickness is kept before the list is cleared, so it can be selected
                ' again if the rebuilt list still offers it. For example, on 2 layers with "1,6
                ' mm" selected, a switch to "70 µm" keeps "1,6 mm". With "0,8 mm" selected, the
                ' same switch falls back to index 0, which is "1,6 mm".
                Dim strOriginalBoardThickness As String = m_BoardThickness
                ' Handlers are active here, so each SelectedItem or SelectedIndex set below
                ' re-enters this method through the cboSelectBoardThickness branch. That is how
                ' m_BoardThickness follows the rebuilt list.
                If Not cboSelectBoardThickness.Items.Count = 0 Then cboSelectBoardThickness.Items.Clear()
                Select Case m_CopperWeight
                    Case "35 µm"
                        ' intNumberOfBoardLayers comes from the spec prefix parsed in
                        ' PopulateControls. For 35 µm, 1 or 2 layers offer 0,8 and 1,6 mm, and 4,
                        ' 6 or 8 layers offer only 1,6 mm.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                If Not cboSelectBoardThickness.Items.IndexOf(strOriginalBoardThickness) = -1 Then
                                    cboSelectBoardThickness.SelectedItem = strOriginalBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            ' With a single option there is nothing to keep, so index 0 is forced
                            ' whatever thickness was selected before.
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0

                            ' Any other layer count leaves the thickness list empty and shows the
                            ' programmer alert.
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    ' The 70 µm table: 1 or 2 layers offer 1,6 and 2,0 mm, 4 or 6 layers offer 1,6
                    ' mm, and 8 layers offer 1,8 mm.
                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If Not cboSelectBoardThickness.Items.IndexOf(strOriginalBoardThickness) = -1 Then
                                    cboSelectBoardThickness.SelectedItem = strOriginalBoardThickness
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
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                        ' In this branch the combo is enabled only when there is a real choice.
                        ' For example, 2 layers give two items and stay editable, while 8 layers
                        ' give one item and the combo is locked.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                End Select

            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = CType(sender, ComboBox).SelectedItem.ToString()

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = CType(sender, ComboBox).SelectedItem.ToString()

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = CType(sender, ComboBox).SelectedItem.ToString()

            ' Both sides always share one mask value, so the top field is updated directly here. A
            ' "None" mask removes the HAL finish option, and any other mask puts it back.
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = CType(sender, ComboBox).SelectedItem.ToString()
                m_SolderMaskTop = m_SolderMaskBottom
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Suppressing the handler here stops the top branch from running the HAL step
                ' again and mirroring back to the bottom. m_SolderMaskTop was already set above.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = CType(sender, ComboBox).SelectedItem
                blnDontRespond = False

            ' This is the same mirroring as the bottom branch, with the roles swapped.
            Case "cboSolderMaskTop"
                m_SolderMaskTop = CType(sender, ComboBox).SelectedItem.ToString()
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = CType(sender, ComboBox).SelectedItem
                blnDontRespond = False

        End Select
    End Sub
    ''' <summary>
    ''' Each property returns the last value recorded by PopulateControls, the handler or the report
    ''' load. NumberOfBoardLayers is the label text, for example "1".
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

    Private Sub AMEU_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Runs each time the control is loaded from a report. It rebuilds all lists with their
    ''' defaults, then applies the saved values, then reports the step as OK and sets the wizard
    ''' buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        'Standard for DFM Controls
        If blnMeLoadedAlready = False Then
            AddEventHandlers()

            blnMeLoadedAlready = True
        End If
        strSelectedSpec = GetSelectedSpec()

        ' PopulateControls clears and refills every combo, so it must come before the saved values
        ' are applied. In the opposite order the saved selections would be wiped.
        PopulateControls()
        Dim objDoc As New System.Xml.XmlDocument
        objDoc = GetXMLDocument(XMZFormName)

        Dim objReportNode As System.Xml.XmlNode
        objReportNode = XMLReportFile.GetXMLNode(objDoc, "DFMRules, General_PCB_Info")
        ' A lookup that returns the document element itself is treated as meaning there is no
        ' General_PCB_Info node, and the defaults stay in place.
        If Not (objReportNode Is objDoc.DocumentElement) Then
            If objReportNode.HasChildNodes = True Then
                ' Saved values are set with handlers active, so their order matters.
                ' CopperWeight rebuilds the thickness list, so the saved thickness is selected
                ' after the loop. The mask nodes come after SurfaceFinish, so a saved "None" mask
                ' resets the finish to the first entry.
                Dim strSavedThickness As String = ""
                ' Each saved value is applied by setting SelectedItem, which matches the stored
                ' text against the list items. Unknown element names raise the programmer alert
                ' instead of being ignored.
                For Each n As System.Xml.XmlNode In objReportNode.ChildNodes
                    Select Case n.Name
                        Case "BoardThickness"
                            'Please mod GetSelectedSpec upon dev of new standard.
                            If Not n.InnerText = "" Then
                                ' Consider a 2-layer board saved with "2,0 mm" and "70 µm". The
                                ' "2,0 mm" item exists only after the 70 µm rebuild, so it is
                                ' selected once the loop ends.
                                strSavedThickness = n.InnerText
                            End If

                        Case "CopperWeight"
                            If Not n.InnerText = "" Then
                                cboSelectCopperWeight.SelectedItem = n.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If Not n.InnerText = "" Then
                                ' Only the label and the field change here. intNumberOfBoardLayers
                                ' keeps the value parsed from the spec, so the thickness tables
                                ' still follow the spec's layer count.
                                lblNumberOfBoardLayers.Text = n.InnerText
                                m_NumberOfBoardLayers = n.InnerText
                            End If
                        Case "SurfaceFinish"
                            If Not n.InnerText = "" Then
                                cboSelectSurfaceFinish.SelectedItem = n.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If Not n.InnerText = "" Then
                                cboSilkScreenColorTop.SelectedItem = n.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If Not n.InnerText = "" Then
                                cboSilkScreenColorBottom.SelectedItem = n.InnerText
                            End If
                        Case "SolderMaskTop"
                            If Not n.InnerText = "" Then
                                cboSolderMaskTop.SelectedItem = n.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If Not n.InnerText = "" Then
                                cboSolderMaskBottom.SelectedItem = n.InnerText
                            End If
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                If Not strSavedThickness = "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If
            End If
        End If
        'End: load saved values

        DFMStatus = "OK"
        ' The step is marked OK and Next is enabled without checking any selection, so leaving
        ' this page does not depend on what was chosen.
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' Resets the finish to the first entry even when "HAL Lead Free" was not in the list, so any
    ''' "None" mask selection also resets the finish. For example, with the list [HAL Lead Free, X]
    ''' and X selected, choosing "None" leaves [X] with index 0, which is X.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim intRemoveAtIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If Not intRemoveAtIndex = -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(intRemoveAtIndex)
        End If
        If Not cboSelectSurfaceFinish.Items.Count = 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Puts "HAL Lead Free" back at the head of the list when it is absent. It does not set the
    ''' selection itself.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim intInsertAtIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intInsertAtIndex = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub
    ''' <summary>
    ''' Runs entirely with blnDontRespond set, so no thickness rebuild, HAL change or mask mirroring
    ''' happens while the lists are being filled. The m_ fields are read from the combos at the end
    ''' instead, and the Finally block re-enables the handler even if something throws.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True
        Try
        If Not cboSilkScreenColorTop.Items.Count = 0 Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If Not cboSilkScreenColorBottom.Items.Count = 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If

        ' When the list had items, it restarts with "None" at index 0, so the first
        ' SolderMaskProcesses entry lands at index 1. That is the entry the SelectedIndex = 1
        ' lines below select.
        If Not cboSolderMaskTop.Items.Count = 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If Not cboSolderMaskBottom.Items.Count = 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")

        End If


        ' An empty array has an upper bound of -1 and is skipped. Each entry goes into both the
        ' top and bottom lists, so the two sides offer the same options.
        If Not (SilkScreenProcesses.GetUpperBound(0) < 0) Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If

        If Not (SolderMaskProcesses.GetUpperBound(0) < 0) Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If


        If Not cboSelectBoardThickness.Items.Count = 0 Then
            cboSelectBoardThickness.Items.Clear()
        End If
        ' This default thickness list holds for "Standard" and "LeitOn". "Extended" replaces it
        ' below, and the copper-weight branch of the handler replaces it again later.
        If Not (BoardThicknesses.GetUpperBound(0) < 0) Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If Not cboSelectCopperWeight.Items.Count = 0 Then
            cboSelectCopperWeight.Items.Clear()
        End If
        If Not (CopperWeights.GetUpperBound(0) < 0) Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If


        If Not cboSelectSurfaceFinish.Items.Count = 0 Then
            cboSelectSurfaceFinish.Items.Clear()
        End If
        If Not (SurfaceFinishes.GetUpperBound(0) < 0) Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        Dim strSelectedSpec As String = GetSelectedSpec()

        ' The layer count is the text before the first uppercase L. For example,
        ' "1LayerCopperOnTopWithMask" has L at index 1, which gives "1" and then 1. If CInt
        ' throws, the message is shown and intNumberOfBoardLayers keeps its earlier value.
        Dim intIndexOfL As Integer = strSelectedSpec.IndexOf("L"c)
        If Not intIndexOfL = -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, intIndexOfL)
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' With no L in the spec, the label keeps its earlier text and the layer-based
            ' thickness tables use the earlier count.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & Chr(13) & Chr(10) &
                            Chr(13) & Chr(10) & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' The finish starts at its first entry and is editable only when there are alternatives.
        cboSelectSurfaceFinish.SelectedIndex = 0
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        ' The rule set chooses the defaults and which combos stay editable. "Standard" fixes
        ' everything, "Extended" opens copper weight, thickness and silk screen, and "LeitOn" only
        ' sets selections and leaves the enabled states as they were.
        Select Case RuleSetName
            Case "Standard"
                'Please mod GetSelectedSpec upon dev of new standard.
                lblInstruction.Text = ""
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = False

                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0

                End If

                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False

                ' The spec decides which sides carry mask. Top-copper specs get the first mask
                ' process on top and "None" at the bottom, bottom-copper specs get the reverse,
                ' and every other spec gets mask on both sides.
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

            Case "Extended"
                lblInstruction.Text = ""
                cboSelectCopperWeight.Enabled = True
                If Not cboSelectCopperWeight.Items.Count = 0 Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                ' The CopperWeights list is replaced by two fixed values here. The handler is
                ' suppressed, so selecting 35 µm does not rebuild the thickness list; the code
                ' below builds it to match the 35 µm table in the handler.
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0

                cboSelectBoardThickness.Enabled = True
                If Not cboSelectBoardThickness.Items.Count = 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                Select Case intNumberOfBoardLayers
                    Case 1, 2
                        cboSelectBoardThickness.Items.Add("0,8 mm")
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        ' The default for 1 or 2 layers is "1,6 mm" at index 1. The copper-weight
                        ' handler falls back to index 0 instead when no earlier thickness fits.
                        cboSelectBoardThickness.SelectedIndex = 1
                        cboSelectBoardThickness.Enabled = True
                    Case 4, 6, 8
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 0
                        cboSelectBoardThickness.Enabled = False
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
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
                        'We don't yet know the solder mask options for a 2 layer extended board
                        'So, presume both sides have mask.
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False

                End Select
            ' Only default selections are made for "LeitOn". Enabled flags keep whatever state
            ' earlier calls or the designer left them in.
            Case "LeitOn"
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
        ' m_SilkScreenColorBottom is written as "None" rather than read from its combo. Each named
        ' rule set above also selects "None" in that combo.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"

        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        Finally
            ' Without this reset the handler would stay silenced after an exception, and no later
            ' user change would reach the fields.
            blnDontRespond = False
        End Try
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'Standard for all DFM Controls

    End Sub
    'Standard for DFM Controls
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        'DoDFM_EventArgument needs to have only the next DFM Window string in it
        Dim strDoDFM_EventArgument As String = ""
        ' Keeps only the first comma-separated part, trimmed. For example, "NextWindow, Other"
        ' gives "NextWindow", and an argument with no comma is used as it is.
        If Not DoDFM_EventArgument.IndexOf(",") = -1 Then
            Dim DoDFM_EventArguments() As String = DoDFM_EventArgument.Split(","c)
            strDoDFM_EventArgument = DoDFM_EventArguments(0).Trim

        Else
            strDoDFM_EventArgument = DoDFM_EventArgument
        End If

    End Sub
    ''' <summary>
    ''' Rebuilds the General_PCB_Info node from what the combos and the label currently show, not
    ''' from the m_ fields. It then hands the whole document on to be saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim objDoc As New System.Xml.XmlDocument
        objDoc = GetXMLDocument(XMZFormName)

        Dim objReportNode As System.Xml.XmlNode
        objReportNode = XMLReportFile.GetXMLNode(objDoc, "DFMRules, General_PCB_Info")
        ' If there is no General_PCB_Info node, nothing is written or saved.
        If objReportNode Is objDoc.DocumentElement Then Exit Sub
        If objReportNode.HasChildNodes = True Then
            ' The count is taken before the loop because each removal shrinks ChildNodes, and
            ' removing FirstChild every time avoids shifting indexes. For example, 8 children give
            ' 8 passes, and each pass removes the current first child.
            Dim intNumChildNodes As Integer = objReportNode.ChildNodes.Count
            For intLoop = 0 To intNumChildNodes - 1
                Dim n As System.Xml.XmlNode
                n = objReportNode.FirstChild
                objReportNode.RemoveChild(n)
            Next
        End If

        ' Elements are written in the order the load step needs: surface finish before the masks.
        Dim objBoardThickness As System.Xml.XmlNode
        objBoardThickness = objDoc.CreateElement("BoardThickness")
        ' The displayed item text is stored exactly as shown, so the load step's SelectedItem
        ' assignment can match it back to a list entry.
        objBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        objReportNode.AppendChild(objBoardThickness)

        Dim objCopperWeight As System.Xml.XmlNode
        objCopperWeight = objDoc.CreateElement("CopperWeight")
        objCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        objReportNode.AppendChild(objCopperWeight)

        Dim objNumberOfBoardLayers As System.Xml.XmlNode
        objNumberOfBoardLayers = objDoc.CreateElement("NumberOfBoardLayers")
        ' The layer count is saved from the label, which the load step restores into the label and
        ' m_NumberOfBoardLayers.
        objNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        objReportNode.AppendChild(objNumberOfBoardLayers)

        Dim objSurfaceFinish As System.Xml.XmlNode
        objSurfaceFinish = objDoc.CreateElement("SurfaceFinish")
        objSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        objReportNode.AppendChild(objSurfaceFinish)

        Dim objSilkScreenColorTop As System.Xml.XmlNode
        objSilkScreenColorTop = objDoc.CreateElement("SilkScreenColorTop")
        objSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        objReportNode.AppendChild(objSilkScreenColorTop)

        Dim objSilkScreenColorBottom As System.Xml.XmlNode
        objSilkScreenColorBottom = objDoc.CreateElement("SilkScreenColorBottom")
        objSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        objReportNode.AppendChild(objSilkScreenColorBottom)

        Dim objSolderMaskTop As System.Xml.XmlNode
        objSolderMaskTop = objDoc.CreateElement("SolderMaskTop")
        objSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        objReportNode.AppendChild(objSolderMaskTop)

        Dim objSolderMaskBottom As System.Xml.XmlNode
        objSolderMaskBottom = objDoc.CreateElement("SolderMaskBottom")
        objSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        objReportNode.AppendChild(objSolderMaskBottom)

        ' The value is the form name, a "|" separator, then the entire document serialized as
        ' InnerXml, so every node of the document is sent, not just this one.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & objDoc.InnerXml)

    End Sub

End Class
