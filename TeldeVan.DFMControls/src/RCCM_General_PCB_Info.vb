' Lets the user pick board thickness, copper weight, surface finish, silk screen colours and
' solder masks, keeps each choice in a string field behind a read-only property, and saves and
' restores the choices through an XML form report. LoadDFMControlFromFormReport wires the combo
' handlers once. It then fills and defaults every combo through PopulateControls with the handler
' muted, and replays saved values with the handler live so the same dependent rules apply. One
' shared handler dispatches on the combo's name: copper weight rebuilds the thickness list from
' the layer count, and the two solder masks mirror each other while adding or removing the HAL
' Lead Free finish. UpdateFormReport writes the current selections back into the same report node
' and hands the whole document on for saving.
Option Strict On

Imports System.Xml.XPath
Imports System.Xml

Public Class RCCM_General_PCB_Info
    Inherits DFMUserControl

#Region "Declarations"

    ''' <summary>
    ''' Set on the first LoadDFMControlFromFormReport call so AddEventHandlers runs once per
    ''' instance; wiring again would attach each handler twice and run its logic twice per
    ''' selection.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once; it is raised around programmatic
    ''' selections in PopulateControls and the solder mask mirroring so those changes do not
    ''' re-enter the dependent logic.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' Backing strings for the read-only properties below. They are updated by the handler or by
    ''' the final sync in PopulateControls, not read from the combos on demand, so a property
    ''' reflects the last handled selection; the layer count is copied from the label at the end of
    ''' each load.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

#End Region

    ''' <summary>
    ''' Routes all seven combos to one handler, which tells them apart by control name. Restored
    ''' selections in LoadDFMControlFromFormReport go through this handler too.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.cboSelectBoardThickness.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSelectCopperWeight.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSilkScreenColorTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSolderMaskBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler Me.cboSolderMaskTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Stores the new selection of the sending combo in its field and applies the dependent rules.
    ''' Dispatch is by the control's Name, so renaming a combo in the designer silently stops its
    ''' field from updating.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        If blnDontRespond = True Then Exit Sub

        ' AddEventHandlers registers only combos, so the cast holds for every sender it wires.
        Dim cbo As ComboBox = DirectCast(sender, ComboBox)

        Select Case cbo.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cbo.SelectedItem.ToString()

                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                    Case Else
                End Select

            Case "cboSelectCopperWeight"
                m_CopperWeight = cbo.SelectedItem.ToString()

                ' Captured before clearing, because clearing the list loses the current selection.
                Dim strOldThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()

                ' Rebuilds the thickness choices for the chosen copper weight and layer count. For
                ' one or two layers the old thickness is kept when still offered: with 2 layers,
                ' switching 35 µm to 70 µm keeps "1,6 mm", while an old "0,8 mm" is not in the new
                ' list, so the first entry "1,6 mm" is selected. When not muted, setting the
                ' selection runs this handler for the thickness combo, which updates
                ' m_BoardThickness.
                Select Case m_CopperWeight
                    Case "35 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")

                                If cboSelectBoardThickness.Items.IndexOf(strOldThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strOldThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            ' Four or more layers get a single fixed thickness, so the old value
                            ' is not consulted.
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")

                                cboSelectBoardThickness.SelectedIndex = 0

                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                                "Alert to programmer!", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                        End Select

                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")

                                If cboSelectBoardThickness.Items.IndexOf(strOldThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strOldThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("1,6 mm")

                                cboSelectBoardThickness.SelectedIndex = 0

                            ' Eight layers at 70 µm get a different single thickness than four or
                            ' six layers.
                            Case 8
                                cboSelectBoardThickness.Items.Add("1,8 mm")

                                cboSelectBoardThickness.SelectedIndex = 0

                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                                "Alert to programmer!", _
                                                MessageBoxButtons.OK, _
                                                MessageBoxIcon.Error)
                        End Select

                        ' The combo is usable only when there is a real choice; for example four
                        ' layers at 70 µm leave one entry, so it is disabled. This check sits
                        ' inside the 70 µm branch.
                        If cboSelectBoardThickness.Items.Count <= 1 Then
                            cboSelectBoardThickness.Enabled = False
                        Else
                            cboSelectBoardThickness.Enabled = True
                        End If
                End Select

            Case "cboSelectSurfaceFinish"
                ' Also reached when RemoveHALSurfaceFinish resets the finish selection while the
                ' handler is live.
                m_SurfaceFinish = cbo.SelectedItem.ToString()

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbo.SelectedItem.ToString()

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbo.SelectedItem.ToString()

            ' Top and bottom masks are kept equal: picking either sets both fields, and "None"
            ' drops the HAL Lead Free finish while any other mask puts it back at the top of the
            ' list.
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cbo.SelectedItem.ToString()

                ' Set directly because the mirrored combo's handler is muted below and would not
                ' update this field.
                m_SolderMaskTop = m_SolderMaskBottom

                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If

                ' Muting stops the top combo's handler from mirroring back into this one and
                ' repeating the HAL update.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cbo.SelectedItem
                blnDontRespond = False

            Case "cboSolderMaskTop"
                m_SolderMaskTop = cbo.SelectedItem.ToString()

                ' Same mirroring as the bottom mask case, in the other direction.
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

#Region " Get/Retrieve Properties "

    ''' <summary>
    ''' Returns the layer count as text, taken from the label after each load.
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

    ''' <summary>
    ''' Left empty; all setup is done in LoadDFMControlFromFormReport.
    ''' </summary>
    Private Sub RCCM_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    'This method is used to load form controls from the xml file on a form revist.
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        ' Handlers are attached once per instance, so on every call they are already live when
        ' PopulateControls runs, which is why it mutes them itself.
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        'Read the selected spec.
        strSelectedSpec = GetSelectedSpec()

        'Load combos.
        PopulateControls()

        ' The New instance is replaced at once by the document GetXMLDocument returns for this
        ' form.
        Dim pOldReport As New XmlDocument
        pOldReport = GetXMLDocument(XMZFormName)

        Dim myNode As XmlNode = XMLReportFile.GetXMLNode(pOldReport, "DFMRules, General_PCB_Info")
        ' When the lookup yields the document element itself, nothing is restored and the defaults
        ' from PopulateControls remain.
        If myNode Is pOldReport.DocumentElement Then

        ElseIf myNode.HasChildNodes Then
            ' Handlers are live here, so each restored value runs the same logic as a user pick.
            ' The copper weight restore rebuilds the thickness list, so the saved thickness is
            ' selected after the loop. The mask nodes mirror each other, so SolderMaskBottom, read
            ' last, decides both.
            Dim strSavedThickness As String = ""
            For Each myChildNode As XmlNode In myNode.ChildNodes
                Select Case myChildNode.Name
                    Case "BoardThickness"
                        If (myChildNode.InnerText <> "") Then
                            strSavedThickness = myChildNode.InnerText
                        End If

                    Case "CopperWeight"
                        If (myChildNode.InnerText <> "") Then
                            cboSelectCopperWeight.SelectedItem = myChildNode.InnerText
                        End If

                    Case "NumberOfBoardLayers"
                        If (myChildNode.InnerText <> "") Then
                            ' Only the shown label changes here; intNumberOfBoardLayers keeps the
                            ' value parsed from the spec in PopulateControls.
                            lblNumberOfBoardLayers.Text = myChildNode.InnerText
                        End If

                    Case "SurfaceFinish"
                        If (myChildNode.InnerText <> "") Then
                            cboSelectSurfaceFinish.SelectedItem = myChildNode.InnerText
                        End If

                    Case "SilkScreenColorTop"
                        If (myChildNode.InnerText <> "") Then
                            cboSilkScreenColorTop.SelectedItem = myChildNode.InnerText
                        End If

                    Case "SilkScreenColorBottom"
                        If (myChildNode.InnerText <> "") Then
                            cboSilkScreenColorBottom.SelectedItem = myChildNode.InnerText
                        End If

                    Case "SolderMaskTop"
                        If (myChildNode.InnerText <> "") Then
                            cboSolderMaskTop.SelectedItem = myChildNode.InnerText
                        End If

                    Case "SolderMaskBottom"
                        If (myChildNode.InnerText <> "") Then
                            cboSolderMaskBottom.SelectedItem = myChildNode.InnerText
                        End If
                    ' An unknown element name only shows a message; the loop goes on with the
                    ' remaining nodes.
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", _
                                        "Alert to programmer!", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)

                End Select
            Next
            ' An empty or absent BoardThickness element leaves whatever the copper weight restore
            ' selected.
            If strSavedThickness <> "" Then cboSelectBoardThickness.SelectedItem = strSavedThickness
        End If 'End if for myHasChildNodes

        ' Holds either the restored text or the count parsed from the spec.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

        ' This control runs no checks, so its status is set to OK on each load.
        DFMStatus = "OK"

        'Set Next and Back buttons enabled on the Navigations buttons.
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

#Region "HAL Surface Finish methods"

    ''' <summary>
    ''' Removes the HAL Lead Free entry if present and selects the first remaining finish, since the
    ''' removed entry may have been the selected one. With handlers live, this selection also
    ''' updates m_SurfaceFinish through the handler.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim index As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")

        If index <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(index)
        End If

        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Inserts the entry at the top only when absent, so repeated non-None mask picks add no
    ''' duplicates. No selection is set here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim index As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")

        If index = -1 Then ' -1 means it is not in the dropdown
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Fills every combo from the arrays, applies the rule set's defaults and locks, then copies
    ''' the resulting selections into the fields. The whole body runs with the handler muted, so the
    ''' handler's copper weight and mask rules are not applied to these defaults.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True

        ' "None" is put back as the first entry only when the combo already had items; the index 1
        ' mask selections below count on "None" sitting at index 0.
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

        'Load the silkscreen colors array into the combos.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If

        'Load the solder mask array into the combos.
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        'Load the cboBoardThickness with boardthickness property.
        If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        'Load the cboCopperWeight with copperweight property.
        If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If

        'Load the cboSurfaceFinish with surface finishes property.
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        'Determine the PCB layer number from the selected spec.
        Dim strSpec As String = GetSelectedSpec()
        ' The layer count is the text before the first "L" of the spec:
        ' "1LayerCopperOnTopWithMask" gives "1". A spec with no "L" shows the message and leaves
        ' the label and layer count as they were.
        Dim intLPosition As Integer = strSpec.IndexOf("L"c)

        If intLPosition <> -1 Then
            lblNumberOfBoardLayers.Text = strSpec.Substring(0, intLPosition)
            Try
                ' A non-numeric prefix shows the conversion error and leaves
                ' intNumberOfBoardLayers at its earlier value, which the Extended case below then
                ' uses.
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", _
                            "Alert to Programmer!", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        End If

        'By default, the first surface finish is selected.
        cboSelectSurfaceFinish.SelectedIndex = 0

        ' A single finish means no choice, so the combo is disabled.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        ' "Standard" locks board thickness, copper weight and bottom silk screen to their first
        ' entries. "Extended" replaces the copper and thickness lists. "LeitOn" leaves the lists
        ' as loaded and selects the first entry of each, and the first mask after "None".
        Select Case RuleSetName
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

                ' The spec picks which side carries a mask: top-only specs mask the top and leave
                ' the bottom at "None", bottom-only specs do the reverse, and all others mask both
                ' sides with the first process. Both mask combos are locked either way.
                Select Case strSpec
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

                ' Replaces the loaded copper list with two fixed weights and rebuilds the
                ' thickness list from the layer count, so intNumberOfBoardLayers must already be
                ' parsed above.
                cboSelectCopperWeight.Enabled = True
                ' Copper weights
                If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0

                cboSelectBoardThickness.Enabled = True
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()

                ' Matches the handler's 35 µm rules, since that weight is selected first: one or
                ' two layers offer two thicknesses and default to "1,6 mm", while four, six or
                ' eight layers get the single "1,6 mm" entry, disabled.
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
                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                        "Alert to programmer!", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                End Select

                ' The bottom silk screen stays editable here, unlike Standard.
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True

                ' The top silk screen is editable only when there is more than one colour to
                ' choose.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                Select Case strSpec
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

            ' This branch changes no Enabled state, so each combo keeps whatever Enabled state it
            ' already had.
            Case "LeitOn"
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1

            ' After the message, an unknown rule set gets the same defaults as the previous case.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", _
                                "Alert to programmer!", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' Needed because the handler was suppressed while these selections were made. Bottom silk
        ' screen is "None" in every handled rule set.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString()
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString()
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString()
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString()
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString()
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString()

        ' Handler responses resume here, before LoadDFMControlFromFormReport restores saved
        ' values.
        blnDontRespond = False

    End Sub

    'There are no DFM checks for this control.
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Takes the event argument's text before the first comma, trimmed, or the whole argument
    ''' untrimmed when it has no comma: "Done, 3" gives "Done".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strDFMEventArgument As String = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim EventArguments() As String = DoDFM_EventArgument.Split(CChar(","))
            strDFMEventArgument = EventArguments(0).Trim
        Else
            strDFMEventArgument = DoDFM_EventArgument
        End If

    End Sub

    ''' <summary>
    ''' Replaces the children of the General_PCB_Info node with the current selections. It then
    ''' passes the whole document, as the form name, a pipe and the XML text, to
    ''' SetEZPCBQuoteProperty for saving. Values come from the combos and the label, not from the
    ''' backing fields. When the lookup returns the document element, nothing is written or saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        'Update XML File for later use.
        Dim pOldXMLReport As New XmlDocument

        pOldXMLReport = GetXMLDocument(XMZFormName)

        Dim myNode As XmlNode = XMLReportFile.GetXMLNode(pOldXMLReport, "DFMRules, General_PCB_Info")
        If myNode Is pOldXMLReport.DocumentElement Then Exit Sub
        Dim myChildNode As XmlNode
        If myNode.HasChildNodes Then
            ' Removes the first child once per original child; the For bound is evaluated once, so
            ' three children take three passes and leave the node empty. Removing by loop index
            ' instead would skip nodes as the list shrinks.
            For intLoop = 0 To (myNode.ChildNodes.Count - 1)
                myChildNode = myNode.FirstChild
                myNode.RemoveChild(myChildNode)
            Next
        End If

        ' LoadDFMControlFromFormReport selects BoardThickness after restoring CopperWeight, so the
        ' saved thickness survives the rebuilt thickness list.
        Dim BoardThickness As XmlNode = pOldXMLReport.CreateElement("BoardThickness")
        BoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString()
        myNode.AppendChild(BoardThickness)

        Dim CopperWeight As XmlNode = pOldXMLReport.CreateElement("CopperWeight")
        CopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString()
        myNode.AppendChild(CopperWeight)

        Dim NumberOfBoardLayers As XmlNode = pOldXMLReport.CreateElement("NumberOfBoardLayers")
        NumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        myNode.AppendChild(NumberOfBoardLayers)

        Dim SurfaceFinish As XmlNode = pOldXMLReport.CreateElement("SurfaceFinish")
        SurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString()
        myNode.AppendChild(SurfaceFinish)

        Dim SilkScreenColorTop As XmlNode = pOldXMLReport.CreateElement("SilkScreenColorTop")
        SilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString()
        myNode.AppendChild(SilkScreenColorTop)

        Dim SilkScreenColorBottom As XmlNode = pOldXMLReport.CreateElement("SilkScreenColorBottom")
        SilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString()
        myNode.AppendChild(SilkScreenColorBottom)

        Dim SolderMaskTop As XmlNode = pOldXMLReport.CreateElement("SolderMaskTop")
        SolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString()
        myNode.AppendChild(SolderMaskTop)

        Dim SolderMaskBottom As XmlNode = pOldXMLReport.CreateElement("SolderMaskBottom")
        SolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString()
        myNode.AppendChild(SolderMaskBottom)

        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & pOldXMLReport.InnerXml)

    End Sub
End Class
