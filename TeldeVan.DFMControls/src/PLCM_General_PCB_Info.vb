' Lets the user pick printed-circuit-board build options (thickness, copper weight, surface
' finish, silk-screen and solder-mask colours) and keeps them in fields that read-only properties
' expose. On each load, PopulateControls fills the combo boxes from the shared process arrays and
' takes the layer count from the start of the selected spec. It then applies defaults for the
' current rule set, and the values saved in the report section "DFMRules, General_PCB_Info" are
' selected on top of them. One SelectedIndexChanged handler keeps the fields in step with user
' changes, mirrors top and bottom solder mask and rebuilds dependent lists, while blnDontRespond
' mutes it during code-driven changes. UpdateFormReport rewrites that XML section from the current
' selections and hands the document to the host for saving.
Imports System.Xml
Imports System.IO
Imports System.Xml.XPath
Imports TeldeVan.WebComm
Imports TeldeVan.WebFileTransfer

Public Class PLCM_General_PCB_Info
    'This FormControl is used by PCBQuote is to obtain information regarding board thickness.

    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once. It is set around code that changes
    ''' selections itself, so those changes neither write the fields nor trigger the solder-mask
    ''' mirroring and list rebuilding.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    ''' <summary>
    ''' Refreshed from GetSelectedSpec on every load; PopulateControls calls GetSelectedSpec again
    ''' itself rather than reading this field.
    ''' </summary>
    Dim strSelectedSpec As String = ""

    ''' <summary>
    ''' Backing values for the read-only properties below. They change only through the handler, the
    ''' read-back at the end of PopulateControls and, for the layer count, the label copy at the end
    ''' of LoadDFMControlFromFormReport. They can therefore lag behind the combos while
    ''' blnDontRespond is set.
    ''' </summary>
    Dim m_NumberOfBoardLayers As String = ""
    Dim m_BoardThickness As String = ""
    Dim m_CopperWeight As String = ""
    Dim m_SurfaceFinish As String = ""
    Dim m_SilkScreenColorTop As String = ""
    Dim m_SolderMaskTop As String = ""
    Dim m_SilkScreenColorBottom As String = ""
    Dim m_SolderMaskBottom As String = ""

#Region "Add Event Handlers"
    ''' <summary>
    ''' Wires all seven combo boxes to one shared handler, which tells them apart by control Name.
    ''' It runs once per instance behind the blnMeLoadedAlready guard, because adding the same
    ''' handler twice would make it run twice per change.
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
    ''' Copies the sender's new selection into its field and applies the cross-field rules. It reads
    ''' SelectedItem.ToString, so the sender must have a selection whenever this runs unmuted.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)

        If blnDontRespond Then
            Exit Sub
        End If

        Dim cboCB As ComboBox = sender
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
                ' Saved before the list is cleared, because setting SelectedIndex or SelectedItem
                ' below raises this handler again for the thickness combo (blnDontRespond is False
                ' here), and that call overwrites m_BoardThickness.
                Dim strSavedBoardThickness As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                ' Rebuilds the thickness list for the new copper weight and layer count. Only the
                ' 1- and 2-layer cases keep a previous thickness, and only when it is in the new
                ' list. For example, "0.062 in" with 0.5 oz and 2 layers stays selected, while 1.0
                ' oz with 10 layers offers only "0.093 in" and selects it.
                Select Case m_CopperWeight
                    Case "0.5 oz"
                        ' intNumberOfBoardLayers is the numeric prefix of the selected spec,
                        ' parsed in PopulateControls.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                If cboSelectBoardThickness.Items.IndexOf(strSavedBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSavedBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6, 8
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                        End Select
                    Case "1.0 oz"
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                If cboSelectBoardThickness.Items.IndexOf(strSavedBoardThickness) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = strSavedBoardThickness
                                Else
                                    cboSelectBoardThickness.SelectedIndex = 0
                                End If
                            Case 4, 6
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                            Case Else
                                cboSelectBoardThickness.Items.Add("0.093 in")
                                cboSelectBoardThickness.SelectedIndex = 0
                        End Select
                        ' Each branch above adds a single entry, so Count is 1 here and the
                        ' thickness combo ends up disabled.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If
                    ' For any other copper weight the thickness list stays cleared.
                    Case Else
                End Select
            Case "cboSelectSurfaceFinish"
                m_SurfaceFinish = cboCB.SelectedItem.ToString
            Case "cboSilkScreenColorBottom"
                m_SilkScreenColorBottom = cboCB.SelectedItem.ToString
            Case "cboSilkScreenColorTop"
                m_SilkScreenColorTop = cboCB.SelectedItem.ToString
            Case "cboSolderMaskBottom"
                m_SolderMaskBottom = cboCB.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom    'Both front & back have the same soldermask color
                ' A mask of "None" takes "HAL Lead Free" out of the surface finishes and resets
                ' the finish to the first remaining entry. Any other mask puts "HAL Lead Free"
                ' back at the top of the list.
                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                'Sync UI to new value for top & bottom solder mask color
                blnDontRespond = True
                ' The mute stops the mirrored combo's own handler from running the HAL logic a
                ' second time and writing back. Because that handler does not run, the mirrored
                ' field is set directly above instead.
                cboSolderMaskTop.SelectedItem = cboCB.SelectedItem
                blnDontRespond = False
            ' Same rules as the bottom-mask case, with top and bottom swapped.
            Case "cboSolderMaskTop"
                m_SolderMaskTop = cboCB.SelectedItem.ToString
                m_SolderMaskBottom = m_SolderMaskTop    'Both front & back have the same soldermask color
                If m_SolderMaskTop = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If
                'Sync UI to new value for top & bottom solder mask color
                blnDontRespond = True
                cboSolderMaskBottom.SelectedItem = cboCB.SelectedItem
                blnDontRespond = False
        End Select

    End Sub
