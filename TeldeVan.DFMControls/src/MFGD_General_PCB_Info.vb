' Manages the general PCB settings of a quote form: layer count, board thickness, copper weight,
' surface finish, silkscreen colour and solder mask for each side. LoadDFMControlFromFormReport
' attaches the combo handlers once. It then fills every list from the process arrays and the
' selected spec with the handlers muted. Finally it replays saved values from the General_PCB_Info
' XML section, and those changes do pass through the handlers. cboCB_SelectedIndexChanged keeps
' the m_ fields behind the read-only properties in step with the combos, rebuilds the thickness
' list when the copper weight changes, and mirrors the solder mask between sides. UpdateFormReport
' rewrites that XML section from the current selections and hands the whole document back for
' saving.
Imports System.Xml

Public Class MFGD_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Set after the first load so that AddEventHandlers runs only once; a second AddHandler on the
    ''' same combo would make the handler run twice for each change.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once, so code can set combo selections
    ''' without triggering the cascades or overwriting the m_ fields.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' Routes all seven combos to one shared handler, which tells them apart by the control's Name.
    ''' </summary>
    Private Sub AddEventHandlers()

        ' Events are raised in the simplest UI cases in response to the following events...
        '  radio buttons- .CheckChanged; combos- .SelectedIndexChanged; checkboxes- .CheckChanged
        ' So that's when we need to be careful, too

        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

    End Sub
    ''' <summary>
    ''' Copies the new selection of the sending combo into its m_ field, so the public properties
    ''' always reflect what the user last chose. Copper weight and solder mask changes also have
    ''' knock-on effects on other combos.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim CB As ComboBox

        If blnDontRespond Then
            Exit Sub
        End If

        CB = CType(sender, System.Windows.Forms.ComboBox)

        Select Case CB.Name


            Case "cboSelectBoardThickness"
                m_BoardThickness = CB.SelectedItem.ToString()
                Select Case Me.RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select

            Case "cboSelectCopperWeight"
                m_CopperWeight = CB.SelectedItem.ToString()

                ' The thickness is captured before the list is cleared so it can be reselected if
                ' the rebuilt list still offers it.
                Dim Board_Thickness_MFG As String = m_BoardThickness

                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                ' The thickness choices depend on copper weight and intNumberOfBoardLayers. A
                ' weight other than the two handled here leaves the thickness list empty after the
                ' Clear above.
                Select Case m_CopperWeight
                    Case "35 µm"

                        Select Case intNumberOfBoardLayers
                            ' For example, 35 µm on a 2-layer board with "1,6 mm" previously
                            ' chosen: the list becomes {"0,8 mm", "1,6 mm"}, IndexOf finds 1, and
                            ' "1,6 mm" stays selected. A previous "2,0 mm" is not found, so "0,8
                            ' mm" at index 0 is selected.
                            Case 1, 2

                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                If cboSelectBoardThickness.Items.IndexOf(Board_Thickness_MFG) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = Board_Thickness_MFG
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            ' Multilayer boards at 35 µm get a single choice, so any earlier
                            ' thickness is replaced by "1,6 mm".
                            Case 4, 6, 8

                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                ' Setting the index here fires this same handler for
                                ' cboSelectBoardThickness, which updates m_BoardThickness to the
                                ' new item.
                                cboSelectBoardThickness.SelectedIndex = 0


                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select

                    Case "70 µm"

                        Select Case intNumberOfBoardLayers
                            Case 1, 2


                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")

                                If cboSelectBoardThickness.Items.IndexOf(Board_Thickness_MFG) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = Board_Thickness_MFG
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If

                            Case 4, 6

                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0


                            ' At 70 µm an 8-layer board is offered only "1,8 mm", unlike 4 and 6
                            ' layers.
                            Case 8


                                cboSelectBoardThickness.Items.Add("1,8 mm")
                                cboSelectBoardThickness.SelectedIndex = 0


                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                        End Select

                        ' Inside the 70 µm branch, the thickness combo is left usable only when
                        ' there is a real choice, that is, at least two items.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If

                End Select


            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = CB.SelectedItem.ToString()

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = CB.SelectedItem.ToString()

            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = CB.SelectedItem.ToString()

            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = CB.SelectedItem.ToString()
                ' Both sides always share one solder mask, so a change on the bottom side is
                ' copied to the top field as well.
                m_SolderMaskTop = m_SolderMaskBottom
                ' With no solder mask, the "HAL Lead Free" finish is taken out of the finish list
                ' and the finish resets to index 0. Any other mask puts it back at the front of
                ' the list if it is missing.
                If m_SolderMaskBottom = "None" Then
                    Call RemoveHALSurfaceFinish()
                Else
                    Call AddHALSurfaceFinish()
                End If
                ' The mirror update is muted so the top combo's handler does not run the HAL logic
                ' again or bounce the change back to this side.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = CB.SelectedItem
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = CB.SelectedItem.ToString()
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    Call RemoveHALSurfaceFinish()
                Else
                    Call AddHALSurfaceFinish()
                End If
                ' Same mute as for the bottom side, so the two solder mask combos do not keep
                ' re-triggering each other.
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = CB.SelectedItem
                blnDontRespond = False
        End Select

    End Sub

    ''' <summary>
    ''' Backing fields for the read-only properties, all held as display strings. They are written
    ''' by the handler, at the end of PopulateControls and, for the layer count, when saved XML is
    ''' replayed.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""

    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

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

    Private Sub MFGD_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Runs each time the control is shown for a form. PopulateControls must run before the XML
    ''' replay, because the replay selects items by text and needs the lists already filled. The
    ''' handlers are live during the replay, so restoring the copper weight or solder mask triggers
    ''' the same cascades as user input.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        Dim xmlFormDoc As XmlDocument
        Dim xmnDFMR As XmlNode
        Dim xmlChildNode As XmlNode

        If Not blnMeLoadedAlready Then
            Call AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = Me.GetSelectedSpec()

        Call PopulateControls()

        xmlFormDoc = New XmlDocument

        xmlFormDoc = GetXMLDocument(XMZFormName)

        ' <DFMRules, General_PCB_Info>

        xmnDFMR = XMLReportFile.GetXMLNode(xmlFormDoc, "DFMRules, General_PCB_Info")

        ' A result equal to the document element is treated as "section not found". The controls
        ' then keep the defaults from PopulateControls.
        If xmnDFMR IsNot xmlFormDoc.DocumentElement Then

            If xmnDFMR.HasChildNodes Then

                Dim strSavedThickness As String = ""
                ' Children are matched by element name, so their order in the file does not
                ' matter, apart from the thickness, which is held back until after the loop.
                For Each xmlChildNode In xmnDFMR.ChildNodes
                    Select Case xmlChildNode.Name

                        Case "BoardThickness"
                            If xmlChildNode.InnerText <> "" Then
                                strSavedThickness = xmlChildNode.InnerText
                            End If
                        Case "CopperWeight"
                            If xmlChildNode.InnerText <> "" Then
                                cboSelectCopperWeight.SelectedItem = xmlChildNode.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If xmlChildNode.InnerText <> "" Then
                                ' Only the label and its field change; intNumberOfBoardLayers keeps
                                ' the value parsed from the spec.
                                Me.lblNumberOfBoardLayers.Text = xmlChildNode.InnerText
                                m_NumberOfBoardLayers = xmlChildNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If xmlChildNode.InnerText <> "" Then
                                Me.cboSelectSurfaceFinish.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SilkScreenColorTop"
                            If xmlChildNode.InnerText <> "" Then
                                Me.cboSilkScreenColorTop.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SilkScreenColorBottom"
                            If xmlChildNode.InnerText <> "" Then
                                Me.cboSilkScreenColorBottom.SelectedItem = xmlChildNode.InnerText
                            End If

                        Case "SolderMaskTop"
                            If xmlChildNode.InnerText <> "" Then
                                Me.cboSolderMaskTop.SelectedItem = xmlChildNode.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If xmlChildNode.InnerText <> "" Then
                                Me.cboSolderMaskBottom.SelectedItem = xmlChildNode.InnerText
                            End If
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select

                Next
                ' Thickness is selected after copper weight, which rebuilds the thickness list.
                If strSavedThickness <> "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If

            End If

        End If

        ' Whether or not saved values were found, the step is marked OK and the wizard's Next and
        ' Back buttons are enabled, with the float button disabled.
        Me.DFMStatus = "OK"

        Call SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Call SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        Call SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    Private Sub RemoveHALSurfaceFinish()
        Dim index As Integer
        ' IndexOf compares by item equality, so only an exact "HAL Lead Free" string matches.
        index = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If index <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(index)
        End If
        ' The finish selection is reset even when nothing was removed, as long as the list is not
        ' empty. When the handler is live, this fires the surface finish branch and updates
        ' m_SurfaceFinish.
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.SelectedIndex = 0

    End Sub

    Private Sub AddHALSurfaceFinish()
        Dim index As Integer

        index = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")

        If index = -1 Then
            ' Inserted at index 0, so the finish sits first again, but the current selection is
            ' not changed here.
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds every list and applies the rule-set defaults with the handlers muted from start to
    ''' end. Because no handler runs, the m_ fields are synced from the combos explicitly at the
    ''' end.
    ''' </summary>
    Private Sub PopulateControls()
        Dim intIndexOfL As Integer

        Dim strSpec As String

        blnDontRespond = True

        ' The leading "None" entry is added only when the combo already had items. After any
        ' reload this makes index 0 "None" and index 1 the first process from the arrays, which is
        ' what the SelectedIndex = 1 defaults below rely on.
        If Me.cboSilkScreenColorTop.Items.Count <> 0 Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If Me.cboSilkScreenColorBottom.Items.Count <> 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        If Me.cboSolderMaskTop.Items.Count <> 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If Me.cboSolderMaskBottom.Items.Count <> 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        ' An empty array has an upper bound of -1, so this guard skips the loop for it.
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

        If Me.cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If

        If Me.cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()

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

        strSpec = Me.GetSelectedSpec()

        ' The layer count is the text before the first capital L of the spec. For example,
        ' "1LayerCopperOnTopWithMask" gives "1", and a spec starting "4Layer" gives 4.
        intIndexOfL = strSpec.IndexOf("L"c)

        If intIndexOfL <> -1 Then

            lblNumberOfBoardLayers.Text = strSpec.Substring(0, intIndexOfL)
            ' If the prefix is not a whole number, CInt throws. The message is shown and
            ' intNumberOfBoardLayers keeps whatever value it held before.
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)

            End Try

        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." + Chr(13) + Chr(10) + Chr(13) + Chr(10) + _
                            "Error occurred in " + """" + "LOST_General_PCB_Info; LoadDFMControlFromFormReport" + """", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        cboSelectSurfaceFinish.SelectedIndex = 0
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        ' Each rule set picks defaults and decides which combos the user may change. "Standard"
        ' fixes thickness and copper weight at their first entries and locks both.
        Select Case Me.RuleSetName
            Case "Standard"

                lblInstruction.Text = ""

                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = False

                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else ' there is only one item in the list
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False
                ' The solder mask follows the spec in both Standard and Extended. Top-copper-only
                ' specs get the first mask process on top and "None" below, bottom-only specs get
                ' the reverse, and every other spec gets the first mask process on both sides. The
                ' masks stay locked in each case.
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



            ' "Extended" replaces the copper list with 35 µm and 70 µm and derives the thickness
            ' list from the layer count. Because handlers are muted, the copper weight cascade
            ' does not run here, so this block builds the same thickness list directly.
            Case "Extended"

                lblInstruction.Text = ""

                ' Anything goes we make it available to the user
                cboSelectCopperWeight.Enabled = True
                If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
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
                        ' For 1 or 2 layers the default is "1,6 mm" at index 1, not the first
                        ' entry.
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

                ' The top silkscreen defaults to index 0 either way, but it can be changed only
                ' when the list has an alternative.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else ' there is only one item in the list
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

            ' "BralaRel" applies the same defaults as the fallback below but leaves the Enabled
            ' state of each combo untouched.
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

        ' The layer field takes the label text, so a spec without an "L" leaves it with whatever
        ' the label held before.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString()
        ' Every rule set above selects "None" for the bottom silkscreen, so this matches the combo.
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString()
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString()
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString()
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString()
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString()

        ' Handlers are live again from here on, which the XML replay in
        ' LoadDFMControlFromFormReport depends on.
        blnDontRespond = False
    End Sub


    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    End Sub

    ''' <summary>
    ''' EventName becomes the trimmed text before the first comma. For example, "Done, 3" gives
    ''' "Done". Without a comma, the whole argument is used untrimmed.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim EventName As String
        Dim words As String()

        EventName = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            words = DoDFM_EventArgument.Split(","c)
            EventName = words(0).Trim
        Else
            EventName = DoDFM_EventArgument
        End If

    End Sub
    ''' <summary>
    ''' Saves the current selections into the General_PCB_Info section of the form XML, and returns
    ''' early if that section is not found. Values are read from the combos and the layer label, not
    ''' from the m_ fields.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlFormDoc As XmlDocument
        Dim xmnDFMR As XmlNode

        Dim xmleData As XmlNode
        Dim xmlBoardThickness As XmlNode
        Dim xmlCopperWeight As XmlNode
        Dim xmlNumberOfBoardLayers As XmlNode
        Dim xmlSurfaceFinish As XmlNode
        Dim xmlSilkScreenTop As XmlNode
        Dim xmlSilkScreenBottom As XmlNode
        Dim xmlSolderMaskTop As XmlNode
        Dim xmlSolderMaskBottom As XmlNode

        xmlFormDoc = New XmlDocument

        xmlFormDoc = GetXMLDocument(XMZFormName)

        ' <DFMRules, General_PCB_Info>

        xmnDFMR = XMLReportFile.GetXMLNode(xmlFormDoc, "DFMRules, General_PCB_Info")
        If xmnDFMR Is xmlFormDoc.DocumentElement Then Exit Sub

        If xmnDFMR.HasChildNodes Then

            ' The count is fixed when the loop starts, and each pass removes the current first
            ' child. After Count passes the section is empty, ready for the fresh elements below.
            For intLoop = 0 To xmnDFMR.ChildNodes.Count - 1

                xmleData = xmnDFMR.FirstChild

                xmnDFMR.RemoveChild(xmleData)

            Next

        End If

        ' Elements are read back on load in the order written here, except BoardThickness, which
        ' is selected after CopperWeight, because the copper weight handler rebuilds its list.
        xmlBoardThickness = xmlFormDoc.CreateElement("BoardThickness")
        xmlBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlBoardThickness)

        xmlCopperWeight = xmlFormDoc.CreateElement("CopperWeight")
        xmlCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlCopperWeight)

        xmlNumberOfBoardLayers = xmlFormDoc.CreateElement("NumberOfBoardLayers")
        xmlNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        xmnDFMR.AppendChild(xmlNumberOfBoardLayers)


        xmlSurfaceFinish = xmlFormDoc.CreateElement("SurfaceFinish")
        xmlSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlSurfaceFinish)

        xmlSilkScreenTop = xmlFormDoc.CreateElement("SilkScreenColorTop")
        xmlSilkScreenTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlSilkScreenTop)

        xmlSilkScreenBottom = xmlFormDoc.CreateElement("SilkScreenColorBottom")
        xmlSilkScreenBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlSilkScreenBottom)

        xmlSolderMaskTop = xmlFormDoc.CreateElement("SolderMaskTop")
        xmlSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlSolderMaskTop)

        xmlSolderMaskBottom = xmlFormDoc.CreateElement("SolderMaskBottom")
        xmlSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString()
        xmnDFMR.AppendChild(xmlSolderMaskBottom)

        ' The whole document, not just this section, is passed back as the form name, a "|"
        ' separator and the serialized XML.
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName + "|" + xmlFormDoc.InnerXml)

    End Sub

End Class
