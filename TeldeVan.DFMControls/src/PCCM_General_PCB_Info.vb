''' <summary>
''' A user control that collects general PCB choices: layer count, board thickness, copper weight,
''' surface finish, and silk screen and solder mask for each side. It restores these choices from a
''' section of an XML form report and writes them back to it. LoadDFMControlFromFormReport attaches
''' one shared SelectedIndexChanged handler on first use. It then calls PopulateControls to fill
''' every combo from the process arrays and the rule set, and replays saved values from the
''' DFMRules, General_PCB_Info section. The shared handler copies each change into the m_ fields
''' read by the public properties. It also rebuilds the thickness list when copper weight changes,
''' mirrors solder mask between the sides, and adds or drops the HAL Lead Free finish.
''' blnDontRespond mutes that handler while code sets several combos at once, and UpdateFormReport
''' rewrites the same section from the current selections.
''' </summary>
Public Class PCCM_General_PCB_Info
    ''' <summary>
    ''' Set after the first LoadDFMControlFromFormReport, so the handlers are attached only once;
    ''' attaching them again would make each selection change run the handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once; it is raised around bulk population
    ''' and around the mirrored solder mask update, so selections made by code do not feed back into
    ''' the handler.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    ''' <summary>
    ''' Filled from GetSelectedSpec on every load; PopulateControls declares a local of the same
    ''' name and fetches the spec again rather than reading this field.
    ''' </summary>
    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' Cached selections returned by the read-only properties below, filled together at the end of
    ''' PopulateControls and then kept current by the shared handler; m_NumberOfBoardLayers is
    ''' written only in PopulateControls, so a layer count later read from the saved report into
    ''' lblNumberOfBoardLayers does not reach it.
    ''' </summary>
    Dim m_NumberOfBoardLayers As String = ""
    Dim m_BoardThickness As String = ""
    Dim m_CopperWeight As String = ""
    Dim m_SurfaceFinish As String = ""
    Dim m_SilkScreenColorTop As String = ""
    Dim m_SolderMaskTop As String = ""
    Dim m_SilkScreenColorBottom As String = ""
    Dim m_SolderMaskBottom As String = ""

    ''' <summary>
    ''' Routes seven combos to one handler, which tells them apart by control Name, so a renamed
    ''' combo would still be wired here but match no Case in the handler.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler Me.cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
    End Sub

    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        ' Muted during PopulateControls and while one solder mask combo is copied to the other.
        If blnDontRespond = True Then Return
        Dim cbo As ComboBox
        cbo = CType(sender, ComboBox)
        ' Dispatch uses the control's Name string, so these Case labels must match the control
        ' names exactly.
        Dim strControlName As String = cbo.Name

        Select Case strControlName
            Case "cboSelectBoardThickness"
                ' Only the cache is updated; the rule set switch below takes no action for either
                ' named rule set.
                m_BoardThickness = cbo.SelectedItem.ToString
                Select Case Me.RuleSetName
                    Case "Standard"
                        'Do nothing
                    Case "Extended"
                        'Do nothing
                End Select
            Case "cboSelectCopperWeight"
                m_CopperWeight = cbo.SelectedItem.ToString
                ' The current thickness is remembered before the list is cleared, so it can be
                ' reselected if the new copper weight still offers it. With 2 layers, 1,6 mm stays
                ' selected when switching to 70 µm because both lists hold it, but 2,0 mm falls
                ' back to index 0 (0,8 mm) when switching back to 35 µm.
                Dim thicknessSelection As String = m_BoardThickness
                If Me.cboSelectBoardThickness.Items.Count <> 0 Then Me.cboSelectBoardThickness.Items.Clear()
                Select Case m_CopperWeight
                    Case "35 µm"
                        ' Thickness options depend on the layer count in intNumberOfBoardLayers,
                        ' which PopulateControls parses from the spec; 1 or 2 layers offer two
                        ' thicknesses and keep the prior one when present, while more layers get a
                        ' single forced value.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                ' Selecting an entry raises the thickness combo's own event, which
                                ' refreshes m_BoardThickness through the case above whenever the
                                ' handler is not muted.
                                If cboSelectBoardThickness.Items.IndexOf(thicknessSelection) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = thicknessSelection
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            ' Multilayer boards at 35 µm offer only 1,6 mm, so the previous
                            ' thickness is replaced unconditionally.
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            ' A layer count outside the listed cases leaves the thickness list
                            ' empty after the Clear above and shows an alert.
                            Case Else
                                MessageBox.Show( _
                                "Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(thicknessSelection) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = thicknessSelection
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            ' At 70 µm an 8-layer board gets 1,8 mm instead of the 1,6 mm used for
                            ' 4 and 6 layers.
                            Case 8
                                cboSelectBoardThickness.Items.Add("1,8 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show( _
                                "Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                        ' The combo is locked when it offers one choice or none; this enable step
                        ' runs only in the 70 µm branch, so after a 35 µm rebuild the combo keeps
                        ' whatever Enabled state it had.
                        If Not cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = False
                        Else
                            cboSelectBoardThickness.Enabled = True
                        End If
                End Select
            Case "cboSelectSurfaceFinish"
                ' The remaining non-mask combos only update their cached value; nothing else in
                ' this handler reacts to them.
                m_SurfaceFinish = cbo.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbo.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbo.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                ' Solder mask is kept identical on both sides: both caches take the bottom value,
                ' and the top combo is moved to the same item below.
                m_SolderMaskBottom = cbo.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom
                ' A mask of "None" withdraws HAL Lead Free from the surface finishes and resets
                ' the finish to index 0; any other mask puts HAL Lead Free back at the head of the
                ' list if it is missing.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Muting stops the top combo's change event from re-entering this handler and
                ' running the mirror and HAL logic a second time back toward the bottom.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cbo.SelectedItem
                blnDontRespond = False
            ' Same rule as the bottom case with the roles swapped.
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cbo.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cbo.SelectedItem
                blnDontRespond = False
        End Select
    End Sub

    ''' <summary>
    ''' These properties return the cached m_ values rather than reading the combos, so they reflect
    ''' the last handled or populated selection.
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

    Private Sub PCCM_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs each time the control is loaded for a report: it attaches handlers once, rebuilds every
    ''' list from defaults, then overlays saved values. The handler is live while saved values are
    ''' applied, so each assignment below runs its side effects (thickness rebuild, mask mirroring,
    ''' HAL add or remove) just as a user change would.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Me.blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        ' Refreshes the field-level spec; PopulateControls reads the spec itself, so this
        ' assignment does not steer population.
        strSelectedSpec = GetSelectedSpec()
        PopulateControls()

        Dim XMLFormReportFile As New Xml.XmlDocument
        ' The New instance is replaced by the document GetXMLDocument returns for XMZFormName.
        XMLFormReportFile = GetXMLDocument(XMZFormName)

        Dim oGeneral_PCB_InfoNode As Xml.XmlNode = XMLReportFile.GetXMLNode(XMLFormReportFile, "DFMRules, General_PCB_Info")

        ' A lookup that yields the document root is treated as the section being absent, and the
        ' defaults from PopulateControls then stay as they are.
        If oGeneral_PCB_InfoNode IsNot XMLFormReportFile.DocumentElement Then
            If oGeneral_PCB_InfoNode.HasChildNodes Then
                Dim strSavedThickness As String = ""
                ' Elements may arrive in any order, and each is applied as it is met except
                ' BoardThickness, which is held back. Empty text leaves the populated default in
                ' place, and an unknown element name raises the alert without stopping the loop.
                For Each oNode As Xml.XmlNode In oGeneral_PCB_InfoNode.ChildNodes
                    Select Case oNode.Name
                        Case "BoardThickness"
                            strSavedThickness = oNode.InnerText
                        Case "CopperWeight"
                            If oNode.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = oNode.InnerText
                        Case "NumberOfBoardLayers"
                            ' Only the label changes here; intNumberOfBoardLayers keeps the count
                            ' parsed from the spec, and that count drives the thickness lists.
                            If oNode.InnerText <> "" Then lblNumberOfBoardLayers.Text = oNode.InnerText
                        Case "SurfaceFinish"
                            If oNode.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = oNode.InnerText
                        Case "SilkScreenColorTop"
                            If oNode.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = oNode.InnerText
                        Case "SilkScreenColorBottom"
                            If oNode.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = oNode.InnerText
                        ' Setting either mask fires the handler, which mirrors it to the other
                        ' side, so when both mask elements are present the one later in the file
                        ' decides both sides.
                        Case "SolderMaskTop"
                            If oNode.InnerText <> "" Then cboSolderMaskTop.SelectedItem = oNode.InnerText
                        Case "SolderMaskBottom"
                            If oNode.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = oNode.InnerText
                        Case Else
                            MessageBox.Show( _
                             "Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", _
                             "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                ' Thickness is selected after copper weight, which rebuilds the thickness list.
                If strSavedThickness <> "" Then cboSelectBoardThickness.SelectedItem = strSavedThickness
            End If
        End If
        ' Status and navigation buttons are set after every load, whether or not a saved section
        ' was found.
        Me.DFMStatus = "OK"

        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Drops HAL Lead Free if present, then selects index 0 whenever any finish remains, so the
    ''' selection moves to the first entry even when HAL was not the one selected or was already
    ''' absent.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()

        Dim halindex As Integer = Me.cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If halindex <> -1 Then
            Me.cboSelectSurfaceFinish.Items.RemoveAt(halindex)
        End If
        If Me.cboSelectSurfaceFinish.Items.Count <> 0 Then
            Me.cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Restores HAL Lead Free at index 0 only when it is missing, so repeated calls do not
    ''' duplicate it; the current selection is not set here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()

        Dim halindex As Integer = Me.cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If halindex = -1 Then
            Me.cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every combo from the process arrays and the rule set with the handler muted, then
    ''' copies the final selections into the cache fields in one pass. Every path must leave each
    ''' combo with a selected item, because the closing ToString calls read SelectedItem directly.
    ''' </summary>
    Private Sub PopulateControls()
        Dim strSelectedSpec As String
        Dim intULindex As Integer
        ' Muting for the whole method keeps the shared handler's side effects (thickness rebuild,
        ' mask mirroring, HAL changes) from firing while defaults are chosen.
        blnDontRespond = True

        If Me.cboSilkScreenColorTop.Items.Count <> 0 Then
            Me.cboSilkScreenColorTop.Items.Clear()
            Me.cboSilkScreenColorTop.Items.Add("None")
        End If
        If Me.cboSilkScreenColorBottom.Items.Count <> 0 Then
            Me.cboSilkScreenColorBottom.Items.Clear()
            Me.cboSilkScreenColorBottom.Items.Add("None")
        End If
        If Me.cboSolderMaskTop.Items.Count <> 0 Then
            Me.cboSolderMaskTop.Items.Clear()
            Me.cboSolderMaskTop.Items.Add("None")
        End If
        If Me.cboSolderMaskBottom.Items.Count <> 0 Then
            Me.cboSolderMaskBottom.Items.Clear()
            Me.cboSolderMaskBottom.Items.Add("None")
        End If
        ' An empty process array has an upper bound of -1, so nothing is added for it.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                Me.cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                Me.cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                Me.cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                Me.cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        ' Thickness and copper lists are filled from the arrays here, but the Extended and
        ' Advanced branch below replaces both.
        If Me.cboSelectBoardThickness.Items.Count <> 0 Then Me.cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                Me.cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If Me.cboSelectCopperWeight.Items.Count <> 0 Then Me.cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                Me.cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If
        If Me.cboSelectSurfaceFinish.Items.Count <> 0 Then Me.cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                Me.cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        strSelectedSpec = GetSelectedSpec()

        ' The layer count is the text before the first 'L' in the spec: for
        ' "1LayerCopperOnTopWithMask" the index is 1, giving "1" and a count of 1. A spec without
        ' 'L' leaves the label and count unchanged and shows an alert, and a non-numeric prefix
        ' shows the conversion error.
        intULindex = strSelectedSpec.IndexOf("L"c)
        If intULindex <> -1 Then
            Me.lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, intULindex)
            Try
                intNumberOfBoardLayers = CInt(Me.lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show( _
            "Could not determine number of board layers.  Please contact TeldeVan Technical Support." + vbCrLf + vbCrLf + _
            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' The first finish becomes the default, and the combo is enabled only when there is an
        ' actual choice.
        Me.cboSelectSurfaceFinish.SelectedIndex = 0
        If Me.cboSelectSurfaceFinish.Items.Count > 1 Then
            Me.cboSelectSurfaceFinish.Enabled = True
        Else
            Me.cboSelectSurfaceFinish.Enabled = False
        End If

        Select Case Me.RuleSetName
            Case "Standard"
                lblInstruction.Text = ""
                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorBottom.Enabled = False
                If Me.cboSilkScreenColorTop.Items.Count >= 2 Then
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                End If

                ' Standard fixes thickness and copper weight to their first array entries and
                ' locks both.
                Me.cboSelectBoardThickness.SelectedIndex = 0
                Me.cboSelectBoardThickness.Enabled = False
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSelectCopperWeight.Enabled = False
                ' Mask defaults follow the spec: a top-only single layer masks the top at index 1
                ' and sets the bottom to "None", a bottom-only one does the reverse, and every
                ' other spec masks both sides at index 1, with all mask combos locked.
                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        Me.cboSolderMaskTop.SelectedIndex = 1
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedItem = "None"
                        Me.cboSolderMaskBottom.Enabled = False

                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        Me.cboSolderMaskTop.SelectedItem = "None"
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedIndex = 1
                        Me.cboSolderMaskBottom.Enabled = False
                    Case Else
                        Me.cboSolderMaskTop.SelectedIndex = 1
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedIndex = 1
                        Me.cboSolderMaskBottom.Enabled = False
                End Select
            ' Extended and Advanced replace the copper list with two fixed weights defaulting to
            ' 35 µm, then build the thickness list for that weight by layer count. These entries
            ' match the handler's 35 µm lists: 1 or 2 layers default to 1,6 mm out of two options,
            ' and more layers get a locked 1,6 mm.
            Case "Extended", "Advanced"
                lblInstruction.Text = ""
                Me.cboSelectCopperWeight.Enabled = True
                If Me.cboSelectCopperWeight.Items.Count <> 0 Then Me.cboSelectCopperWeight.Items.Clear()
                Me.cboSelectCopperWeight.Items.Add("35 µm")
                Me.cboSelectCopperWeight.Items.Add("70 µm")
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSelectBoardThickness.Enabled = True
                If Me.cboSelectBoardThickness.Items.Count <> 0 Then Me.cboSelectBoardThickness.Items.Clear()

                Select Case intNumberOfBoardLayers
                    Case 1, 2
                        Me.cboSelectBoardThickness.Items.Add("0,8 mm")
                        Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                        Me.cboSelectBoardThickness.SelectedIndex = 1
                        Me.cboSelectBoardThickness.Enabled = True
                    Case Else
                        Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                        Me.cboSelectBoardThickness.SelectedIndex = 0
                        Me.cboSelectBoardThickness.Enabled = False
                End Select

                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorBottom.Enabled = True
                ' Top silk screen is editable only when it has at least two entries to choose
                ' between.
                If Me.cboSilkScreenColorTop.Items.Count >= 2 Then
                    Me.cboSilkScreenColorTop.Enabled = True
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                    Me.cboSilkScreenColorTop.Enabled = False
                End If

                ' Mask defaults and locking follow the same spec rules as the Standard branch.
                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        Me.cboSolderMaskTop.SelectedIndex = 1
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedItem = "None"
                        Me.cboSolderMaskBottom.Enabled = False
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        Me.cboSolderMaskTop.SelectedItem = "None"
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedIndex = 1
                        Me.cboSolderMaskBottom.Enabled = False
                    Case Else
                        Me.cboSolderMaskTop.SelectedIndex = 1
                        Me.cboSolderMaskTop.Enabled = False
                        Me.cboSolderMaskBottom.SelectedIndex = 1
                        Me.cboSolderMaskBottom.Enabled = False
                End Select

            ' BralaRel only picks defaults and leaves each combo's Enabled state as it was.
            Case "BralaRel"
                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorTop.SelectedIndex = 0
                Me.cboSelectBoardThickness.SelectedIndex = 0
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSolderMaskTop.SelectedIndex = 1
                Me.cboSolderMaskBottom.SelectedIndex = 1
            ' Any other rule set shows the alert, then falls back to the same defaults as
            ' BralaRel.
            Case Else
                MessageBox.Show( _
                   "Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                   "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorTop.SelectedIndex = 0
                Me.cboSelectBoardThickness.SelectedIndex = 0
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSolderMaskTop.SelectedIndex = 1
                Me.cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' The handler was muted during population, so the cached fields are filled from the final
        ' selections here. Bottom silk screen is "None" because every branch above selects it.
        m_SilkScreenColorTop = Me.cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"

        ' The layer count cache copies the label, which holds the parsed prefix or, if parsing
        ' failed, its earlier text.
        m_NumberOfBoardLayers = Me.lblNumberOfBoardLayers.Text
        m_SurfaceFinish = Me.cboSelectSurfaceFinish.SelectedItem.ToString

        m_BoardThickness = Me.cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = Me.cboSelectCopperWeight.SelectedItem.ToString

        m_SolderMaskTop = Me.cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = Me.cboSolderMaskBottom.SelectedItem.ToString
        blnDontRespond = False
    End Sub

    ''' <summary>
    ''' No work is done for this control when a DFM step starts.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        ' Takes the leading comma-separated token, trimmed, so "Thickness, 2" gives "Thickness";
        ' an argument without a comma is used whole.
        Dim strProcessWhat, strOldValue As String
        strProcessWhat = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strItemArray() As String
            strItemArray = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strItemArray(0).Trim
        Else
            strProcessWhat = DoDFM_EventArgument
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the General_PCB_Info section from the live combo selections rather than the cache
    ''' fields. It then passes the form name and the full XML, joined by "|", to SaveXMZFile.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim XMLFormReportFile As New Xml.XmlDocument
        XMLFormReportFile = GetXMLDocument(XMZFormName)
        Dim oGeneral_PCB_InfoNode As Xml.XmlNode = XMLReportFile.GetXMLNode(XMLFormReportFile, "DFMRules, General_PCB_Info")
        ' A root node here means the section was not found, and nothing is written.
        If oGeneral_PCB_InfoNode Is XMLFormReportFile.DocumentElement Then Exit Sub

        If oGeneral_PCB_InfoNode.HasChildNodes Then
            ' The loop bound is read once, so removing the first child on each of Count passes
            ' empties the node; re-reading Count each pass would stop halfway, removing 2 of 4
            ' children.
            For intLoop = 0 To oGeneral_PCB_InfoNode.ChildNodes.Count - 1
                Dim oFirstChildNode As Xml.XmlNode = oGeneral_PCB_InfoNode.FirstChild
                oGeneral_PCB_InfoNode.RemoveChild(oFirstChildNode)
            Next
        End If

        ' Element names must match the Case labels in LoadDFMControlFromFormReport, which selects
        ' BoardThickness after CopperWeight, because the copper handler rebuilds the thickness list.
        Dim oBoardThicknessNode As Xml.XmlNode = XMLFormReportFile.CreateElement("BoardThickness")
        oBoardThicknessNode.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oBoardThicknessNode)

        Dim oCopperWeightNode As Xml.XmlNode = XMLFormReportFile.CreateElement("CopperWeight")
        oCopperWeightNode.InnerText = Me.cboSelectCopperWeight.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oCopperWeightNode)

        Dim oNumberOfBoardLayersNode As Xml.XmlNode = XMLFormReportFile.CreateElement("NumberOfBoardLayers")
        ' The layer count is written from the label, so a value restored from the report is saved
        ' back even though the cache field was not updated from it.
        oNumberOfBoardLayersNode.InnerText = Me.lblNumberOfBoardLayers.Text
        oGeneral_PCB_InfoNode.AppendChild(oNumberOfBoardLayersNode)

        Dim oSurfaceFinish As Xml.XmlNode = XMLFormReportFile.CreateElement("SurfaceFinish")
        oSurfaceFinish.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oSurfaceFinish)

        Dim oSilkScreenColorTopNode As Xml.XmlNode = XMLFormReportFile.CreateElement("SilkScreenColorTop")
        oSilkScreenColorTopNode.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oSilkScreenColorTopNode)

        Dim oSilkScreenColorBottomNode As Xml.XmlNode = XMLFormReportFile.CreateElement("SilkScreenColorBottom")
        ' Every element reads SelectedItem directly, so each combo needs a selection when saving.
        oSilkScreenColorBottomNode.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oSilkScreenColorBottomNode)

        Dim oSolderMaskTopNode As Xml.XmlNode = XMLFormReportFile.CreateElement("SolderMaskTop")
        oSolderMaskTopNode.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oSolderMaskTopNode)

        Dim oSolderMaskBottomNode As Xml.XmlNode = XMLFormReportFile.CreateElement("SolderMaskBottom")
        oSolderMaskBottomNode.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString
        oGeneral_PCB_InfoNode.AppendChild(oSolderMaskBottomNode)

        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & XMLFormReportFile.InnerXml)
    End Sub

End Class