#End Region

#Region "Properties to communicate with DFMContent"
    'Because the device that builds the report, (DFMContent), the other form controls need to provide their data to DFMContent
    'so it can build the report.  DFMContent and it's contents, (a.k.a Form Controls), are running on separate computers, they
    'need an iterface with which to communicate.  The public properties supply that interface.  The form controls all have
    'public properties that form the interface needed.  Additional form controls provide their data to additional properties. 

    Public ReadOnly Property NumberOfBoardLayers() As String
        Get
            ' Holds the layer count as label text, for example "1", copied at the end of each
            ' load. Like the other properties, it returns the stored field, not the live control
            ' value.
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
#End Region

#Region "Form Control is Loaded or Gains Focus"
    Private Sub PLCM_General_PCB_Info_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Prepares the control each time it is loaded: it fills and defaults every list, then overlays
    ''' the values saved in the report.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)
        If blnMeLoadedAlready = False Then
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        strSelectedSpec = GetSelectedSpec()
        ' Runs muted, so its defaults reach the fields only through its own read-back. It must
        ' come before the XML restore below so that saved values override the defaults.
        PopulateControls()

        Dim xmlMyDoc As New XmlDocument()
        xmlMyDoc = GetXMLDocument(XMZFormName)

        ' When the lookup returns the document root, the section counts as absent and nothing is
        ' restored, leaving the PopulateControls defaults in place.
        Dim xmlMySubElement As XmlNode = XMLReportFile.GetXMLNode(xmlMyDoc, "DFMRules, General_PCB_Info")
        If xmlMySubElement Is xmlMyDoc.DocumentElement Then
        Else
            If xmlMySubElement.HasChildNodes Then
                ' Handlers are live here, so each SelectedItem assignment runs
                ' cboCB_SelectedIndexChanged and the rules fire in element order. BoardThickness
                ' is restored before CopperWeight, so the copper rule then rebuilds the thickness
                ' list and keeps the restored thickness only for 1 or 2 layers. A restored mask of
                ' "None" arrives after SurfaceFinish and resets the finish to the first remaining
                ' entry.
                For Each xmlMyNode As XmlNode In xmlMySubElement.ChildNodes
                    Select Case xmlMyNode.Name
                        Case "BoardThickness"
                            If xmlMyNode.InnerText <> "" Then
                                cboSelectBoardThickness.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "CopperWeight"
                            If xmlMyNode.InnerText <> "" Then
                                cboSelectCopperWeight.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "NumberOfBoardLayers"
                            If xmlMyNode.InnerText <> "" Then
                                ' Only the label changes here; intNumberOfBoardLayers keeps the
                                ' count parsed from the spec.
                                lblNumberOfBoardLayers.Text = xmlMyNode.InnerText
                            End If
                        Case "SurfaceFinish"
                            If xmlMyNode.InnerText <> "" Then
                                cboSelectSurfaceFinish.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "SilkScreenColorTop"
                            If xmlMyNode.InnerText <> "" Then
                                cboSilkScreenColorTop.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "SilkScreenColorBottom"
                            If xmlMyNode.InnerText <> "" Then
                                cboSilkScreenColorBottom.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "SolderMaskTop"
                            If xmlMyNode.InnerText <> "" Then
                                cboSolderMaskTop.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case "SolderMaskBottom"
                            If xmlMyNode.InnerText <> "" Then
                                cboSolderMaskBottom.SelectedItem = xmlMyNode.InnerText
                            End If
                        Case Else
                            ' Any unrecognised element name shows this dialog once per such
                            ' element.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
            End If
        End If

        ' Copied after the loop so that a layer count restored from XML replaces the one parsed
        ' from the spec.
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

        ' Reports status "OK" and sets the host's navigation properties: Next and Back enabled,
        ' Float disabled.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub
#End Region

#Region "Selected Spec Changed - Change controls to reflect the new Selected Spec"

    ''' <summary>
    ''' Removing is skipped when the entry is absent. The first remaining finish is then selected
    ''' whether or not HAL was the current choice.
    ''' </summary>
    Private Sub RemoveHALSurfaceFinish()
        Dim intIndex As Integer
        intIndex = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex <> -1 Then
            cboSelectSurfaceFinish.Items.RemoveAt(intIndex)
        End If

        If cboSelectSurfaceFinish.Items.Count <> 0 Then
            cboSelectSurfaceFinish.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Inserts at the front only when absent, so repeated calls never add a second copy.
    ''' </summary>
    Private Sub AddHALSurfaceFinish()
        Dim intIndex As Integer
        intIndex = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        If intIndex = -1 Then
            cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds every list from the shared arrays, derives the layer count and applies the current
    ''' rule set's defaults. It does all of this under blnDontRespond so no handler rules fire, then
    ''' copies the chosen values into the fields at the end.
    ''' </summary>
    Private Sub PopulateControls()

        blnDontRespond = True

        ' A list that already holds entries is reset to a single "None" entry. Later code selects
        ' that entry by name, and it places the first process at index 1.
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

        ' An empty array has upper bound -1, so nothing is added for it.
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            For intLoop = 0 To SilkScreenProcesses.GetUpperBound(0)
                cboSilkScreenColorTop.Items.Add(SilkScreenProcesses(intLoop))
                cboSilkScreenColorBottom.Items.Add(SilkScreenProcesses(intLoop))
            Next
        End If

        ' Each solder-mask process goes after "None", so when "None" is present, index 1 is the
        ' first process, which the rule-set defaults below select.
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

        Dim strSelectedSpecValue As String
        strSelectedSpecValue = GetSelectedSpec()
        ' The layer count is the text before the first capital L of the spec; for example,
        ' "1LayerCopperOnTopWithMask" gives "1".
        Dim intSelectedSpecValue = strSelectedSpecValue.IndexOf("L"c)
        If intSelectedSpecValue <> -1 Then
            lblNumberOfBoardLayers.Text = strSelectedSpecValue.Substring(0, intSelectedSpecValue)
            Try
                ' Implicit conversion from the label text. A non-numeric prefix throws, its
                ' message is shown, and intNumberOfBoardLayers keeps its previous value.
                intNumberOfBoardLayers = lblNumberOfBoardLayers.Text
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            ' With no L in the spec, the label and intNumberOfBoardLayers are left as they were.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                            "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        ' Throws if SurfaceFinishes is empty. m_SurfaceFinish is read back with the other fields
        ' at the end of this method, because the handler is suppressed.
        cboSelectSurfaceFinish.SelectedIndex = 0
        ' A single finish leaves nothing to choose, so the combo is disabled.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If


        ' Standard locks thickness and copper to the first entries of their arrays. Extended and
        ' Advanced replace both lists with fixed values; other rule sets keep the lists and take
        ' their first entries, and mask both sides with the first solder mask process.
        Select Case RuleSetName
            Case "Standard"
                lblInstruction.Text = ""
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorBottom.Enabled = False
                If cboSilkScreenColorTop.Items.Count >= 2 Then 'Has both a Black and a White Item so default is white for backward compatibility
                    ' Index 1 is the first silk-screen process, after the "None" entry.
                    cboSilkScreenColorTop.SelectedIndex = 1
                Else 'Has only 1 or less items so select the first one in the bottom waffle, if there is one.
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False
                ' The spec decides which side gets mask. Copper on top only masks the top with the
                ' first process and sets the bottom to "None"; copper on bottom only does the
                ' reverse; any other spec masks both sides. All of these are locked.
                Select Case strSelectedSpecValue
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
            ' Both rule sets replace the thickness and copper lists with two fixed entries each
            ' and default to 0.062 in with 1.0 oz. The copper handler is muted, so the thickness
            ' list is not rebuilt for 1.0 oz until copper weight changes through the user or the
            ' XML restore.
            Case "Extended", "Advanced"
                lblInstruction.Text = ""
                If cboSelectBoardThickness.Items.Count <> 0 Then
                    cboSelectBoardThickness.Items.Clear()
                End If
                cboSelectBoardThickness.Items.Add("0.062 in")
                cboSelectBoardThickness.Items.Add("0.093 in")
                cboSelectBoardThickness.Enabled = True
                cboSelectBoardThickness.SelectedIndex = 0
                If cboSelectCopperWeight.Items.Count <> 0 Then
                    cboSelectCopperWeight.Items.Clear()
                End If
                cboSelectCopperWeight.Items.Add("0.5 oz")
                cboSelectCopperWeight.Items.Add("1.0 oz")
                cboSelectCopperWeight.Enabled = True
                cboSelectCopperWeight.SelectedIndex = 1
                cboSilkScreenColorBottom.SelectedItem = "None"
                ' Bottom silk screen is selectable here, but its field is still forced to "None"
                ' at the end and changes only when the combo is changed with handlers live.
                cboSilkScreenColorBottom.Enabled = True
                If cboSilkScreenColorTop.Items.Count >= 2 Then 'Has both a Black and a White Item so default is white for backward compatibility
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 1
                Else 'Has only 1 or less items so select the first one in the bottom waffle, if there is one.
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False
                End If
                ' Solder-mask defaults are the same as in the Standard case.
                Select Case strSelectedSpecValue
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

            Case Else
                ' Unknown rule sets get a dialog and fallback selections; enabled states are not
                ' changed in this branch.
                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cboSilkScreenColorBottom.SelectedItem = "None"
                cboSilkScreenColorTop.SelectedIndex = 0
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectCopperWeight.SelectedIndex = 0
                cboSolderMaskTop.SelectedIndex = 1
                cboSolderMaskBottom.SelectedIndex = 1
        End Select

        ' The read-back is needed because the handler was muted. Every combo must have a selection
        ' here, or ToString throws.
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        m_SilkScreenColorBottom = "None" 'MUST BE SET TO NONE - AS LOST HAS NO BOTTOM SIDE SILK SCREEN PRODUCT OPTION
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' Unmuted before LoadDFMControlFromFormReport restores saved values, so those values go
        ' through the handler.
        blnDontRespond = False

    End Sub
#End Region

#Region "Start DFM Analysis"
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        'This PCB information is noted in the Gerber file, and therefore, does not need to be confirmed by the EMS applicant.
        'IN OTHER WORDS, WE NEVER NEED TO ASK THIS QUESTION FOR AN EMS APPLICANT.
    End Sub
#End Region

#Region "Process Results"

    ''' <summary>
    ''' Takes the text before the first comma, trimmed, as the item to process: "A, B" gives "A".
    ''' Without a comma, the whole argument is taken.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strProcessWhat As String = ""

        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            Dim strArguments As String()
            strArguments = DoDFM_EventArgument.Split(","c)
            strProcessWhat = strArguments(0).Trim
        Else
            strProcessWhat = DoDFM_EventArgument
        End If

    End Sub
