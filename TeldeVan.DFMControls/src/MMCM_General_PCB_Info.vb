' Lets a user pick a printed circuit board's general build options (layer count, thickness, copper
' weight, surface finish, silk-screen colours and solder masks), and saves and restores them in
' the XML report section "DFMRules, General_PCB_Info". LoadDFMControlFromFormReport attaches the
' shared change handler once, calls PopulateControls to fill every combo box from the rule set and
' the selected spec, then replays saved values through the combo boxes so that the handler applies
' its dependent rules. cboCB_SelectedIndexChanged keeps the m_ fields in step with the selections,
' rebuilds the thickness list when copper weight changes, and keeps the top and bottom solder
' masks equal. The blnDontRespond flag is raised around programmatic changes so the handler stays
' silent, which is why PopulateControls copies the final selections into the m_ fields itself.
' UpdateFormReport writes the current selections back in a fixed element order and hands the whole
' document on for saving.
Imports System.Xml
Imports WebCommLib.Sites

Public Class MMCM_General_PCB_Info

    ''' <summary>
    ''' Set once the change handlers are attached, so that repeated loads do not attach them again
    ''' and make each change run the handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. It is raised during bulk
    ''' repopulation and while one solder-mask box is set to match the other, which stops the two
    ''' boxes from re-triggering each other.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    Private strSelectedSpec As String = ""
    ''' <summary>
    ''' These m_ fields back the read-only properties below. They are written by the change handler
    ''' and by the snapshot at the end of PopulateControls, not read back from the combo boxes.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

    ''' <summary>
    ''' Routes all seven selectable combo boxes to one handler, which tells them apart by control
    ''' name. The layer count is a label, so it has no handler.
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
    ''' Every branch reads cb.SelectedItem.ToString, so the handler relies on the box having a
    ''' selection when the event fires.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If blnDontRespond = True Then Exit Sub
        ' The Select Case matches on the control's Name string, so renaming a combo box in the
        ' designer silently bypasses its branch.
        Dim cb As ComboBox = CType(sender, ComboBox)
        Select Case cb.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cb.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select
            Case "cboSelectCopperWeight"
                m_CopperWeight = cb.SelectedItem.ToString
                ' Captured before the list is cleared, because setting a new selection below
                ' re-enters this handler through the thickness branch and overwrites
                ' m_BoardThickness.
                Dim BoardThicknessToReset As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                ' Rebuilds the thickness choices from copper weight and intNumberOfBoardLayers,
                ' the value parsed in PopulateControls. Example: at 70 µm with 2 layers the list
                ' is "1,6 mm", "2,0 mm"; a previous "1,6 mm" is kept, while a previous "0,8 mm" is
                ' absent, so index 0 ("1,6 mm") is chosen.
                Select Case m_CopperWeight
                    Case "35 µm"
                        ' Layer counts other than 1, 2, 4, 6 or 8 only show the error dialog and
                        ' leave the thickness list empty.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                If cboSelectBoardThickness.Items.IndexOf(BoardThicknessToReset) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = BoardThicknessToReset
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            ' Boards with 4, 6 or 8 layers at 35 µm get "1,6 mm" as their only
                            ' thickness, so any previous choice is dropped.
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                    Case "70 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(BoardThicknessToReset) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = BoardThicknessToReset
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            ' At 70 µm an 8-layer board offers only "1,8 mm", so the Count test
                            ' below disables the box.
                            Case 8
                                cboSelectBoardThickness.Items.Add("1,8 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Select
                        ' Enables the thickness box only when there is a real choice. For example,
                        ' 2 layers give two entries and the box is enabled, while 4 layers give
                        ' one entry and it is disabled.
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

            ' The two solder-mask boxes are kept identical. A change on either side copies the
            ' value to the other field, and the HAL Lead Free finish is offered only when the mask
            ' is something other than "None".
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cb.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom
                If m_SolderMaskBottom = "None" Then
                    ' RemoveHALSurfaceFinish resets the finish to index 0 while blnDontRespond is
                    ' False, so the surface-finish branch of this handler runs and updates
                    ' m_SurfaceFinish.
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Suppresses the handler while the opposite box is set, so its branch does not run
                ' the HAL logic a second time or bounce back to this box.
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
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cb.SelectedItem
                blnDontRespond = False
        End Select

    End Sub


    ''' <summary>
    ''' Each property returns the cached m_ value. NumberOfBoardLayers is the digit prefix of the
    ''' selected spec, for example "1" for "1LayerCopperOnTopWithMask".
    ''' </summary>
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

    Private Sub MMCM_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Entry point for showing this step. It resets the controls to rule-set defaults, then
    ''' overlays any values saved in the report, and finally marks the step as complete for
    ''' navigation.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            '//Put one-time load code here.  Must be outside the loading process because
            '/////this might be executed each time the computer is taken back.

            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        ' PopulateControls also calls GetSelectedSpec itself and uses that local result, so this
        ' field is not what drives the layer count.
        strSelectedSpec = GetSelectedSpec()
        ' Runs before the saved values are applied, so anything missing or empty in the XML keeps
        ' the default that PopulateControls chose.
        PopulateControls()

        Dim newDoc As New XmlDocument
        newDoc = GetXMLDocument(XMZFormName)

        Dim topNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(newDoc, "DFMRules, General_PCB_Info")
        ' If the lookup returns the document element itself, the section is treated as absent and
        ' only the defaults apply.
        If Not (topNode Is newDoc.DocumentElement) Then
            If topNode.HasChildNodes Then
                Dim strSavedThickness As String = ""
                ' The handlers are live during this loop (blnDontRespond is False), so setting
                ' CopperWeight rebuilds the thickness list, and setting either solder mask updates
                ' the other mask and the HAL finish. Saved values are replayed in the same order
                ' that UpdateFormReport writes them.
                For Each childNode As System.Xml.XmlNode In topNode.ChildNodes
                    Select Case childNode.Name
                        Case "BoardThickness"
                            ' Only held here, because BoardThickness is written first and
                            ' selecting it now would be undone by the CopperWeight rebuild that
                            ' follows.
                            strSavedThickness = childNode.InnerText
                        Case "CopperWeight"
                            If childNode.InnerText = "" Then Exit Select
                            cboSelectCopperWeight.SelectedItem = childNode.InnerText
                        Case "NumberOfBoardLayers"
                            If childNode.InnerText = "" Then Exit Select
                            ' Only the label text is restored. m_NumberOfBoardLayers and
                            ' intNumberOfBoardLayers keep the values that PopulateControls derived
                            ' from the spec.
                            lblNumberOfBoardLayers.Text = childNode.InnerText
                        Case "SurfaceFinish"
                            If childNode.InnerText = "" Then Exit Select
                            cboSelectSurfaceFinish.SelectedItem = childNode.InnerText
                        Case "SilkScreenColorTop"
                            If childNode.InnerText = "" Then Exit Select
                            cboSilkScreenColorTop.SelectedItem = childNode.InnerText
                        Case "SilkScreenColorBottom"
                            If childNode.InnerText = "" Then Exit Select
                            cboSilkScreenColorBottom.SelectedItem = childNode.InnerText
                        Case "SolderMaskTop"
                            If childNode.InnerText = "" Then Exit Select
                            cboSolderMaskTop.SelectedItem = childNode.InnerText
                        Case "SolderMaskBottom"
                            If childNode.InnerText = "" Then Exit Select
                            cboSolderMaskBottom.SelectedItem = childNode.InnerText
                        Case Else
                            ' An unknown element shows the error dialog, but the loop carries on
                            ' with the remaining elements.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                ' Thickness is selected after copper weight, which rebuilds the thickness list.
                If strSavedThickness <> "" Then cboSelectBoardThickness.SelectedItem = strSavedThickness
            End If
        End If
        ' The step is reported OK and the Next and Back buttons are enabled whether or not saved
        ' data was found.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")


    End Sub

    ''' <summary>
    ''' Used when the solder mask becomes "None". It drops the HAL Lead Free entry if present, then
    ''' selects the first remaining finish, and does nothing further when the list is empty.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim lngIndexOfHAL As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If lngIndexOfHAL <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(lngIndexOfHAL)
        End If
        ' An Integer in an If converts to Boolean, so any nonzero count counts as True.
        If cboSelectSurfaceFinish.Items.Count Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Inserts HAL Lead Free at the top only if it is missing, so repeated calls never create a
    ''' duplicate. The current selection is not set here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim lngIndexOfHAL As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If lngIndexOfHAL = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every list from the rule data and the selected spec with the handler suppressed,
    ''' then applies the rule set's defaults and enabled states. The m_ fields are filled at the end
    ''' because no handler ran.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True
        ' "None" is re-added as the first entry only when the list already held items. The
        ' solder-mask code later uses SelectedIndex 1 and SelectedItem "None" based on this
        ' layout.
        If Me.cboSilkScreenColorTop.Items.Count Then
            Me.cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If Me.cboSilkScreenColorBottom.Items.Count Then
            Me.cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        If Me.cboSolderMaskTop.Items.Count Then
            Me.cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If Me.cboSolderMaskBottom.Items.Count Then
            Me.cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        ' A GetUpperBound(0) of -1 means an empty array, in which case the list gets no entries
        ' from it.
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
        If Me.cboSelectBoardThickness.Items.Count <> 0 Then
            Me.cboSelectBoardThickness.Items.Clear()
        End If
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If Me.cboSelectCopperWeight.Items.Count <> 0 Then
            Me.cboSelectCopperWeight.Items.Clear()
        End If

        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If

        If Me.cboSelectSurfaceFinish.Items.Count <> 0 Then
            Me.cboSelectSurfaceFinish.Items.Clear()
        End If
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        '///Update the number of board layers based on the selected spec.
        Dim strSelectedSpec As String = GetSelectedSpec()
        ' The layer count is the text before the first "L" in the spec name. For
        ' "1LayerCopperOnBottomWithMask" IndexOf gives 1, Substring(0, 1) gives "1", and
        ' intNumberOfBoardLayers becomes 1.
        Dim lngLayersIndex As Integer = strSelectedSpec.IndexOf("L"c)
        If lngLayersIndex <> -1 Then
            Me.lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, lngLayersIndex)
            m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
            Try
                ' A non-numeric prefix makes CType throw. The message is shown and
                ' intNumberOfBoardLayers keeps whatever value it held before.
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Integer)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.CrLf & ControlChars.CrLf & _
            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Defaults to the first finish, and the box is disabled when there is nothing else to
        ' choose.
        Me.cboSelectSurfaceFinish.SelectedIndex = 0
        If Me.cboSelectSurfaceFinish.Items.Count > 1 Then
            Me.cboSelectSurfaceFinish.Enabled = True
        Else
            Me.cboSelectSurfaceFinish.Enabled = False
        End If

        ' The rule set decides which options the user may change. Standard locks thickness, copper
        ' weight and the masks, Extended and Advanced open copper weight and, for 1–2 layers,
        ' thickness, and the last named rule set only sets selections without touching Enabled.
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
                ' One-layer specs put the mask only on the copper side. Top-copper specs take the
                ' first mask entry after index 0 on top and "None" on the bottom, bottom-copper
                ' specs do the reverse, and any other spec masks both sides.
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
            Case "Extended", "Advanced"
                lblInstruction.Text = ""
                cboSelectCopperWeight.Enabled = True
                If cboSelectCopperWeight.Items.Count Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                ' These two values are the ones the copper-weight handler recognises, and index 0
                ' ("35 µm") matches the thickness list built just below.
                cboSelectCopperWeight.Items.Add("35 µm")
                cboSelectCopperWeight.Items.Add("70 µm")
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = True
                If cboSelectBoardThickness.Items.Count Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                ' This matches the 35 µm branch of the handler. For example, 2 layers offer "0,8
                ' mm" and "1,6 mm" with "1,6 mm" (index 1) preselected, while 4 or more layers get
                ' "1,6 mm" locked.
                Select Case intNumberOfBoardLayers
                    Case 1, 2
                        cboSelectBoardThickness.Items.Add("0,8 mm")
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 1
                        cboSelectBoardThickness.Enabled = True
                    Case Else
                        cboSelectBoardThickness.Items.Add("1,6 mm")
                        cboSelectBoardThickness.SelectedIndex = 0
                        cboSelectBoardThickness.Enabled = False
                End Select
                ' Bottom silk screen starts as "None" in every branch, which is why
                ' m_SilkScreenColorBottom is set to the literal "None" after this Select.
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
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = False
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = False
                End Select
            Case "LeitOn"
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
            Case Else
                ' An unrecognised rule set shows the error dialog and then falls back to the same
                ' index-based defaults as the last named rule set.
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select
        ' The handler was suppressed for all of the selections above, so the properties are
        ' brought in line here before blnDontRespond is cleared.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        blnDontRespond = False

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' Takes the first comma-separated token, trimmed, as the command. For example, "Refresh, 2"
    ''' gives "Refresh", and an argument with no comma is used whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strCommand As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strCalls() As String = DoDFM_EventArgument.Split(New Char() {","c})
            strCommand = strCalls(0).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the General_PCB_Info section from the current selections. The section keeps its
    ''' place in the document and only its children are replaced.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim newDoc As New XmlDocument
        newDoc = GetXMLDocument(XMZFormName)

        Dim topNode As System.Xml.XmlNode = XMLReportFile.GetXMLNode(newDoc, "DFMRules, General_PCB_Info")
        ' If the lookup returns the document element, the section is treated as absent and nothing
        ' is written or saved.
        If topNode Is newDoc.DocumentElement Then Exit Sub

        If topNode.HasChildNodes Then
            Dim childNode As System.Xml.XmlNode
            ' The loop bound is read once, so it runs exactly the original number of times, and
            ' each pass removes the current first child until none are left.
            For intLoop = 1 To topNode.ChildNodes.Count
                childNode = topNode.FirstChild
                topNode.RemoveChild(childNode)
            Next
        End If
        ' LoadDFMControlFromFormReport selects BoardThickness after CopperWeight, whose handler
        ' rebuilds the thickness list.
        Dim BoardThickness As XmlNode = newDoc.CreateElement("BoardThickness")
        ' Each value is read straight from the control, so every combo box must have a selection.
        ' The layer count comes from the label text instead.
        BoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        topNode.AppendChild(BoardThickness)

        Dim CopperWeight As XmlNode = newDoc.CreateElement("CopperWeight")
        CopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        topNode.AppendChild(CopperWeight)

        Dim NumberOfBoardLayers As XmlNode = newDoc.CreateElement("NumberOfBoardLayers")
        NumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        topNode.AppendChild(NumberOfBoardLayers)

        Dim SurfaceFinish As XmlNode = newDoc.CreateElement("SurfaceFinish")
        SurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        topNode.AppendChild(SurfaceFinish)

        Dim SilkScreenColorTop As XmlNode = newDoc.CreateElement("SilkScreenColorTop")
        SilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        topNode.AppendChild(SilkScreenColorTop)

        Dim SilkScreenColorBottom As XmlNode = newDoc.CreateElement("SilkScreenColorBottom")
        SilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        topNode.AppendChild(SilkScreenColorBottom)

        Dim SolderMaskTop As XmlNode = newDoc.CreateElement("SolderMaskTop")
        SolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        topNode.AppendChild(SolderMaskTop)

        Dim SolderMaskBottom As XmlNode = newDoc.CreateElement("SolderMaskBottom")
        SolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        topNode.AppendChild(SolderMaskBottom)

        ' The payload is the form name, a "|" separator, and the serialized XML of the entire
        ' document, not just this section.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & newDoc.InnerXml)

    End Sub


End Class
