' A form page where the user picks PCB construction options: board thickness, copper weight,
' surface finish, and silkscreen and solder mask for each side. It keeps the picks in private
' fields, exposed through read-only properties, and stores them in the "DFMRules,
' General_PCB_Info" section of an XML report. LoadDFMControlFromFormReport wires the change
' handler once. It then calls PopulateControls, which fills the lists from the rule-set arrays and
' applies defaults while blnDontRespond mutes the handler. Last, it reapplies saved values from
' the XML, and each of those goes through the handler. UpdateFormReport rebuilds the section from
' the current selections and passes the whole document on through SetEZPCBQuoteProperty.
Imports System.Xml
Imports WebFileTransfer.clsWebFileTransfer

Public Class DRANERIO_General_PCB_Info
    ''' <summary>
    ''' Makes sure AddEventHandlers runs only on the first load. Subscribing again on every load
    ''' would run cboCB_SelectedIndexChanged once per subscription for each change.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Set to True while code changes selections, so that cboCB_SelectedIndexChanged returns at
    ''' once. PopulateControls and the solder mask mirroring rely on this.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    ''' <summary>
    ''' Holds the spec text read at each load through GetSelectedSpec.
    ''' </summary>
    Dim strSelectedSpec As String = ""

    ''' <summary>
    ''' All seven combos share one handler, which dispatches on the control's Name. A renamed combo
    ''' would stop updating its field.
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
    ''' Copies the new selection text into the matching m_ field, then applies the rules that tie
    ''' the controls together. Every branch reads SelectedItem.ToString, so it expects a selection
    ''' to exist when it runs.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If blnDontRespond Then Return
        Dim cbo As ComboBox = CType(sender, ComboBox)
        Select Case cbo.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cbo.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select
            Case "cboSelectCopperWeight"
                ' A copper weight change rebuilds the board thickness list for the current layer
                ' count.
                m_CopperWeight = cbo.SelectedItem.ToString
                ' The previous thickness is captured before the list is cleared so it can be
                ' reselected if still offered. For example, on a 2-layer board with "1,6 mm"
                ' chosen, switching to "70 µm" gives "1,6 mm","2,0 mm" and keeps "1,6 mm"; a
                ' previous "0,8 mm" is not found, so index 0 ("1,6 mm") is selected.
                Dim strSelectedBoardThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                Select Case m_CopperWeight
                    ' These literals must match the CopperWeights entries exactly, including the µ
                    ' sign, or the Case Else full list is used.
                    Case "35 µm" 'this selection requires a minimum board thickness
                        ' intNumberOfBoardLayers is set by PopulateControls from the spec text.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2 'min board thickness is 0.8 mm, 1.6 mm is also available
                                cboSelectBoardThickness.Items.Add("0,8 mm")
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                If cboSelectBoardThickness.Items.IndexOf(strSelectedBoardThickness) <> -1 Then
                                    ' Because the handler is not muted here, this selection
                                    ' re-enters the handler and updates m_BoardThickness.
                                    cboSelectBoardThickness.SelectedItem = strSelectedBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            ' With a single offered thickness, index 0 is selected directly.
                            Case 4, 6, 8 '1.6 mm is the only thickness available
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            ' Any other layer count leaves the thickness list empty, and only the
                            ' message is shown.
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        End Select
                    Case "70 µm" 'this selection requires a minimum board thickness
                        Select Case intNumberOfBoardLayers
                            Case 1, 2 '1.6 mm is min board thickness and 2.0 mm is also available
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.Items.Add("2,0 mm")
                                If cboSelectBoardThickness.Items.IndexOf(strSelectedBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSelectedBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6 '1.6 mm is the only thickness available
                                cboSelectBoardThickness.Items.Add("1,6 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case 8 '1.8 is the only thickness available
                                cboSelectBoardThickness.Items.Add("1,8 mm")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        End Select
                        ' Thickness is made selectable only when more than one choice remains. The
                        ' 35 µm branch and Case Else leave Enabled as it was.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                    Case Else 'other weights use the full thickness list of the rule set
                        ' Rebuilds from the full rule-set list. The previous thickness is kept
                        ' when present, else the first entry is taken, and nothing is selected
                        ' when the array is empty.
                        For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                            cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
                        Next
                        If cboSelectBoardThickness.Items.IndexOf(strSelectedBoardThickness) <> -1 Then
                            cboSelectBoardThickness.SelectedItem = strSelectedBoardThickness
                        ElseIf cboSelectBoardThickness.Items.Count <> 0 Then
                            cboSelectBoardThickness.SelectedIndex = 0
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
                ' Solder mask is always the same on both sides: a change on either side is written
                ' to both fields and to the other combo.
                m_SolderMaskTop = m_SolderMaskBottom
                ' Only "None" removes "HAL Lead Free" from the finishes; any other mask puts it
                ' back.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                ' Muting the handler while mirroring keeps the other combo's branch from repeating
                ' the same field copy and HAL update.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cbo.SelectedItem
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cbo.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                blnDontRespond = True
                ' Same mirroring as the bottom branch, in the other direction.
                cboSolderMaskBottom.SelectedItem = cbo.SelectedItem
                blnDontRespond = False
        End Select
    End Sub

    ''' <summary>
    ''' Filled only at the end of PopulateControls, from the layer label.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property

    ''' <summary>
    ''' Like the other m_ fields below, it is written by the change handler and prefilled at the end
    ''' of PopulateControls. The property returns the last selection text.
    ''' </summary>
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

    Private Sub DRANERIO_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Order matters: handlers are wired once, PopulateControls resets lists and defaults, and only
    ''' then are saved values applied so they override the defaults. Those assignments run with the
    ''' handler active. A saved CopperWeight therefore rebuilds the thickness list and keeps the
    ''' saved thickness only if the new list offers it.
    ''' </summary>
    Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            Call AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        strSelectedSpec = Me.GetSelectedSpec
        Call PopulateControls()
        Dim xmlDoc As New XmlDocument
        ' The report document is looked up by XMZFormName.
        xmlDoc = GetXMLDocument(XMZFormName)
        Dim xmlParentNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' A result equal to the document element is treated as a missing section, and nothing is
        ' restored.
        If xmlParentNode IsNot xmlDoc.DocumentElement Then
            If xmlParentNode.HasChildNodes() Then
                Dim myNodeList As XmlNodeList = xmlParentNode.ChildNodes
                For Each xmlChildNode As XmlNode In myNodeList
                    Select Case xmlChildNode.Name
                        Case "BoardThickness"
                            If xmlChildNode.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xmlChildNode.InnerText
                        Case "CopperWeight"
                            If xmlChildNode.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = xmlChildNode.InnerText
                        Case "NumberOfBoardLayers"
                            ' Only the label changes here; intNumberOfBoardLayers and
                            ' m_NumberOfBoardLayers keep the values parsed in PopulateControls.
                            If xmlChildNode.InnerText <> "" Then lblNumberOfBoardLayers.Text = xmlChildNode.InnerText
                        Case "SurfaceFinish"
                            If xmlChildNode.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xmlChildNode.InnerText
                        Case "SilkScreenColorTop"
                            If xmlChildNode.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xmlChildNode.InnerText
                        Case "SilkScreenColorBottom"
                            If xmlChildNode.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xmlChildNode.InnerText
                        Case "SolderMaskTop"
                            If xmlChildNode.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xmlChildNode.InnerText
                        Case "SolderMaskBottom"
                            If xmlChildNode.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xmlChildNode.InnerText
                        ' An unknown element shows a message, and the loop goes on with the next
                        ' node.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If
        ' After loading, the page reports OK and sets the navigation buttons through string
        ' properties.
        DFMStatus = "OK"
        'enable Next button
        'disable Float button
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Removes the finish by exact text, then selects the first remaining entry so the selection
    ''' never refers to the removed item. An empty list is left unselected.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim intHALLeadFreeLocation As Integer
        intHALLeadFreeLocation = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If Not intHALLeadFreeLocation = -1 Then cboSelectSurfaceFinish.Items.RemoveAt(intHALLeadFreeLocation)
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Inserts at the top only when absent, so repeated calls never add duplicates. The current
    ''' selection is not set here.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim intHALLeadFreeLocation As Integer
        intHALLeadFreeLocation = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intHALLeadFreeLocation = -1 Then cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
    End Sub

    ''' <summary>
    ''' The handler stays muted for the whole method, so the defaults chosen here do not reach the
    ''' fields through it. The fields are instead copied from the selections at the end.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True

        ' "None" is reseeded only when the list already had items. In that case it sits at index
        ' 0, and the rule-set entries follow from index 1.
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
            Next
        End If
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        ' Thickness, copper weight and finish lists are cleared and filled only from their arrays,
        ' with no "None" entry.
        If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
        If BoardThicknesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To BoardThicknesses.GetUpperBound(0)
                cboSelectBoardThickness.Items.Add(BoardThicknesses(intLoop))
            Next
        End If
        If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
        If CopperWeights.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To CopperWeights.GetUpperBound(0)
                cboSelectCopperWeight.Items.Add(CopperWeights(intLoop))
            Next
        End If
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        Dim strSelectedSpecTemp As String = Me.GetSelectedSpec
        ' The layer count is the text before the first "L". For a spec starting "6L", IndexOf
        ' gives 1, and the label becomes "6", then the value 6.
        Dim intIndexOfL As Integer = strSelectedSpecTemp.IndexOf("L"c)
        If intIndexOfL <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpecTemp.Substring(0, intIndexOfL)
            Try
                ' A spec starting with "L" gives an empty label. CInt then fails, a message is
                ' shown, and intNumberOfBoardLayers keeps its previous value.
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text) 'the number of board layers, which needs to be translated into Select Board Thickness (thicknesses)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine & vbNewLine & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' This needs at least one surface finish. The combo is only made selectable when there is
        ' a real choice.
        cboSelectSurfaceFinish.SelectedIndex = 0

        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If


        ' Defaults and locked controls depend on the rule set.
        Select Case RuleSetName '"Standard", "Extended"
            Case "Standard"
                'Instructions
                lblInstruction.Text = ""

                'Silkscreen Colors
                'Silkscreen Colors should no longer be defaulted to White.  Colors should be selectable by customer.
                cboSilkScreenColorBottom.SelectedItem = "None"
                ' Under Standard, bottom silkscreen, thickness, copper weight and both solder
                ' masks are fixed, and only the top silkscreen stays as it was.
                cboSilkScreenColorBottom.Enabled = False
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0     'case 1116: default to None
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                'Board Construction
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False
                ' Index 1 is the second entry; with "None" seeded at index 0, it is the first
                ' SolderMaskProcesses entry.
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskTop.Enabled = False
                cboSolderMaskBottom.SelectedIndex = 1
                cboSolderMaskBottom.Enabled = False
            Case "Extended"
                'Instructions
                lblInstruction.Text = ""

                'Board Construction
                cboSelectBoardThickness.Enabled = True
                cboSelectBoardThickness.SelectedIndex = 0
                ' Under Extended, "1.0 oz" is the preferred copper weight when present; otherwise
                ' the first entry is used.
                Dim intDefaultLocation As Integer = cboSelectCopperWeight.Items.IndexOf("1.0 oz")
                If intDefaultLocation <> -1 Then
                    cboSelectCopperWeight.SelectedIndex = intDefaultLocation
                Else
                    cboSelectCopperWeight.SelectedIndex = 0
                End If

                'Silkscreen Colors
                'Silkscreen Colors should no longer be defaulted to White.  Colors should be selectable by customer.
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = True
                ' Top silkscreen becomes selectable only when at least two choices exist.
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If

                'set solder mask to green only (case 1090)
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskTop.Enabled = False
                cboSolderMaskBottom.SelectedIndex = 1
                cboSolderMaskBottom.Enabled = False
            ' An unknown rule set shows a message, then applies the same indexes as Standard
            ' without changing Enabled.
            Case Else
                MessageBox.Show("Additional cases need to be handled in DRANERIO_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select


        'pre-populate private variables
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"                                    'only top silkscreen is allowed with this spec 
        ' Every combo must have a selection by now, or ToString fails on Nothing.
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' Unmuted only after the fields agree with the selections, so later user changes flow
        ' through the handler.
        blnDontRespond = False
    End Sub

    Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'nothing to do here
    End Sub

    Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strProcessWhat As String = ""
        ' Keeps the trimmed text before the first comma. "Thickness, 2" gives "Thickness", and
        ' text without a comma is used whole.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strTempArray() As String = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strTempArray(0).Trim
        Else
            strProcessWhat = DoDFM_EventArgument
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the report section from the current selections and hands the whole document back
    ''' for saving.
    ''' </summary>
    Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim myQuoteXMLDocument As New XmlDocument
        myQuoteXMLDocument = GetXMLDocument(XMZFormName)
        Dim xmlParentNode As XmlNode = XMLReportFile.GetXMLNode(myQuoteXMLDocument, "DFMRules, General_PCB_Info")
        ' Without the section, nothing is written or saved.
        If xmlParentNode Is myQuoteXMLDocument.DocumentElement Then Exit Sub
        If xmlParentNode.HasChildNodes() Then
            ' The For bound is read once at the start, and each pass removes the current first
            ' child, so all of the old children go.
            For intLoop = 0 To xmlParentNode.ChildNodes.Count - 1  'remove all existing nodes while preserving order of new nodes
                xmlParentNode.RemoveChild(xmlParentNode.FirstChild)
            Next
        End If

        'do board construction stuff
        Dim xmlNewNodeBoardThickness As XmlNode = myQuoteXMLDocument.CreateElement("BoardThickness")
        ' Each combo needs a selection here, or ToString fails on Nothing.
        xmlNewNodeBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeBoardThickness)

        Dim xmlNewNodeCopperWeight As XmlNode = myQuoteXMLDocument.CreateElement("CopperWeight")
        xmlNewNodeCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeCopperWeight)

        Dim xmlNewNodeNumberOfBoardLayers As XmlNode = myQuoteXMLDocument.CreateElement("NumberOfBoardLayers")
        xmlNewNodeNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        xmlParentNode.AppendChild(xmlNewNodeNumberOfBoardLayers)

        Dim xmlNewNodeSurfaceFinish As XmlNode = myQuoteXMLDocument.CreateElement("SurfaceFinish")
        xmlNewNodeSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeSurfaceFinish)

        Dim xmlNewNodeSilkScreenColorTop As XmlNode = myQuoteXMLDocument.CreateElement("SilkScreenColorTop")
        xmlNewNodeSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeSilkScreenColorTop)

        Dim xmlNewNodeSilkScreenColorBottom As XmlNode = myQuoteXMLDocument.CreateElement("SilkScreenColorBottom")
        xmlNewNodeSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeSilkScreenColorBottom)

        Dim xmlNewNodeSolderMaskTop As XmlNode = myQuoteXMLDocument.CreateElement("SolderMaskTop")
        xmlNewNodeSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeSolderMaskTop)

        Dim xmlNewNodeSolderMaskBottom As XmlNode = myQuoteXMLDocument.CreateElement("SolderMaskBottom")
        xmlNewNodeSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlNewNodeSolderMaskBottom)

        ' The save request is the form name and the full document XML, joined by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & myQuoteXMLDocument.InnerXml)
    End Sub

End Class
