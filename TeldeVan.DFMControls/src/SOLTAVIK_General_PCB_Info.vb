' Presents and stores the general board options (layer count, thickness, copper weight, surface
' finish, silkscreen and solder mask on each side) as a DFM step control.
' LoadDFMControlFromFormReport attaches the combo handlers once. It then calls PopulateControls to
' fill the lists and pick defaults from the rule set and the selected spec, and finally overlays
' any values saved in the form's XML section. cboCB_SelectedIndexChanged keeps the m_ fields in
' step with the user's choices and applies cross-field rules, with blnDontRespond muting it during
' programmatic changes. UpdateFormReport writes the current selections back into the same XML
' section and asks for the form file to be saved.
Imports System.IO
Imports System.Xml

Public Class SOLTAVIK_General_PCB_Info
#Region "Private Variables"
    'Flags used to control whether events should do anything
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. It is set around code that changes
    ''' selections itself, so fields are not overwritten mid-setup and the two solder mask combos do
    ''' not bounce updates back and forth.
    ''' </summary>
    Dim blnDontRespond As Boolean = False

    'Local variables
    Dim strSelectedSpec As String = ""

    'these private variables provide the values for the properties
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

#End Region

#Region "Event Handlers"
    Private Sub AddEventHandlers()
        'If the event handlers are added in the InitializeComponent() method it
        '    can cause events to be generated during the period that controls are 
        '    being created (before the form is initialized), causing some event handling
        '    activity which depends on other controls which have not yet been created.
        ' Therefore they should only be added once the form is completely initialized.
        ' This event handler adding routine is called from the initial control LoadControlromFormReport routine.
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shared by all seven combos and dispatched on the sender's Name, so a renamed combo falls
    ''' through with no handling. Each branch copies the new selection into its field and applies
    ''' any dependent rule.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        If blnDontRespond Then Exit Sub

        Dim CB As ComboBox = sender
        Dim CBName As String = CB.Name

        Select Case CBName
            Case "cboSelectBoardThickness"
                ' Setting cboSelectBoardThickness.SelectedItem in the copper weight branch below
                ' re-enters this handler, which is how m_BoardThickness follows a rebuilt
                ' thickness list.
                m_BoardThickness = CB.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                        ' do nothing here
                    Case "Extended"
                End Select

            Case "cboSelectCopperWeight"
                m_CopperWeight = CB.SelectedItem.ToString

                ' The current thickness is remembered before the list is cleared, so it can be
                ' re-selected if the rebuilt list still offers it. For example, 1.0 oz on 2 layers
                ' with "0.062 in" chosen re-selects "0.062 in", while 1.0 oz on 8 layers leaves
                ' only "0.093 in".
                Dim BoardThickness2Set As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count Then cboSelectBoardThickness.Items.Clear()
                ' A weight other than these two labels leaves the thickness list empty.
                Select Case m_CopperWeight
                    Case "0.5 oz"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                If cboSelectBoardThickness.Items.IndexOf(BoardThickness2Set) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = BoardThickness2Set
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
                                If cboSelectBoardThickness.Items.IndexOf(BoardThickness2Set) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = BoardThickness2Set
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
                        ' Every branch above adds exactly one item, so after a 1.0 oz selection
                        ' the thickness combo always ends up disabled.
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
                m_SolderMaskBottom = CB.SelectedItem.ToString
                ' Top and bottom solder mask are kept identical. Choosing "None" removes the HAL
                ' Lead Free finish and moves the finish to the first remaining entry; any other
                ' mask restores HAL Lead Free.
                m_SolderMaskTop = m_SolderMaskBottom
                If m_SolderMaskBottom = "None" Then RemoveHALSurfaceFinish() Else AddHALSurfaceFinish()
                ' The choice is mirrored into the top combo with the handler muted, so the top
                ' branch does not run and call back into this one.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = CB.SelectedItem
                blnDontRespond = False

            Case "cboSolderMaskTop"
                ' Mirror image of the bottom branch above.
                m_SolderMaskTop = CB.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then RemoveHALSurfaceFinish() Else AddHALSurfaceFinish()
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = CB.SelectedItem
                blnDontRespond = False

        End Select
    End Sub


#End Region

#Region "Properties"
    ''' <summary>
    ''' Read-only snapshots that change only through PopulateControls and the combo handler.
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

    Private Sub SOLTAVIK_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Entry point for showing the step. PopulateControls sets the defaults first, then the saved
    ''' values overlay them. The overlay runs with the handler live, so selecting a saved copper
    ''' weight rebuilds the thickness list and re-selects the saved thickness where the list allows
    ''' it.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()
        PopulateControls()
        Dim xmlThisDocument As New XmlDocument
        xmlThisDocument = GetXMLDocument(XMZFormName) 'sets xmlthisdocument to either the re-read Form_Report file or the memory stored xmzbuffer for this form
        ' A result equal to the document element is treated as no General_PCB_Info section, and
        ' the defaults are kept.
        Dim xmlnodeOuter As XmlNode = XMLReportFile.GetXMLNode(xmlThisDocument, "DFMRules, General_PCB_Info")
        If xmlnodeOuter IsNot xmlThisDocument.DocumentElement Then
            If xmlnodeOuter.HasChildNodes Then

                ' Children are applied in document order. UpdateFormReport writes BoardThickness
                ' before CopperWeight, so the thickness set here is the one the copper weight
                ' branch then tries to keep.
                For Each xmlnodechild As XmlNode In xmlnodeOuter.ChildNodes 'children of Form_Report node
                    Select Case xmlnodechild.Name
                        ' For each node of XML file, make corresponding modification to the screen layout
                        Case "BoardThickness" : If xmlnodechild.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xmlnodechild.InnerText
                        Case "CopperWeight" : If xmlnodechild.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = xmlnodechild.InnerText
                        ' Only the label is updated; m_NumberOfBoardLayers and
                        ' intNumberOfBoardLayers keep the values PopulateControls derived from the
                        ' spec.
                        Case "NumberOfBoardLayers" : If xmlnodechild.InnerText <> "" Then lblNumberOfBoardLayers.Text = xmlnodechild.InnerText
                        Case "SurfaceFinish" : If xmlnodechild.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xmlnodechild.InnerText
                        Case "SilkScreenColorTop" : If xmlnodechild.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xmlnodechild.InnerText
                        Case "SilkScreenColorBottom" : If xmlnodechild.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xmlnodechild.InnerText
                        Case "SolderMaskTop" : If xmlnodechild.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xmlnodechild.InnerText
                        Case "SolderMaskBottom" : If xmlnodechild.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xmlnodechild.InnerText
                        ' An unlisted element name shows an error dialog, but loading continues
                        ' with the next child.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Select
                Next
            End If
        End If
        ' After loading, the step reports OK, the Next and Back buttons are enabled and the Float
        ' button is disabled.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Whenever any item is left, the selection is reset to the first finish, even if HAL Lead Free
    ''' was not present.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        ' Remove the HAL Surface Finish option
        Dim Index As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If Index <> -1 Then cboSelectSurfaceFinish.Items.RemoveAt(Index)
        If cboSelectSurfaceFinish.Items.Count Then cboSelectSurfaceFinish.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' HAL Lead Free is re-inserted at the top only if absent, so repeated calls do not duplicate
    ''' it; the selection is not changed here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        ' Add back the HAL Surface Finish option
        Dim Index As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If Index = -1 Then cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
    End Sub

    ''' <summary>
    ''' Fills every combo from the shared process arrays, derives the layer count from the spec, and
    ''' picks defaults by RuleSetName and spec. The handler is muted throughout, so the fields are
    ''' copied from the combos explicitly at the end.
    ''' </summary>
    Private Sub PopulateControls()
        ' Populate the Controls

        '   the top and bottom combos do not reflect the general PCB info banding.
        '       They should just be all the possible selections here.  If no items added, then the choice is "None"

        blnDontRespond = True

        ' A combo that already has items is cleared and reseeded with "None" at index 0. This is
        ' why the solder mask defaults below use SelectedIndex = 1 to pick the first listed
        ' process.
        If cboSilkScreenColorTop.Items.Count Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If cboSilkScreenColorBottom.Items.Count Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        If cboSolderMaskTop.Items.Count Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If cboSolderMaskBottom.Items.Count Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If
        ' GetUpperBound(0) is -1 for an empty array, so the loop is skipped and the combo keeps
        ' only what was added above.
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

        If cboSelectBoardThickness.Items.Count Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If cboSelectCopperWeight.Items.Count Then cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If

        If cboSelectSurfaceFinish.Items.Count Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If


        Dim StrSpec As String
        StrSpec = GetSelectedSpec()

        Dim intLoc As Integer
        ' The layer count is the text before the first "L" in the spec. For "4LayerWithoutMask",
        ' IndexOf gives 1 and the label becomes "4"; "1LayerCopperOnTopWithMask" gives "1".
        intLoc = StrSpec.IndexOf("L"c)


        If intLoc <> -1 Then
            lblNumberOfBoardLayers.Text = StrSpec.Substring(0, intLoc)
            Try
                ' Implicit string-to-integer conversion: a non-numeric prefix raises, is shown in
                ' a dialog, and leaves intNumberOfBoardLayers unchanged.
                intNumberOfBoardLayers = lblNumberOfBoardLayers.Text
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' With no "L" in the spec, the label keeps its previous text.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        cboSelectSurfaceFinish.SelectedIndex = 0

        If cboSelectSurfaceFinish.Items.Count > 1 Then cboSelectSurfaceFinish.Enabled = True Else cboSelectSurfaceFinish.Enabled = False
#Region "One Layer Specs"

        ' Standard locks thickness, copper weight and bottom silkscreen to their first entries.
        ' Extended and Advanced replace the thickness and copper lists with fixed two-item lists
        ' that stay editable, defaulting to "0.062 in" and "1.0 oz".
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

                ' Single-sided specs put the first mask process on the copper side and "None" on
                ' the other. Every other spec gets the first mask process on both sides. Both mask
                ' combos are disabled, so the spec alone decides the mask.
                Select Case StrSpec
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
            Case "Extended", "Advanced"
                lblInstruction.Text = ""
                If cboSelectBoardThickness.Items.Count Then cboSelectBoardThickness.Items.Clear()
                cboSelectBoardThickness.Items.Add("0.062 in")
                cboSelectBoardThickness.Items.Add("0.093 in")
                cboSelectBoardThickness.Enabled = True
                cboSelectBoardThickness.SelectedIndex = 0
                If cboSelectCopperWeight.Items.Count Then cboSelectCopperWeight.Items.Clear()
                cboSelectCopperWeight.Items.Add("0.5 oz")
                cboSelectCopperWeight.Items.Add("1.0 oz")
                cboSelectCopperWeight.Enabled = True
                cboSelectCopperWeight.SelectedIndex = 1
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                Select Case StrSpec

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
                    ' Unmasked multilayer specs drop HAL Lead Free and force "None" on both sides.
                    Case "2LayerWithoutMask", "4LayerWithoutMask", "6LayerWithoutMask"
                        RemoveHALSurfaceFinish()
                        cboSolderMaskTop.SelectedItem = "None"
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedItem = "None"
                        cboSolderMaskBottom.Enabled = False
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select

            ' For an unknown rule set, a warning is shown, then the first entries are selected
            ' without disabling any combo.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select
#End Region

        ' The final selections are copied into the fields by hand, since the muted handler did not
        ' record them. Bottom silkscreen is recorded as "None" whatever the combo shows.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"

        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

        ' The handler is re-enabled only after all defaults are in place.
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' The step name is the trimmed text before the first comma, so "General, 3" gives "General";
    ''' without a comma the whole argument is used.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strDFMCategoryStepName As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            ' Parse the DFMCategoryStepName from the rest
            Dim strEventArguments() As String = DoDFM_EventArgument.Split(","c)
            strDFMCategoryStepName = strEventArguments(0).Trim
        Else
            strDFMCategoryStepName = DoDFM_EventArgument
        End If
    End Sub

    ''' <summary>
    ''' Rewrites this control's XML section from the combos' current selections rather than the m_
    ''' fields, then hands the serialized document on for saving.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Loads the form's control parameters into a form_report file.
        'here is where we load the xmlreportfile with new data to add for this control

        Dim xmlDocument As New XmlDocument
        xmlDocument = GetXMLDocument(XMZFormName) 'sets xmlthisdocument to the memory stored xmzbuffer for this form
        'delete any previous Form_Report child nodes of the Form_Report node
        Dim xmlNodeOuter As XmlNode = XMLReportFile.GetXMLNode(xmlDocument, "DFMRules, General_PCB_Info")
        ' With no section found, nothing is written.
        If xmlNodeOuter Is xmlDocument.DocumentElement Then Exit Sub

        If xmlNodeOuter.HasChildNodes Then
            ' The For bound is read once, so removing FirstChild that many times empties the node
            ' even as ChildNodes shrinks.
            For intloop = 0 To xmlNodeOuter.ChildNodes.Count - 1
                xmlNodeOuter.RemoveChild(xmlNodeOuter.FirstChild)
            Next
        End If

        ' BoardThickness is written before CopperWeight, so on reload the thickness is selected
        ' first and the copper weight branch then tries to keep it.
        Dim xmlnodeBoardThickness As XmlNode = xmlDocument.CreateElement("BoardThickness")
        xmlnodeBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeBoardThickness)

        Dim xmlnodeCopperWeight As XmlNode = xmlDocument.CreateElement("CopperWeight")
        xmlnodeCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeCopperWeight)

        Dim xmlnodeNumberOfBoardLayers As XmlNode = xmlDocument.CreateElement("NumberOfBoardLayers")
        xmlnodeNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        xmlNodeOuter.AppendChild(xmlnodeNumberOfBoardLayers)

        Dim xmlnodeSurfaceFinish As XmlNode = xmlDocument.CreateElement("SurfaceFinish")
        xmlnodeSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeSurfaceFinish)

        Dim xmlnodeSilkScreenColorTop As XmlNode = xmlDocument.CreateElement("SilkScreenColorTop")
        xmlnodeSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeSilkScreenColorTop)

        Dim xmlnodeSilkScreenColorBottom As XmlNode = xmlDocument.CreateElement("SilkScreenColorBottom")
        xmlnodeSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeSilkScreenColorBottom)

        Dim xmlnodeSolderMaskTop As XmlNode = xmlDocument.CreateElement("SolderMaskTop")
        xmlnodeSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeSolderMaskTop)

        Dim xmlnodeSolderMaskBottom As XmlNode = xmlDocument.CreateElement("SolderMaskBottom")
        xmlnodeSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlNodeOuter.AppendChild(xmlnodeSolderMaskBottom)

        ' The form name and the full XML are joined with "|" into a single argument for the
        ' SaveXMZFile request.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDocument.InnerXml)

    End Sub


End Class
