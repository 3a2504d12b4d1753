' Lets the user choose general board parameters (layer count, thickness, copper weights, surface
' finish, silkscreen and solder mask for each side) and keeps them in step with one section of a
' saved XML form report. LoadDFMControlFromFormReport first attaches a shared change handler once,
' then calls PopulateControls to build the lists and defaults from the selected spec and rule set,
' then applies any values saved in the report section. The shared handler copies each user choice
' into the private string fields behind the read-only properties, and keeps top and bottom solder
' mask identical for most vendors. The flag blnDontRespond is shared state that silences that
' handler while code, rather than the user, changes selections. UpdateFormReport rebuilds the same
' XML section from the current selections and hands the whole document to the host to save.
Option Strict On
Public Class RBCM_General_PCB_Info : Inherits DFMUserControl
    ''' <summary>
    ''' Guards AddEventHandlers so repeated loads of this control do not attach the shared handler
    ''' again; a second attachment would run the handler twice for every change.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once, so selections made by code neither
    ''' overwrite the cached fields nor start the solder mask mirroring.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    Dim strSelectedSpec As String = ""
    ''' <summary>
    ''' The m_ fields cache the selected text of each box for the read-only properties; they stay ""
    ''' until PopulateControls or the handler fills them.
    ''' </summary>
    Dim m_NumberOfBoardLayers As String = ""
    Dim m_BoardThickness As String = ""
    Dim m_CopperWeight_OuterLayers As String = ""
    Dim m_CopperWeight_InnerLayers As String = ""
    Dim m_SurfaceFinish As String = ""
    Dim m_SilkScreenColorTop As String = ""
    Dim m_SolderMaskTop As String = ""
    Dim m_SilkScreenColorBottom As String = ""
    Dim m_SolderMaskBottom As String = ""
    ''' <summary>
    ''' One handler serves all eight combo boxes and tells them apart by control Name, so renaming a
    ''' box in the designer silently stops its value from being cached.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight_OuterLayers.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight_InnerLayers.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf Me.cboCB_SelectedIndexChanged
    End Sub

    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)
        If blnDontRespond Then Exit Sub
        ' The cast relies on only ComboBox controls being attached in AddEventHandlers.
        Dim cbox As ComboBox = CType(sender, ComboBox)
        Select Case cbox.Name
            Case "cboSelectBoardThickness"
                m_BoardThickness = cbox.SelectedItem.ToString
                Select Case RuleSetName
                    Case "Standard"
                    Case "Extended"
                End Select
            Case "cboSelectCopperWeight_OuterLayers"
                m_CopperWeight_OuterLayers = cbox.SelectedItem.ToString
            Case "cboSelectCopperWeight_InnerLayers"
                m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cbox.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cbox.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cbox.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cbox.SelectedItem.ToString
                ' The flag is raised before the other side's box is set, so that assignment does
                ' not re-enter this handler and mirror the value back again; every path out lowers
                ' it again.
                blnDontRespond = True
                ' For any vendor except "RalneRio", top and bottom mask are kept identical.
                ' That vendor lets the two sides differ.
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                    Case Else
                        ' Example: the user picks a mask in the bottom box, the top box is set to
                        ' the same item, and both m_SolderMaskBottom and m_SolderMaskTop end up
                        ' holding that text.
                        cboSolderMaskTop.SelectedItem = cbox.SelectedItem
                        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
                End Select
                blnDontRespond = False
            Case "cboSolderMaskTop"
                ' Mirror of the bottom case above: a top-side choice is copied to the bottom box
                ' unless the vendor is the exempt one.
                m_SolderMaskTop = cbox.SelectedItem.ToString
                blnDontRespond = True
                Select Case VendorName
                    Case "RalneRio"
                        blnDontRespond = False
                        Exit Sub
                    Case Else
                        cboSolderMaskBottom.SelectedItem = cbox.SelectedItem
                        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
                End Select
                blnDontRespond = False
        End Select
    End Sub

    ''' <summary>
    ''' Returns the label text as it stood at the end of the last load, so a saved
    ''' NumberOfBoardLayers value in the report wins over the count parsed from the spec.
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

    Private Sub RBCM_General_PCB_Info_Load(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Order matters: PopulateControls must run first so the lists exist and hold their defaults,
    ''' and only then can the saved values pick items from them.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If Not blnMeLoadedAlready Then
            ' Attached only on the first load, before any selection is made, so the handler sees
            ' user changes from then on.
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()

        Call PopulateControls()

        'Retrieve control's actual information from .xmz and set control settings approprietly
        Dim xmlDom As New Xml.XmlDocument
        ' The report is read here fresh on every load, and any change made to this document object
        ' is not saved by this method.
        xmlDom = GetXMLDocument(XMZFormName)
        Dim xmlElement As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDom, "DFMRules, General_PCB_Info")
        ' A result equal to the document element is treated as "section not present", and the
        ' controls then keep the defaults PopulateControls set.
        If Not xmlElement Is xmlDom.DocumentElement Then
            If xmlElement.HasChildNodes Then
                Dim xmlNode As Xml.XmlNode
                ' PopulateControls has already cleared blnDontRespond, so each assignment below
                ' fires the handler and updates the cached fields. With a non-exempt vendor the
                ' mask mirroring also runs: if the file lists SolderMaskTop = A before
                ' SolderMaskBottom = B, as UpdateFormReport writes them, both sides end up as B.
                For Each xmlNode In xmlElement.ChildNodes
                    Select Case xmlNode.Name
                        Case "BoardThickness"
                            ' Empty saved values are skipped, so the PopulateControls default
                            ' stays for that box.
                            If xmlNode.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xmlNode.InnerText
                        Case "CopperWeight_Outer"
                            If xmlNode.InnerText <> "" Then cboSelectCopperWeight_OuterLayers.SelectedItem = xmlNode.InnerText
                        Case "CopperWeight_Inner"
                            If xmlNode.InnerText <> "" Then cboSelectCopperWeight_InnerLayers.SelectedItem = xmlNode.InnerText
                        Case "NumberOfBoardLayers"
                            ' The layer count goes to a label, not a combo box, and
                            ' intNumberOfBoardLayers is not changed by this line.
                            If xmlNode.InnerText <> "" Then lblNumberOfBoardLayers.Text = xmlNode.InnerText
                        Case "SurfaceFinish"
                            If xmlNode.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xmlNode.InnerText
                        Case "SilkScreenColorTop"
                            If xmlNode.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xmlNode.InnerText
                        Case "SilkScreenColorBottom"
                            If xmlNode.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xmlNode.InnerText
                        Case "SolderMaskTop"
                            If xmlNode.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xmlNode.InnerText
                        Case "SolderMaskBottom"
                            If xmlNode.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xmlNode.InnerText
                        Case Else
                            ' An unrecognised child element raises a dialog for that element, but
                            ' the loop goes on with the remaining elements.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If
        ' Read from the label after the XML pass, so it reflects either the saved value or the
        ' count PopulateControls parsed from the spec.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        ' Status and the navigation buttons are set in every case, including when no report
        ' section was found or PopulateControls returned early.
        DFMStatus = "OK" 'If everything loads OK, then set status to OK
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")
    End Sub

    ''' <summary>
    ''' Builds every list and default selection from the base-class process arrays, the selected
    ''' spec and the rule set, then copies the resulting selections into the cached fields.
    ''' </summary>
    Private Sub PopulateControls()
        Dim strSpec As String
        Dim intPosition As Int32
        Dim ex As Exception
        ' Raised for the whole method because the many programmatic selections below would
        ' otherwise run the handler, including its solder mask mirroring.
        blnDontRespond = True

        ' "None" is put back only when the box already held items, which is what makes index 0
        ' "None" and index 1 the first process in the later SelectedIndex = 1 assignments.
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
        ' An empty array has an upper bound of -1, so this check skips the loop when there are no
        ' processes.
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
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.Items.Clear()
        If SurfaceFinishes.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SurfaceFinishes.GetUpperBound(0)
                cboSelectSurfaceFinish.Items.Add(SurfaceFinishes(intLoop))
            Next
        End If

        strSpec = GetSelectedSpec()

        ' The layer count is the text before the first "L" in the spec; for example "4Layer..."
        ' gives position 1 and the text "4", and "1LayerCopperOnTopWithMask" gives "1".
        intPosition = strSpec.IndexOf("L"c)
        If intPosition <> -1 Then
            lblNumberOfBoardLayers.Text = strSpec.Substring(0, intPosition)
            Try
                ' If the text is not a whole number, the message is shown, intNumberOfBoardLayers
                ' keeps its previous value, and the label still shows the unparsed text.
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Integer)
            Catch ex
                MessageBox.Show(ex.Message)
            End Try
        Else
            Dim strMsg As String = "Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf _
             & "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport"""
            MessageBox.Show(strMsg, "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The flag must be lowered on this early return, otherwise the control would ignore
            ' every later user change; the cached fields keep whatever values they held before.
            blnDontRespond = False
            Exit Sub
        End If
        ' "Standard" offers one fixed value per choice and disables the boxes. "Advanced" offers
        ' ranges and enables them. Any other rule set keeps whatever the thickness and copper
        ' lists already held, takes the first thickness and copper weights, and masks both sides
        ' with the first solder mask process.
        Select Case RuleSetName
            Case "Standard"
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                ' Both branches give the same single choice, so every layer count gets 0.062 in,
                ' and the box is disabled so the user cannot change it.
                Select Case intNumberOfBoardLayers.ToString
                    Case "1", "2"   'CONTRACT
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = False
                    Case Else
                        cboSelectBoardThickness.Items.Add("0.062 in")
                        cboSelectBoardThickness.SelectedItem = "0.062 in"
                        cboSelectBoardThickness.Enabled = False
                End Select

                ' Standard fixes copper at 1.0 oz outer and 0.5 oz inner; each list holds one item
                ' and index 0 selects it.
                If cboSelectCopperWeight_OuterLayers.Items.Count <> 0 Then cboSelectCopperWeight_OuterLayers.Items.Clear()
                cboSelectCopperWeight_OuterLayers.Items.Add("1.0 oz")
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.Enabled = False

                If cboSelectCopperWeight_InnerLayers.Items.Count <> 0 Then cboSelectCopperWeight_InnerLayers.Items.Clear()
                cboSelectCopperWeight_InnerLayers.Items.Add("0.5 oz")
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 0
                cboSelectCopperWeight_InnerLayers.Enabled = False


                ' A one-sided spec masks only its copper side with the first process and sets the
                ' other side to "None"; every other spec masks both sides. All mask boxes are
                ' disabled under this rule set.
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

            Case "Advanced"
                lblInstruction.Text = ""
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                ' The thickness choices narrow as the layer count rises. For example, 8 layers
                ' offers four values with 0.062 in selected, while any count not listed, such as 3
                ' or 14, offers only 0.093 in and 0.125 in with 0.093 in selected.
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
                ' Index 1 makes "1.0 oz" the default inner weight, while the outer default at
                ' index 0 is also "1.0 oz".
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 1
                cboSelectCopperWeight_InnerLayers.Enabled = True

                ' The same side rules as in Standard, but the mask boxes stay enabled so the user
                ' can override them.
                Select Case strSpec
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
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight_OuterLayers.SelectedIndex = 0
                cboSelectCopperWeight_InnerLayers.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' Index 0 assumes at least one surface finish was loaded; on an empty list, setting it
        ' throws ArgumentOutOfRangeException.
        cboSelectSurfaceFinish.SelectedIndex = 0
        cboSelectSurfaceFinish.Enabled = True

        ' With at least two items the top side defaults to index 1, the first silkscreen process,
        ' while the bottom side below defaults to index 0.
        If cboSilkScreenColorTop.Items.Count >= 2 Then
            cboSilkScreenColorTop.Enabled = True
            cboSilkScreenColorTop.SelectedIndex = 1
        Else
            cboSilkScreenColorTop.SelectedIndex = 0
            cboSilkScreenColorTop.Enabled = False
        End If

        If cboSilkScreenColorBottom.Items.Count >= 2 Then
            cboSilkScreenColorBottom.Enabled = True
            cboSilkScreenColorBottom.SelectedIndex = 0
        Else
            cboSilkScreenColorBottom.SelectedIndex = 0
            cboSilkScreenColorBottom.Enabled = False
        End If

        ' These fields must be copied by hand because the handler was silenced while the
        ' selections above were made.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        ' Set to the literal "None" rather than read from the box, which matches index 0 when the
        ' box was refilled with "None" first.
        m_SilkScreenColorBottom = "None"
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight_OuterLayers = cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        m_CopperWeight_InnerLayers = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString
        blnDontRespond = False 'Respond from here forward.
    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
    End Sub

    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strAction As String = ""
        If DoDFM_EventArgument.IndexOf(","c) = -1 Then
            strAction = DoDFM_EventArgument
        Else
            Dim Params() As String = DoDFM_EventArgument.Split(CType(",", Char))
            strAction = Params(0).Trim
        End If
    End Sub

    ''' <summary>
    ''' Replaces the whole General_PCB_Info section with the current selections and passes the
    ''' document to the host to save; it writes the same element names that
    ''' LoadDFMControlFromFormReport reads.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        'Resets info based on user input.
        Dim xmlDom As New Xml.XmlDocument
        xmlDom = GetXMLDocument(XMZFormName)
        Dim xmlElement As Xml.XmlNode = XMLReportFile.GetXMLNode(xmlDom, "DFMRules, General_PCB_Info")
        ' With no section present nothing is written or saved.
        If xmlElement Is xmlDom.DocumentElement Then Exit Sub
        If xmlElement.HasChildNodes Then
            ' The loop bound is worked out once at the start, so it runs the original child count
            ' and removes the current first child each time, which leaves the section empty.
            For intLoop = 0 To xmlElement.ChildNodes.Count - 1
                Dim xmlNode As Xml.XmlNode = xmlElement.FirstChild
                xmlElement.RemoveChild(xmlNode)
            Next
        End If

        Dim xmlIdentifier As Xml.XmlElement
        xmlIdentifier = xmlDom.CreateElement("BoardThickness")
        ' Every box must have a selection here, since SelectedItem.ToString on no selection throws
        ' NullReferenceException.
        xmlIdentifier.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("CopperWeight_Outer")
        xmlIdentifier.InnerText = cboSelectCopperWeight_OuterLayers.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("CopperWeight_Inner")
        xmlIdentifier.InnerText = cboSelectCopperWeight_InnerLayers.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("NumberOfBoardLayers")
        ' The label text is saved, so a count loaded from a report is written back unchanged.
        xmlIdentifier.InnerText = lblNumberOfBoardLayers.Text
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("SurfaceFinish")
        xmlIdentifier.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("SilkScreenColorTop")
        xmlIdentifier.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("SilkScreenColorBottom")
        xmlIdentifier.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("SolderMaskTop")
        xmlIdentifier.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)
        xmlIdentifier = xmlDom.CreateElement("SolderMaskBottom")
        xmlIdentifier.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlElement.AppendChild(xmlIdentifier)

        'Save report file
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDom.InnerXml)
    End Sub

End Class
