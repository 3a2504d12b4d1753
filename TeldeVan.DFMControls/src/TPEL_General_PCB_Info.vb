''' <summary>
''' Collects the general board options for a quote: layer count, thickness, copper weights, surface
''' finish, silkscreen and solder mask. The choices are made in combo boxes, and the chosen text is
''' kept in private fields that read-only properties expose. LoadDFMControlFromFormReport drives the
''' control. It wires the change handler once, rebuilds the lists and defaults through
''' PopulateControls from the selected spec and rule set, and then reapplies any values saved under
''' the General_PCB_Info rules node. PopulateControls and the change handler share the
''' blnDontRespond flag, so selections made by code skip field updates and solder-mask mirroring.
''' UpdateFormReport writes the current selections back under the same node and hands the whole
''' document on to be saved.
''' </summary>
Public Class TPEL_General_PCB_Info
    Inherits TeldeVan.DFMControls.DFMUserControl
    ''' <summary>
    ''' Set on the first LoadDFMControlFromFormReport call so AddEventHandlers runs only once;
    ''' attaching again would make each selection change invoke cboCB_SelectedIndexChanged once per
    ''' attachment.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. PopulateControls holds it True while
    ''' it fills lists and picks defaults. The solder-mask cases hold it while copying one side to
    ''' the other, so the copy does not bounce back into the handler. Each normal exit that raised
    ''' it resets it to False.
    ''' </summary>
    Private blnDontRespond As Boolean = False
    ''' <summary>
    ''' Spec name cached from GetSelectedSpec at each load; PopulateControls reads its own local
    ''' copy rather than this field.
    ''' </summary>
    Private strSelectedSpec As String = ""
    ''' <summary>
    ''' Layer count as text, taken from the spec name's prefix in PopulateControls; a saved report
    ''' value only updates the label, not this field.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    ''' <summary>
    ''' Each m_ field holds the display text of its matching combo box. PopulateControls refreshes
    ''' it at load and cboCB_SelectedIndexChanged on later changes; the public properties return
    ''' these fields.
    ''' </summary>
    Private m_BoardThickness As String = ""
    Private m_CopperWeight_OuterLayers As String = ""
    Private m_CopperWeight_InnerLayers As String = ""
    Private m_SurfaceFinish As String = ""
    Private m_SilkScreenColorTop As String = ""
    Private m_SolderMaskTop As String = ""
    Private m_SilkScreenColorBottom As String = ""
    Private m_SolderMaskBottom As String = ""
    '**************************************
    '********** Execute Code **************
    '**************************************
    Private Sub AddEventHandlers()
        ' One shared handler serves all eight boxes and tells them apart by control Name, so a
        ' renamed box would match no case and stop updating its field.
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
    ''' Copies the new selection of the sending box into its m_ field. Reading SelectedItem.ToString
    ''' requires the box to have a selection when the event fires.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        If blnDontRespond = True Then Exit Sub

        'Create a variable of the control that initiated this event
        Dim cb As ComboBox = CType(sender, ComboBox)
        Select Case cb.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cb.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select
            Case "cboSelectCopperWeight_OuterLayers"
                m_CopperWeight_OuterLayers = cb.SelectedItem.ToString
            Case "cboSelectCopperWeight_InnerLayers"
                m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cb.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cb.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cb.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cb.SelectedItem.ToString
                ' Solder mask is kept the same on both sides except for the RalneRio vendor. The
                ' flag is raised before assigning the top box so the top box's own change event
                ' returns early instead of copying back. For RalneRio the flag is dropped and the
                ' sides stay independent. Example: picking a bottom mask for any other vendor
                ' selects the same item on top and sets m_SolderMaskTop to its text.
                blnDontRespond = True
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                End Select
                cboSolderMaskTop.SelectedItem = cb.SelectedItem
                m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cb.SelectedItem.ToString
                ' Mirror of the bottom case: a top change is copied to the bottom box and its
                ' field unless the vendor is RalneRio.
                blnDontRespond = True
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                End Select
                cboSolderMaskBottom.SelectedItem = cb.SelectedItem
                m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
                blnDontRespond = False
        End Select
    End Sub
    '**************************************
    '******** Public Variables ************
    '**************************************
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
    Public ReadOnly Property CopperWeight_OuterLayers() As String
        Get
            Return m_CopperWeight_OuterLayers
        End Get
    End Property
    Public ReadOnly Property CopperWeight_InnerLayers() As String
        Get
            Return m_CopperWeight_InnerLayers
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
    Private Sub TPEL_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Runs each time the control is loaded from a form report. Order matters here. Lists and
    ''' defaults must exist before saved values are selected. The handlers are already attached and
    ''' unmuted by then, so each saved selection below passes through cboCB_SelectedIndexChanged and
    ''' updates its field.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        strSelectedSpec = GetSelectedSpec()
        PopulateControls()

        Dim xd As Xml.XmlDocument = New Xml.XmlDocument
        xd = GetXMLDocument(XMZFormName)

        Dim xnmyNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xd, "DFMRules, General_PCB_Info")
        ' A lookup result equal to the document element is treated as no General_PCB_Info section,
        ' which leaves the PopulateControls defaults in place.
        If xnmyNode IsNot xd.DocumentElement Then
            If xnmyNode.HasChildNodes = True Then
                ' Saved values are applied in document order. Because the solder-mask handler
                ' mirrors the sides, whichever of SolderMaskTop and SolderMaskBottom comes later
                ' sets both boxes, unless the vendor is RalneRio. Empty elements are skipped, so
                ' those boxes keep their defaults.
                For Each xNode As Xml.XmlNode In xnmyNode.ChildNodes
                    Select Case xNode.Name
                        Case "BoardThickness"
                            If xNode.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xNode.InnerText
                        Case "CopperWeight_Outer"
                            If xNode.InnerText <> "" Then cboSelectCopperWeight_OuterLayers.SelectedItem = xNode.InnerText
                        Case "CopperWeight_Inner"
                            If xNode.InnerText <> "" Then cboSelectCopperWeight_InnerLayers.SelectedItem = xNode.InnerText
                        Case "NumberOfBoardLayers"
                            ' Only the label changes here; m_NumberOfBoardLayers and the shared
                            ' layer count keep the values PopulateControls derived from the spec.
                            If xNode.InnerText <> "" Then lblNumberOfBoardLayers.Text = xNode.InnerText
                        Case "SurfaceFinish"
                            If xNode.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xNode.InnerText
                        Case "SilkScreenColorTop"
                            If xNode.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xNode.InnerText
                        Case "SilkScreenColorBottom"
                            If xNode.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xNode.InnerText
                        Case "SolderMaskTop"
                            If xNode.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xNode.InnerText
                        Case "SolderMaskBottom"
                            If xNode.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xNode.InnerText
                        Case Else
                            ' Any element name outside the nine that UpdateFormReport writes
                            ' produces this stop message, once per unknown element.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End Select
                Next xNode
            End If
        End If
        DFMStatus = "OK"                                'Must execute if this is the end of DFM process
        ' Button states are set whether or not a saved section was found.
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub
    ''' <summary>
    ''' Rebuilds the option lists from the shared process arrays and the rule set, then picks
    ''' defaults. At the end it copies the selections into the m_ fields. The handler is muted
    ''' throughout, so none of the selections made here reach it.
    ''' </summary>
    Private Sub PopulateControls()
        ' This local hides the class field of the same name, so the assignment below leaves the
        ' class-level strSelectedSpec unchanged.
        Dim strSelectedSpec As String
        blnDontRespond = True
        'Populate the controls for the last time.  
        'User may select different specification but controls are not reloaded unless user leaves the control forum and comes back to it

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
        ' GetUpperBound(0) is -1 for an empty array, so an empty process list adds nothing; the
        ' top and bottom boxes receive the same entries in the same order.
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
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next intLoop
        End If

        strSelectedSpec = GetSelectedSpec()
        'intNumberOfBoardLayers finds its way into the xmz file here
        Dim NumberOfBoardLayersIndex As Integer = strSelectedSpec.IndexOf("L"c)
        If NumberOfBoardLayersIndex <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, NumberOfBoardLayersIndex)
            m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
            ' If the prefix is not a whole number, CInt throws and the message is shown. The
            ' shared count then keeps whatever value it held before, and that value still drives
            ' the thickness lists below.
            Try
                intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' Without an L the method stops before any rule-set lists or defaults are set, so the
            ' m_ fields keep their previous values. The flag is reset first so later user changes
            ' still register.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            blnDontRespond = False
            Exit Sub
        End If
        Select Case RuleSetName
            Case "Standard"
                ' Standard rules fix the thickness at 0.062 in for every layer count and lock the
                ' box; both branches below do the same thing.
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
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
                '--------------------------------------------------------------------------
                If cboSelectCopperWeight_OuterLayers.Items.Count <> 0 Then cboSelectCopperWeight_OuterLayers.Items.Clear()
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                ' Default outer copper is index 0 ("1.0 oz"); default inner copper is index 1,
                ' which is also "1.0 oz".
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True
                '--------------------------------------------------------------------------
                If cboSelectCopperWeight_InnerLayers.Items.Count <> 0 Then cboSelectCopperWeight_InnerLayers.Items.Clear()
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True
                '----------------------------------------------------------------------------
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
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True
                End Select
            Case "Advanced"
                lblInstruction.Text = ""
                'Get board thickness
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                ' Thickness choices narrow as the layer count rises, and the default follows:
                ' 0.031 in for 1 or 2 layers, 0.062 in for 4, 6, 8, 10 or 12, and 0.093 in
                ' otherwise. Example: a count of 3 or 14 falls to Case Else and offers only 0.093
                ' in and 0.125 in.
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
                'Get copper weight of outer and inner layer
                If cboSelectCopperWeight_OuterLayers.Items.Count <> 0 Then cboSelectCopperWeight_OuterLayers.Items.Clear()
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True
                If cboSelectCopperWeight_InnerLayers.Items.Count <> 0 Then cboSelectCopperWeight_InnerLayers.Items.Clear()
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True
                'Get Types of solder mask on top and bottom
                Select Case strSelectedSpec
                    Case "1LayerCopperOnTopWithoutMask", "1LayerCopperOnTopWithMask"
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedItem = "None"
                        cboSolderMaskBottom.Enabled = True
                    Case "1LayerCopperOnBottomWithoutMask", "1LayerCopperOnBottomWithMask"
                        cboSolderMaskTop.SelectedItem = "None"
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True
                    Case Else
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True
                End Select
            Case Else
                ' A rule set other than Standard or Advanced only selects the first entries of
                ' whatever the boxes already hold; the lists themselves are not rebuilt.
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select
        cboSelectSurfaceFinish.SelectedIndex = 0
        ' Surface finish defaults to the first entry and is editable only when there is more than
        ' one.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        'Top silkscreen defaults to the second entry when there is a choice
        If cboSilkScreenColorTop.Items.Count >= 2 Then
            cboSilkScreenColorTop.Enabled = True
            cboSilkScreenColorTop.SelectedIndex = 1
        Else
            cboSilkScreenColorTop.SelectedIndex = 0
            cboSilkScreenColorTop.Enabled = False
        End If
        'Bottom silkscreen defaults to the first entry
        If cboSilkScreenColorBottom.Items.Count >= 2 Then
            cboSilkScreenColorBottom.Enabled = True
            cboSilkScreenColorBottom.SelectedIndex = 0
        Else
            cboSilkScreenColorBottom.SelectedIndex = 0
            cboSilkScreenColorBottom.Enabled = False
        End If

        'Get the values for class level variables from the values stored in the combo boxes
        'This is necessary now, not only at saving time of the form as values are needed for pricing purposes and at the third process
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None"
        ' Because the handler was muted above, these copies are how the defaults chosen here reach
        ' the fields, which pricing reads before any save.
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight_OuterLayers = cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        ' Unmuted only after all defaults and fields are set; from here on each selection change,
        ' including those applied from the saved report, runs the handler.
        blnDontRespond = False
    End Sub
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'We are not going to do anything here
        '*** Process In PopulateControls ***
    End Sub
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        '*** This is where individual process entry from the XML file comes ***
        Dim EntryFromProcess As String = ""
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim SplitString() As String = DoDFM_EventArgument.Split(","c)
            EntryFromProcess = SplitString(0).Trim
        Else
            EntryFromProcess = DoDFM_EventArgument
        End If
    End Sub
    ''' <summary>
    ''' Writes the current box selections and the layer label under the General_PCB_Info node,
    ''' replacing its children, then sends the whole document for saving. Values come from the boxes
    ''' rather than the m_ fields, so each box must have a selection.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        '**** If more things are added here they need to be added to code in 
        '**** >>>> Friend Sub RemoveOldFormReportDFMRulesNodes
        Dim xd As Xml.XmlDocument = New Xml.XmlDocument
        xd = GetXMLDocument(XMZFormName)

        Dim xnmyNode As Xml.XmlNode = XMLReportFile.GetXMLNode(xd, "DFMRules, General_PCB_Info")
        ' Nothing is written when the lookup returns the document element, the same no-section
        ' test that loading uses.
        If xnmyNode Is xd.DocumentElement Then Exit Sub

        If xnmyNode.HasChildNodes = True Then
            ' The child count is read once when the loop starts, and the first child is removed on
            ' each pass, so all children go. Example: with nine children the loop runs 0 to 8 and
            ' leaves the node empty.
            For intLoop = 0 To xnmyNode.ChildNodes.Count - 1
                Dim myChild As Xml.XmlNode = xnmyNode.FirstChild
                xnmyNode.RemoveChild(myChild)
            Next intLoop
        End If

        ' Elements are appended in a fixed order. On reload, SolderMaskBottom is written after
        ' SolderMaskTop, so it is applied last and wins when the sides are mirrored.
        Dim BoardInfo As Xml.XmlNode = xd.CreateElement("BoardThickness")
        BoardInfo.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xnmyNode.AppendChild(BoardInfo)

        Dim CuThicknessOuter As Xml.XmlNode = xd.CreateElement("CopperWeight_Outer")
        CuThicknessOuter.InnerText = cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        xnmyNode.AppendChild(CuThicknessOuter)

        Dim CuThicknessInner As Xml.XmlNode = xd.CreateElement("CopperWeight_Inner")
        CuThicknessInner.InnerText = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        xnmyNode.AppendChild(CuThicknessInner)

        Dim NumberOfLayers As Xml.XmlNode = xd.CreateElement("NumberOfBoardLayers")
        NumberOfLayers.InnerText = lblNumberOfBoardLayers.Text
        xnmyNode.AppendChild(NumberOfLayers)

        Dim SurfaceFinish As Xml.XmlNode = xd.CreateElement("SurfaceFinish")
        SurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xnmyNode.AppendChild(SurfaceFinish)

        Dim SilkScreenColorTop As Xml.XmlNode = xd.CreateElement("SilkScreenColorTop")
        SilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xnmyNode.AppendChild(SilkScreenColorTop)

        Dim SilkScreenColorBottom As Xml.XmlNode = xd.CreateElement("SilkScreenColorBottom")
        SilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xnmyNode.AppendChild(SilkScreenColorBottom)

        Dim SolderMaskTop As Xml.XmlNode = xd.CreateElement("SolderMaskTop")
        SolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xnmyNode.AppendChild(SolderMaskTop)

        Dim SolderMaskBottom As Xml.XmlNode = xd.CreateElement("SolderMaskBottom")
        SolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xnmyNode.AppendChild(SolderMaskBottom)

        ' The payload is the form name, a pipe and the full document XML, so every other section
        ' of the document is sent again along with this one.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xd.InnerXml)
    End Sub
End Class
