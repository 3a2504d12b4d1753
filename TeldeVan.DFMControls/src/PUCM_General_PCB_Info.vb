' Collects the general PCB options for a quote through combo boxes for board thickness, copper
' weights, surface finish, and silkscreen and solder mask per side, and keeps each current choice
' in a string field behind a read-only property. LoadDFMControlFromFormReport drives a load: it
' attaches the shared change handler once, calls PopulateControls to build the lists and defaults
' with the handler muted, then replays saved answers from the report XML with the handler live.
' cboCB_SelectedIndexChanged copies user choices into the fields and can mirror the solder mask
' between sides. blnDontRespond is the shared flag that mutes it during programmatic changes.
' UpdateFormReport later reads every combo's SelectedItem and rewrites the XML section, so it
' relies on a prior load having filled and selected every list.
Imports System.Xml

Public Class PUCM_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Makes sure AddEventHandlers runs only on the first load; without it each reload would attach
    ''' the handler again and one selection change would run it several times.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, the change handler returns at once; every path that sets it True resets it to
    ''' False, including the early exits in the handler and in PopulateControls.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    ''' <summary>
    ''' Spec string taken from GetSelectedSpec at each load; PopulateControls declares its own local
    ''' of the same name and reads a fresh copy instead of this field.
    ''' </summary>
    Dim strSelectedSpec As String = ""

    ''' <summary>
    ''' All eight combos share one handler, which tells them apart by the control's Name, so
    ''' renaming a combo also means changing the matching Case string in the handler.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler Me.cboSelectBoardThickness.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSelectCopperWeight_OuterLayers.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSelectCopperWeight_InnerLayers.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSelectSurfaceFinish.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSilkScreenColorBottom.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSilkScreenColorTop.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSolderMaskBottom.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)
        AddHandler Me.cboSolderMaskTop.SelectedIndexChanged, New EventHandler(AddressOf cboCB_SelectedIndexChanged)

    End Sub

    ''' <summary>
    ''' Copies the new selection's text into the backing field for the combo that raised the event;
    ''' for the solder mask pair it can also push the same choice onto the opposite side.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        If blnDontRespond = True Then Exit Sub
        Dim cbo As ComboBox = CType(sender, ComboBox)
        ' Dispatch is on the designer name as a string; a combo whose name matches no Case is
        ' ignored silently.
        Select Case cbo.Name
            Case "cboSelectBoardThickness"
                ' SelectedItem.ToString would throw if the selection were cleared, so
                ' PopulateControls raises blnDontRespond before it empties and refills the lists.
                m_BoardThickness = cbo.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"

                    Case "Extended"

                End Select
            Case "cboSelectCopperWeight_OuterLayers"
                m_CopperWeight_OuterLayers = cbo.SelectedItem.ToString
            Case "cboSelectCopperWeight_InnerLayers"
                m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cbo.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbo.SelectedItem.ToString()
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbo.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cbo.SelectedItem.ToString
                ' The flag is raised before the top combo is changed so that change does not
                ' re-enter this handler and bounce back. Example: the user picks the first mask
                ' process on the bottom, the top is set to the same item and m_SolderMaskTop
                ' follows. For the vendor named below, the flag is cleared and the sides stay
                ' independent.
                blnDontRespond = True
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                End Select
                ' Both mask lists are filled from the same SolderMaskProcesses array in
                ' PopulateControls, so the item chosen on one side is also present in the other
                ' list.
                Me.cboSolderMaskTop.SelectedItem = cbo.SelectedItem
                m_SolderMaskTop = Me.cboSolderMaskTop.SelectedItem.ToString
                blnDontRespond = False
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cbo.SelectedItem.ToString
                ' Mirror image of the bottom case: raise the flag, skip mirroring for the named
                ' vendor, otherwise copy the top choice to the bottom and resync its field.
                blnDontRespond = True
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                End Select
                Me.cboSolderMaskBottom.SelectedItem = cbo.SelectedItem
                m_SolderMaskBottom = Me.cboSolderMaskBottom.SelectedItem.ToString
                blnDontRespond = False
        End Select


    End Sub

    ''' <summary>
    ''' Assigned only at the end of PopulateControls, from the label text; the handler and the
    ''' restore loop never touch it.
    ''' </summary>
    Private m_NumberOfBoardLayers As String = ""
    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            Return m_NumberOfBoardLayers
        End Get
    End Property

    ''' <summary>
    ''' The backing fields hold the displayed item text, such as "0.062 in" or "1.0 oz", and stay
    ''' empty until PopulateControls runs.
    ''' </summary>
    Private m_BoardThickness As String = ""
    Public ReadOnly Property BoardThickness() As String
        Get
            Return m_BoardThickness
        End Get
    End Property

    Private m_CopperWeight_OuterLayers As String = ""
    Public ReadOnly Property CopperWeight_OuterLayers() As String
        Get
            Return m_CopperWeight_OuterLayers
        End Get
    End Property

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

    ''' <summary>
    ''' PopulateControls sets this to the literal "None" rather than reading the combo; after that,
    ''' only a live change event on the bottom silkscreen combo updates it.
    ''' </summary>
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



    Private Sub PUCM_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)


        '~~~Do not use this Form_Load to initialize this control 
        '~~~Use LoadDFMControlFromFormReport instead (Happens at Right moment)

    End Sub


    ''' <summary>
    ''' The order of steps matters. Handlers go on once, PopulateControls builds the lists and
    ''' defaults with the handler muted, and only then are saved answers applied while the handler
    ''' is live, so each restored value also reaches its backing field. The step is marked OK and
    ''' the navigation buttons are set last.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        '~~~Note: This method is Overrides not Overloads for DFMControls

        '~~~Only once add event handlers
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        '~~~Get the layer Count
        strSelectedSpec = GetSelectedSpec()

        '~~~Set The DropDownLists
        PopulateControls()

        '~~~Try to get saved answers from form report XML file
        Dim XmlDoc As New Xml.XmlDocument
        ' The New XmlDocument above is replaced by the document returned here.
        XmlDoc = GetXMLDocument(XMZFormName)
        Dim DFMRules As Xml.XmlNode = XMLReportFile.GetXMLNode(XmlDoc, "DFMRules, General_PCB_Info")
        ' The code treats getting the document element back as meaning the General_PCB_Info
        ' section was not found; in that case nothing is restored and the defaults from
        ' PopulateControls remain.
        If Not DFMRules Is XmlDoc.DocumentElement Then
            If DFMRules.HasChildNodes() Then
                ' Each saved element is matched by name and empty text is skipped, so the default
                ' stays. A saved value that is not in the current list leaves the selection
                ' unchanged. For example, "0.093 in" saved under the Standard rule set, whose only
                ' thickness is "0.062 in", keeps "0.062 in". Disabled combos still accept these
                ' programmatic selections.
                For Each node As Xml.XmlNode In DFMRules.ChildNodes
                    Select Case node.Name
                        Case "BoardThickness"
                            If Not node.InnerText = "" Then
                                Me.cboSelectBoardThickness.SelectedItem = node.InnerText
                            End If
                        Case "CopperWeight_Outer"
                            If Not node.InnerText = "" Then
                                cboSelectCopperWeight_OuterLayers.SelectedItem = node.InnerText
                            End If
                        Case "CopperWeight_Inner"
                            If Not node.InnerText = "" Then
                                cboSelectCopperWeight_InnerLayers.SelectedItem = node.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If Not node.InnerText = "" Then
                                ' Only the label is restored; intNumberOfBoardLayers and
                                ' m_NumberOfBoardLayers keep the values parsed from the spec,
                                ' while UpdateFormReport writes the label text back out.
                                lblNumberOfBoardLayers.Text = node.InnerText
                            End If
                        Case "SurfaceFinish"
                            If Not node.InnerText = "" Then
                                cboSelectSurfaceFinish.SelectedItem = node.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If Not node.InnerText = "" Then
                                cboSilkScreenColorTop.SelectedItem = node.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If Not node.InnerText = "" Then
                                cboSilkScreenColorBottom.SelectedItem = node.InnerText
                            End If
                        Case "SolderMaskTop"
                            If Not node.InnerText = "" Then
                                ' The change handler is live here, so a restored mask is also
                                ' mirrored to the other side unless VendorName is "RalneRio".
                                ' UpdateFormReport writes SolderMaskTop before SolderMaskBottom,
                                ' so for other vendors the saved bottom value ends up on both
                                ' sides.
                                cboSolderMaskTop.SelectedItem = node.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If Not node.InnerText = "" Then
                                cboSolderMaskBottom.SelectedItem = node.InnerText
                            End If

                        Case Else
                            ' An unknown element name shows one message box per node, and the loop
                            ' then goes on with the remaining nodes.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If

        '~~~Update DFMStatus to let DFMDecisionTree know that DFM step has been executed
        '~~~DFMStatus can have values of: OK, Warning, Failed At All Thresholds
        '~~~             DFMDecisionTree only acts when DFMStatus is "OK".
        Me.DFMStatus = "OK"

        '========================== Control the buttons =====================
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        ' Back and Next are left enabled and Float disabled; each setting passes through
        ' SetEZPCBQuoteProperty as a property name with a string value.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
        ' ===================================================================

    End Sub

    ''' <summary>
    ''' Rebuilds every list and picks defaults from the process arrays, RuleSetName and the layer
    ''' count parsed from the spec, then syncs all backing fields at the end. The handler is muted
    ''' for the whole run and unmuted at both exits.
    ''' </summary>
    Private Sub PopulateControls()
        blnDontRespond = True

        'Clear Combo boxes of previous items
        If Me.cboSilkScreenColorTop.Items.Count <> 0 Then
            Me.cboSilkScreenColorTop.Items.Clear()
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

        '=================== Set Appropriate Silkscreen and Soldermask ======================
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                Me.cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                Me.cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If
        If SolderMaskProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SolderMaskProcesses.GetUpperBound(0)
                Me.cboSolderMaskTop.Items.Add(SolderMaskProcesses(intLoop))
                Me.cboSolderMaskBottom.Items.Add(SolderMaskProcesses(intLoop))
            Next
        End If

        '========= Set Surface Finish ==============
        If Me.cboSelectSurfaceFinish.Items.Count <> 0 Then Me.cboSelectSurfaceFinish.Items.Clear()
        ' This list has no "None" entry, so index 0 is the first surface finish; the later
        ' SelectedIndex = 0 needs at least one finish.
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                Me.cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If
        '================


        '============= Determine number of Board Layers =============
        Dim strSelectedSpec As String = GetSelectedSpec()
        ' The layer count is the spec text before the first "L". For example, "4Layer..." gives x
        ' = 1 and "4", and "1LayerCopperOnTopWithMask" gives "1". If CInt fails, the message is
        ' shown and intNumberOfBoardLayers keeps its earlier value while the method carries on.
        Dim x As Integer = strSelectedSpec.IndexOf("L"c)
        If x <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpec.Substring(0, x)
            Try
                Me.intNumberOfBoardLayers = CInt(lblNumberOfBoardLayers.Text)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Else
            ' With no "L" in the spec, the method leaves early, so the thickness, copper and mask
            ' lists and the backing fields are not rebuilt on this call.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbNewLine & vbNewLine &
                            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            blnDontRespond = False
            Exit Sub
        End If

        ' Thickness, copper weight and mask defaults depend on the rule set: "Standard" offers
        ' fixed, mostly locked choices, "Advanced" offers wider choices, and any other name only
        ' shows a message and reselects existing items.
        Select Case RuleSetName
            Case "Standard"
                '============== Board Thickness ================
                If Me.cboSelectBoardThickness.Items.Count <> 0 Then Me.cboSelectBoardThickness.Items.Clear()

                ' Under Standard, both branches yield a single "0.062 in" option, locked whatever
                ' the layer count.
                Select Case Me.intNumberOfBoardLayers.ToString
                    Case "1", "2"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = False
                    Case Else
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = False
                End Select

                '================== Copper Weight ==================
                If Me.cboSelectCopperWeight_OuterLayers.Items.Count <> 0 Then Me.cboSelectCopperWeight_OuterLayers.Items.Clear()
                ' The outer layers default to index 0 ("1.0 oz") and the inner layers to index 1
                ' ("1.0 oz"), since the inner list starts at "0.5 oz".
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True

                If Me.cboSelectCopperWeight_InnerLayers.Items.Count <> 0 Then Me.cboSelectCopperWeight_InnerLayers.Items.Clear()
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True

                '================= Set Trace Silkscreen and Soldermask ==============
                Select Case strSelectedSpec
                    ' Single-sided specs put the first mask process (index 1) on the copper side
                    ' and "None" on the other side, both locked under Standard. Because the
                    ' handler is muted, setting "None" here is not mirrored onto the opposite
                    ' side. SelectedIndex = 1 needs "None" plus at least one process in the list.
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


                    ' Any other spec gets the first mask process on both sides, and both stay
                    ' editable.
                    Case Else 'ie 2 and more layers; mask both sides
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True

                End Select

            ' Thickness choices narrow as the layer count grows, and the count is matched as text.
            ' For example, 4 layers give six options with a "0.062 in" default, and 1 or 2 layers
            ' give eight options with a "0.031 in" default. Any unlisted count, such as 3 or 14,
            ' falls to Case Else with only "0.093 in" and "0.125 in" and a "0.093 in" default.
            Case "Advanced"
                lblInstruction.Text = ""

                '============== Board Thickness ================
                If Me.cboSelectBoardThickness.Items.Count <> 0 Then Me.cboSelectBoardThickness.Items.Clear()
                Select Case Me.intNumberOfBoardLayers.ToString
                    Case "1", "2"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.Items.Add("0.031 in")
                        Me.cboSelectBoardThickness.Items.Add("0.010 in")
                        Me.cboSelectBoardThickness.Items.Add("0.014 in")
                        Me.cboSelectBoardThickness.Items.Add("0.020 in")
                        Me.cboSelectBoardThickness.Items.Add("0.040 in")
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.031 in"
                        Me.cboSelectBoardThickness.Enabled = True

                    Case "4"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.Items.Add("0.031 in")
                        Me.cboSelectBoardThickness.Items.Add("0.020 in")
                        Me.cboSelectBoardThickness.Items.Add("0.040 in")
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = True

                    Case "6"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.Items.Add("0.031 in")
                        Me.cboSelectBoardThickness.Items.Add("0.040 in")
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = True
                    Case "8"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.Items.Add("0.040 in")
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = True
                    Case "10", "12"
                        Me.cboSelectBoardThickness.Items.Add("0.062 in")
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.062 in"
                        Me.cboSelectBoardThickness.Enabled = True
                    Case Else
                        Me.cboSelectBoardThickness.Items.Add("0.093 in")
                        Me.cboSelectBoardThickness.Items.Add("0.125 in")
                        Me.cboSelectBoardThickness.SelectedItem = "0.093 in"
                        Me.cboSelectBoardThickness.Enabled = True
                End Select

                '================== Copper Weight ==================
                If Me.cboSelectCopperWeight_OuterLayers.Items.Count <> 0 Then Me.cboSelectCopperWeight_OuterLayers.Items.Clear()
                ' Advanced extends both copper lists to "4.0 oz" but keeps the same default
                ' indexes as Standard, so the defaults are still "1.0 oz" outer and "1.0 oz"
                ' inner.
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_OuterLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = True

                If Me.cboSelectCopperWeight_InnerLayers.Items.Count <> 0 Then Me.cboSelectCopperWeight_InnerLayers.Items.Clear()
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("2.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("3.0 oz")
                cboSelectCopperWeight_InnerLayers.Items.Add("4.0 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True

                '================= Set Trace Silkscreen and Soldermask ==============
                Select Case strSelectedSpec
                    ' The same single-sided defaults as Standard, but left enabled so the user can
                    ' override them.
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

                    Case Else 'ie 2 and more layers; mask both sides
                        cboSolderMaskTop.SelectedIndex = 1
                        cboSolderMaskTop.Enabled = True
                        cboSolderMaskBottom.SelectedIndex = 1
                        cboSolderMaskBottom.Enabled = True

                End Select
            ' This branch adds no items, so these indexes rely on the lists still holding entries
            ' from an earlier call; an empty list would make SelectedIndex = 0 throw.
            Case Else
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        '================================================
        Me.cboSelectSurfaceFinish.SelectedIndex = 0
        If Me.cboSelectSurfaceFinish.Items.Count > 1 Then
            Me.cboSelectSurfaceFinish.Enabled = True
        Else
            Me.cboSelectSurfaceFinish.Enabled = False
        End If

        ' With "None" plus at least one color, the top defaults to the first color while the
        ' bottom stays at index 0. Example: items {"None", "White"} give top "White" and bottom
        ' "None"; a list holding only "None" is locked at "None".
        If Me.cboSilkScreenColorTop.Items.Count >= 2 Then
            Me.cboSilkScreenColorTop.Enabled = True
            Me.cboSilkScreenColorTop.SelectedIndex = 1
        Else
            Me.cboSilkScreenColorTop.SelectedIndex = 0
            Me.cboSilkScreenColorTop.Enabled = False
        End If

        If Me.cboSilkScreenColorBottom.Items.Count >= 2 Then
            Me.cboSilkScreenColorBottom.Enabled = True
            Me.cboSilkScreenColorBottom.SelectedIndex = 0
        Else
            Me.cboSilkScreenColorBottom.SelectedIndex = 0
            Me.cboSilkScreenColorBottom.Enabled = False
        End If

        ' The handler was muted throughout, so every backing field is synced here from the final
        ' selections; each SelectedItem must be set or ToString throws.
        Me.m_SilkScreenColorTop = Me.cboSilkScreenColorTop.SelectedItem.ToString
        Me.m_SilkScreenColorBottom = "None"
        Me.m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        Me.m_CopperWeight_OuterLayers = Me.cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        m_CopperWeight_InnerLayers = Me.cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        Me.m_SurfaceFinish = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        Me.m_NumberOfBoardLayers = Me.lblNumberOfBoardLayers.Text
        Me.m_SolderMaskTop = Me.cboSolderMaskTop.SelectedItem.ToString
        Me.m_SolderMaskBottom = Me.cboSolderMaskBottom.SelectedItem.ToString

        Me.blnDontRespond = False

    End Sub

    ''' <summary>
    ''' Nothing runs for this step; the control's status is set to OK during the load instead.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub


    ''' <summary>
    ''' Takes the first comma-separated entry of the event argument, trimmed, as the sub-process
    ''' name. For example, "Silk, Mask" gives "Silk", and an argument with no comma is used whole.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        '==================================================================================
        'SubProcess = the thing that was clicked on.
        '  sometimes multiple things are clicked causing them to be grouped
        '  SubProcess contains only one of the processes that was clicked,
        '  the rest were consider redundant and discarded.
        '==================================================================================
        Dim strSubProcess As String = ""
        If Not DoDFM_EventArgument.IndexOf(","c) = -1 Then
            Dim arrSplit As String()
            arrSplit = DoDFM_EventArgument.Split(","c)
            strSubProcess = arrSplit(0).Trim
        Else
            strSubProcess = DoDFM_EventArgument
        End If

    End Sub

    ''' <summary>
    ''' Replaces the section's children with the current selections and hands the whole document to
    ''' SetEZPCBQuoteProperty for saving. If the section is missing (the document element comes
    ''' back), the method returns and nothing is saved.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Be sure to use UpdateFormReport method to save any post DFM changes to XMZ file

        Dim XmlDoc As New XmlDocument
        XmlDoc = GetXMLDocument(XMZFormName)
        Dim DFMRules As XmlNode = XMLReportFile.GetXMLNode(XmlDoc, "DFMRules, General_PCB_Info")
        If DFMRules Is XmlDoc.DocumentElement Then Exit Sub
        Dim BoardThickness As XmlNode, CopperWeight_Outer As XmlNode, CopperWeight_Inner As XmlNode, NumberOfBoardLayers As XmlNode
        Dim SurfaceFinish As XmlNode, SilkScreenColorTop As XmlNode, SilkScreenColorBottom As XmlNode
        Dim SolderMaskTop As XmlNode, SolderMaskBottom As XmlNode

        '============= Clear the XMZ file child nodes ==============
        ' i.e. to repopulate them with current data.
        If DFMRules.HasChildNodes Then
            ' The count is taken up front and the first child is removed that many times, because
            ' ChildNodes is live and removing from it while walking it with For Each would skip
            ' nodes. For example, nine saved elements mean nine removals of FirstChild.
            Dim intNumberOfChildNodes As Integer = DFMRules.ChildNodes.Count
            Dim childNode As XmlNode
            For intLoop = 0 To intNumberOfChildNodes - 1
                childNode = DFMRules.FirstChild
                DFMRules.RemoveChild(childNode)
            Next
        End If

        ' The elements are written in a fixed order, and the restore loop replays them in that
        ' order with the handler live. Every value comes from SelectedItem.ToString, so each combo
        ' needs a selection here.
        BoardThickness = XmlDoc.CreateElement("BoardThickness")
        BoardThickness.InnerText = Me.cboSelectBoardThickness.SelectedItem.ToString
        DFMRules.AppendChild(BoardThickness)

        CopperWeight_Outer = XmlDoc.CreateElement("CopperWeight_Outer")
        CopperWeight_Outer.InnerText = Me.cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        DFMRules.AppendChild(CopperWeight_Outer)

        CopperWeight_Inner = XmlDoc.CreateElement("CopperWeight_Inner")
        CopperWeight_Inner.InnerText = Me.cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        DFMRules.AppendChild(CopperWeight_Inner)

        NumberOfBoardLayers = XmlDoc.CreateElement("NumberOfBoardLayers")
        ' The layer count is saved from the label text, which the restore loop may have
        ' overwritten with the previously saved value.
        NumberOfBoardLayers.InnerText = Me.lblNumberOfBoardLayers.Text
        DFMRules.AppendChild(NumberOfBoardLayers)

        SurfaceFinish = XmlDoc.CreateElement("SurfaceFinish")
        SurfaceFinish.InnerText = Me.cboSelectSurfaceFinish.SelectedItem.ToString
        DFMRules.AppendChild(SurfaceFinish)

        SilkScreenColorTop = XmlDoc.CreateElement("SilkScreenColorTop")
        SilkScreenColorTop.InnerText = Me.cboSilkScreenColorTop.SelectedItem.ToString
        DFMRules.AppendChild(SilkScreenColorTop)

        SilkScreenColorBottom = XmlDoc.CreateElement("SilkScreenColorBottom")
        SilkScreenColorBottom.InnerText = Me.cboSilkScreenColorBottom.SelectedItem.ToString
        DFMRules.AppendChild(SilkScreenColorBottom)

        SolderMaskTop = XmlDoc.CreateElement("SolderMaskTop")
        SolderMaskTop.InnerText = Me.cboSolderMaskTop.SelectedItem.ToString
        DFMRules.AppendChild(SolderMaskTop)

        SolderMaskBottom = XmlDoc.CreateElement("SolderMaskBottom")
        SolderMaskBottom.InnerText = Me.cboSolderMaskBottom.SelectedItem.ToString
        DFMRules.AppendChild(SolderMaskBottom)

        ' The payload is the form name, a "|" separator, then the document's complete InnerXml.
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XmlDoc.InnerXml)

    End Sub

End Class
