' Lets the user set a board's general build options: layer count, board thickness, copper weight,
' surface finish, silkscreen colours and solder masks. Each choice is kept as text in private
' fields that read-only properties return. LoadDFMControlFromFormReport attaches one shared change
' handler the first time it runs, then calls PopulateControls to fill the lists and pick rule-set
' defaults with the handler muted. It then replays any values saved under the General_PCB_Info
' report node, and that replay does run the handler. The handler mirrors the solder masks, adds or
' removes the "HAL Lead Free" finish, and rebuilds the thickness list when the copper weight
' changes. UpdateFormReport writes the current selections back under the same node and passes the
' whole document to the host for saving.
Option Explicit On

''' <summary>
''' State lives in two places: the combo selections, which UpdateFormReport reads, and the m_
''' fields, which the properties return. Any code that changes a selection while blnDontRespond is
''' True must also set the matching field itself.
''' </summary>
Public Class TWCM_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Set after the first load so AddEventHandlers runs once; attaching again would make every
    ''' selection change run the handler twice.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True the shared handler returns at once, so selections made in code neither apply the
    ''' handler's side effects nor re-enter it.
    ''' </summary>
    Private blnDontRespond As Boolean = False

#Region "Declare Variables"

    ''' <summary>
    ''' Set from GetSelectedSpec on each load; PopulateControls declares a local of the same name,
    ''' so inside that method the local is what gets read.
    ''' </summary>
    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' Text copied from lblNumberOfBoardLayers at the end of each load, e.g. "1"; the integer count
    ''' used by the thickness rules is parsed separately in PopulateControls.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Private m_BoardThickness As String = ""
    Private m_CopperWeight As String = ""
    Private m_SurfaceFinish As String = ""

    ''' <summary>
    ''' After any user change the handler keeps m_SolderMaskTop and m_SolderMaskBottom equal, but
    ''' PopulateControls can leave them different, e.g. "None" on one side for single-layer specs.
    ''' </summary>
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""

#End Region

    ''' <summary>
    ''' All seven combos share one handler that tells them apart by the control's Name, so renaming
    ''' a combo means changing the matching Case string in cboCB_SelectedIndexChanged too.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Copies the changed combo's selected text into its field and applies the cross-field rules:
    ''' the copper weight drives the thickness list, and either solder mask drives the other mask
    ''' and the HAL finish option.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If blnDontRespond Then Exit Sub

        ' The cast holds because only the combos listed in AddEventHandlers are attached to this
        ' handler.
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Dim strName As String = cbo.Name
        Select Case strName
            Case "cboSelectBoardThickness"
                m_BoardThickness = cbo.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select
            Case "cboSelectCopperWeight"
                m_CopperWeight = cbo.SelectedItem.ToString
                ' Saved before the list is cleared so the earlier thickness can be reselected if
                ' the new list still offers it.
                Dim strSelectedBoardThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                ' For 35 µm, 1 or 2 layers offer 0,8 and 1,6 mm, while 4, 6 or 8 layers offer only
                ' 1,6 mm. For 70 µm, 1 or 2 layers offer 1,6 and 2,0 mm, 4 or 6 layers 1,6 mm, and
                ' 8 layers 1,8 mm.
                Select Case m_CopperWeight
                    Case "35 µm"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                ' Worked case: with 2 layers and 1,6 mm chosen under 70 µm,
                                ' switching to 35 µm finds 1,6 mm at index 1 and keeps it.
                                If cboSelectBoardThickness.Items.IndexOf(strSelectedBoardThickness) <> -1 Then
                                    ' With the handler active, this selection runs it again for
                                    ' the thickness combo, which stores the value in
                                    ' m_BoardThickness.
                                    cboSelectBoardThickness.SelectedItem = strSelectedBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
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
                                ' Worked case: with 2 layers and 0,8 mm chosen, switching to 70 µm
                                ' finds no 0,8 mm, so index 0 selects 1,6 mm.
                                If cboSelectBoardThickness.Items.IndexOf(strSelectedBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSelectedBoardThickness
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
                        ' Only the 70 µm branch sets Enabled: thickness stays selectable only when
                        ' more than one option exists, e.g. two options for 2 layers versus 1,8 mm
                        ' alone for 8 layers.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                End Select
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cbo.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbo.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbo.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cbo.SelectedItem.ToString
                ' The two masks are kept identical, so the other side's field is set directly here
                ' rather than by a second handler run.
                m_SolderMaskTop = m_SolderMaskBottom
                ' A "None" mask removes "HAL Lead Free" and resets the finish to the first
                ' remaining entry; any other mask restores that finish at the top of the list if
                ' it is absent.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Muted while mirroring onto the top combo; otherwise that change would run the
                ' handler, mirror back onto the bottom and repeat the HAL update.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cbo.SelectedItem
                blnDontRespond = False
            Case "cboSolderMaskTop"
                ' Mirror image of the bottom-mask case, with the two combos' roles swapped.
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
    ''' These return the text last stored by the handler or PopulateControls, not the combos' live
    ''' selection; UpdateFormReport reads the combos instead.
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


    Private Sub TWCM_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Called by the host to show the page: attach handlers once, fill and default the lists,
    ''' replay saved values, then record the layer count and set the navigation buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()

        ' Runs before the saved values are replayed so the lists exist and hold defaults; the
        ' replayed values then override those defaults.
        PopulateControls()


        Dim xmlDoc As New Xml.XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim xmlGeneral_PCB_Info As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' A lookup that comes back as the document root counts as no General_PCB_Info node, and
        ' the rule-set defaults stay in place.
        If xmlGeneral_PCB_Info IsNot xmlDoc.DocumentElement Then
            If xmlGeneral_PCB_Info.HasChildNodes Then
                ' Children are applied in document order, and each selection runs the handler.
                ' The copper weight rebuilds the thickness list, so the saved thickness is
                ' selected after the loop.
                Dim strSavedThickness As String = ""
                For Each childXmlNode As Xml.XmlNode In xmlGeneral_PCB_Info.ChildNodes
                    Select Case childXmlNode.Name
                        Case "BoardThickness"
                            If childXmlNode.InnerText <> "" Then
                                strSavedThickness = childXmlNode.InnerText
                            End If
                        Case "CopperWeight"
                            If childXmlNode.InnerText <> "" Then
                                cboSelectCopperWeight.SelectedItem = childXmlNode.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If childXmlNode.InnerText <> "" Then
                                ' Only the label changes; intNumberOfBoardLayers, which the
                                ' thickness rules use, still holds the value parsed from the
                                ' selected spec.
                                lblNumberOfBoardLayers.Text = childXmlNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If childXmlNode.InnerText <> "" Then
                                cboSelectSurfaceFinish.SelectedItem = childXmlNode.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If childXmlNode.InnerText <> "" Then
                                cboSilkScreenColorTop.SelectedItem = childXmlNode.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If childXmlNode.InnerText <> "" Then
                                cboSilkScreenColorBottom.SelectedItem = childXmlNode.InnerText
                            End If
                        Case "SolderMaskTop"
                            If childXmlNode.InnerText <> "" Then
                                ' Either mask selection runs the mirroring handler, so the later
                                ' mask child in document order decides the final pair;
                                ' UpdateFormReport writes SolderMaskBottom last.
                                cboSolderMaskTop.SelectedItem = childXmlNode.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If childXmlNode.InnerText <> "" Then
                                cboSolderMaskBottom.SelectedItem = childXmlNode.InnerText
                            End If
                        Case Else
                            ' An unrecognised child shows the alert, and the loop then continues
                            ' with the next child.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                If strSavedThickness <> "" Then
                    cboSelectBoardThickness.SelectedItem = strSavedThickness
                End If
            End If
        End If

        ' Read after the replay so the property reflects a saved layer count when present,
        ' otherwise the count parsed from the spec.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

        ' Marks the step complete, enables the Next and Back buttons and sets FloatButtonStatus to
        ' disabled.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub
    ''' <summary>
    ''' Drops "HAL Lead Free" if present and selects the first remaining finish, leaving an empty
    ''' list alone. It is called while the handler is active, so any selection change here runs the
    ''' handler for the finish combo and updates m_SurfaceFinish.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim intIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(intIndex)
        End If
        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Inserts "HAL Lead Free" as the first finish only when it is missing, so repeated calls never
    ''' duplicate it; the current selection is left unchanged.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim intIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every list from the process arrays, parses the layer count and applies the current
    ''' rule set's defaults with the handler muted. It then copies the resulting selections into the
    ''' fields, because the muted handler did not.
    ''' </summary>
    Private Sub PopulateControls()

        Dim strSelectedSpec As String

        blnDontRespond = True

        ' A list that already has entries is reset to just "None", which then sits at index 0
        ' ahead of the process names; this is why the rule sets below use index 1 to pick a mask
        ' process.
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

        ' GetUpperBound(0) is -1 for a zero-length array, so empty arrays are skipped; top and
        ' bottom lists receive the same names in the same order.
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

        ' The layer count is the text before the first "L" in the spec, e.g.
        ' "1LayerCopperOnBottomWithMask" gives "1".
        Dim intLocationOfL As Integer
        strSelectedSpec = GetSelectedSpec()
        intLocationOfL = strSelectedSpec.IndexOf("L"c)
        If intLocationOfL <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, intLocationOfL)
            Try
                ' If the prefix is not a whole number the conversion throws, the message is shown,
                ' and intNumberOfBoardLayers keeps its previous value.
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Integer)
            Catch exp As Exception
                MessageBox.Show(exp.Message)
            End Try
        Else
            ' Without any "L" in the spec, the label and layer count are left as they were.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & ControlChars.CrLf & ControlChars.CrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' The finish defaults to the first entry and is selectable only when there is more than
        ' one to choose from.
        cboSelectSurfaceFinish.SelectedIndex = 0
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If


        ' Each rule set decides which defaults are chosen and which combos the user may change.
        Select Case RuleSetName
            ' Standard fixes thickness and copper weight at their first entries and bottom
            ' silkscreen at "None", all disabled; top silkscreen's Enabled state is not touched.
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
                ' Masks follow the copper side of the spec. A top-copper single-layer spec gets
                ' the first mask process on top and "None" below, a bottom-copper spec the
                ' reverse, and any other spec a process on both sides. With the handler muted, the
                ' two sides may differ.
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
            ' Extended lets the user choose copper weight and, for 1 or 2 layers, the thickness;
            ' the lists built here match the handler's 35 µm branch, since 35 µm is the default
            ' weight.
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
                        ' Index 1 makes 1,6 mm the default for 1 or 2 layers.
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
                ' Top silkscreen is selectable only when its list has at least two entries.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                ' Same mask defaults and locking as the Standard set.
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

            ' LeitOn picks the same first-entry defaults without changing any Enabled state or the
            ' instruction text.
            Case "LeitOn"
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
            ' An unknown rule set raises the alert and then falls back to the LeitOn defaults.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' The handler was muted throughout, so the final selections are copied into the fields
        ' here.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        ' Set directly because every rule set selects "None" for the bottom silkscreen while the
        ' handler is suppressed.
        m_SilkScreenColorBottom = "None"

        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString

        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' The handler resumes only after the fields match the combos.
        blnDontRespond = False

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        '   EZPCBQuote will instantiate this DFM control based on the current XMZ Form Name found in the DFM Rules. 
        '   Once EZPCB Quote has instantiated this control, EZPCB Quote will call the StartDFMStep function below.  
    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        '  EZPCBQuote will call this function and pass along the Status (OK, FAILED or CRASHED) and the
        '  name of the DFM Step (GeneralPCB, Silkscreen, etc...)   These steps are in the DFM Rules file.
        Dim strDFMStepName As String = ""
        ' The step name is the text before the first comma, trimmed, e.g. "GeneralPCB, extra"
        ' gives "GeneralPCB"; without a comma the whole argument is used untrimmed.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim arrstr() As String = DoDFM_EventArgument.Split(","c)
            strDFMStepName = arrstr(0).Trim
        Else
            strDFMStepName = DoDFM_EventArgument
        End If
    End Sub

    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        '   EZPCBQuoteProcess calls this sub and passes the "UpdateFormReport|strFileName" so that the control 
        '   can add it's report findings/obsverations to the report.  It is CRITICAL that you do not add or delete
        '   nodes in the report that EZPCBQuote is expecting to see.  EZPCBQuote expects to see these nodes in the report...
        '        Quantity, BoardLabel, BoardHeight, BoardWidth, Notes, 
        '        DriverFiles, DriverFilesMain, CustomerDriverFile, File, Name, Value,
        '        DFMRules, DesignFeatures, DrillChart, Hole, X, Y, D, Drilltype,
        '        Customer, AddressTemplate, Billing, Shipping, ShippingMethod, CustomerAccountNumber
        '        SolderSide,Notes, DrawingFileName, Coordinates, Flip_Horizontal, Rotate
        '   Note:
        '        ShippingMethod has a Name and an Amount
        '        File,Parameter and DrillChart,Hole have x and y (and rest of) attributes.
        '
        Dim xmlDoc As New Xml.XmlDocument
        ' The same form document that LoadDFMControlFromFormReport replays from.
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim xmlGeneral_PCB_Info As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' Without a General_PCB_Info node nothing is written and no save is requested.
        If xmlGeneral_PCB_Info Is xmlDoc.DocumentElement Then Exit Sub

        If xmlGeneral_PCB_Info.HasChildNodes Then
            ' The count is taken first and the first child is removed each pass, because each
            ' removal shifts the rest forward; indexing ChildNodes while removing would skip
            ' nodes.
            Dim intChildNodeCount As Integer = xmlGeneral_PCB_Info.ChildNodes.Count
            For intLoop = 0 To intChildNodeCount - 1
                Dim xmlChildNode As Xml.XmlNode = xmlGeneral_PCB_Info.FirstChild
                xmlGeneral_PCB_Info.RemoveChild(xmlChildNode)
            Next
        End If

        ' Children are written in a fixed order with BoardThickness before CopperWeight, which is
        ' why loading defers the thickness. Each value comes from the combo's current selection,
        ' so each combo needs a selected item.
        Dim BoardThickness As Xml.XmlNode = xmlDoc.CreateElement("BoardThickness")
        BoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(BoardThickness)

        Dim CopperWeight As Xml.XmlNode = xmlDoc.CreateElement("CopperWeight")
        CopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(CopperWeight)

        Dim NumberOfBoardLayers As Xml.XmlNode = xmlDoc.CreateElement("NumberOfBoardLayers")
        ' The layer count is saved as the label's text, e.g. "1".
        NumberOfBoardLayers.InnerText = Me.lblNumberOfBoardLayers.Text
        xmlGeneral_PCB_Info.AppendChild(NumberOfBoardLayers)


        Dim SurfaceFinish As Xml.XmlNode = xmlDoc.CreateElement("SurfaceFinish")
        SurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(SurfaceFinish)

        Dim SilkScreenColorTop As Xml.XmlNode = xmlDoc.CreateElement("SilkScreenColorTop")
        SilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(SilkScreenColorTop)

        Dim SilkScreenColorBottom As Xml.XmlNode = xmlDoc.CreateElement("SilkScreenColorBottom")
        SilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(SilkScreenColorBottom)

        Dim SolderMaskTop As Xml.XmlNode = xmlDoc.CreateElement("SolderMaskTop")
        SolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(SolderMaskTop)

        Dim SolderMaskBottom As Xml.XmlNode = xmlDoc.CreateElement("SolderMaskBottom")
        SolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlGeneral_PCB_Info.AppendChild(SolderMaskBottom)

        ' The host receives the form name, a "|" and the whole document's XML text under the
        ' SaveXMZFile property.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

End Class