#End Region

#Region "Update XMZ File"
    ''' <summary>
    ''' Replaces the section's children with one element per setting, read from the live combos and
    ''' label rather than the fields. It then passes the form name and document to the host for
    ''' saving.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        Dim xmlMyDoc As New XmlDocument()
        xmlMyDoc = GetXMLDocument(XMZFormName)

        Dim xmlMySubElement As XmlNode = XMLReportFile.GetXMLNode(xmlMyDoc, "DFMRules, General_PCB_Info")
        ' A root result means the section was not found, so nothing is written or saved.
        If xmlMySubElement Is xmlMyDoc.DocumentElement Then Exit Sub
        'clear out the existing children nodes
        If xmlMySubElement.HasChildNodes Then
            ' Count is evaluated once, so removing FirstChild that many times empties the section;
            ' with 8 children it makes 8 passes.
            For intLoop = 0 To xmlMySubElement.ChildNodes.Count - 1
                Dim xmlSubChildNode As XmlNode = xmlMySubElement.FirstChild
                xmlMySubElement.RemoveChild(xmlSubChildNode)
            Next
        End If

        'whether we already have sub-nodes for this element or not, create the node from scratch
        'Later, we will insert the node into the xml that makes up the report that was passed in.
        'Create a new XML Element, (not inserted to the report yet) and add a value to be stored in the report


        Dim xmlDFMNodeGeneral_PCB_InfoBoardThickness As XmlNode = xmlMyDoc.CreateElement("BoardThickness")
        ' Order matters on reload: elements are replayed in this order, and the copper-weight
        ' rules rebuild the thickness list after BoardThickness has been restored. Every combo
        ' needs a selection here, or ToString throws.
        xmlDFMNodeGeneral_PCB_InfoBoardThickness.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoBoardThickness)
        Dim xmlDFMNodeGeneral_PCB_InfoCopperWeight As XmlNode = xmlMyDoc.CreateElement("CopperWeight")
        xmlDFMNodeGeneral_PCB_InfoCopperWeight.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoCopperWeight)
        Dim xmlDFMNodeGeneral_PCB_InfoNumberOfBoardLayers As XmlNode = xmlMyDoc.CreateElement("NumberOfBoardLayers")
        xmlDFMNodeGeneral_PCB_InfoNumberOfBoardLayers.InnerText = lblNumberOfBoardLayers.Text
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoNumberOfBoardLayers)
        Dim xmlDFMNodeGeneral_PCB_InfoSurfaceFinish As XmlNode = xmlMyDoc.CreateElement("SurfaceFinish")
        xmlDFMNodeGeneral_PCB_InfoSurfaceFinish.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoSurfaceFinish)
        Dim xmlDFMNodeGeneral_PCB_InfoSilkScreenColorTop As XmlNode = xmlMyDoc.CreateElement("SilkScreenColorTop")
        xmlDFMNodeGeneral_PCB_InfoSilkScreenColorTop.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoSilkScreenColorTop)
        Dim xmlDFMNodeGeneral_PCB_InfoSilkScreenColorBottom As XmlNode = xmlMyDoc.CreateElement("SilkScreenColorBottom")
        xmlDFMNodeGeneral_PCB_InfoSilkScreenColorBottom.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoSilkScreenColorBottom)
        Dim xmlDFMNodeGeneral_PCB_InfoSolderMaskTop As XmlNode = xmlMyDoc.CreateElement("SolderMaskTop")
        xmlDFMNodeGeneral_PCB_InfoSolderMaskTop.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoSolderMaskTop)
        Dim xmlDFMNodeGeneral_PCB_InfoSolderMaskBottom As XmlNode = xmlMyDoc.CreateElement("SolderMaskBottom")
        xmlDFMNodeGeneral_PCB_InfoSolderMaskBottom.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlMySubElement.AppendChild(xmlDFMNodeGeneral_PCB_InfoSolderMaskBottom)

        ' The host receives the form name and the whole document's XML joined by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlMyDoc.InnerXml)

    End Sub
#End Region

End Class
