' Keeps a set of general board settings (thickness, outer and inner copper weight, surface finish,
' silkscreen colours and solder masks) in combo boxes and in the "DFMRules, General_PCB_Info" node
' of an XML report. LoadDFMControlFromFormReport attaches the combo handlers once and calls
' PopulateControls, which fills the lists and picks defaults from RuleSetName and the layer count
' parsed from the selected spec. It then overwrites those defaults with any values saved in the
' report. One shared handler copies each new selection into a backing field behind a read-only
' property, and the top and bottom solder masks mirror each other. UpdateFormReport rebuilds the
' node from the current selections and hands the whole document back through
' SetEZPCBQuoteProperty, while the blnDontRespond flag mutes the handler whenever the code changes
' selections itself.
Imports System.Xml

Imports TeldeVan.WebComm.WebComm
Imports TeldeVan.WebComm.WebCommXMZ
Imports TeldeVan.WebComm.WebCommHelper_VB

Public Class ACCM_General_PCB_Info
    Inherits DFMUserControl
    ''' <summary>
    ''' Makes AddEventHandlers run only on the first load, although LoadDFMControlFromFormReport can
    ''' run many times; attaching again would run the shared handler once more per change for each
    ''' extra attachment.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False

    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once, so selections the code sets itself
    ''' do not touch the backing fields and the two solder masks do not keep copying back and forth.
    ''' </summary>
    Private blnDontRespond As Boolean = False

    Private strSelectedSpec As String = ""

    ''' <summary>
    ''' All eight combos share one handler that dispatches on the control's Name string, so renaming
    ''' a combo means changing its Case label too; lblNumberOfBoardLayers is a label and gets no
    ''' handler.
    ''' </summary>
    Private Sub AddEventHandlers()

        'Occurs when the selected index changes in a ComboBox.
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight_OuterLayers.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight_InnerLayers.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
    End Sub
    ''' <summary>
    ''' Copies the newly selected item's text into the matching backing field, the only place those
    ''' fields change after PopulateControls and the report restore.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        If blnDontRespond = True Then
            Exit Sub
        End If

        ' Only combo boxes are attached in AddEventHandlers, so the cast to ComboBox holds for
        ' every sender.
        Dim c As ComboBox = CType(sender, ComboBox)

        Select Case c.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = c.SelectedItem.ToString()
                Select Case RuleSetName
                    Case "Standard"

                    Case "Extended"

                End Select
            Case "cboSelectCopperWeight_OuterLayers"
                m_CopperWeight_OuterLayers = c.SelectedItem.ToString()
            Case "cboSelectCopperWeight_InnerLayers"
                m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString()
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = c.SelectedItem.ToString()

            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = c.SelectedItem.ToString()
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = c.SelectedItem.ToString()

            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = c.SelectedItem.ToString()
                ' The mask lists on both sides are filled from the same SolderMaskProcesses array
                ' after "None", so the item picked on one side also exists on the other. Muting
                ' first stops the top combo's own event from copying the value back to the bottom.
                blnDontRespond = True

                cboSolderMaskTop.SelectedItem = c.SelectedItem
                m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString()

                ' Cleared straight after the mirror so the user's next change is handled again.
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = c.SelectedItem.ToString()
                blnDontRespond = True

                cboSolderMaskBottom.SelectedItem = c.SelectedItem
                m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString()

                blnDontRespond = False

        End Select
    End Sub

    'NumberOfBoardLayers
    Private m_NumberOfBoardLayers As String = ""
    ''' <summary>
    ''' Holds the text before the first "L" of the selected spec, or the saved NumberOfBoardLayers
    ''' value when the report has one.
    ''' </summary>
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property
    'BoardThickness
    Private m_BoardThickness As String = ""
    ''' <summary>
    ''' These read-only properties return the backing fields, not the combos, so they show the last
    ''' value the handler, PopulateControls or the report restore stored.
    ''' </summary>
    Public ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property

    'Copper Weight - Outer Layers
    Private m_CopperWeight_OuterLayers As String = ""
    Public ReadOnly Property CopperWeight_OuterLayers() As String
        Get
            Return m_CopperWeight_OuterLayers
        End Get
    End Property

    'Copper Weight - Inner Layers
    Private m_CopperWeight_InnerLayers As String = ""
    Public ReadOnly Property CopperWeight_InnerLayers() As String
        Get
            Return m_CopperWeight_InnerLayers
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

    Private Sub ACCM_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' The order matters: PopulateControls clears and refills every list before the saved values
    ''' are applied, so the saved items can be found in the lists and are not wiped by the refill.
    ''' Restoring first would leave only the defaults.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        ' PopulateControls calls GetSelectedSpec again itself and does not read this field.
        strSelectedSpec = GetSelectedSpec()


        PopulateControls()

        Dim xmlDoc As XmlDocument = New XmlDocument()
        ' The new XmlDocument made on the line above is replaced by the document that
        ' GetXMLDocument returns for this form.
        xmlDoc = GetXMLDocument(Me.XMZFormName)
        Dim XMLGeneralPCBinfoNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' When the lookup returns the document element itself, the restore is skipped and the
        ' PopulateControls defaults stay in place.
        If Not XMLGeneralPCBinfoNode Is xmlDoc.DocumentElement Then
            If XMLGeneralPCBinfoNode.HasChildNodes Then
                Dim xmlNodes As XmlNodeList = XMLGeneralPCBinfoNode.ChildNodes
                For Each xmlNode As XmlNode In xmlNodes
                    Select Case xmlNode.Name
                        Case "BoardThickness"
                            ' blnDontRespond is False here, so setting SelectedItem raises the
                            ' shared handler, and it stores the restored text in m_BoardThickness.
                            ' The copper weight, finish and silkscreen cases below rely on the
                            ' same path.
                            If xmlNode.InnerText <> "" Then Me.cboSelectBoardThickness.SelectedItem = xmlNode.InnerText
                        Case "CopperWeight_Outer"
                            If xmlNode.InnerText <> "" Then Me.cboSelectCopperWeight_OuterLayers.SelectedItem = xmlNode.InnerText
                        Case "CopperWeight_Inner"
                            If xmlNode.InnerText <> "" Then Me.cboSelectCopperWeight_InnerLayers.SelectedItem = xmlNode.InnerText
                        Case "NumberOfBoardLayers"
                            ' The layer count lives in a label that has no handler, so both the
                            ' label and its field are set directly.
                            If xmlNode.InnerText <> "" Then
                                Me.lblNumberOfBoardLayers.Text = xmlNode.InnerText
                                m_NumberOfBoardLayers = xmlNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If xmlNode.InnerText <> "" Then Me.cboSelectSurfaceFinish.SelectedItem = xmlNode.InnerText
                        Case "SilkScreenColorTop"
                            If xmlNode.InnerText <> "" Then Me.cboSilkScreenColorTop.SelectedItem = xmlNode.InnerText
                        Case "SilkScreenColorBottom"
                            If xmlNode.InnerText <> "" Then Me.cboSilkScreenColorBottom.SelectedItem = xmlNode.InnerText
                        Case "SolderMaskTop"
                            ' The handler is muted while each saved mask is restored, so a
                            ' restored mask does not mirror to the other side, and the backing
                            ' field is set here instead.
                            If xmlNode.InnerText <> "" Then
                                blnDontRespond = True
                                Me.cboSolderMaskTop.SelectedItem = xmlNode.InnerText
                                m_SolderMaskTop = Me.cboSolderMaskTop.SelectedItem.ToString()
                                blnDontRespond = False
                            End If
                        Case "SolderMaskBottom"
                            If xmlNode.InnerText <> "" Then
                                blnDontRespond = True
                                Me.cboSolderMaskBottom.SelectedItem = xmlNode.InnerText
                                m_SolderMaskBottom = Me.cboSolderMaskBottom.SelectedItem.ToString()
                                blnDontRespond = False
                            End If
                        ' Any child element with another name brings up a stop message, one per
                        ' such element, and the loop goes on with the next child.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Next xmlNode
            End If
        End If

        ' After loading, the step is marked OK and the Next, Back and Float buttons are set by
        ' their string keys through SetEZPCBQuoteProperty.
        DFMStatus = "OK"
        Me.SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        Me.SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Rebuilds every list and default from the spec and RuleSetName, then copies the final
    ''' selections into the backing fields in one pass at the end.
    ''' </summary>
    Private Sub PopulateControls()


        ' The handler stays muted for the whole method, so clearing, adding and selecting items
        ' changes no fields until the sync at the end. Each exit path clears the flag again.
        blnDontRespond = True

        ' "None" is added back only when the list already held items, so in a list that started
        ' non-empty "None" sits at index 0 and the first process sits at index 1.
        If (cboSilkScreenColorTop.Items.Count <> 0) Then
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If

        If (cboSilkScreenColorBottom.Items.Count <> 0) Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If
        If (cboSolderMaskTop.Items.Count <> 0) Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If (cboSolderMaskBottom.Items.Count <> 0) Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        ' An empty array has an upper bound of -1, so the loop is skipped. Otherwise each process
        ' goes into the top and bottom lists in the same order, e.g. two processes A and B give
        ' None, A, B on both sides.
        If (SilkScreenProcesses.GetUpperBound(0) >= 0) Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)

                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))

                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If

        If (SolderMaskProcesses.GetUpperBound(0) >= 0) Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)

                cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))

                cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        ' Unlike the silkscreen and mask lists, surface finish gets no "None" entry, so index 0 is
        ' the first SurfaceFinishes entry.
        If (cboSelectSurfaceFinish.Items.Count <> 0) Then
            cboSelectSurfaceFinish.Items.Clear()
        End If
        If (SurfaceFinishes.GetUpperBound(0) >= 0) Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)

                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        ' The layer count is the text before the first "L", e.g. "1LayerCopperOnTopWithMask" gives
        ' "1". The full spec string is kept for the one-sided mask cases further down.
        Dim strNumberOfBoardLayers As String = GetSelectedSpec()

        Dim intLocation As Integer = strNumberOfBoardLayers.IndexOf("L"c)
        If intLocation <> -1 Then
            lblNumberOfBoardLayers.Text = strNumberOfBoardLayers.Substring(0, intLocation)
            m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
            Try
                ' If the text is not a whole number, a message shows and intNumberOfBoardLayers
                ' keeps the value it already had, which the thickness cases below then use.
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Int32)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else

            ' With no "L" in the spec, the method unmutes and returns before any thickness, copper
            ' or default choice is made, and the backing fields keep their earlier values.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine & vbNewLine & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

            blnDontRespond = False
            Exit Sub
        End If

        ' RuleSetName selects the allowed thickness and copper lists; any name other than
        ' "Standard" or "Advanced" falls to the Case Else at the end.
        Select Case RuleSetName
            Case "Standard"
                If (cboSelectBoardThickness.Items.Count <> 0) Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                ' Under Standard both layer-count branches give the same result: thickness is
                ' fixed at "0.062 in" and the combo is disabled.
                Select Case intNumberOfBoardLayers.ToString
                    Case "1", "2"
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = False
                    Case Else
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = False
                End Select

                If (cboSelectCopperWeight_OuterLayers.Items.Count <> 0) Then
                    cboSelectCopperWeight_OuterLayers.Items.Clear()
                End If
                ' Index 0 makes "1.0 oz" the outer default; on the inner list below, index 1 also
                ' selects "1.0 oz".
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True

                If (cboSelectCopperWeight_InnerLayers.Items.Count <> 0) Then
                    cboSelectCopperWeight_InnerLayers.Items.Clear()
                End If
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True

                ' This matches the whole spec string, not the count. A one-sided board locks both
                ' masks, with index 1 (the first mask process after "None") on the copper side and
                ' "None" on the other. Because the handler is muted, these two choices are not
                ' mirrored onto each other.
                Select Case strNumberOfBoardLayers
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
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True
                End Select

            Case "Advanced"
                lblInstruction.Text = ""

                'Board Thickness
                If (cboSelectBoardThickness.Items.Count <> 0) Then
                    cboSelectBoardThickness.Items.Clear()
                End If

                ' Boards with more layers get fewer thin options. For example, 1 or 2 layers offer
                ' eight thicknesses with "0.031 in" as the default, 8 layers offer four with
                ' "0.062 in", and any count not listed, such as 14, offers only "0.093 in" and
                ' "0.125 in" with "0.093 in" as the default.
                Select Case intNumberOfBoardLayers.ToString
                    Case "1", "2"
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.Items.Add("0.031 in")
                        cboSelectBoardThickness.Items.Add("0.010 in")
                        cboSelectBoardThickness.Items.Add("0.014 in")
                        cboSelectBoardThickness.Items.Add("0.020 in")
                        cboSelectBoardThickness.Items.Add("0.040 in")
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.031 in"
                        cboSelectBoardThickness.Enabled = True
                    Case "4"

                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.Items.Add("0.031 in")
                        cboSelectBoardThickness.Items.Add("0.020 in")
                        cboSelectBoardThickness.Items.Add("0.040 in")
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = True
                    Case "6"
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.Items.Add("0.031 in")
                        cboSelectBoardThickness.Items.Add("0.040 in")
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = True
                    Case "8"
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.Items.Add("0.040 in")
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = True
                    Case "10", "12"
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = True
                    Case Else
                        cboSelectBoardThickness.Items.Add("0.093 in")
                        cboSelectBoardThickness.Items.Add("0.125 in")
                        cboSelectBoardThickness.SelectedItem = "0.093 in"
                        cboSelectBoardThickness.Enabled = True
                End Select

                'Copper Weight - Outer Layers
                If (cboSelectCopperWeight_OuterLayers.Items.Count <> 0) Then
                    cboSelectCopperWeight_OuterLayers.Items.Clear()
                End If

                ' Advanced allows up to 4.0 oz on both outer and inner layers; the defaults are
                ' still "1.0 oz" on each.
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True

                'Copper Weight - Inner Layers
                If (cboSelectCopperWeight_InnerLayers.Items.Count <> 0) Then
                    cboSelectCopperWeight_InnerLayers.Items.Clear()
                End If

                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True

                Select Case strNumberOfBoardLayers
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
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True
                End Select

            ' The lists are not refilled here, so these indexes select from whatever the combos
            ' already hold.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        'Surface Finish
        cboSelectSurfaceFinish.SelectedIndex = 0
        ' The finish combo is enabled only when there is a real choice, meaning more than one
        ' entry.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        'Silkscreen Color - Top
        If cboSilkScreenColorTop.Items.Count >= 2 Then
            ' With at least one silkscreen process, the top side defaults to index 1 (the first
            ' process) and the bottom side defaults to index 0, "None", even though it is enabled.
            cboSilkScreenColorTop.Enabled = True
            cboSilkScreenColorTop.SelectedIndex = 1
        Else
            cboSilkScreenColorTop.SelectedIndex = 0
            cboSilkScreenColorTop.Enabled = False
        End If

        'Silkscreen Color - Bottom
        If cboSilkScreenColorBottom.Items.Count >= 2 Then
            cboSilkScreenColorBottom.Enabled = True
            cboSilkScreenColorBottom.SelectedIndex = 0
        Else
            cboSilkScreenColorBottom.SelectedIndex = 0
            cboSilkScreenColorBottom.Enabled = False
        End If

        ' These fields are set here because the handler was muted while the selections were made.
        ' The bottom silkscreen is set to the literal "None" to match its index 0 default.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString()
        m_SilkScreenColorBottom = "None"

        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString()
        m_CopperWeight_OuterLayers = cboSelectCopperWeight_OuterLayers.SelectedItem.ToString()
        m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString()
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString()
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString()
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString()

        ' Unmuting last means only the user's later changes, or the report restore that runs after
        ' this, reach the handler.
        blnDontRespond = False
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)

        Dim strProcessWhat As String = ""

        ' Only the text before the first comma is kept, trimmed, e.g. "Check, 3" gives "Check";
        ' with no comma the whole argument is used.
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strEventArguments As String() = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strEventArguments(0).Trim()
        Else
            strProcessWhat = DoDFM_EventArgument
        End If

    End Sub

    ''' <summary>
    ''' Writes from the combos and the layer label directly, not from the backing fields. If the
    ''' node lookup returns the document element, nothing is written or saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlDoc As XmlDocument = New XmlDocument()
        xmlDoc = GetXMLDocument(Me.XMZFormName)
        Dim ndoGeneralPCBinfoNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        If ndoGeneralPCBinfoNode Is xmlDoc.DocumentElement Then Exit Sub

        If ndoGeneralPCBinfoNode.HasChildNodes Then
            Dim ChildNode As XmlNode

            ' The count is read first because each removal shrinks ChildNodes; removing the first
            ' child that many times empties the node, e.g. nine children mean nine removals.
            Dim intChildNodeCount = ndoGeneralPCBinfoNode.ChildNodes.Count
            For intLoop = 0 To intChildNodeCount - 1
                ChildNode = ndoGeneralPCBinfoNode.FirstChild
                ndoGeneralPCBinfoNode.RemoveChild(ChildNode)
            Next
        End If

        ' These element names must match the Case labels in LoadDFMControlFromFormReport, or the
        ' restore will show the unhandled-case message for them; they are not the combo names,
        ' e.g. "CopperWeight_Outer".
        Dim newElement As XmlElement = xmlDoc.CreateElement("BoardThickness")
        newElement.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("CopperWeight_Outer")
        newElement.InnerText = Me.cboSelectCopperWeight_OuterLayers.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("CopperWeight_Inner")
        newElement.InnerText = Me.cboSelectCopperWeight_InnerLayers.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("NumberOfBoardLayers")
        newElement.InnerText = Me.lblNumberOfBoardLayers.Text
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("SurfaceFinish")
        newElement.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("SilkScreenColorTop")
        newElement.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("SilkScreenColorBottom")
        newElement.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("SolderMaskTop")
        newElement.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        newElement = xmlDoc.CreateElement("SolderMaskBottom")
        newElement.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString()
        ndoGeneralPCBinfoNode.AppendChild(newElement)

        ' The saved value is the form name and the complete XML text joined by "|".
        Me.SetEZPCBQuoteProperty("SaveXMZFile", Me.XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

End Class
