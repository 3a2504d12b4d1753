''' <summary>
''' Collects general circuit-board choices (board thickness, copper weight, surface finish,
''' silkscreen colour and solder mask for each side) through combo boxes, keeps the latest choices
''' as text in private fields exposed by read-only properties, and round-trips them through the
''' "DFMRules, General_PCB_Info" section of the form report XML. LoadDFMControlFromFormReport
''' attaches the shared change handler once, then PopulateControls fills and presets every list
''' while blnDontRespond silences that handler, and finally any saved values are applied with the
''' handler live. The handler mirrors solder mask between sides, adds or removes the "HAL Lead Free"
''' finish, and rebuilds the thickness list from copper weight and layer count. UpdateFormReport
''' rewrites the section from the controls' current selections and passes the XML to the base class
''' to be saved.
''' </summary>
Public Class PRIROVEX_General_PCB_Info

#Region "Properties to save the selected items."
    ''' <summary>
    ''' Last selections as display text; they stay empty until PopulateControls copies the preset
    ''' selections in, and then follow the change handler.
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


#Region "Declarations"
    ''' <summary>
    ''' Set after the first load so that later loads do not attach the handlers again, which would
    ''' run the handler once per extra attachment on every change.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True the shared change handler returns at once; set during bulk list filling and while
    ''' one solder mask box is updated to match the other.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    ''' <summary>
    ''' Spec text read at each load; PopulateControls reads the spec again itself for layer parsing.
    ''' </summary>
    Private strSelectedSpec As String = ""
#End Region

#Region "Form & Control Events"
    ''' <summary>
    ''' All seven combo boxes share one handler, which tells them apart by control name.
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

    ''' <summary>
    ''' Dispatches on the sender's Name string, so renaming one of the combo boxes without updating
    ''' these cases leaves its changes unrecorded.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        If blnDontRespond Then Exit Sub

        Dim CB As ComboBox = DirectCast(sender, ComboBox)
        Select Case CB.Name
            Case "cboSelectBoardThickness"
                ' Reached directly by the user and also re-entrantly when the copper weight branch
                ' below sets a new thickness index, which is how m_BoardThickness follows a
                ' rebuilt list.
                m_BoardThickness = CB.SelectedItem.ToString
                Select Case RuleSetName

                    Case "Standard"
                    Case "Extended"
                    Case Else

                End Select
            Case "cboSelectCopperWeight"
                ' Changing copper weight clears and refills the thickness list for the current
                ' intNumberOfBoardLayers; any weight other than "0.5 oz" or "1.0 oz" leaves the
                ' list empty.
                m_CopperWeight = CB.SelectedItem.ToString

                'Rebuild the board thickness list for the selected copper weight
                Dim strBoardThickness As String = m_BoardThickness

                'Clear the Board Thickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                'Set Rules for Board Thickness
                Select Case m_CopperWeight
                    ' Every layer count gets only "0.062 in" at this weight; for 1 or 2 layers the
                    ' earlier thickness is kept when it is still in the list, otherwise the first
                    ' entry is chosen.
                    Case "0.5 oz"
                        'Two Layer
                        Select Case intNumberOfBoardLayers

                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                ' strBoardThickness was captured before the clear, e.g. an earlier
                                ' "0.093 in" is not found here (IndexOf gives -1), so index 0
                                ' ("0.062 in") is selected instead.
                                If cboSelectBoardThickness.Items.IndexOf(strBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strBoardThickness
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
                    ' At 1.0 oz, 1–2 and 4 or 6 layers get "0.062 in" while any other count, such
                    ' as 8, gets "0.093 in"; each case adds exactly one entry.
                    Case "1.0 oz"
                        Select Case intNumberOfBoardLayers

                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")


                                If cboSelectBoardThickness.Items.IndexOf(strBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6

                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                cboSelectBoardThickness.Items.Add("0.093 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                        End Select
                        ' Only this branch updates Enabled; with the single entry added above
                        ' Count is 1, so the box ends up disabled, while under "0.5 oz" it keeps
                        ' whatever state it had.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                End Select
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = CB.SelectedItem.ToString

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = CB.SelectedItem.ToString

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = CB.SelectedItem.ToString

            Case "cboSolderMaskBottom"
                ' Solder mask is kept identical on both sides: choosing bottom also sets the top
                ' field and then the top box.
                m_SolderMaskBottom = CB.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom

                'Set the Surface finish lists
                If m_SolderMaskBottom = "None" Then
                    ' Removing the HAL finish also moves the finish box to its first entry, which
                    ' re-enters the handler and updates m_SurfaceFinish.
                    RemoveHALSurfaceFinish()
                Else
                    'Add HAL Surface Finishes to list
                    AddHALSurfaceFinish()

                End If

                'Update Oposite Combobox's selectedItem
                blnDontRespond = True
                ' blnDontRespond is raised around this assignment so the mirrored change does not
                ' re-enter the handler and repeat the HAL list work; e.g. picking "None" on bottom
                ' removes "HAL Lead Free", then shows "None" on top silently.
                cboSolderMaskTop.SelectedItem = CB.SelectedItem
                blnDontRespond = False

            Case "cboSolderMaskTop"
                ' Same mirroring as the bottom case, with the roles of the two boxes swapped.
                m_SolderMaskTop = CB.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop

                'Set the Surface finish lists
                If m_SolderMaskTop = "None" Then
                    'Remove HAL Surface Finishes from list
                    RemoveHALSurfaceFinish()
                Else
                    'Add HAL Surface Finishes to list
                    AddHALSurfaceFinish()

                End If

                'Update Oposite Combobox's selectedItem
                blnDontRespond = True
                ' The flag stops the bottom box's change from bouncing back into this handler.
                cboSolderMaskBottom.SelectedItem = CB.SelectedItem
                blnDontRespond = False

        End Select

    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Read-only views of the fields; NumberOfBoardLayers reflects the label text copied in
    ''' PopulateControls, not a value later restored from the report.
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

#Region "Form Events"
    Private Sub PRIROVEX_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Implemented Methods from the Base Class TeldeVan.DFMControls.DFMUserControl"
    ''' <summary>
    ''' Ordering matters: handlers first, then PopulateControls presets everything with the handler
    ''' silenced, then saved values are applied with the handler live so their side effects
    ''' (mirroring, HAL list, thickness rebuild) run.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            'Add Event Handlers
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        'Get the selected spec
        strSelectedSpec = GetSelectedSpec()

        'Populate The Prewritten Controls
        PopulateControls()

        'Load from file if exists
        Dim xmldoc As New System.Xml.XmlDocument
        xmldoc = GetXMLDocument(XMZFormName)

        ' Saved choices live under the DFMRules, General_PCB_Info path of the form's document.
        Dim xmlnoReportHeading As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, General_PCB_Info")
        'NOTE: GetXMLNode returns the document root if the supplied path is not found.
        If xmlnoReportHeading Is xmldoc.DocumentElement Then
            'We're done
        Else
            ' Each child element name maps to one control; empty text is skipped so the preset
            ' from PopulateControls stays, and an unknown name raises a message box but loading
            ' continues with the next child.
            If xmlnoReportHeading.HasChildNodes Then

                For Each xmlnoSpecificTest As System.Xml.XmlNode In xmlnoReportHeading.ChildNodes
                    Select Case xmlnoSpecificTest.Name
                        ' UpdateFormReport writes BoardThickness before CopperWeight, so when
                        ' restoring the copper weight changes the selection, the thickness list is
                        ' rebuilt afterwards; e.g. 4 layers at "1.0 oz" leaves only "0.062 in"
                        ' even if "0.093 in" was saved.
                        Case "BoardThickness"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "CopperWeight"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "NumberOfBoardLayers"
                            ' Only the label is updated here; intNumberOfBoardLayers and
                            ' m_NumberOfBoardLayers keep the values parsed from the spec.
                            If xmlnoSpecificTest.InnerText <> "" Then lblNumberOfBoardLayers.Text = xmlnoSpecificTest.InnerText
                        Case "SurfaceFinish"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "SilkScreenColorTop"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "SilkScreenColorBottom"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "SolderMaskTop"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xmlnoSpecificTest.InnerText
                        Case "SolderMaskBottom"
                            If xmlnoSpecificTest.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xmlnoSpecificTest.InnerText

                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If

        'Set the DFM Status and the button statuses
        MyBase.DFMStatus = "OK"

        MyBase.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

        MyBase.SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")

        MyBase.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Drops "HAL Lead Free" if present and, when any finishes remain, selects the first, so the
    ''' current finish cannot stay on the removed entry.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim IX As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If IX <> -1 Then cboSelectSurfaceFinish.Items.RemoveAt(IX)
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Inserts "HAL Lead Free" at the top only when absent, so repeated calls never duplicate it;
    ''' the current selection is not changed.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim IX As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If IX = -1 Then cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
    End Sub
    ''' <summary>
    ''' Rebuilds every list from the lookup arrays, then presets selections by RuleSetName and spec,
    ''' and finally copies the shown selections into the fields; the handler is silenced throughout
    ''' so none of the rule logic runs here.
    ''' </summary>
    Private Sub PopulateControls()

        blnDontRespond = True

        'Get the values from the lookup tables on SilkScreenProcesses,...
        'CopperWeights, BoardThicknesses, SurfaceFinishes, SolderMaskProcesses

        'Set the silkscreen color choices
        If Me.cboSilkScreenColorTop.Items.Count <> 0 Then
            Me.cboSilkScreenColorTop.Items.Clear()
            ' "None" is placed first only when the box already held entries; on a box that starts
            ' empty only the lookup entries are added, which shifts what index 1 means below.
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
        ' GetUpperBound(0) is -1 for an empty array, so this guard skips the loop when there are
        ' no lookup entries.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            ' The loop counter is the shared field intLoop, also used by the other fill loops and
            ' by UpdateFormReport.
            For Me.intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                Me.cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(Me.intLoop))
                Me.cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(Me.intLoop))
            Next
        End If
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For Me.intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                Me.cboSolderMaskTop.Items.Add(SolderMaskProcesses(Me.intLoop))
                Me.cboSolderMaskBottom.Items.Add(SolderMaskProcesses(Me.intLoop))
            Next
        End If

        'Set the BoardThickness and CopperWeight choices
        If Me.cboSelectBoardThickness.Items.Count <> 0 Then
            Me.cboSelectBoardThickness.Items.Clear()
        End If
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For Me.intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                Me.cboSelectBoardThickness.Items.Add(BoardThicknesses(Me.intLoop))
            Next
        End If
        If Me.cboSelectCopperWeight.Items.Count <> 0 Then
            Me.cboSelectCopperWeight.Items.Clear()
        End If
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For Me.intLoop = 0 To CopperWeights.GetUpperBound(0)
                Me.cboSelectCopperWeight.Items.Add(CopperWeights(Me.intLoop))
            Next
        End If

        If Me.cboSelectSurfaceFinish.Items.Count <> 0 Then
            Me.cboSelectSurfaceFinish.Items.Clear()
        End If
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For Me.intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                Me.cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(Me.intLoop))
            Next
        End If
        Dim strSpec As String
        Dim intLocation As Integer
        Dim E As Exception

        'Number Of Board Layers is the same as the number of copper layers
        'Get the number of board layers from the spec due to potential/definite mismatch between
        'the number of layers and number of layers specified in the quote spec
        strSpec = GetSelectedSpec
        ' The layer count is the text before the first "L" of the spec; e.g.
        ' "1LayerCopperOnTopWithMask" gives IndexOf 1, Substring(0, 1) = "1", so
        ' intNumberOfBoardLayers becomes 1.
        intLocation = strSpec.IndexOf("L"c)
        If intLocation <> -1 Then
            Me.lblNumberOfBoardLayers.Text = strSpec.Substring(0, intLocation)
            Try
                ' If the prefix is not numeric, the message is shown and intNumberOfBoardLayers
                ' keeps its previous value while the label shows the raw prefix.
                intNumberOfBoardLayers = CInt(Me.lblNumberOfBoardLayers.Text)
            Catch E
                MessageBox.Show(E.Message)
            End Try
        Else
            ' With no "L" in the spec the label keeps its previous text, which is what
            ' m_NumberOfBoardLayers and the report will receive.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Me.cboSelectSurfaceFinish.SelectedIndex = 0
        ' The finish box is only enabled when there is more than one finish to choose from.
        If Me.cboSelectSurfaceFinish.Items.Count > 1 Then
            Me.cboSelectSurfaceFinish.Enabled = True
        Else
            Me.cboSelectSurfaceFinish.Enabled = False
        End If

        ' "Standard" locks thickness and copper weight to their first entries. "Extended" and
        ' "Advanced" offer fixed thickness and weight choices. Solder mask follows the copper side
        ' of the spec in both; any other rule set takes the first entries and masks both sides.
        Select Case RuleSetName

            ' Standard locks thickness and copper weight to the first lookup entries, forces
            ' bottom silkscreen to "None" and disables it.
            Case "Standard"

                Me.lblInstruction.Text = ""
                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorBottom.Enabled = False
                If Me.cboSilkScreenColorTop.Items.Count >= 2 Then
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                End If
                Me.cboSelectBoardThickness.SelectedIndex = 0
                Me.cboSelectBoardThickness.Enabled = False
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSelectCopperWeight.Enabled = False


                'Copper Layers Rules for Silk Screen and Solder Mask
                Select Case strSpec
                    ' One-sided top copper masks only the top; index 1 is the entry after the
                    ' first, i.e. the first lookup solder mask when "None" sits at index 0.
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

            ' The lookup thickness and weight lists are replaced by fixed pairs; because the
            ' handler is silenced, selecting "1.0 oz" here does not trigger the thickness rebuild,
            ' so both thicknesses stay offered.
            Case "Extended", "Advanced"

                Me.lblInstruction.Text = ""

                'Allow User to choose Board Layer Thickness
                If Me.cboSelectBoardThickness.Items.Count <> 0 Then
                    Me.cboSelectBoardThickness.Items.Clear()
                End If
                Me.cboSelectBoardThickness.Items.Add("0.062 in")
                Me.cboSelectBoardThickness.Items.Add("0.093 in")
                Me.cboSelectBoardThickness.Enabled = True
                Me.cboSelectBoardThickness.SelectedIndex = 0

                'Allow User to choose Copper Weight
                If Me.cboSelectCopperWeight.Items.Count <> 0 Then
                    Me.cboSelectCopperWeight.Items.Clear()
                End If
                Me.cboSelectCopperWeight.Items.Add("0.5 oz")
                Me.cboSelectCopperWeight.Items.Add("1.0 oz")
                Me.cboSelectCopperWeight.Enabled = True
                ' Index 1 makes "1.0 oz" the default copper weight.
                Me.cboSelectCopperWeight.SelectedIndex = 1


                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorBottom.Enabled = True
                ' Top silkscreen is only selectable when at least two colours are listed.
                If Me.cboSilkScreenColorTop.Items.Count >= 2 Then
                    Me.cboSilkScreenColorTop.Enabled = True
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    Me.cboSilkScreenColorTop.SelectedIndex = 0
                    Me.cboSilkScreenColorTop.Enabled = False
                End If

                'Copper Layers Rules for Silk Screen and Solder Mask
                Select Case strSpec
                    ' Same side-dependent solder mask presets as in Standard.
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
            Case Else
                ' Unknown rule sets still get first-entry presets with index 1 on both solder
                ' masks, and all boxes keep their current Enabled state.
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.cboSilkScreenColorBottom.SelectedItem = "None"
                Me.cboSilkScreenColorTop.SelectedIndex = 0
                Me.cboSelectBoardThickness.SelectedIndex = 0
                Me.cboSelectCopperWeight.SelectedIndex = 0
                Me.cboSolderMaskTop.SelectedIndex = 1
                Me.cboSolderMaskBottom.SelectedIndex = 1

        End Select

        'Store the values currently shown by the controls
        m_SilkScreenColorTop = Me.cboSilkScreenColorTop.SelectedItem.ToString
        ' Bottom silkscreen is recorded as "None" here regardless of what the bottom box shows.
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = Me.cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = Me.cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = Me.lblNumberOfBoardLayers.Text
        m_SolderMaskTop = Me.cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = Me.cboSolderMaskBottom.SelectedItem.ToString

        ' From here on, user or restored selections are handled by the change handler again.
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'Not Applicable
    End Sub

    ''' <summary>
    ''' The item name is the text before the first comma, trimmed; e.g. "Thickness, 3" gives
    ''' "Thickness", and an argument without a comma is used whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strName As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strArray() As String = DoDFM_EventArgument.Split(","c)
            strName = strArray(0).Trim
        Else
            strName = DoDFM_EventArgument
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the saved section from the controls' current selections rather than from the
    ''' private fields, so both sides of the solder mask and bottom silkscreen are written as shown.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)


        'Create DFMRules node and subnodes for board thickness, copper weight, no of board layers, surface finish, silk screen color and solder mask top and bottom
        Dim xmldoc As New System.Xml.XmlDocument
        xmldoc = GetXMLDocument(XMZFormName)
        Dim xmlnodeDFMRules As System.Xml.XmlNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, General_PCB_Info")
        ' When the lookup hands back the document root, nothing is written or saved.
        If xmlnodeDFMRules Is xmldoc.DocumentElement Then Exit Sub
        'DFMRules node is created because the select items are DFM rules
        If xmlnodeDFMRules.HasChildNodes Then
            ' The child count is read once before the loop, and each pass removes whatever is now
            ' the first child, so the section ends empty.
            For Me.intLoop = 0 To xmlnodeDFMRules.ChildNodes.Count - 1
                Dim xmlnodeChild As System.Xml.XmlNode
                xmlnodeChild = xmlnodeDFMRules.FirstChild
                xmlnodeDFMRules.RemoveChild(xmlnodeChild)
            Next
        End If

        ' The eight elements are appended in this fixed order, which is the order
        ' LoadDFMControlFromFormReport later restores them in.
        Dim xmlnodeBoardThickness As System.Xml.XmlNode
        xmlnodeBoardThickness = xmldoc.CreateElement("BoardThickness")
        xmlnodeBoardThickness.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeBoardThickness)

        Dim xmlnodeCopperWeight As System.Xml.XmlNode
        xmlnodeCopperWeight = xmldoc.CreateElement("CopperWeight")
        xmlnodeCopperWeight.InnerText = Me.cboSelectCopperWeight.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeCopperWeight)

        Dim xmlnodeNumberOfBoardLayers As System.Xml.XmlNode
        xmlnodeNumberOfBoardLayers = xmldoc.CreateElement("NumberOfBoardLayers")
        ' Layer count is taken from the label, so it matches what the page displays, including a
        ' value restored from an earlier report.
        xmlnodeNumberOfBoardLayers.InnerText = Me.lblNumberOfBoardLayers.Text
        xmlnodeDFMRules.AppendChild(xmlnodeNumberOfBoardLayers)

        Dim xmlnodeSurfaceFinish As System.Xml.XmlNode
        xmlnodeSurfaceFinish = xmldoc.CreateElement("SurfaceFinish")
        xmlnodeSurfaceFinish.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeSurfaceFinish)

        Dim xmlnodeSilkScreenColorTop As System.Xml.XmlNode
        xmlnodeSilkScreenColorTop = xmldoc.CreateElement("SilkScreenColorTop")
        xmlnodeSilkScreenColorTop.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeSilkScreenColorTop)

        Dim xmlnodeSilkScreenColorBottom As System.Xml.XmlNode
        xmlnodeSilkScreenColorBottom = xmldoc.CreateElement("SilkScreenColorBottom")
        xmlnodeSilkScreenColorBottom.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeSilkScreenColorBottom)

        Dim xmlnodeSolderMaskTop As System.Xml.XmlNode
        xmlnodeSolderMaskTop = xmldoc.CreateElement("SolderMaskTop")
        xmlnodeSolderMaskTop.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeSolderMaskTop)

        Dim xmlnodeSolderMaskBottom As System.Xml.XmlNode
        xmlnodeSolderMaskBottom = xmldoc.CreateElement("SolderMaskBottom")
        xmlnodeSolderMaskBottom.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString
        xmlnodeDFMRules.AppendChild(xmlnodeSolderMaskBottom)


        ' Save the file
        MyBase.SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmldoc.InnerXml)
    End Sub
#End Region

End Class
