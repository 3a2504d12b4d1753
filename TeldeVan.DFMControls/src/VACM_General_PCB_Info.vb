' Lets the user pick general printed-circuit-board options in combo boxes: board thickness, copper
' weight, surface finish, silk screen colours and solder masks. It keeps the choices in read-only
' properties and saves them to, and restores them from, an XML form report.
' LoadDFMControlFromFormReport wires one shared change handler the first time it runs. It then
' calls PopulateControls to fill the combos and pick defaults for the current rule set and layer
' count, and finally replays the saved values onto the combos so the handler updates the backing
' fields. The handler and PopulateControls share the m_ fields and the blnDontRespond flag, which
' is set while code changes selections so the handler ignores them. UpdateFormReport writes the
' current selections back in a fixed element order that the load path relies on.
#Region " Imports "

Imports System.Xml

#End Region ' Imports

Public Class VACM_General_PCB_Info

    ''' <summary>
    ''' Set after the first load so AddEventHandlers runs only once; wiring the handler again would
    ''' make each selection change run it twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, the shared combo handler returns at once. PopulateControls and the solder mask
    ''' branches set it around changes they make in code, so those changes neither recurse nor
    ''' overwrite the backing fields.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    ''' <summary>
    ''' Routes the SelectedIndexChanged event of all seven option combos to one handler, which tells
    ''' them apart by control name.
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
    ''' Copies the new selection into its backing field and applies the rules that link one combo to
    ''' another. The selection is read with SelectedItem.ToString, so the sending combo is expected
    ''' to have a selected item.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, _
        ByVal ea As System.EventArgs)
        If blnDontRespond = True Then Exit Sub
        Dim cb As ComboBox = CType(sender, ComboBox)
        Select Case cb.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cb.SelectedItem.ToString
                ' Choosing a thickness only records it; no rule set adds further handling here.
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                    Case Else
                End Select
            Case "cboSelectCopperWeight"
                m_CopperWeight = cb.SelectedItem.ToString

                ' The current thickness is kept before the list is cleared, so it can be
                ' reselected if the new list still offers it.
                Dim strBoardThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                Select Case m_CopperWeight

                    Case "35 µm"
                        ' For 35 µm, one or two layers offer 0,8 mm and 1,6 mm and keep the
                        ' earlier thickness when it is offered; four, six or eight layers offer
                        ' only 1,6 mm.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                If cboSelectBoardThickness.Items.IndexOf(strBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0

                            ' Layer counts not listed are left with an empty thickness list after
                            ' the alert.
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select

                    ' For 70 µm, with 2 layers and a previous 1,6 mm, the list is 1,6 mm and 2,0
                    ' mm and 1,6 mm stays selected. A previous 0,8 mm is not in that list, so
                    ' IndexOf gives -1 and index 0 (1,6 mm) is chosen. Copper weights other than
                    ' these two leave the list empty.
                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(strBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strBoardThickness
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
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                        ' With one choice or none, the thickness combo is disabled because there
                        ' is nothing to pick. For example, 8 layers get the single 1,8 mm entry
                        ' and the combo is disabled.
                        If cboSelectBoardThickness.Items.Count <= 1 Then
                            cboSelectBoardThickness.Enabled = False
                        Else
                            cboSelectBoardThickness.Enabled = True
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
                ' Top and bottom masks are kept equal: picking either side copies the value to the
                ' other field and the other combo.
                m_SolderMaskTop = m_SolderMaskBottom
                ' A mask of "None" removes HAL Lead Free from the finishes and selects the first
                ' remaining finish. Any other mask puts HAL Lead Free back at the front if it is
                ' missing.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' The guard stops the top combo's own change event from re-entering this handler
                ' and repeating the HAL update.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cb.SelectedItem
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cb.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Guarded for the same reason as the bottom branch, so mirroring the value does
                ' not run the handler again.
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cb.SelectedItem
                blnDontRespond = False
            Case Else
        End Select
    End Sub
    ' Property to hold the number of board layers.
    Private m_NumberOfBoardLayers As String = ""
    ''' <summary>
    ''' Set only by PopulateControls from the layer label; the change handler never alters it.
    ''' </summary>
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property
    ' Property to hold the board thickness.
    Private m_BoardThickness As String = ""
    ''' <summary>
    ''' Updated by the handler on each user pick and when a copper weight change rebuilds the list
    ''' and the user then picks again; PopulateControls sets the initial value.
    ''' </summary>
    Public ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property
    ' Property to hold the copper thickness.

    Private m_CopperWeight As String = ""
    Public ReadOnly Property CopperWeight() As String
        Get
            Return m_CopperWeight
        End Get
    End Property

    ''' <summary>
    ''' Besides direct picks, a mask change to "None" can alter this value, because
    ''' RemoveHALSurfaceFinish reselects the first finish while the handler is live.
    ''' </summary>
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
    ''' Kept equal to SolderMaskBottom by the handler's mirroring of the two mask combos.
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

    Private Sub VACM_General_PCB_Info_Load(ByVal sender As Object, _
        ByVal e As System.EventArgs)
    End Sub
    Private strSelectedSpec As String = ""
    ''' <summary>
    ''' Restores this control from the saved form report. Handlers are wired before
    ''' PopulateControls, which runs with the guard on; the saved values replayed below do reach the
    ''' handler.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        ' Stores the spec in the field; PopulateControls reads the spec again into its own local
        ' of the same name.
        strSelectedSpec = GetSelectedSpec()
        PopulateControls()
        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim nodevariables As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If nodevariables Is xmlDoc.DocumentElement Then
            ' Nothing was saved for this DFM Rule.
        ElseIf nodevariables.HasChildNodes Then
            Dim child As Xml.XmlNode
            ' Children are applied in file order with the change handler live. CopperWeight comes
            ' after BoardThickness and rebuilds the thickness list, so the saved thickness is
            ' selected after the loop. SolderMask comes after SurfaceFinish, and a saved "None"
            ' mask resets the finish to the first entry.
            Dim strSavedBoardThickness As String = ""
            For Each child In nodevariables.ChildNodes
                Select Case child.Name
                    Case "BoardThickness"
                        ' Blank saved values are skipped, so the default chosen by
                        ' PopulateControls stays in place.
                        If child.InnerText <> "" Then strSavedBoardThickness = child.InnerText
                    Case "CopperWeight"
                        If child.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = child.InnerText
                    Case "NumberOfBoardLayers"
                        ' Only the label is updated here. The layer count used by the thickness
                        ' rules and the NumberOfBoardLayers property keep the values
                        ' PopulateControls derived from the spec.
                        If child.InnerText <> "" Then lblNumberOfBoardLayers.Text = child.InnerText
                    Case "SurfaceFinish"
                        If child.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = child.InnerText
                    Case "SilkScreenColorTop"
                        If child.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = child.InnerText
                    Case "SilkScreenColorBottom"
                        If child.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = child.InnerText
                    Case "SolderMaskTop"
                        If child.InnerText <> "" Then cboSolderMaskTop.SelectedItem = child.InnerText
                    Case "SolderMaskBottom"
                        If child.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = child.InnerText
                    ' Any element name not listed here triggers a programmer alert, so a new saved
                    ' field must be added both to this loop and to UpdateFormReport.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", _
                        "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next
            If strSavedBoardThickness <> "" Then cboSelectBoardThickness.SelectedItem = strSavedBoardThickness
        End If
        ' After a load the step is reported OK, with Next and Back enabled and Float disabled,
        ' whether or not a saved section was found.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' IndexOf returns -1 when HAL Lead Free is absent, and the list is then left untouched. Index
    ''' 0 is selected afterwards so the selection never points at the removed entry; an empty list
    ''' is left without a selection.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim intHALPosition As Integer
        intHALPosition = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intHALPosition <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(intHALPosition)
        End If
        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Inserting at index 0 makes HAL Lead Free the first finish again, and the check prevents a
    ''' duplicate when it is already present. The current selection is not changed.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim intHALPosition As Integer
        intHALPosition = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intHALPosition = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub
    ''' <summary>
    ''' Refills every combo from the rule set arrays and chooses defaults from RuleSetName and the
    ''' selected spec. The guard stays on throughout, so none of these changes run the handler, and
    ''' the backing fields are copied from the combos at the end.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True
        ' The "None" entry is added only when the combo already held items, after they are
        ' cleared; an empty combo gets just the array values.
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
        ' GetUpperBound(0) is -1 for an empty array, so the loop is skipped in that case.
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
        If cboSelectBoardThickness.Items.Count <> 0 Then
            cboSelectBoardThickness.Items.Clear()
        End If

        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If cboSelectCopperWeight.Items.Count <> 0 Then
            cboSelectCopperWeight.Items.Clear()
        End If

        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If
        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.Items.Clear()
        End If
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        ' The layer count is the text before the first capital L in the spec. For example,
        ' "1LayerCopperOnTopWithMask" has L at index 1, giving "1" and one layer. If the text is
        ' not a number, the error message is shown and intNumberOfBoardLayers keeps its earlier
        ' value.
        Dim strSelectedSpec As String = GetSelectedSpec()
        Dim lnSpecIndexOfL As Integer = strSelectedSpec.IndexOf("L"c)
        If lnSpecIndexOfL <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, lnSpecIndexOfL)
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ChrW(13) & ChrW(10) _
                    & ChrW(13) & ChrW(10) & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", _
                    "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        ' The first finish is the default, and the combo is enabled only when there is more than
        ' one finish to choose from.
        cboSelectSurfaceFinish.SelectedIndex = 0

        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        Select Case RuleSetName
            ' Standard picks the first thickness and the first copper weight and disables both
            ' combos. It also forces the bottom silk screen to None and disables it.
            Case "Standard"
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
                ' Masks follow the copper side named in the spec. A top-only board gets the first
                ' mask after "None" on top and None below, a bottom-only board gets the reverse,
                ' and any other spec gets that mask on both sides. All mask combos are disabled so
                ' the user cannot change them.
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
                    Case Else 'A 2 layer board
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select
            ' Extended replaces the copper list with 35 µm and 70 µm and builds the thickness list
            ' from the layer count, matching the handler's 35 µm rules. This is needed because 35
            ' µm is selected here with the guard on, so the handler does not rebuild the list.
            Case "Extended"
                lblInstruction.Text = ""
                cboSelectCopperWeight.Enabled = True
                If cboSelectCopperWeight.Items.Count <> 0 Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = True
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                Select Case intNumberOfBoardLayers
                    Case 1, 2
                        cboSelectBoardThickness.Items.Add("0,8 mm")
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        ' 1,6 mm is the default for one or two layers. With four, six or eight
                        ' layers it is the only choice, so the combo is disabled.
                        cboSelectBoardThickness.SelectedIndex = 1
                        cboSelectBoardThickness.Enabled = True
                    Case 4, 6, 8
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 0
                        cboSelectBoardThickness.Enabled = False
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                            "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
                ' Top silk screen is editable only when there are at least two entries to choose
                ' between.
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
                    Case Else 'A 2 layer board
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select
            ' "LeitOn" leaves the combos as filled from the rule set arrays and selects the first
            ' entry of each, and the first mask after "None".
            Case "LeitOn"
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
            ' An unknown rule set still gets the LeitOn defaults after the alert, so the combos
            ' have selections for the backing fields below.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select
        ' The backing fields are copied from the combos because the guard kept the handler from
        ' doing it. Bottom silk screen is set to "None" directly, matching the selection made in
        ' every rule set branch.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        blnDontRespond = False
    End Sub
    ''' <summary>
    ''' Takes no action in this control.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, _
                            ByVal strStopAfter As String, _
                            ByVal strDFMTitle As String)

    End Sub
    ''' <summary>
    ''' Takes the text before the first comma of the argument, trimmed, or the whole argument when
    ''' there is no comma; for example, "Check, 3" gives "Check".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, _
                             ByVal DoDFM_EventArgument As String, _
                             ByVal strReturnedFromVMEZQ As String)
        'Use DoDFM() passed in.
        Dim strProcessWhat As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strArray() As String = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strArray(0).Trim()
        Else
            strProcessWhat = DoDFM_EventArgument

        End If
    End Sub
    ''' <summary>
    ''' Replaces the saved section with the current combo selections and passes the updated document
    ''' to SetEZPCBQuoteProperty for saving. Nothing is written when the section lookup returns the
    ''' document element.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim nodevariables As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If nodevariables Is xmlDoc.DocumentElement Then Exit Sub
        If nodevariables.HasChildNodes Then
            ' The count is taken once before removing, because each RemoveChild shrinks
            ' ChildNodes; removing the first child that many times empties the section.
            Dim intLastNodeIndex As Integer = nodevariables.ChildNodes.Count
            For intLoop = 0 To intLastNodeIndex - 1
                Dim child As Xml.XmlNode = nodevariables.FirstChild
                nodevariables.RemoveChild(child)
            Next
        End If

        '<DFMRules, General_PCB_Info>
        '    <BoardThickness>1,6 mm</BoardThickness>
        '    <CopperWeight>35 µm</CopperWeight>
        '    <NumberOfBoardLayers>1</NumberOfBoardLayers>
        '    <SilkScreenColorTop>White</SilkScreenColorTop>
        '    <SilkScreenColorBottom>None</SilkScreenColorBottom>
        '    <SolderMaskTop>Green</SolderMaskTop>
        '    <SolderMaskBottom>Green</SolderMaskBottom>
        '</DFMRules, General_PCB_Info>

        Dim boardthickness As Xml.XmlNode = xmlDoc.CreateElement("BoardThickness")
        ' Values are read from the combos, not the backing fields. BoardThickness must come before
        ' CopperWeight, and SurfaceFinish before the solder masks, because the load loop replays
        ' them in this order with the handler live.
        boardthickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        nodevariables.AppendChild(boardthickness)


        Dim copperweight As Xml.XmlNode = xmlDoc.CreateElement("CopperWeight")
        copperweight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        nodevariables.AppendChild(copperweight)


        Dim numberofboardlayers As Xml.XmlNode = xmlDoc.CreateElement("NumberOfBoardLayers")
        numberofboardlayers.InnerText = lblNumberOfBoardLayers.Text
        nodevariables.AppendChild(numberofboardlayers)


        Dim surfacefinish As Xml.XmlNode = xmlDoc.CreateElement("SurfaceFinish")
        surfacefinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        nodevariables.AppendChild(surfacefinish)

        Dim silkscreencolortop As Xml.XmlNode = xmlDoc.CreateElement("SilkScreenColorTop")
        silkscreencolortop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        nodevariables.AppendChild(silkscreencolortop)

        Dim silkscreencolorbottom As Xml.XmlNode = xmlDoc.CreateElement("SilkScreenColorBottom")
        silkscreencolorbottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        nodevariables.AppendChild(silkscreencolorbottom)

        Dim soldermasktop As Xml.XmlNode = xmlDoc.CreateElement("SolderMaskTop")
        soldermasktop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        nodevariables.AppendChild(soldermasktop)

        Dim soldermaskbottom As Xml.XmlNode = xmlDoc.CreateElement("SolderMaskBottom")
        soldermaskbottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        nodevariables.AppendChild(soldermaskbottom)
        ' The document is passed as the form name and the XML text joined by a vertical bar.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)
    End Sub
End Class
