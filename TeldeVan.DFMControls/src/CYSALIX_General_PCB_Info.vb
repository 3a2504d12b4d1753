Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml

''' <summary>
''' Wizard step for board construction and per-side silkscreen and solder mask. Which choices are
''' offered depends on RuleSetName and the layer count taken from the selected spec. Selections are
''' cached in the m_ fields and saved under "DFMRules, General_PCB_Info".
''' </summary>
Public Class CYSALIX_General_PCB_Info
    Inherits DFMUserControl
    'I Inherit from DFMUserControl, rather than from Form


    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Set to True around code that changes selections itself, so cboCB_SelectedIndexChanged
    ''' ignores those changes. Without it, mirroring one solder mask combo onto the other would
    ''' rerun the HAL logic for the second combo.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    Dim strSelectedSpec As String = ""
    Dim m_NumberOfBoardLayers As String = ""
    Dim m_BoardThickness As String = ""
    Dim m_CopperWeight As String = ""
    Dim m_SurfaceFinish As String = ""
    Dim m_SilkScreenColorTop As String = ""
    Dim m_SolderMaskTop As String = ""
    Dim m_SilkScreenColorBottom As String = ""
    Dim m_SolderMaskBottom As String = ""

    Private Sub AddEventHandlers()
        'Important!

        'Add event handlers for all relevent controls.  Remember, since these are drill down procedures at this point, we
        'only want to handle the SelectedIndexChanged event for the comboboxes.
        AddHandler Me.cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler Me.cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Shared handler for all seven combos. It dispatches on the control's Name, so the case
    ''' strings must match the designer names exactly. A renamed combo would quietly stop updating
    ''' its cached value.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)

        If blnDontRespond = True Then Exit Sub

        Dim cbx As ComboBox = sender
        Select Case cbx.Name

            Case "cboSelectBoardThickness"
                'Attach Board Thickness to a class variable
                m_BoardThickness = cbx.SelectedItem.ToString

                Select Case RuleSetName

                    Case "Standard"
                    Case "Extended"
                    Case Else
                End Select

            ' Changing copper weight rebuilds the thickness list for the current layer count. The
            ' thickness choice is kept when it is still offered; otherwise the first item is used.
            Case "cboSelectCopperWeight"
                'Attach Copper Weight to a class variable
                m_CopperWeight = cbx.SelectedItem.ToString

                'Store current setting
                Dim strCurrentBoardThickness As String = m_BoardThickness

                'Setup Boardthickness options available for current NumberOfBoardLayers, based on CopperWeight
                'Clear Board Thickness combo
                If cboSelectBoardThickness.Items.Count Then cboSelectBoardThickness.Items.Clear()

                ' Worked values: 35 µm offers 0,8 or 1,6 mm on 1–2 layers and 1,6 mm on 4–8
                ' layers. 70 µm offers 1,6 or 2,0 mm on 1–2 layers, 1,6 mm on 4–6 layers and 1,8
                ' mm on 8 layers.
                Select Case m_CopperWeight

                    Case "35 µm"

                        Select Case intNumberOfBoardLayers

                            Case 1, 2
                                ' Events are not suppressed here, so the selection made below runs
                                ' the thickness case of this handler, which refreshes
                                ' m_BoardThickness.
                                Me.cboSelectBoardThickness.Items.Add("0,8 mm")
                                Me.cboSelectBoardThickness.Items.Add("1,6 mm")

                                'Is the current value available in the new list?
                                If cboSelectBoardThickness.Items.IndexOf(strCurrentBoardThickness) <> -1 Then    'AKA It's not a -1 (not found)
                                    'then set it
                                    cboSelectBoardThickness.SelectedItem = strCurrentBoardThickness
                                Else
                                    'if not, then set the first item in the list
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            ' Only one thickness is offered, so there is no earlier choice to
                            ' restore.
                            Case 4, 6, 8
                                Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                                Me.cboSelectBoardThickness.SelectedIndex = 0

                            Case Else

                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select

                    Case "70 µm"

                        Select Case intNumberOfBoardLayers

                            Case 1, 2
                                Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                                Me.cboSelectBoardThickness.Items.Add("2,0 mm")

                                'Is the current value available in the new list?
                                If cboSelectBoardThickness.Items.IndexOf(strCurrentBoardThickness) <> -1 Then    'AKA It's not a -1 (not found)
                                    'then set it
                                    cboSelectBoardThickness.SelectedItem = strCurrentBoardThickness
                                Else
                                    'if not, then set the first item in the list
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            Case 4, 6
                                Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                                Me.cboSelectBoardThickness.SelectedIndex = 0

                            Case 8
                                Me.cboSelectBoardThickness.Items.Add("1,8 mm")
                                Me.cboSelectBoardThickness.SelectedIndex = 0

                            Case Else

                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select

                        'Setting these manually doesn't set their enabled property, so...
                        If cboSelectBoardThickness.Items.Count > 1 Then 'AKA there's more than one option in the combo
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If

                End Select

            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cbx.SelectedItem.ToString

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbx.SelectedItem.ToString

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbx.SelectedItem.ToString

            ' Top and bottom solder mask are always kept equal. Choosing either one copies it to
            ' the other and to both cached fields.
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cbx.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom

                'Without a solder mask the HAL surface finish is not offered
                If m_SolderMaskBottom = "None" Then
                    'when "None" is selected remove the HAL surface finish
                    RemoveHALSurfaceFinish()
                Else
                    'when an item other than "None" is selected add back the HAL surface finish
                    AddHALSurfaceFinish()
                End If

                ' The copy is made with responses off, so the top combo's case does not run again
                ' and redo the HAL step.
                blnDontRespond = True
                Me.cboSolderMaskTop.SelectedItem = cbx.SelectedItem
                blnDontRespond = False

            Case "cboSolderMaskTop"
                m_SolderMaskTop = cbx.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop

                'Without a solder mask the HAL surface finish is not offered
                If m_SolderMaskTop = "None" Then
                    'when "None" is selected remove the HAL surface finish
                    RemoveHALSurfaceFinish()
                Else
                    'when an item other than "None" is selected add back the HAL surface finish
                    AddHALSurfaceFinish()
                End If

                blnDontRespond = True
                Me.cboSolderMaskBottom.SelectedItem = cbx.SelectedItem
                blnDontRespond = False

        End Select

    End Sub

    ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property

    ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property

    ReadOnly Property CopperWeight() As String
        Get
            Return m_CopperWeight
        End Get
    End Property

    ReadOnly Property SurfaceFinish() As String
        Get
            Return m_SurfaceFinish
        End Get
    End Property

    ReadOnly Property SilkScreenColorTop() As String
        Get
            Return m_SilkScreenColorTop
        End Get
    End Property

    ReadOnly Property SolderMaskTop() As String
        Get
            Return m_SolderMaskTop
        End Get
    End Property

    ReadOnly Property SilkScreenColorBottom() As String
        Get
            Return m_SilkScreenColorBottom
        End Get
    End Property

    ReadOnly Property SolderMaskBottom() As String
        Get
            Return m_SolderMaskBottom
        End Get
    End Property

    Private Sub CYSALIX_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Can run more than once for the same instance. Handlers are attached only on the first call,
    ''' so each selection change raises the handler once. PopulateControls sets rule-set defaults
    ''' first, and saved values from the report then override them.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If blnMeLoadedAlready = False Then
            'Put all event handlers here, so we don't have them adding multiple times when we reload this control (blnMeLoadedAdready)
            Call AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()
        Call PopulateControls()

        'Restore the selections saved in the form report
        Dim xDoc As New XmlDocument
        Dim xNode_to_traverse As XmlNode
        Dim xNode As XmlNode

        xDoc = Me.GetXMLDocument(Me.XMZFormName)
        xNode_to_traverse = XMLReportFile.GetXMLNode(xDoc, "DFMRules, General_PCB_Info")
        ' If the lookup returns the document element, there is no saved section, so the defaults
        ' from PopulateControls stay.
        If xNode_to_traverse IsNot xDoc.DocumentElement Then    'AKA This isn't the document element
            If xNode_to_traverse.HasChildNodes Then
                ' Restoring fires the handlers, because responses are on. The copper weight
                ' handler rebuilds the thickness list, so the saved thickness is selected after
                ' the loop.
                Dim strSavedThickness As String = ""
                For Each xNode In xNode_to_traverse.ChildNodes
                    Select Case xNode.Name
                        Case "BoardThickness"
                            If xNode.InnerText <> "" Then
                                strSavedThickness = xNode.InnerText
                            End If
                        Case "CopperWeight"
                            If xNode.InnerText <> "" Then
                                cboSelectCopperWeight.SelectedItem = xNode.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If xNode.InnerText <> "" Then
                                lblNumberOfBoardLayers.Text = xNode.InnerText
                                m_NumberOfBoardLayers = xNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If xNode.InnerText <> "" Then
                                cboSelectSurfaceFinish.SelectedItem = xNode.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If xNode.InnerText <> "" Then
                                cboSilkScreenColorTop.SelectedItem = xNode.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If xNode.InnerText <> "" Then
                                cboSilkScreenColorBottom.SelectedItem = xNode.InnerText
                            End If
                        Case "SolderMaskTop"
                            If xNode.InnerText <> "" Then
                                cboSolderMaskTop.SelectedItem = xNode.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If xNode.InnerText <> "" Then
                                cboSolderMaskBottom.SelectedItem = xNode.InnerText
                            End If
                        ' Child names must match the element names written in UpdateFormReport.
                        ' Any other name raises the alert.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                If strSavedThickness <> "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If
            End If
        End If
        ' Once loaded, this step always reports OK and enables Next and Back.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Removes "HAL Lead Free" if it is present. When the list is not empty, the selection is
    ''' always reset to the first item, even if HAL was not the item selected.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()

        Dim i As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")

        If i <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(i)
        End If

        If cboSelectSurfaceFinish.Items.Count Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' HAL is placed first in the list. Repeated calls do not add a duplicate.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()

        Dim i As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")

        If i = -1 Then
            'Item isn't there so add it
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
            'Leave current selection of combo alone so we don't loop through this more than once
        End If

    End Sub
    
    ''' <summary>
    ''' Rebuilds every list from the rule-set arrays with responses off, then applies the defaults
    ''' for the rule set and the spec.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True

        ' "None" is put first only when the combo already held items. For example, the designer
        ' list {"Green", "None"} becomes {"None", first process, ...}, so SelectedIndex = 1 below
        ' picks the first process, not "None".
        If cboSilkScreenColorTop.Items.Count > 0 Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If

        If cboSilkScreenColorBottom.Items.Count > 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If

        If cboSolderMaskTop.Items.Count > 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If

        If cboSolderMaskBottom.Items.Count > 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        'Get combobox items
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                Me.cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                Me.cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next intLoop
        End If

        'Get combobox items
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                Me.cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                Me.cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next intLoop
        End If

        'clear combo items first
        If Me.cboSelectBoardThickness.Items.Count > 0 Then
            Me.cboSelectBoardThickness.Items.Clear()
        End If

        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                Me.cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next intLoop
        End If

        'clear combo items first
        If Me.cboSelectCopperWeight.Items.Count > 0 Then
            Me.cboSelectCopperWeight.Items.Clear()
        End If

        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                Me.cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next intLoop
        End If

        'clear combo items first
        If Me.cboSelectSurfaceFinish.Items.Count > 0 Then
            Me.cboSelectSurfaceFinish.Items.Clear()
        End If

        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                Me.cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next intLoop
        End If

        'This needs to be the first thing done and this should be generated from the quote data since it was already done.
        Dim strSpec As String = GetSelectedSpec()
        ' The layer count is the text before the first "L" in the spec. For example,
        ' "1LayerCopperOnTop" gives "1", and a spec starting "4Layer" gives 4. If there is no "L"
        ' or the text is not numeric, intNumberOfBoardLayers keeps its earlier value.
        Dim intIndex As Integer = strSpec.IndexOf("L"c)

        If intIndex <> -1 Then
            lblNumberOfBoardLayers.Text = (strSpec.Substring(0, intIndex))
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Else
            'Unable to determine number of board layers.  Unable to DFM this board.  Alert to programmer.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf &
            vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""",
            "Alert to Programmer!",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' SurfaceFinishes must supply at least one entry; setting index 0 on an empty list throws.
        Me.cboSelectSurfaceFinish.SelectedIndex = 0

        ' A single finish is shown but locked.
        If Me.cboSelectSurfaceFinish.Items.Count > 1 Then 'i.e. there are multiple items in the list
            Me.cboSelectSurfaceFinish.Enabled = True
        Else    'AKA there is only one item in the list
            Me.cboSelectSurfaceFinish.Enabled = False
        End If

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
                ' Under Standard, thickness and copper weight are fixed to the first entry of
                ' their arrays.
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False
                ' Single-sided specs put the first solder mask process only on the copper side and
                ' "None" on the other. All other specs use it on both sides. In every case the
                ' user cannot change it.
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

                'Copper Weights
                cboSelectCopperWeight.Enabled = True
                'clear comboItems
                If cboSelectCopperWeight.Items.Count Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                'Add desired items
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                'Set current selection
                cboSelectCopperWeight.SelectedIndex = 0

                'Board Thickness
                Me.cboSelectBoardThickness.Enabled = True
                'First clear board thickness items since we're going to control thickness based on number of board layers and copper weights
                If cboSelectBoardThickness.Items.Count Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                'To determine which options to add, we need to know the number of board layers
                Select Case intNumberOfBoardLayers

                    ' 1–2 layer boards may choose 0,8 or 1,6 mm, with 1,6 mm as the default. This
                    ' list is built for the initial 35 µm weight and matches what the copper
                    ' weight handler builds for 35 µm.
                    Case 1, 2
                        Me.cboSelectBoardThickness.Items.Add("0,8 mm")
                        Me.cboSelectBoardThickness.Items.Add("1,6 mm")
                        Me.cboSelectBoardThickness.SelectedIndex = 1
                        Me.cboSelectBoardThickness.Enabled = True

                    Case 4, 6, 8
                        Me.cboSelectBoardThickness.Items.Add("1,6 mm")  'The only option
                        Me.cboSelectBoardThickness.SelectedIndex = 0
                        Me.cboSelectBoardThickness.Enabled = False

                    Case Else

                        MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select

                'Silk Screen Color
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    'user cannot change this
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                'Solder Mask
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

                End Select      'End Solder Mask section

            Case "BralaRel"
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

        'Set initial class values
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        m_SilkScreenColorTop = Me.cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = Me.cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = Me.cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' Responses are turned back on only after all lists and selections are final.
        blnDontRespond = False

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Takes the first comma-separated field of the argument, trimmed. For example, "Top , 3" gives
    ''' "Top".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strProcessWhat As String = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim delim(0) As Char
            delim(0) = ","c

            Dim strArgs() As String = DoDFM_EventArgument.Split(delim)
            strProcessWhat = strArgs(0).Trim

        Else
            strProcessWhat = DoDFM_EventArgument
        End If

    End Sub

    ''' <summary>
    ''' Replaces the whole General_PCB_Info section with eight elements in a fixed order. Every
    ''' combo must have a selection, because each SelectedItem is converted to text.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'In this procedure, write whatever information this control needs to the XMZ file.
        Dim xDoc As New XmlDocument
        xDoc = Me.GetXMLDocument(Me.XMZFormName)

        'This routine might better belong in GetFormControlsText(), but I need to get a copy of XMZ file anyway for DFM rules
        'so I just do this info when I get a copy of the XMZ file
        Dim xNode_to_traverse As XmlNode

        xNode_to_traverse = XMLReportFile.GetXMLNode(xDoc, "DFMRules, General_PCB_Info")
        If xNode_to_traverse Is xDoc.DocumentElement Then Exit Sub
        If xNode_to_traverse.HasChildNodes Then
            ' The count is read once before the loop, because ChildNodes shrinks as children are
            ' removed.
            Dim intNumChildNodes As Integer = xNode_to_traverse.ChildNodes.Count
            Dim xChildNode As XmlNode
            For intLoop = 0 To intNumChildNodes - 1
                xChildNode = xNode_to_traverse.FirstChild        'Always remove the first child because they shift up each time one is removed
                xNode_to_traverse.RemoveChild(xChildNode)
            Next intLoop
        End If

        'Create the xmlElement object that contains our data
        Dim xmlEle_BoardThickness As XmlElement = xDoc.CreateElement("BoardThickness")
        xmlEle_BoardThickness.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_BoardThickness)

        'Create the xmlElement object that contains our data
        Dim xmlEle_CopperWeight As XmlElement = xDoc.CreateElement("CopperWeight")
        xmlEle_CopperWeight.InnerText = Me.cboSelectCopperWeight.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_CopperWeight)

        'Create the xmlElement object that contains our data
        Dim xmlEle_NumberOfBoardLayers As XmlElement = xDoc.CreateElement("NumberOfBoardLayers")
        xmlEle_NumberOfBoardLayers.InnerText = Me.lblNumberOfBoardLayers.Text
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_NumberOfBoardLayers)

        'Create the xmlElement object that contains our data
        Dim xmlEle_SurfaceFinish As XmlElement = xDoc.CreateElement("SurfaceFinish")
        xmlEle_SurfaceFinish.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_SurfaceFinish)

        'Create the xmlElement object that contains our data
        Dim xmlEle_SilkScreenColorTop As XmlElement = xDoc.CreateElement("SilkScreenColorTop")
        xmlEle_SilkScreenColorTop.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_SilkScreenColorTop)

        'Create the xmlElement object that contains our data
        Dim xmlEle_SilkScreenColorBottom As XmlElement = xDoc.CreateElement("SilkScreenColorBottom")
        xmlEle_SilkScreenColorBottom.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_SilkScreenColorBottom)

        'Create the xmlElement object that contains our data
        Dim xmlEle_SolderMaskTop As XmlElement = xDoc.CreateElement("SolderMaskTop")
        xmlEle_SolderMaskTop.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_SolderMaskTop)

        'Create the xmlElement object that contains our data
        Dim xmlEle_SolderMaskBottom As XmlElement = xDoc.CreateElement("SolderMaskBottom")
        xmlEle_SolderMaskBottom.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString
        'Add the newly created element as a Child node to xNode_to_traverse
        xNode_to_traverse.AppendChild(xmlEle_SolderMaskBottom)

        ' The form name and the full document text are passed as one string separated by "|".
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xDoc.InnerXml)


    End Sub

End Class
