' A Windows Forms control that collects general circuit-board settings: layer count, board
' thickness, copper weight, surface finish, and silkscreen colour and solder mask for each side.
' It saves them to, and restores them from, the "DFMRules, General_PCB_Info" section of the XMZ
' form document. LoadDFMControlFromFormReport attaches the combo-box handlers once, then has
' PopulateControls build the option lists and defaults with handlers muted. It then replays any
' saved values through the live handlers, which also update the cached fields that the read-only
' properties return. The single change handler mirrors the two solder masks, rebuilds the
' thickness list when copper weight changes, and adds or removes the HAL Lead Free finish.
' UpdateFormReport reads the combo boxes directly, so it needs PopulateControls to have left a
' selection in each.
Option Explicit On
Option Strict On

Imports TeldeVan.PLStandardsLibrary
Imports System.Xml

Public Class AMUS_General_PCB_Info
    Inherits DFMUserControl

    ''' <summary>
    ''' Set after the first load so the seven handlers are attached only once, however many times
    ''' LoadDFMControlFromFormReport runs; attaching twice would make every change run the handler
    ''' twice.
    ''' </summary>
    Dim blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' While True, cboCB_SelectedIndexChanged returns at once, so selections made by code neither
    ''' cascade nor overwrite the cached fields; PopulateControls and the solder-mask mirroring set
    ''' it around their own changes.
    ''' </summary>
    Dim blnDontRespond As Boolean = False
    Dim strSelectedSpec As String = ""
    ''' <summary>
    ''' These m_ fields cache the current choices for the read-only properties below; the change
    ''' handler and the final block of PopulateControls keep them in step with the combo boxes.
    ''' </summary>
    Dim m_NumberOfBoardLayers As String = ""
    Dim m_BoardThickness As String = ""
    Dim m_CopperWeight As String = ""
    Dim m_SurfaceFinish As String = ""
    Dim m_SilkScreenColorTop As String = ""
    Dim m_SolderMaskTop As String = ""
    Dim m_SilkScreenColorBottom As String = ""
    Dim m_SolderMaskBottom As String = ""

    '********************************************************************************************************************************
    '********************************************************************************************************************************
    '*********************************************** ADD ALL EVENT HANDLERS HERE ****************************************************
    '********************************************************************************************************************************
    '********************************************************************************************************************************
    Private Sub AddEventHandlers()

        ' All seven combo boxes share one handler, which tells them apart by control Name, so
        ' renaming a control in the designer silently drops its case.
        AddHandler cboSelectBoardThickness.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectCopperWeight.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSelectSurfaceFinish.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSilkScreenColorTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskBottom.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged
        AddHandler cboSolderMaskTop.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Runs for every routed combo box unless blnDontRespond is set; besides caching the new
    ''' choice, some cases change other controls, which may fire this handler again for those
    ''' controls.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs)

        If blnDontRespond = True Then
            Exit Sub
        End If

        Dim cb As ComboBox = DirectCast(sender, ComboBox)
        Select Case cb.Name
            Case "cboSelectBoardThickness"

                ' SelectedItem is converted with ToString, so this case expects the list to have a
                ' selection when it fires.
                m_BoardThickness = cb.SelectedItem.ToString
                Select Case RuleSetName

                    Case "Standard"

                    Case "Extended"

                    Case "Advanced"

                    Case Else

                End Select

            Case "cboSelectCopperWeight"

                ' A copper weight change rebuilds the thickness list from the weight and
                ' intNumberOfBoardLayers; weights other than "0.5 oz" and "1.0 oz" leave the list
                ' cleared with nothing selected.
                m_CopperWeight = cb.SelectedItem.ToString

                ' The old thickness is copied before Clear so that, for one or two layers, a
                ' choice still offered can be reselected; with only "0.062 in" added, that happens
                ' only when the old value was "0.062 in".
                Dim bt As String = m_BoardThickness
                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()


                Select Case m_CopperWeight

                    Case "0.5 oz"

                        ' For "0.5 oz" every layer count gets only "0.062 in", and this branch
                        ' does not change Enabled on the thickness box.
                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                If cboSelectBoardThickness.Items.IndexOf(bt) <> -1 Then
                                    ' Handlers are not muted here, so this selection runs the
                                    ' handler for the thickness box, which refreshes
                                    ' m_BoardThickness.
                                    cboSelectBoardThickness.SelectedItem = bt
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


                    ' For "1.0 oz", one to six layers get "0.062 in" and any other count, such as
                    ' 8, gets "0.093 in".
                    Case "1.0 oz"

                        Select Case intNumberOfBoardLayers
                            Case 1, 2
                                cboSelectBoardThickness.Items.Add("0.062 in")
                                If cboSelectBoardThickness.Items.IndexOf(bt) <> -1 Then
                                    cboSelectBoardThickness.SelectedItem = bt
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
                        ' The box is enabled only when it offers more than one thickness; each
                        ' branch above adds a single item, so after a "1.0 oz" rebuild it ends
                        ' disabled.
                        If cboSelectBoardThickness.Items.Count > 1 Then
                            cboSelectBoardThickness.Enabled = True
                        Else
                            cboSelectBoardThickness.Enabled = False
                        End If

                End Select

            Case "cboSelectSurfaceFinish"

                m_SurfaceFinish = cb.SelectedItem.ToString

            Case "cboSilkScreenColorBottom"

                m_SilkScreenColorBottom = cb.SelectedItem.ToString

            Case "cboSilkScreenColorTop"

                m_SilkScreenColorTop = cb.SelectedItem.ToString

            Case "cboSolderMaskBottom"

                ' The two solder masks are kept equal: picking a bottom mask also sets the top
                ' field, and "None" removes the HAL Lead Free finish while any other mask puts it
                ' back.
                m_SolderMaskBottom = cb.SelectedItem.ToString
                m_SolderMaskTop = m_SolderMaskBottom

                If m_SolderMaskBottom = "None" Then
                    RemoveHALSurfaceFinish()
                Else
                    AddHALSurfaceFinish()
                End If

                ' Handlers are muted around the mirrored selection so the top box's change does
                ' not run this handler again and bounce back to the bottom box.
                blnDontRespond = True
                cboSolderMaskTop.SelectedItem = cb.SelectedItem
                blnDontRespond = False


            ' Mirror of the bottom-mask case, with top and bottom swapped.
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

    Private Sub AMUS_General_PCB_Info_Load(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The caller passes only the ControlName node text, which is not used. The method fills the
    ''' lists and defaults, overlays any saved values, then marks the step OK and sets the
    ''' navigation buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        'this function will only pass in the value from the ControlName node of the XMZ file

        If blnMeLoadedAlready = False Then
            Call AddEventHandlers()
            blnMeLoadedAlready = True
        End If

        ' Both this call and PopulateControls read the selected spec, whose name also yields the
        ' layer count.
        strSelectedSpec = GetSelectedSpec()

        ' Runs before the saved values are applied, so the lists exist and the defaults apply to
        ' any field the saved section leaves out or leaves empty.
        Call PopulateControls()

        '*******************************************************************************************************
        'get the XML document that contains controls to be loaded
        '*******************************************************************************************************

        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        ' The code treats getting the document element back as "section not found", and in that
        ' case only the defaults remain.
        Dim xmlControls As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")

        If xmlControls IsNot xmlDoc.DocumentElement Then

            If xmlControls.HasChildNodes = True Then
                ' Saved values are applied with handlers live, so each assignment runs the normal
                ' change logic. UpdateFormReport writes BoardThickness before CopperWeight, so the
                ' copper handler rebuilds the thickness list after the saved thickness is set,
                ' keeping it only where the rebuild still offers it.
                For Each xmlControl As XmlNode In xmlControls.ChildNodes

                    Select Case xmlControl.Name

                        Case "BoardThickness"

                            If xmlControl.InnerText <> "" Then cboSelectBoardThickness.SelectedItem = xmlControl.InnerText

                        Case "CopperWeight"

                            If xmlControl.InnerText <> "" Then cboSelectCopperWeight.SelectedItem = xmlControl.InnerText

                        Case "NumberOfBoardLayers"

                            If xmlControl.InnerText <> "" Then lblNumberOfBoardLayers.Text = xmlControl.InnerText
                            ' The cached layer count is taken from the label whether or not the
                            ' saved text was empty, so an empty node keeps the count derived from
                            ' the spec name.
                            m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text

                        Case "SurfaceFinish"

                            If xmlControl.InnerText <> "" Then cboSelectSurfaceFinish.SelectedItem = xmlControl.InnerText

                        Case "SilkScreenColorTop"

                            If xmlControl.InnerText <> "" Then cboSilkScreenColorTop.SelectedItem = xmlControl.InnerText

                        Case "SilkScreenColorBottom"

                            If xmlControl.InnerText <> "" Then cboSilkScreenColorBottom.SelectedItem = xmlControl.InnerText

                        Case "SolderMaskTop"

                            If xmlControl.InnerText <> "" Then cboSolderMaskTop.SelectedItem = xmlControl.InnerText

                        Case "SolderMaskBottom"

                            If xmlControl.InnerText <> "" Then cboSolderMaskBottom.SelectedItem = xmlControl.InnerText

                        Case Else

                            ' Any element name not listed above brings up a programmer alert and
                            ' is otherwise ignored, so new saved fields need a case here.
                            MessageBox.Show("Additional cases need to be handled in SCQT_General_PCB_Info; LoadControlFromFormReport;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Select
                Next
            End If
        End If

        ' Set without checking the values, so loading always leaves the step marked OK with Next
        ' and Back enabled and Float disabled.
        DFMStatus = "OK"
        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    Private Sub RemoveHALSurfaceFinish()

        'When solder mask is none, remove the Surface HAL Lead Free option
        Dim intSurfFinIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        ' IndexOf returns -1 when HAL Lead Free is already gone, so repeated calls are harmless;
        ' afterwards the first remaining finish is selected whenever the list is not empty.
        If intSurfFinIndex <> -1 Then cboSelectSurfaceFinish.Items.RemoveAt(intSurfFinIndex)
        If cboSelectSurfaceFinish.Items.Count <> 0 Then cboSelectSurfaceFinish.SelectedIndex = 0

    End Sub

    Private Sub AddHALSurfaceFinish()

        'When solder mask is green, Re-Add the HAL Lead Free option if it has not been added already
        Dim intSurfFinIndex As Integer = cboSelectSurfaceFinish.Items.IndexOf("HAL Lead Free")
        ' Inserted at position 0 only when absent, so repeated non-"None" choices never add a
        ' duplicate; the current selection is not set here.
        If intSurfFinIndex = -1 Then cboSelectSurfaceFinish.Items.Insert(0, "HAL Lead Free")

    End Sub

    Private Sub PopulateControls()

        ' Every selection in this method is made with handlers muted, so no cascade runs; the
        ' cached fields are set from the final selections at the end instead.
        blnDontRespond = True

        'SILKSCREEN COLOR TOP; BOTTOM 
        If cboSilkScreenColorTop.Items.Count <> 0 Then
            ' Only a list that already held items is reset to a single leading "None"; a list that
            ' starts empty gets no "None" entry, and the index-1 solder-mask choices below assume
            ' "None" sits at index 0.
            cboSilkScreenColorTop.Items.Clear()
            cboSilkScreenColorTop.Items.Add("None")
        End If
        If cboSilkScreenColorBottom.Items.Count <> 0 Then
            cboSilkScreenColorBottom.Items.Clear()
            cboSilkScreenColorBottom.Items.Add("None")
        End If

        'SOLDER MASK TOP; BOTTOM
        If cboSolderMaskTop.Items.Count <> 0 Then
            cboSolderMaskTop.Items.Clear()
            cboSolderMaskTop.Items.Add("None")
        End If
        If cboSolderMaskBottom.Items.Count <> 0 Then
            cboSolderMaskBottom.Items.Clear()
            cboSolderMaskBottom.Items.Add("None")
        End If

        'Now load the colors
        If SilkScreenProcesses.GetUpperBound(0) >= 0 Then
            ' GetUpperBound(0) is -1 for an empty array, so the guard skips the loop when there
            ' are no process names; top and bottom lists get the same entries in the same order.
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

        ' Thickness, copper and finish lists are cleared and refilled from the library arrays; for
        ' Extended and Advanced the thickness and copper lists are replaced again further down.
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

        Dim specName As String = GetSelectedSpec()
        ' The layer count is the text before the first capital L in the spec name, for example
        ' "1LayerCopperOnTopWithMask" gives IndexOf 1, so the label reads "1" and the count is 1.
        Dim intIndexOfLayerInName As Integer = specName.IndexOf("L"c)

        If intIndexOfLayerInName <> -1 Then
            lblNumberOfBoardLayers.Text = specName.Substring(0, intIndexOfLayerInName)
            Try
                ' If the prefix is not a whole number, the message shows and
                ' intNumberOfBoardLayers keeps its earlier value, while the label still holds the
                ' bad text.
                intNumberOfBoardLayers = CType(lblNumberOfBoardLayers.Text, Integer)
            Catch exCast As Exception
                MessageBox.Show(exCast.Message)
            End Try

        Else
            ' With no L in the spec name, the label and the layer count are left as they were.
            MessageBox.Show("Could not determine number of board layers.  Please contact TeldeVan Technical Support." & vbCrLf & vbCrLf & _
                  "Error occurred in ""LOST_General_PCB_Info; LoadDFMControlFromFormReport""", "Alert to Programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        ' *************************** SELECT SURFACE FINISH
        cboSelectSurfaceFinish.SelectedIndex = 0
        ' The finish box is locked when there is only one choice, so the user cannot open a list
        ' with nothing to choose.
        If cboSelectSurfaceFinish.Items.Count > 1 Then
            cboSelectSurfaceFinish.Enabled = True
        Else
            cboSelectSurfaceFinish.Enabled = False
        End If

        '**************************** SELECT BOARD THICKNESS; COPPER WEIGHT
        Select Case RuleSetName

            ' Standard fixes every choice to a default and disables the boxes; only the surface
            ' finish box can stay enabled, when it offers more than one choice.
            Case "Standard"

                lblInstruction.Text = ""

                ' **************************** SELECT SILKSCREEN COLOR BOTTOM
                cboSilkScreenColorBottom.SelectedItem = "None"
                ' The bottom silkscreen is always "None" under Standard, matching the fixed
                ' m_SilkScreenColorBottom set at the end.
                cboSilkScreenColorBottom.Enabled = False

                ' ************************ SELECT SILKSCREEN COLOR TOP 
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    cboSilkScreenColorTop.SelectedIndex = 0
                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                End If

                '************** SELECT BOARD THICKNESS
                cboSelectBoardThickness.SelectedIndex = 0
                cboSelectBoardThickness.Enabled = False

                ' ************************** SELECT Copper Thickness
                cboSelectCopperWeight.SelectedIndex = 0
                cboSelectCopperWeight.Enabled = False


                ' The solder masks follow the copper side in the spec name: index 1, the first
                ' mask after "None", goes on each copper side and "None" on the bare side. Because
                ' handlers are muted, choosing "None" here does not remove HAL Lead Free from the
                ' finishes.
                Select Case specName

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

            ' Extended and Advanced offer fixed thickness and copper choices that the user can
            ' change, and use the same solder-mask rules as Standard.
            Case "Extended", "Advanced"

                lblInstruction.Text = ""
                ' ************************** SELECT BOARD THICKNESS

                If cboSelectBoardThickness.Items.Count <> 0 Then cboSelectBoardThickness.Items.Clear()
                ' These two values replace the library list, and the default is "0.062 in".
                cboSelectBoardThickness.Items.Add("0.062 in")
                cboSelectBoardThickness.Items.Add("0.093 in")
                cboSelectBoardThickness.Enabled = True
                cboSelectBoardThickness.SelectedIndex = 0


                ' ************************** SELECT Copper Thickness
                If cboSelectCopperWeight.Items.Count <> 0 Then cboSelectCopperWeight.Items.Clear()
                cboSelectCopperWeight.Items.Add("0.5 oz")
                cboSelectCopperWeight.Items.Add("1.0 oz")
                cboSelectCopperWeight.Enabled = True
                ' Defaults to "1.0 oz"; with handlers muted this does not rebuild the thickness
                ' list, so both thicknesses stay offered until the user changes copper weight.
                cboSelectCopperWeight.SelectedIndex = 1


                '**************************** SELECT SILKSCREEN COLOR BOTTOM

                cboSilkScreenColorBottom.SelectedItem = "None"
                ' The bottom silkscreen starts at "None" but, unlike Standard, can be changed.
                cboSilkScreenColorBottom.Enabled = True

                ' ************************ SELECT SILKSCREEN COLOR TOP 
                If cboSilkScreenColorTop.Items.Count >= 2 Then
                    ' The top silkscreen is editable only when it offers at least two choices.
                    cboSilkScreenColorTop.Enabled = True
                    cboSilkScreenColorTop.SelectedIndex = 0

                Else
                    cboSilkScreenColorTop.SelectedIndex = 0
                    cboSilkScreenColorTop.Enabled = False

                End If

                Select Case specName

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

            ' An unknown rule set only raises a programmer alert, and the selections made before
            ' the Select Case are left as they are.
            Case Else

                MessageBox.Show("Additional cases need to be handled in LOST_General_PCB_Info; PopulateControls;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Select

        '*********************** SET GLOBAL VARIABLES
        m_SilkScreenColorTop = cboSilkScreenColorTop.SelectedItem.ToString
        ' The silkscreen colours, solder masks and thickness are read through SelectedItem, so
        ' each of those lists must have a selection by now. The bottom silkscreen is cached as the
        ' literal "None", which both rule-set branches also select.
        m_SilkScreenColorBottom = "None"
        m_BoardThickness = cboSelectBoardThickness.SelectedItem.ToString
        m_CopperWeight = cboSelectCopperWeight.SelectedItem.ToString
        m_SurfaceFinish = cboSelectSurfaceFinish.SelectedItem.ToString
        m_NumberOfBoardLayers = lblNumberOfBoardLayers.Text
        m_SolderMaskTop = cboSolderMaskTop.SelectedItem.ToString
        m_SolderMaskBottom = cboSolderMaskBottom.SelectedItem.ToString

        ' Handlers are re-armed only after the cache is in step, so user changes from here on keep
        ' the cached fields current.
        blnDontRespond = False

    End Sub

    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)

    End Sub

    ''' <summary>
    ''' The event argument is either a bare control name or "name, IsExcluded".
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        'DoDFM_EventArugment will come back as simply the DFMControl name or in the form [DFMControl name] , [IsExcluded]
        'the first conditional checks for whether the string has a comma or not and the string is parsed if it has a comma

        Dim DFMControlName As String = ""

        'Parse out just the DFM Control's Name from DoDFM_EventArgument if it is sent in with the form name at the beginning
        If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
            ' Only the text before the first comma is kept, trimmed; for example
            ' "General_PCB_Info, True" gives "General_PCB_Info".
            Dim strArray() As String = DoDFM_EventArgument.Split(","c)
            DFMControlName = strArray(0).Trim
        Else
            DFMControlName = DoDFM_EventArgument
        End If


    End Sub

    ''' <summary>
    ''' Rewrites this control's section of the XMZ form document from the current combo-box
    ''' selections, then passes the whole document to SetEZPCBQuoteProperty as "SaveXMZFile",
    ''' formatted as the form name, a pipe, then the document's InnerXml.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)

        'Save control here.  Note, that control values in EZPCBQuote are updated in real-time so 
        'don't even bother trying to access values from EZPCBQuote.  The PL SQL procedures will get 
        'all information from EZPCBQuote and will save the information to a document in 
        'whatever format makes most sense.  Either by issuing an OLE statement to save a control's
        'information to the XMZ, or if it has a lot of information, save it to a separate XML
        'file and reference it in the XMZ file.

        'This control will only save an XML-formed string to the file XMZ file.  The string
        'does not have the beginning "<?xml version...... declaration https://www.w3.org/TR/REC-xml/#sec-prolog-dtd

        Dim xmlDoc As New XmlDocument
        xmlDoc = GetXMLDocument(XMZFormName)

        Dim xmlParentNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "DFMRules, General_PCB_Info")
        ' When the section is not found, nothing is written and no save request is sent.
        If xmlParentNode Is xmlDoc.DocumentElement Then Exit Sub

        If xmlParentNode.HasChildNodes = True Then
            ' The child count is read once and FirstChild is removed on each pass, because the
            ' ChildNodes list shrinks as nodes are removed; stepping through it by index would
            ' skip nodes.
            Dim intCount As Integer = xmlParentNode.ChildNodes.Count
            For intLoop = 0 To intCount - 1
                Dim xmlChildNode As XmlNode = xmlParentNode.FirstChild
                xmlParentNode.RemoveChild(xmlChildNode)
            Next
        End If

        ' The elements use the same names LoadDFMControlFromFormReport reads, and their order
        ' matters on reload: BoardThickness must come before CopperWeight, because restoring
        ' copper weight rebuilds the thickness list.
        Dim xmlGenPCBNode As XmlNode = xmlDoc.CreateElement("BoardThickness")
        xmlGenPCBNode.InnerText = cboSelectBoardThickness.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlGenPCBNode)

        Dim xmlCopperNode As XmlNode = xmlDoc.CreateElement("CopperWeight")
        xmlCopperNode.InnerText = cboSelectCopperWeight.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlCopperNode)

        Dim xmlBoardLayerNode As XmlNode = xmlDoc.CreateElement("NumberOfBoardLayers")
        ' The layer count is saved from the label text, which can be the unparsed prefix if the
        ' spec name did not give a number.
        xmlBoardLayerNode.InnerText = lblNumberOfBoardLayers.Text
        xmlParentNode.AppendChild(xmlBoardLayerNode)

        Dim xmlFinishNode As XmlNode = xmlDoc.CreateElement("SurfaceFinish")
        xmlFinishNode.InnerText = cboSelectSurfaceFinish.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlFinishNode)

        Dim xmlSilkScreenTopNode As XmlNode = xmlDoc.CreateElement("SilkScreenColorTop")
        xmlSilkScreenTopNode.InnerText = cboSilkScreenColorTop.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlSilkScreenTopNode)

        Dim xmlSilkScreenBottomNode As XmlNode = xmlDoc.CreateElement("SilkScreenColorBottom")
        xmlSilkScreenBottomNode.InnerText = cboSilkScreenColorBottom.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlSilkScreenBottomNode)

        Dim xmlSolderMaskTopNode As XmlNode = xmlDoc.CreateElement("SolderMaskTop")
        xmlSolderMaskTopNode.InnerText = cboSolderMaskTop.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlSolderMaskTopNode)

        Dim xmlSolderMaskBottomNode As XmlNode = xmlDoc.CreateElement("SolderMaskBottom")
        xmlSolderMaskBottomNode.InnerText = cboSolderMaskBottom.SelectedItem.ToString
        xmlParentNode.AppendChild(xmlSolderMaskBottomNode)

        'This is an example of setting a value in EZPCBQuote so other DFMUserControls can examine it 
        'to determine what to do
        Call SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlDoc.InnerXml)

    End Sub

End Class
