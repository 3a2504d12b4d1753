' Runs the general PCB options step of a DFM wizard. Combo boxes cover board thickness, copper
' weight, surface finish, and top and bottom silk screen and solder mask, and each current choice
' is mirrored into a private field exposed as a read-only property. LoadDFMControlFromFormReport
' attaches the change handler once, lets PopulateControls fill the lists and pick defaults by rule
' set and stackup, then replays any values saved under the "DFMRules, General_PCB_Info" node.
' UpdateFormReport writes the current selections back to that node and hands the XML to
' SetEZPCBQuoteProperty. The shared flag blnDontRespond mutes the single change handler while the
' code sets selections itself, so only user-style changes run its rules: copper weight rebuilds
' the thickness list from the layer count, and solder mask choices are kept equal on both sides
' and add or remove the "HAL Lead Free" finish.
Imports System.Xml

Public Class GALBEVIK_General_PCB_Info
    Inherits DFMUserControl

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    ''' <summary>
    ''' Guards AddEventHandlers so the handlers are attached only on the first load; a second
    ''' AddHandler on the same event would make every change run the handler twice.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. PopulateControls holds it for its
    ''' whole run, and the solder mask branches hold it while mirroring the other side, so
    ''' code-driven selections neither rerun the rules nor recurse.
    ''' </summary>
    Dim blnDontRespond As Boolean = False

    ''' <summary>
    ''' Set from GetSelectedSpec on each load.
    ''' </summary>
    Dim strSelectedSpec As String = ""

    ''' <summary>
    ''' All seven combos share one handler, which tells them apart by control Name; a renamed combo
    ''' would fall through its Select Case without any effect.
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
    ''' Copies the new selection into the matching m_ field and applies the rules that depend on it.
    ''' It reads SelectedItem.ToString, so a selection must be present when the event fires.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        If blnDontRespond Then
            Exit Sub
        End If
        Dim cboCB As ComboBox = CType(sender, ComboBox)
        Select Case cboCB.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cboCB.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"

                    Case "Extended"

                    Case Else

                End Select

            Case "cboSelectCopperWeight"
                m_CopperWeight = cboCB.SelectedItem.ToString
                ' Saved before the list is rebuilt, because selecting an index below fires this
                ' handler for the thickness combo, and that call overwrites m_BoardThickness.
                Dim strThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                ' The offered thicknesses depend on copper weight and intNumberOfBoardLayers. For
                ' 2 layers on 1,6 mm, switching to 70 µm lists 1,6 and 2,0 mm and keeps 1,6 mm.
                ' Switching back to 35 µm from 2,0 mm finds no 2,0 mm and falls to index 0, which
                ' is 0,8 mm. Any other weight leaves the list empty.
                Select Case m_CopperWeight
                    Case "35 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                ' Keeps the earlier thickness when it is still offered, otherwise
                                ' takes the first entry.
                                If cboSelectBoardThickness.Items.IndexOf(strThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0

                            Case Else
                                ' Layer counts outside these cases leave the thickness list empty
                                ' and only show an alert.
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select

                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(strThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strThickness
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

                        ' Within this handler only the 70 µm path updates Enabled: the combo is
                        ' usable only when it offers more than one thickness.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If

                End Select

            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cboCB.SelectedItem.ToString

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cboCB.SelectedItem.ToString

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cboCB.SelectedItem.ToString

            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cboCB.SelectedItem.ToString
                ' Both sides always carry the same solder mask. A "None" mask drops the HAL Lead
                ' Free finish, and any other mask restores it.
                m_SolderMaskTop = m_SolderMaskBottom
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Muted so that setting the top combo does not re-enter this handler and repeat
                ' the mirroring and the HAL update.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cboCB.SelectedItem
                blnDontRespond = False
            ' Same as the bottom branch, with the sides swapped.
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cboCB.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cboCB.SelectedItem
                blnDontRespond = False
        End Select
    End Sub


#Region " Properties "

    ''' <summary>
    ''' Holds the text before the "L" in the selected spec, e.g. "4" for a spec starting "4L". It is
    ''' filled by PopulateControls and by a saved NumberOfBoardLayers value.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property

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


#End Region

    Private Sub GALBEVIK_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Order matters here. Handlers are attached before PopulateControls, which mutes them itself,
    ''' and they stay live for the replay so saved values trigger the copper and solder mask rules.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        strSelectedSpec = GetSelectedSpec()
        PopulateControls()

        Dim xmlForm As New XmlDocument
        xmlForm = GetXMLDocument(XMZFormName)

        ' When the section is missing, GetXMLNode yields the document root; the replay is then
        ' skipped and the defaults from PopulateControls stand.
        Dim xmlRules As XmlNode = XMLReportFile.GetXMLNode(xmlForm, "DFMRules, General_PCB_Info")

        If xmlRules IsNot xmlForm.DocumentElement Then  'It's not there because it's root node is the documentElement
            If xmlRules.HasChildNodes Then
                ' The handlers are active here, so each assignment below behaves as a user choice.
                ' The copper handler rebuilds the thickness list, so the saved thickness is
                ' selected after the loop.
                Dim strSavedThickness As String = ""
                For Each xmlChildNode As XmlNode In xmlRules.ChildNodes
                    Select Case xmlChildNode.Name
                        Case "BoardThickness"
                            If Not xmlChildNode.InnerText = "" Then
                                strSavedThickness = xmlChildNode.InnerText
                            End If

                        Case "CopperWeight"
                            If Not xmlChildNode.InnerText = "" Then
                                ' Fires the copper handler, which rebuilds the thickness list for
                                ' the current layer count.
                                cboSelectCopperWeight.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "NumberOfBoardLayers"
                            If Not xmlChildNode.InnerText = "" Then
                                ' Replaces the count parsed from the spec for the label and the
                                ' property, but leaves intNumberOfBoardLayers unchanged.
                                lblNumberOfBoardLayers.Text = xmlChildNode.InnerText
                                m_NumberOfBoardLayers = xmlChildNode.InnerText

                            End If

                        Case "SurfaceFinish"
                            If Not xmlChildNode.InnerText = "" Then
                                cboSelectSurfaceFinish.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SilkScreenColorTop"
                            If Not xmlChildNode.InnerText = "" Then
                                cboSilkScreenColorTop.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SilkScreenColorBottom"
                            If Not xmlChildNode.InnerText = "" Then
                                cboSilkScreenColorBottom.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SolderMaskTop"
                            If Not xmlChildNode.InnerText = "" Then
                                ' Each solder mask assignment runs the handler, which copies the
                                ' value to the other side and adds or removes HAL Lead Free. When
                                ' both entries are saved, the bottom value is applied last.
                                cboSolderMaskTop.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SolderMaskBottom"
                            If Not xmlChildNode.InnerText = "" Then
                                cboSolderMaskBottom.SelectedItem = xmlChildNode.InnerText
                            End If


                        Case Else
                            ' An unknown element name in the saved section raises this alert and
                            ' is otherwise ignored.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next xmlChildNode
                If Not strSavedThickness = "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If
            End If

        End If

        ' Reached with or without a saved section, so the step always reports OK and enables
        ' moving on.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Removes the HAL Lead Free entry if present and resets the finish to the first item. When the
    ''' index changes, the shared handler runs and updates m_SurfaceFinish unless blnDontRespond is
    ''' set.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim idx As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If idx <> -1 Then cboSelectSurfaceFinish.Items.RemoveAt(idx)
        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Puts HAL Lead Free back as the first entry, at most once; the selection index is not set
    ''' here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim idx As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If idx = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds every list from the process arrays and chooses defaults by RuleSetName and stackup,
    ''' all with the handler muted. For that reason the m_ fields are copied from the combos
    ''' explicitly at the end.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True
        ' A list that already has entries is reset to a single "None" entry before the processes
        ' are appended. That puts "None" at index 0, so index 1 is the first process.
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

        ' GetUpperBound(0) is -1 for an empty array, which skips the loop.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next intLoop
        End If

        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next intLoop
        End If

        If cboSelectBoardThickness.Items.Count <> 0 Then
            cboSelectBoardThickness.Items.Clear()
        End If
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next intLoop
        End If

        If cboSelectCopperWeight.Items.Count <> 0 Then
            cboSelectCopperWeight.Items.Clear()
        End If
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next intLoop
        End If

        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.Items.Clear()
        End If
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next intLoop
        End If

        Dim strStackup As String = GetSelectedSpec()
        ' The layer count is the text before the first "L"; e.g. "1LayerCopperOnTopWithMask" gives
        ' "1". A non-numeric prefix shows the conversion error and leaves intNumberOfBoardLayers
        ' as it was.
        Dim intIndex As Integer = strStackup.IndexOf("L"c)
        If intIndex <> -1 Then
            lblNumberOfBoardLayers.Text = strStackup.Substring(0, intIndex)
            Try
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Integer)

            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        cboSelectSurfaceFinish.SelectedIndex = 0
        ' The finish can be changed only when more than one is offered.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If


        ' Standard picks first entries and locks thickness, copper weight, bottom silk screen and
        ' both solder masks. Extended offers copper and thickness choices. LeitOn and unknown rule
        ' sets pick defaults without changing Enabled.
        Select Case RuleSetName

            Case "Standard"
                '·	This version:
                '	2 Layer
                '	150 x 260mm ; (6” x 10” or smaller)
                '	Top Silkscreen : White
                '	Top Solder Mask: Green
                '	Base Material is FR4 (VT 724A)
                '	Surface Finish: Tin / Lead
                '	Thickness:  1.6mm
                '	Copper Thickness 35µ
                '*	Units are mm/us ruler, mm display
                '•	Special Instructions:  No unneeded connections to ground plane. 
                'The Below items are part of the Top of the board box
                ' Same as this version::
                '2 Layers
                'Top Silkscreen: White  ( make this dynamic )   White / None
                'Top Solder Mask: ( make this dynamic )  Green / None
                'Base Material is FR4   (make this a drop down for FR4 - VT724 or AMDS for customer's that want Halogen Free)
                'Surface Finish: Tin / Lead 
                '1.6mm; 63 Thou Thickness ( This box should be a drop down ) , explanation below
                'Copper Cladding Thickness is std.; 35µ = 1.25 oz 
                '150 x 260mm ; (6” x 10” or smaller)
                '*Units are mm/us ; mm display
                '•Special Instructions: ( Make this a text that defaults to blank)


                lblInstruction.Text = ""

                cboSilkScreenColorBottom.SelectedItem = "None" 'Default, cannot be changed.
                cboSilkScreenColorBottom.Enabled = False 'Default, cannot be changed." 

                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False

                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False

                ' Single-layer stackups put the first solder mask process on the copper side and
                ' "None" on the other, and any other stackup gets the first process on both.
                ' Because the handler is muted, HAL Lead Free is not adjusted here.
                Select Case strStackup
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        cboSolderMaskTop.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedItem = "None" 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cboSolderMaskTop.SelectedItem = "None" 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                End Select

            Case "Extended"
                'Make the following conditions default to dropdowns with multiple choices:
                '·	Base Material :             FR4 VT 724A        AMDS
                '·	Board Thickness:            various             various
                '·	Copper Cladding Thickness: 35µ / 70µ   35µ
                '·	Silk Screen Color Bottom: Default value same as Top   White  none
                '·	Solder Mask Bottom:       Default value same as Top     Green  none
                '•	Silk Screen Color Top:   White or none?? 
                '•	Solder Mask Top: Green or none?? 
                '•	Surface Finish:  Tin / Lead  & HAL Lead Free  (4-10)

                '•	RoHS (lead free) (from drop down)

                '•	HAL Lead Free is the default (if no HAL, please, choose Tin / Lead)

                'Max board thickness should be: 3.2mm for DS and 2.8 for ML (multilayer) ; in mm and inches ( What is in the SPEC program is fine) (4-11)


                '·	Number of layers: 2 - 6 (ML)
                lblInstruction.Text = ""

                cboSelectCopperWeight.Enabled = True
                If cboSelectCopperWeight.Items.Count <> 0 Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                ' Replaces the list built from CopperWeights with the two weights the copper
                ' handler handles.
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0

                cboSelectBoardThickness.Enabled = True
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                ' Matches the 35 µm lists of the copper handler, since 35 µm is selected just
                ' above; 1 or 2 layers default to 1,6 mm.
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
                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True

                ' The top silk screen is selectable only when it has at least two entries.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                Select Case strStackup
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        ' Single-layer stackups put the first solder mask process on the copper
                        ' side and "None" on the other, and any other stackup gets the first
                        ' process on both. Because the handler is muted, HAL Lead Free is not
                        ' adjusted here.
                        cboSolderMaskTop.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedItem = "None" 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cboSolderMaskTop.SelectedItem = "None" 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1 'Default, cannot be changed.
                        cboSolderMaskBottom.Enabled = False
                End Select

            Case "LeitOn"
                ' Defaults only; the Enabled state each combo already has is left as it is.
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1

            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' Copied here because the handler was muted during all the selections above.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        ' Every rule-set branch selects "None" on the bottom silk screen, so this literal matches
        ' the combo.
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' Re-enabled last, so later selections, including the saved-value replay in
        ' LoadDFMControlFromFormReport, run the handler.
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)


    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim DFMEventArgument As String = ""


        ' Only the text before the first comma, trimmed, is kept; e.g. "Done , 3" gives "Done".
        If Not DoDFM_EventArgument.IndexOf(","c) = -1 Then 'there is a comma, 
            Dim strArguments() As String = DoDFM_EventArgument.Split(","c)
            DFMEventArgument = strArguments(0).Trim
        Else
            DFMEventArgument = DoDFM_EventArgument
        End If

    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlForm As New XmlDocument
        xmlForm = GetXMLDocument(XMZFormName)

        Dim xmlRules As XmlNode = XMLReportFile.GetXMLNode(xmlForm, "DFMRules, General_PCB_Info")

        ' When the section is missing, GetXMLNode yields the root; nothing is written then.
        If xmlRules Is xmlForm.DocumentElement Then Exit Sub
        If xmlRules.HasChildNodes Then
            ' Count is read once when the loop starts, and each pass removes the current first
            ' child, so the section ends empty. Stepping by index instead would skip nodes as they
            ' shift.
            For intLoop = 0 To xmlRules.ChildNodes.Count - 1
                Dim xmlRuleChildNode As XmlNode = xmlRules.FirstChild
                xmlRules.RemoveChild(xmlRuleChildNode)
            Next intLoop
        End If

        ' Write order is the order LoadDFMControlFromFormReport replays. The solder mask entries
        ' must stay after SurfaceFinish.
        Dim xmlBoardThickness As XmlNode = xmlForm.CreateElement("BoardThickness")
        ' Each value comes from its combo's SelectedItem, so every combo needs a selection when
        ' this runs.
        xmlBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlRules.AppendChild(xmlBoardThickness)

        Dim xmlCopperWeight As XmlNode = xmlForm.CreateElement("CopperWeight")
        xmlCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlRules.AppendChild(xmlCopperWeight)

        Dim xmlNumberOfBoardLayers As XmlNode = xmlForm.CreateElement("NumberOfBoardLayers")
        ' Taken from the label, so a count restored from an earlier save is written back
        ' unchanged.
        xmlNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        xmlRules.AppendChild(xmlNumberOfBoardLayers)

        Dim xmlSurfaceFinish As XmlNode = xmlForm.CreateElement("SurfaceFinish")
        xmlSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlRules.AppendChild(xmlSurfaceFinish)

        Dim xmlSilkScreenColorTop As XmlNode = xmlForm.CreateElement("SilkScreenColorTop")
        xmlSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlRules.AppendChild(xmlSilkScreenColorTop)

        Dim xmlSilkScreenColorBottom As XmlNode = xmlForm.CreateElement("SilkScreenColorBottom")
        xmlSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlRules.AppendChild(xmlSilkScreenColorBottom)

        Dim xmlSolderMaskTop As XmlNode = xmlForm.CreateElement("SolderMaskTop")

        xmlSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlRules.AppendChild(xmlSolderMaskTop)

        Dim xmlSolderMaskBottom As XmlNode = xmlForm.CreateElement("SolderMaskBottom")
        xmlSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlRules.AppendChild(xmlSolderMaskBottom)

        ' The form name and the full XML are joined by "|" and passed to the host to save.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlForm.InnerXml)

    End Sub

End Class
