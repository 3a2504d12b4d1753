' Lets the user match each layer role that the selected spec requires (board outline, drills,
' routs, copper, mask, silk) to a layer loaded in the external viewer. A role is matched either by
' picking a layer from its combo box or by saving the viewer's selected or visible elements with
' its Set button. Commands go out through WF_DFMResults, and replies come back through
' ProcessDFMResults, which refills the shared string collections that the other methods read right
' after sending a command. StartDFMStep runs PerformCheck, which rebuilds the row controls, the
' LayerInfo collection and the combo lists. Each identification rewrites one LayerInfo entry,
' ticks the row's checkbox and recomputes the status. UpdateFormReport then saves one bin file per
' chosen layer and writes both the LayerInfo entries and the row states into the form's XML
' document.
Imports System.Drawing
Imports System.IO
Imports System.Xml
Imports System.Collections.ObjectModel

Public Class LOST_Identify_Layers
    Inherits DFMUserControl

    ''' <summary>
    ''' The identification result for one role. Entries are keyed by LayerName, which is the spec
    ''' name with its spaces removed. A Structure read from the collection is a copy, so changes are
    ''' written back whole through ReplaceLayerInfoStructureInCollection.
    ''' </summary>
    Public Structure LayerInfo
        ''' <summary>
        ''' Records which path identified the layer: btnSet_Click and cboCB_SelectedIndexChanged
        ''' each write their own value, and it stays empty until then.
        ''' </summary>
        Public IdentifyBy As String
        Public LayerName As String
        ''' <summary>
        ''' Stack position: 1 for top roles, GetNumberOfBoardLayers for bottom roles, the board
        ''' layer count plus 1 to 5 for outline, drill and rout roles, and otherwise the role name
        ''' itself.
        ''' </summary>
        Public BoardLayerNumber As String
        ''' <summary>
        ''' Sequence number that BuildLayerInfoCollection assigns in spec order (1, 2, 3, ...).
        ''' </summary>
        Public F10LayerNumber As String
        Public LayerType As String
        ''' <summary>
        ''' Polarity and scratch are copied from fields 3 and 4 of the chosen layer's cstrLayerNames
        ''' entry on the combo path and left empty on the Set-button path; an empty polarity is
        ''' reported as Positive.
        ''' </summary>
        Public LayerPolarity As String
        Public LayerScratch As String
        ''' <summary>
        ''' Looked up through the viewer's colour palette for combo selections and White otherwise;
        ''' written to XML as "R, G, B".
        ''' </summary>
        Public LayerRGBColor As Color
    End Structure

    'YOU NEED TO SET THE ViewMasterEZ 'Active' layer = 1 or this checker could screw up the stack
    '***MUST HAVE STACK DEFINED***
    Private swSW As New Stopwatch
    ''' <summary>
    ''' Guards the one-time handler wiring and label setup in LoadDFMControlFromFormReport, so
    ''' repeated loads don't attach handlers again and fire each event more than once.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' True only while SaveOriginalCustomerData runs; during that time ProcessDFMResults leaves the
    ''' saved bin file in place instead of splitting and deleting it.
    ''' </summary>
    Private blnSavingOriginalBinFile As Boolean = False

    ''' <summary>
    ''' Set while cboCB_SelectedIndexChanged removes an item from the other combo boxes, so any
    ''' SelectedIndexChanged those removals raise returns at once instead of re-identifying layers.
    ''' </summary>
    Private blnIgnoreComboBoxChanges As Boolean = False
    ''' <summary>
    ''' Backup folder under TempDirectory. It must be set before SaveOriginalCustomerData runs,
    ''' because that method creates and empties it.
    ''' </summary>
    Private strOriginalCustomerDirectory As String = ""
    Private strSelectedSpec As String = ""
    ''' <summary>
    ''' "Name=Value" lines from GetDrillRoutSpecs, which DrawControls parses into the four Contains
    ''' flags below.
    ''' </summary>
    Private cstrDrillRoutSpecs As New Collection(Of String)
    ''' <summary>
    ''' These flags keep their defaults until DrawControls finds them in the spec; PerformCheck
    ''' reads blnContainsNonPlatedThroughHoles to decide whether an NTH layer must be added.
    ''' </summary>
    Private blnContainsPlatedThroughHoles As Boolean = True
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False
    ''' <summary>
    ''' The viewer's layer list as returned for GetF10LayerNames, one string per layer in the form
    ''' "number, name, type, polarity, scratch", e.g. "3, top, CPU, Positive, Paint". Code
    ''' throughout reads these fields by position.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    Private cstrComboBoxValues As New Collection(Of String)
    ''' <summary>
    ''' Palette lines whose fields 1 to 3 hold R, G and B; a layer's colour index is a 1-based
    ''' position in this list.
    ''' </summary>
    Private cstrColorPalette As New Collection(Of String)
    ''' <summary>
    ''' "layerNumber, colourIndex" pairs returned for GetLayerColors.
    ''' </summary>
    Private cstrLayerColorIndex As New Collection(Of String)
    ''' <summary>
    ''' One LayerInfo per spec role, rebuilt by PerformCheck; it is the source of the DFMRules
    ''' section of the report.
    ''' </summary>
    Private cstructLayerInfo As New Collection(Of LayerInfo)
#Region "VMEQResults"
    ''' <summary>
    ''' Each collection is replaced by ProcessDFMResults when the matching viewer command replies,
    ''' so it holds only the latest reply; callers read it right after sending the command.
    ''' </summary>
    Private cstrElementCounts As New Collection(Of String)
    Private cstrDrillInfo As New Collection(Of String)
    Private cstrDimensionInfo As New Collection(Of String)
    Private cstrDFMResults As New Collection(Of String)
#End Region

    ''' <summary>
    ''' Hooks the two radio buttons and three buttons to shared handlers that switch on the sender's
    ''' name. The per-row controls get their handlers in DrawControls instead.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler optVisibleInVMEZ.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optLayerName.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler btnAutoLoadByLayerType.Click, AddressOf btnButton_Click
        AddHandler btnByUsingExistingFrame.Click, AddressOf btnButton_Click
        AddHandler btnByUsingJobDataWithMargin.Click, AddressOf btnButton_Click
    End Sub

    ''' <summary>
    ''' Set-button path: stores the viewer's selected elements (or, with nothing selected, the
    ''' visible ones) in TempDirectory\&lt;role&gt;.bin, then records the role as identified without
    ''' taking type, polarity or colour from a listed layer.
    ''' </summary>
    Private Sub btnSet_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Dim strLayerName As String
        ' "btnSet" is six characters, so "btnSetTopCopper" yields "TopCopper", the same key that
        ' DrawControls and BuildLayerInfoCollection derive from the spec name.
        strLayerName = btn.Name.Substring(6)

        'Next, Save Selected elements to the layer file
        Dim strSaveStatus As String = SaveSelectedOrVisible(strLayerName)
        ' The user declined a selection that spans several layers, so nothing is recorded and the
        ' checkbox stays as it was.
        If strSaveStatus = "Cancel" Then
            Exit Sub
        End If

        ' For an unknown role GetLayerInfo returns a default structure whose LayerName is Nothing.
        ' Nothing compares equal to an empty string, so the test below sends that case to the
        ' error branch.
        Dim tempInfo As LayerInfo = GetLayerInfo(strLayerName)

        If tempInfo.LayerName <> "" Then
            tempInfo.IdentifyBy = "VisibleInVMEZ"

            ' Outline, drill and rout roles get numbers past the copper stack. On a 4-layer board,
            ' BoardOutline becomes 5, PlatedDrills 6, NonPlatedDrills 7, PlatedInternalRouts 8 and
            ' NonPlatedInternalRouts 9.
            Select Case strLayerName ' Determine our correct BoardLayerNumber
                Case "BoardOutline"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 1).ToString
                Case "PlatedDrills"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 2).ToString
                Case "NonPlatedDrills"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 3).ToString
                Case "PlatedInternalRouts"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 4).ToString
                Case "NonPlatedInternalRouts"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 5).ToString
                Case "TopSilkScreen", "TopSolderMask", "TopCopper"
                    tempInfo.BoardLayerNumber = "1"
                Case "BottomSolderMask", "BottomSilkScreen", "BottomCopper"
                    tempInfo.BoardLayerNumber = GetNumberOfBoardLayers.ToString
                Case Else
                    ' Roles not listed, such as inner layers, keep their role name as the number.
                    tempInfo.BoardLayerNumber = strLayerName
            End Select

            ' Any role not listed here is typed SIG.
            Select Case strLayerName ' Determine our correct LayerType
                Case "BoardOutline"
                    tempInfo.LayerType = "BOL"
                Case "PlatedDrills"
                    tempInfo.LayerType = "PTH"
                Case "NonPlatedDrills"
                    tempInfo.LayerType = "NTH"
                Case "PlatedInternalRouts"
                    tempInfo.LayerType = "RPI"
                Case "NonPlatedInternalRouts"
                    tempInfo.LayerType = "RNI"
                Case "TopSilkScreen"
                    tempInfo.LayerType = "SKU"
                Case "TopSolderMask"
                    tempInfo.LayerType = "MSU"
                Case "TopCopper"
                    tempInfo.LayerType = "CPU"
                Case "BottomCopper"
                    tempInfo.LayerType = "CPL"
                Case "BottomSolderMask"
                    tempInfo.LayerType = "MSL"
                Case Else
                    tempInfo.LayerType = "SIG"
            End Select

            ' No viewer layer is chosen on this path, so polarity, scratch and colour are reset;
            ' AddLayerNodeToParentNode later writes the empty polarity as Positive.
            tempInfo.LayerPolarity = ""
            tempInfo.LayerScratch = ""
            tempInfo.LayerRGBColor = Color.White

            ' Writes the modified copy back into cstructLayerInfo; without this call the changes
            ' to tempInfo would be lost.
            ReplaceLayerInfoStructureInCollection(tempInfo)

        Else ' We don't have a matching LayerInfo structure for this layer. It really needs to be in order to proceed.
            MessageBox.Show("Could not find the LayerInfo structure corresponding to " & strLayerName & ". " & _
                            " Please contact TeldeVan Technical Support.", "Alert to Programmer!", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Now we set the corresponding checkbox to checked
        For Each B As Control In pnlBottom.Controls
            ' Finds this role's checkbox by "chk" plus the role name. Only Set or a combo
            ' selection ticks a box, because chkCB_Click clears any box the user clicks.
            If B.GetType.Name = "CheckBox" Then
                Dim chk As CheckBox = CType(B, CheckBox)
                If chk.Name = "chk" & strLayerName Then chk.Checked = True
            End If
        Next

        ' Now we check the overall DFMStatus.  If all checkboxes are checked, we set the status to OK.
        ' If any checkbox is unchecked, we set the status to Question.
        DetermineDFMStatus()
    End Sub

    ''' <summary>
    ''' Both radio buttons raise CheckedChanged on a switch; only the newly checked one updates the
    ''' row controls.
    ''' </summary>
    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)
        If rb.Checked Then DetermineControlEnableStatus(rb.Name)
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = CType(sender, Button)
        Select Case btn.Name
            ' Auto-load first rebuilds everything through PerformCheck and then selects the combo
            ' items. It turns all layers back on at the end, because each selection had shown only
            ' its own layer.
            Case "btnAutoLoadByLayerType"
                PerformCheck()
                Try
                    AutoLoadComboBoxes()
                    WF_DFMResults("", "SetLayerVisibility, On, All")
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            Case "btnByUsingExistingFrame"
                ' False keeps the current window frame; True first sets the frame from the data
                ' plus the minimum edge clearance.
                SetBoardOutlineUsingWindowFrame(False)
            Case "btnByUsingJobDataWithMargin"
                SetBoardOutlineUsingWindowFrame(True)
        End Select
    End Sub

    ''' <summary>
    ''' Picks the drill-typed layers (DRI, PTH, NTH) from cstrLayerNames and joins number, name and
    ''' type with " | ", the separator that AutoLoadComboBoxes splits on. For example, "7, drill,
    ''' PTH, Positive, Paint" gives "7 | drill | PTH".
    ''' </summary>
    Private Function GetLayersWithDrillLayerType() As Collection(Of String)
        Dim colDrillLayers As New Collection(Of String)
        Dim strLayerNumber As String = ""
        Dim strLayerName As String = ""
        Dim strLayerType As String = ""
        For Each strNext In cstrLayerNames
            ' First we get the parts of our string
            astrNextParts = strNext.Split(CChar(","))
            strLayerNumber = astrNextParts(0).Trim
            strLayerName = astrNextParts(1).Trim
            strLayerType = astrNextParts(2).Trim
            Select Case strLayerType
                Case "DRI", "PTH", "NTH"
                    colDrillLayers.Add(strLayerNumber & " | " & strLayerName & " | " & strLayerType)
            End Select
        Next
        Return colDrillLayers
    End Function

    ''' <summary>
    ''' Runs after the box has toggled and forces it back to unchecked, so a click can only clear an
    ''' identification. Boxes are ticked only by btnSet_Click or cboCB_SelectedIndexChanged.
    ''' </summary>
    Private Sub chkCB_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim chk As CheckBox = CType(sender, CheckBox)
        chk.CheckState = CheckState.Unchecked
    End Sub


    ''' <summary>
    ''' Combo path. The chosen item names a viewer layer, and that layer's type, polarity, scratch
    ''' and colour are copied into the role's LayerInfo. The layer is then shown alone, the row's
    ''' box is ticked and the item is removed from every other combo.
    ''' </summary>
    Private Sub cboCB_SelectedIndexChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        If blnIgnoreComboBoxChanges Then Exit Sub
        Dim cbo As ComboBox = CType(sender, ComboBox)
        ' The full item text is kept so it can be removed from the other lists, which compare
        ' whole strings.
        Dim strAddToCboCBs As String = cbo.SelectedItem.ToString
        Dim strOutsideDFMCalledLayerNumbers As String = cbo.SelectedItem.ToString
        Dim strPartsOfOLSNames() As String = strOutsideDFMCalledLayerNumbers.Split(CChar(","))
        ' Items look like "L3, top (CPU) PP". The first comma part is "L3", and dropping the "L"
        ' gives "3", the viewer layer number used in the command and the lookups below.
        strOutsideDFMCalledLayerNumbers = strPartsOfOLSNames(0).Trim.Substring(1)
        WF_DFMResults("", "SetLayerVisibility, Only, " & strOutsideDFMCalledLayerNumbers)

        Dim strLayerName As String
        ' The "cbo" prefix is three characters, so "cboTopCopper" yields the role key "TopCopper".
        strLayerName = cbo.Name.Substring(3)
        Dim tempInfo As LayerInfo = GetLayerInfo(strLayerName)
        Dim cbo2 As ComboBox
        If tempInfo.LayerName <> "" Then
            tempInfo.IdentifyBy = "LayerName"

            Select Case strLayerName ' Determine our correct BoardLayerNumber
                Case "BoardOutline"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 1).ToString
                Case "PlatedDrills"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 2).ToString
                Case "NonPlatedDrills"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 3).ToString
                Case "PlatedInternalRouts"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 4).ToString
                Case "NonPlatedInternalRouts"
                    tempInfo.BoardLayerNumber = (intNumberOfBoardLayers + 5).ToString
                Case "TopSilkScreen", "TopSolderMask", "TopCopper"
                    tempInfo.BoardLayerNumber = "1"
                Case "BottomSolderMask", "BottomSilkScreen", "BottomCopper"
                    tempInfo.BoardLayerNumber = GetNumberOfBoardLayers.ToString
                Case Else
                    tempInfo.BoardLayerNumber = strLayerName
            End Select
 
            'First, use LayerName to get the LayerType value
            Select Case strLayerName
                Case "BoardOutline"
                    tempInfo.LayerType = "BOL"
                Case "PlatedDrills"
                    tempInfo.LayerType = "PTH"
                Case "NonPlatedDrills"
                    tempInfo.LayerType = "NTH"
                Case "PlatedInternalRouts"
                    tempInfo.LayerType = "RPI"
                Case "NonPlatedInternalRouts"
                    tempInfo.LayerType = "RNI"
                Case "TopSilkScreen"
                    tempInfo.LayerType = "SKU"
                Case "TopSolderMask"
                    tempInfo.LayerType = "MSU"
                Case "TopCopper"
                    tempInfo.LayerType = "CPU"
                Case "BottomCopper"
                    tempInfo.LayerType = "CPL"
                Case "BottomSolderMask"
                    tempInfo.LayerType = "MSL"
                Case Else
                    ' Roles without a fixed type take the viewer's own type for the chosen layer,
                    ' read from field 2 of its cstrLayerNames entry.
                    tempInfo.LayerType = GetLayerType(strOutsideDFMCalledLayerNumbers)
            End Select

            'Next, we get the LayerPolarity based on the LayerNumber passed in
            tempInfo.LayerPolarity = GetLayerPolarity(strOutsideDFMCalledLayerNumbers)

            'Next, we get the LayerScratch based on the LayerNumber passed in
            tempInfo.LayerScratch = GetLayerScratch(strOutsideDFMCalledLayerNumbers)

            'Next, we get LayerRGBColor 
            ' Note that this method relies on the color palette being built before this point in time.
            tempInfo.LayerRGBColor = GetColorFromRGBPalette(strOutsideDFMCalledLayerNumbers)

            ReplaceLayerInfoStructureInCollection(tempInfo)
        Else ' We don't have a matching LayerInfo structure for this layer. It really needs to be in order to proceed.
            MessageBox.Show("Could not find the LayerInfo structure corresponding to " & strLayerName & ". " & _
                            " Please contact TeldeVan Technical Support.", "Alert to Programmer!", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Now we set the corresponding checkbox to checked
        For Each B As Control In pnlBottom.Controls
            If B.GetType.Name = "CheckBox" Then
                Dim chk As CheckBox = CType(B, CheckBox)
                ' Matches on the name after "chk"; Exit For stops at the first matching box.
                If chk.Name.Substring(3) = strLayerName Then
                    chk.Checked = True
                    Exit For
                End If
            End If
        Next

        ' Next we remove the selected layer from all the other combo boxes
        blnIgnoreComboBoxChanges = True
        ' Removing the chosen item from every other combo keeps one layer from being assigned to
        ' two roles; the flag set above makes this handler ignore events raised by these removals.
        For Each B As Control In pnlBottom.Controls
            If B.GetType.Name = "ComboBox" Then
                cbo2 = CType(B, ComboBox)
                If cbo2 IsNot cbo Then cbo2.Items.Remove(strAddToCboCBs)
            End If
        Next
        blnIgnoreComboBoxChanges = False

        ' Now we check the overall DFMStatus.  If all checkboxes are checked, we set the status to OK.
        ' If any checkbox is unchecked, we set the status to Question.
        DetermineDFMStatus()
    End Sub

    ''' <summary>
    ''' Runs when a combo is clicked, before a new choice is made. Its current item is added back to
    ''' every combo that lacks it, undoing the removal done when it was chosen, so that layer
    ''' becomes available to other roles again. Items.Add appends, so a returned item sits at the
    ''' end of each list.
    ''' </summary>
    Private Sub cboCB_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim cbo As ComboBox = CType(sender, ComboBox)
        ' A combo with nothing chosen has nothing to give back.
        If cbo.Text = "" Then Exit Sub
        Dim saveCurr As String = cbo.Text
        Dim c As Control
        Dim cbo2 As ComboBox
        For Each c In pnlBottom.Controls
            If c.GetType.Name = "ComboBox" Then
                cbo2 = CType(c, ComboBox)
                If cbo2.Items.IndexOf(saveCurr) = -1 Then
                    cbo2.Items.Add(saveCurr)
                End If
            End If
        Next
    End Sub


    Private Sub LOST_Identify_Layers_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Runs when the step is shown. On the first call only, it wires the handlers and labels the
    ''' radio button. On every call it backs up the full customer data, saves the colour info and
    ''' sets the navigation buttons.
    ''' </summary>
    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String)

        If Not blnMeLoadedAlready Then
            AddEventHandlers()

            ' Chr(13) & Chr(10) puts EditorName on a second line of the option label.
            optVisibleInVMEZ.Text = "Visible In" & Chr(13) & Chr(10) & EditorName
            blnMeLoadedAlready = True
        End If

        ' Start with saving original customer bin files which will be done in a subdirecotry off the TempDirectory
        ' First we set the Property that stores the value for the OriginalCustomerDirectory so it is stored in the QTR file
        strOriginalCustomerDirectory = TempDirectory & "\" & "OriginalCustomerData"
        ' Must be set before the save so ProcessDFMResults keeps the backup bin file instead of
        ' splitting and deleting it; it is reset right after.
        blnSavingOriginalBinFile = True
        'Next, we save the layer files by layername 
        SaveOriginalCustomerData()

        blnSavingOriginalBinFile = False

        ' Save the color information back into the VMEZ session before we do anything else
        SetEZPCBQuoteProperty("SaveColorInfo", TempDirectory & "\ColorInfoToRestore.txt")

        If cstrComboBoxValues.Count Then cstrComboBoxValues.Clear()
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub
    ''' <summary>
    ''' Creates or confirms a board outline contour that matches the viewer's window frame. It
    ''' remembers which layers are visible and looks for layers typed BOL. If one exists, the
    ''' BoardOutlineLayerFound dialog asks how to treat it; if none does, a new outline layer is
    ''' added one above the highest layer number. The result is selected in cboBoardOutline, which
    ''' runs the normal combo identification.
    ''' </summary>
    Private Sub SetBoardOutlineUsingWindowFrame(ByVal blnWithMargin As Boolean)
        Dim strCurrentlyVisibleLayerNumbers As String = ""
        ' Replies arrive in cstrDFMResults as "number, state" lines. The numbers whose state is
        ' "On" are joined, e.g. "1, 3, 7", so visibility can be restored at the end.
        WF_DFMResults("", "GetLayerVisibility, ALL")
        If cstrDFMResults.Count <> 0 Then
            For Each strNext In cstrDFMResults
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                If astrNextParts(1).Trim = "On" Then
                    If strCurrentlyVisibleLayerNumbers.Length = 0 Then
                        strCurrentlyVisibleLayerNumbers = astrNextParts(0).Trim
                    Else
                        strCurrentlyVisibleLayerNumbers &= ", " & astrNextParts(0).Trim
                    End If
                End If
            Next
        End If
        'Here is the name of the board outline layer from the old stack
        Dim tempInfo As LayerInfo = GetLayerInfo("BoardOutline") ' See if the layer name exists
        ' The units reply sets strVMEZUnits through ProcessDFMResults for the margin conversion
        ' below, and the next query refreshes cstrLayerNames.
        WF_DFMResults("", "GetUnits")  ' we need to tell viewmasterez what units we are working with
        WF_DFMResults("", "GetF10LayerNames") ' We will need a collection of layer numbers from the new stack
        Dim strTotalMargin As String = "0.0"
        Dim colBoardOutline As New Collection(Of String)
        ' Collects every layer whose type field is BOL; only the first one becomes the active and
        ' target layer.
        For Each strNext In cstrLayerNames
            ' First we get the parts of our string
            astrNextParts = strNext.Split(CChar(","))
            Dim strLayerType As String = astrNextParts(2).Trim
            Select Case strLayerType
                Case "BOL"
                    colBoardOutline.Add(astrNextParts(0).Trim)
            End Select
        Next

        If colBoardOutline.Count Then
            Dim strOutgoing As String = ""

            For Each strNext In colBoardOutline
                If strOutgoing.Length = 0 Then
                    strOutgoing = strNext
                Else
                    strOutgoing &= ", " & strNext
                End If
            Next

            If strOutgoing.Length Then
                ' Shows only the outline layers and makes the first one active, so the user judges
                ' the frame against them alone while the dialog is open.
                WF_DFMResults("", "SetLayerVisibility, Only, " & strOutgoing)
                WF_DFMResults("", "SetActiveLayer, " & colBoardOutline(0))

                Dim brdlay As New BoardOutlineLayerFound
                ' Hide user exposure by declaring a collection to hold the multiple board outline layer numbers
                brdlay.BoardOutlineLayerNumbers = colBoardOutline

                ' The dialog result picks the branch below: Ignore keeps the layer, Yes redraws
                ' its contour and No turns it into a plain layer and creates a new outline layer.
                Dim dlgResult As DialogResult = brdlay.ShowDialog()
                If blnWithMargin Then
                    ' MinimumEdgeClearance_Inner is a number followed by a unit, e.g. "0.01 in",
                    ' and only the part before the first space is kept. That number is parsed in
                    ' the rule set's culture, converted to the viewer's units when they differ,
                    ' and formatted with ciUS. With the all-"#" pattern, 0.01 formats as ".01".
                    strTotalMargin = MinimumEdgeClearance_Inner
                    Dim strParts() As String = strTotalMargin.Split(CChar(" "))
                    strTotalMargin = strParts(0).Trim
                    Dim dblTotalMargin As Double = 0.0
                    dblTotalMargin = c2dbl(strTotalMargin, m_DFMRuleSetCulture)

                    If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                        dblTotalMargin = ConvertNumber(dblTotalMargin, DFMRuleSetUnits_Geometry, strVMEZUnits)
                    End If

                    strTotalMargin = dblTotalMargin.ToString("######.########", ciUS)
                    WF_DFMResults("", "SetFrameFromData, " & strTotalMargin)
                End If

                Select Case dlgResult
                    Case DialogResult.Ignore
                        ' Board Outline Layer exists with correct frame size
                        ' select layer from combo bos and turn all layers on
                        SelectBoardOutlineLayerFromComboBox(colBoardOutline(0))
                        WF_DFMResults("", "SetLayerVisibility, On, " & strCurrentlyVisibleLayerNumbers)
                    Case DialogResult.Yes
                        ' Board Outline Layer exists but incorrect frame size
                        ' Need to determine if Board Outline Layer number is new one or not
                        ' If new one pick it, if not pick highest Board layer number from new stack
                        ' Delete data on Board Outline layer (might be old one left over from selecting 
                        ' unused layer - oops)
                        ' Set frame to LOST_DATA_SIZE_Inner
                        ' Select layer from combo box and turn on all layers
                        WF_DFMResults("", "DeleteData, " & colBoardOutline(0))
                        ' Follows the DeleteData on the same layer, so only the new frame-sized
                        ' contour remains there.
                        WF_DFMResults("", "InsertFrameSizedContour, " & colBoardOutline(0) & ", 0.0")
                        SelectBoardOutlineLayerFromComboBox(colBoardOutline(0))
                        WF_DFMResults("", "SetLayerVisibility, On, " & strCurrentlyVisibleLayerNumbers)
                    Case DialogResult.No
                        ' There is no existing Board Outline Layer
                        ' Need to convert the selected layer to a Board Outline layer
                        ' Delete all data from array
                        ' Set frame to LOST_DATA_SIZE_Inner
                        ' Select layer from combo box and turn on all layers
                        WF_DFMResults("", "SetLayerType, OTH, " & colBoardOutline(0).Trim)
                        ' The old BOL layer has just been retyped OTH, so the new outline goes one
                        ' above the highest layer number; layers 1, 2 and 9 give 10. A number that
                        ' fails to parse shows a message and leaves the previous value in
                        ' intTempLayerNumber.
                        Dim intCurrentHighestLayerNumber As Integer = 0
                        Dim strTempF10LayerNumber As String = ""
                        Dim intTempLayerNumber As Integer = 0
                        For Each strNext In cstrLayerNames
                            ' First we get the parts of our string
                            astrNextParts = strNext.Split(CChar(","))
                            strTempF10LayerNumber = astrNextParts(0).Trim
                            Try
                                intTempLayerNumber = CInt(strTempF10LayerNumber)
                            Catch ex As Exception
                                MessageBox.Show(ex.Message)
                            End Try
                            ' "Not <" means ">=", so this keeps the running maximum.
                            If Not intTempLayerNumber < intCurrentHighestLayerNumber Then
                                intCurrentHighestLayerNumber = intTempLayerNumber
                            End If
                        Next
                        Dim strNewLayerNumber As String = (intCurrentHighestLayerNumber + 1).ToString
                        WF_DFMResults("", "InsertFrameSizedContour, " & strNewLayerNumber & ", 0.0")
                        WF_DFMResults("", "SetLayerType, BOL, " & strNewLayerNumber)
                        ' This entry replaces the BoardOutline one: F10LayerNumber is fixed at
                        ' "1", polarity and scratch are set to Positive and Paint, and the stack
                        ' number and colour come from the old entry.
                        Dim tempInfoForNewlyDesignatedLayer As LayerInfo
                        tempInfoForNewlyDesignatedLayer.BoardLayerNumber = tempInfo.BoardLayerNumber
                        tempInfoForNewlyDesignatedLayer.F10LayerNumber = "1"
                        tempInfoForNewlyDesignatedLayer.IdentifyBy = "LayerName"
                        tempInfoForNewlyDesignatedLayer.LayerName = "BoardOutline"
                        tempInfoForNewlyDesignatedLayer.LayerPolarity = "Positive"
                        tempInfoForNewlyDesignatedLayer.LayerRGBColor = tempInfo.LayerRGBColor
                        tempInfoForNewlyDesignatedLayer.LayerScratch = "Paint"
                        tempInfoForNewlyDesignatedLayer.LayerType = "BOL"
                        ReplaceLayerInfoStructureInCollection(tempInfoForNewlyDesignatedLayer)
                        ' Refreshes cstrLayerNames so the new layer appears in the rebuilt combo
                        ' lists before it is selected.
                        WF_DFMResults("", "GetF10LayerNames") ' We will need a collection of layer numbers from the new stack
                        PopulateLayerNameComboBoxes(cstrLayerNames)
                        ' Selecting the layer runs cboCB_SelectedIndexChanged, which rewrites most
                        ' fields of the BoardOutline LayerInfo from the viewer's data and ticks
                        ' the row's box.
                        SelectBoardOutlineLayerFromComboBox(strNewLayerNumber)
                End Select
            End If
        Else
            ' There is no data on this layer
            Dim strDFMResultsFileName = TempDirectory & "\DFMResults.txt"
            If File.Exists(strDFMResultsFileName) Then
                Try
                    File.Delete(strDFMResultsFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
            End If

            ' The dimension reply lands in cstrDimensionInfo; an empty reply means no layer is
            ' visible, which the margin path below refuses.
            WF_DFMResults("", "GetDimensions, All, Visible, Full, False")
            Dim intCurrentHighestLayerNumber As Integer = 0
            Dim strTempF10LayerNumber As String = ""
            Dim intTempLayerNumber As Integer = 0
            For Each strNext In cstrLayerNames
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                strTempF10LayerNumber = astrNextParts(0).Trim
                Try
                    intTempLayerNumber = CInt(strTempF10LayerNumber)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                If Not intTempLayerNumber < intCurrentHighestLayerNumber Then
                    intCurrentHighestLayerNumber = intTempLayerNumber
                End If
            Next
            Dim strNewLayerNumber As String = (intCurrentHighestLayerNumber + 1).ToString
            If blnWithMargin Then
                ' Checked only on the margin path; without a margin the frame is used as it
                ' stands.
                If cstrDimensionInfo.Count = 0 Then
                    MessageBox.Show("To automatically set the Window Frame size," & vbCrLf & _
                                    "you must have at least one layer visible." & vbCrLf & vbCrLf & _
                                    "TeldeVan recommends that you turn on all" & vbCrLf & _
                                    "layers that contain data located inside your" & vbCrLf & _
                                    "board outline before proceeding." & vbCrLf & vbCrLf & _
                                    "This includes the following layer types:" & vbCrLf & vbCrLf & _
                                    "  Upper and Lower Copper Layers" & vbCrLf & _
                                    "  All internal layers" & vbCrLf & _
                                    "  Drill layers" & vbCrLf & _
                                    "  Layers containing NC Rout geometry", "No Layers Visible", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                strTotalMargin = MinimumEdgeClearance_Inner
                Dim strParts() As String = strTotalMargin.Split(CChar(" "))
                strTotalMargin = strParts(0).Trim
                Dim dblTotalMargin As Double = 0.0
                dblTotalMargin = c2dbl(strTotalMargin, m_DFMRuleSetCulture)

                If strVMEZUnits <> DFMRuleSetUnits_Geometry Then
                    dblTotalMargin = ConvertNumber(dblTotalMargin, DFMRuleSetUnits_Geometry, strVMEZUnits)
                End If

                strTotalMargin = dblTotalMargin.ToString("######.########", ciUS)
                WF_DFMResults("", "SetFrameFromData, " & strTotalMargin)
            End If
            ' The same creation sequence as the No branch above, followed here by restoring the
            ' layers that were visible on entry.
            WF_DFMResults("", "InsertFrameSizedContour, " & strNewLayerNumber & ", 0.0")
            WF_DFMResults("", "SetLayerType, BOL, " & strNewLayerNumber)
            Dim tempInfoForNewlyDesignatedLayer As LayerInfo
            tempInfoForNewlyDesignatedLayer.BoardLayerNumber = tempInfo.BoardLayerNumber
            tempInfoForNewlyDesignatedLayer.F10LayerNumber = "1"
            tempInfoForNewlyDesignatedLayer.IdentifyBy = "LayerName"
            tempInfoForNewlyDesignatedLayer.LayerName = "BoardOutline"
            tempInfoForNewlyDesignatedLayer.LayerPolarity = "Positive"
            tempInfoForNewlyDesignatedLayer.LayerRGBColor = tempInfo.LayerRGBColor
            tempInfoForNewlyDesignatedLayer.LayerScratch = "Paint"
            tempInfoForNewlyDesignatedLayer.LayerType = "BOL"
            ReplaceLayerInfoStructureInCollection(tempInfoForNewlyDesignatedLayer)
            WF_DFMResults("", "GetF10LayerNames") ' We will need a collection of layer numbers from the new stack
            PopulateLayerNameComboBoxes(cstrLayerNames)
            SelectBoardOutlineLayerFromComboBox(strNewLayerNumber)
            WF_DFMResults("", "SetLayerVisibility, On, " & strCurrentlyVisibleLayerNumbers)
        End If
        ' Both paths end zoomed to the frame.
        WF_DFMResults("", "ZoomIn, Frame")
    End Sub

    ''' <summary>
    ''' Finds cboBoardOutline and selects the item whose number, parsed as in
    ''' cboCB_SelectedIndexChanged ("L12, ..." gives "12"), equals the given one. Setting
    ''' SelectedIndex raises SelectedIndexChanged and so records the identification. If no item
    ''' matches, the selection is left unchanged.
    ''' </summary>
    Private Sub SelectBoardOutlineLayerFromComboBox(ByVal strNewBoardOutlineLayerNumber As String)
        Dim cboBoardOutline As ComboBox = Nothing
        Dim strTempF10LayerNumber As String = ""
        For Each B As Control In pnlBottom.Controls
            If B.GetType.Name = "ComboBox" Then
                cboBoardOutline = CType(B, ComboBox)
                If cboBoardOutline.Name = "cboBoardOutline" Then
                    If cboBoardOutline.Items.Count Then
                        For intCounter As Integer = 0 To cboBoardOutline.Items.Count - 1
                            ' Select the layer from the combo box
                            strTempF10LayerNumber = cboBoardOutline.Items.Item(intCounter).ToString
                            Dim strPartsOfOLSNames() As String = strTempF10LayerNumber.Split(CChar(","))
                            strTempF10LayerNumber = strPartsOfOLSNames(0).Trim.Substring(1)
                            If strTempF10LayerNumber = strNewBoardOutlineLayerNumber Then
                                cboBoardOutline.SelectedIndex = intCounter
                                Exit For
                            End If
                        Next
                    End If
                    ' Stops after the outline combo whether or not a match was found.
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Backs up all customer data as one timestamped bin file in strOriginalCustomerDirectory after
    ''' deleting any earlier files there. The file's path is then published as the
    ''' OriginalCustomerBinFile property.
    ''' </summary>
    Private Sub SaveOriginalCustomerData()
        ' Calculate a time value so we can generate a unique filename
        Dim dtNow As Date = Now
        Dim intCurrentYear As Int32 = dtNow.Year
        Dim intCurrentMonth As Int32 = dtNow.Month
        Dim intCurrentDay As Int32 = dtNow.Day
        Dim intCurrentHour As Int32 = dtNow.Hour
        Dim intCurrentMinute As Int32 = dtNow.Minute
        Dim intCurrentSecond As Int32 = dtNow.Second

        Dim strCurrentYear As String = CStr(intCurrentYear)
        Dim strCurrentMonth As String = ""
        Dim strCurrentDay As String = ""
        Dim strCurrentHour As String = ""
        Dim strCurrentMinute As String = ""
        Dim strCurrentSecond As String = ""

        ' Each field below 10 gets a leading zero, e.g. month 3 becomes "03", so every field is
        ' two digits wide.
        If intCurrentMonth < 10 Then
            strCurrentMonth = "0" & CStr(intCurrentMonth)
        Else
            strCurrentMonth = CStr(intCurrentMonth)
        End If

        If intCurrentDay < 10 Then
            strCurrentDay = "0" & CStr(intCurrentDay)
        Else
            strCurrentDay = CStr(intCurrentDay)
        End If

        If intCurrentHour < 10 Then
            strCurrentHour = "0" & CStr(intCurrentHour)
        Else
            strCurrentHour = CStr(intCurrentHour)
        End If

        If intCurrentMinute < 10 Then
            strCurrentMinute = "0" & CStr(intCurrentMinute)
        Else
            strCurrentMinute = CStr(intCurrentMinute)
        End If

        If intCurrentSecond < 10 Then
            strCurrentSecond = "0" & CStr(intCurrentSecond)
        Else
            strCurrentSecond = CStr(intCurrentSecond)
        End If

        'First of all we delete prior backup files
        Dim dirFilesBackup As New System.IO.DirectoryInfo(strOriginalCustomerDirectory)
        ' Create does nothing if the folder already exists; deleting every file leaves only the
        ' backup written below.
        dirFilesBackup.Create()
        For Each FoundFile As System.IO.FileInfo In dirFilesBackup.GetFiles()
            FoundFile.Delete()
        Next

        ' Save the original data before making any other DFM changes
        Dim strLayerName As String = TempDirectory & "\OriginalCustomerData\" & strCurrentYear & "_" & strCurrentMonth & strCurrentDay & "_" _
                & strCurrentHour & strCurrentMinute & strCurrentSecond & ".bin"
        ' Saved while blnSavingOriginalBinFile is True, so ProcessDFMResults keeps this file
        ' whole.
        WF_DFMResults("No", "SaveBinFile, " & strLayerName & ", All, False, All")
        WF_DFMResults("Yes", "")

        SetEZPCBQuoteProperty("OriginalCustomerBinFile", strLayerName)
    End Sub
    ''' <summary>
    ''' Pre-selects combo items from the viewer's layer types. Each combo's role maps to an expected
    ''' type, and an item showing that type in parentheses is selected, which runs the normal combo
    ''' identification. The plated and non-plated drill roles are filled only when exactly one layer
    ''' of that kind has drill data.
    ''' </summary>
    Private Sub AutoLoadComboBoxes()
        Dim strLayerNumber As String = ""
        Dim strLayerName As String = ""
        Dim strLayerType As String = ""
        Dim c As Control = Nothing
        Dim cbo As ComboBox = Nothing
        Dim colDrillLayers As New Collection(Of String)
        ' Each drill-typed layer is queried for drill info; a layer with an empty reply is not
        ' counted.
        colDrillLayers = GetLayersWithDrillLayerType()
        Dim intNumberOfPlatedDrillLayers As Integer = 0
        Dim intNumberOfNonPlatedDrillLayers As Integer = 0
        Dim colPlatedDrillLayerNames As New Collection(Of String)
        Dim colNonPlatedDrillLayerNames As New Collection(Of String)
        If colDrillLayers.Count Then
            For Each strNext In colDrillLayers
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar("|"))
                strLayerNumber = astrNextParts(0).Trim
                strLayerName = astrNextParts(1).Trim
                strLayerType = astrNextParts(2).Trim
                Select Case strLayerType
                    Case "DRI", "PTH"
                        WF_DFMResults("", "GetDrillInfo, " & strLayerNumber)
                        If cstrDrillInfo.Count Then
                            intNumberOfPlatedDrillLayers += 1
                            colPlatedDrillLayerNames.Add("L" & strLayerNumber)
                        End If
                    Case "NTH"
                        WF_DFMResults("", "GetDrillInfo, " & strLayerNumber)
                        If cstrDrillInfo.Count Then
                            intNumberOfNonPlatedDrillLayers += 1
                            colNonPlatedDrillLayerNames.Add("L" & strLayerNumber)
                        End If
                    Case Else
                        ' GetLayersWithDrillLayerType returns only DRI, PTH and NTH, so this
                        ' branch is not reached with its output; if it were, auto-loading would
                        ' stop before any combo is filled.
                        MessageBox.Show("Additional cases need to be handled in LOST_Identify_Layers; AutoLoadComboBoxes", "Alert to programmer!", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                End Select
            Next

            ' With more than one such layer the count is above 1, so the drill combo is not filled
            ' below; the message tells the user to pick that layer by hand.
            If colPlatedDrillLayerNames.Count > 1 Then
                MessageBox.Show("More than one layer has the ""LayerType"" set to either ""DRI"" or ""PTH"".You can only have one ""Plated"" drill layer.  " & _
                     "You will need to identify this layer manually.", "Multiple ""Plated"" drill layers found." _
                     , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If colNonPlatedDrillLayerNames.Count > 1 Then

                MessageBox.Show("More than one layer has the ""LayerType"" set to ""NTH"".You can only have one ""NonPlated"" drill layer.  " & _
                     "You will need to identify this layer manually.", "Multiple ""NonPlated"" drill layers found." _
                     , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If

        ' The lists are rebuilt so every combo offers all layers before any selection is made.
        PopulateLayerNameComboBoxes(cstrLayerNames)

        For Each c In pnlBottom.Controls
            If c.GetType.Name = "ComboBox" Then
                Dim intFirstDelimiterIndex As Integer = -1
                Dim intSecondDelimiterIndex As Integer = -1
                Dim strComboBoxItems As String = ""


                cbo = CType(c, ComboBox)

                If cbo.Items.Count Then
                    ' Get the string that corresponds to this name
                    Dim strControlName As String = cbo.Name.Substring(3)
                    ' Maps the role to its expected type. PlatedDrills accepts either DRI or PTH,
                    ' written as a comma list and split below.
                    Select Case strControlName
                        Case "BoardOutline"
                            strLayerType = "BOL"
                        Case "PlatedDrills"
                            strLayerType = "DRI, PTH"
                        Case "NonPlatedDrills"
                            strLayerType = "NTH"
                        Case "PlatedInternalRouts"
                            strLayerType = "RPI"
                        Case "NonPlatedInternalRouts"
                            strLayerType = "RNI"
                        Case "TopSilkScreen"
                            strLayerType = "SKU"
                        Case "TopSolderMask"
                            strLayerType = "MSU"
                        Case "TopCopper"
                            strLayerType = "CPU"
                        Case "BottomCopper"
                            strLayerType = "CPL"
                        Case "BottomSolderMask"
                            strLayerType = "MSL"
                        Case "BottomSilkScreen"
                            strLayerType = "SKL"
                        Case Else
                            ' We do nothing (yet)
                    End Select

                    intFirstDelimiterIndex = -1
                    intSecondDelimiterIndex = -1
                    strComboBoxItems = ""
                    Dim strLayerTypeInComboBox As String = ""

                    'We now have a string variable containing the layer type that corresponds to the control name.
                    ' Next we need to see what the current layer type is and if we need to set the value in the ComboBox.

                    For intLoop = 0 To cbo.Items.Count - 1
                        strComboBoxItems = cbo.Items.Item(intLoop).ToString
                        ' The type is the text between the last "(" and ")", and a gap of 4 means
                        ' exactly three letters; "L4, drill (PTH) PP" gives "PTH". Items without
                        ' that pattern are skipped.
                        intFirstDelimiterIndex = strComboBoxItems.LastIndexOf(CChar("("))
                        intSecondDelimiterIndex = strComboBoxItems.LastIndexOf(CChar(")"))
                        If intSecondDelimiterIndex - intFirstDelimiterIndex = 4 Then
                            strLayerTypeInComboBox = strComboBoxItems.Substring(intFirstDelimiterIndex + 1, 3)
                            Select Case strLayerTypeInComboBox
                                Case "DRI", "PTH"
                                    ' Applies only when there is exactly one plated drill layer;
                                    ' the item must then be that layer ("L" plus its number), not
                                    ' just any item typed DRI or PTH.
                                    If intNumberOfPlatedDrillLayers = 1 Then  '  One plated layer
                                        If Not strLayerType.IndexOf(CChar(",")) = -1 Then
                                            Dim strParts3() As String = strLayerType.Split(CChar(","))
                                            Dim intUpperBound As Integer = strParts3.GetUpperBound(0)
                                            For intLoop2 = 0 To intUpperBound
                                                If strLayerTypeInComboBox = strParts3(intLoop2).Trim Then
                                                    Dim strParts2() As String = strComboBoxItems.Split(CChar(","))
                                                    If strParts2(0).Trim = colPlatedDrillLayerNames(0) Then
                                                        ' Setting SelectedIndex raises SelectedIndexChanged,
                                                        ' so an auto-selection is recorded exactly like a
                                                        ' user choice and is removed from the other combos.
                                                        cbo.SelectedIndex = intLoop
                                                        Exit For
                                                    End If
                                                End If
                                            Next

                                        Else
                                            If strLayerTypeInComboBox = strLayerType Then
                                                ' found the matching drill layer type.  There is only one.  Select it.
                                                cbo.SelectedIndex = intLoop
                                                Exit For
                                            End If
                                        End If
                                    End If

                                Case "NTH"
                                    If intNumberOfNonPlatedDrillLayers = 1 Then  '  One nonplated layer
                                        If Not strLayerType.IndexOf(CChar(",")) = -1 Then
                                            Dim strParts3() As String = strLayerType.Split(CChar(","))
                                            Dim intUpperBound As Integer = strParts3.GetUpperBound(0)
                                            For intLoop2 = 0 To intUpperBound
                                                If strLayerTypeInComboBox = strParts3(intLoop2).Trim Then
                                                    Dim strParts2() As String = strComboBoxItems.Split(CChar(","))
                                                    If strParts2(0).Trim = colNonPlatedDrillLayerNames(0) Then
                                                        cbo.SelectedIndex = intLoop
                                                        Exit For
                                                    End If
                                                End If
                                            Next

                                        Else
                                            If strLayerTypeInComboBox = strLayerType Then
                                                ' found the matching drill layer type.  There is only one.  Select it.
                                                cbo.SelectedIndex = intLoop
                                                Exit For
                                            End If
                                        End If
                                    End If

                                Case Else ' All other layer types.  Could have multiple items of the same layer type
                                    ' A comma in strLayerType means several accepted types; a
                                    ' match with any one of them selects the item.
                                    If Not strLayerType.IndexOf(CChar(",")) = -1 Then
                                        Dim strParts3() As String = strLayerType.Split(CChar(","))
                                        Dim intUpperBound As Integer = strParts3.GetUpperBound(0)
                                        For intLoop2 = 0 To intUpperBound
                                            If strLayerTypeInComboBox = strParts3(intLoop2).Trim Then
                                                cbo.SelectedIndex = intLoop
                                                Exit For
                                            End If
                                        Next

                                    Else
                                        If strLayerTypeInComboBox = strLayerType Then
                                            ' found the matching drill layer type.  There is only one.  Select it.
                                            cbo.SelectedIndex = intLoop
                                            Exit For
                                        End If
                                    End If
                            End Select
                        End If
                    Next
                End If
            End If
        Next

    End Sub
    ''' <summary>
    ''' Stores the run mode, stop point and title in the base-class properties, then builds the
    ''' step.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()

    End Sub
    ''' <summary>
    ''' Rebuilds the step from scratch, and the order matters. The row controls must exist before
    ''' the lists fill them, and the layer list must be loaded before the combos are populated and
    ''' colours are looked up.
    ''' </summary>
    Private Sub PerformCheck()
        DrawControls()
        cstructLayerInfo = BuildLayerInfoCollection()
        ' Starts in combo mode. If the option was already checked, setting Checked raises no
        ' event, so the direct call makes sure the new rows get the right enabled state.
        optLayerName.Checked = True
        DetermineControlEnableStatus("optLayerName")

        ProcessF10LayerNames() ' Populates the array of layer names and numbers in cstrLayerNames
        ' When the spec expects non-plated holes but the viewer has no NTH layer, one is added,
        ' and the list is read again so it includes the new layer.
        If blnContainsNonPlatedThroughHoles Then
            AddMissingNTHLayer(cstrLayerNames)
            ProcessF10LayerNames() ' Populates the array of layer names and numbers in cstrLayerNames
        End If
        'Note that PopulateComboBoxes just populates the values into the combo boxes.  It does not select an item.
        PopulateLayerNameComboBoxes(cstrLayerNames)

        'Then, get the color palette values so we can display the appropriate colors when the user sets each layer
        cstrColorPalette = GetRGBColorPalette()
        'Next, we get the color values assigned to each layer
        cstrLayerColorIndex = GetLayerColorIndecies()
        'Finally, we update the DFMStatus for the Form
        DFMStatus = DetermineDFMStatus()

        WF_DFMResults("Yes", "")
    End Sub
    ''' <summary>
    ''' Rebuilds one row per spec role: a label, a Set button, a checkbox and a combo, each named by
    ''' its prefix plus the role name without spaces. For example, "Top Copper" gives lblTopCopper,
    ''' btnSetTopCopper, chkTopCopper and cboTopCopper. The handlers recover the role from these
    ''' names, so the prefixes must keep their lengths.
    ''' </summary>
    Private Sub DrawControls()
        pnlBottom.Hide()
        pnlBottom.SuspendLayout()
        ' Disposing a child removes it from pnlBottom.Controls, so the loop runs from the end to
        ' keep the indexes valid.
        For intIndex As Integer = pnlBottom.Controls.Count - 1 To 0 Step -1
            pnlBottom.Controls(intIndex).Dispose()
        Next
        If pnlBottom.Controls.Count <> 0 Then pnlBottom.Controls.Clear()

        strSelectedSpec = GetSelectedSpec()
        If cstrDrillRoutSpecs.Count Then cstrDrillRoutSpecs.Clear()
        cstrDrillRoutSpecs = GetDrillRoutSpecs()
        Dim strParts() As String
        Dim strPropertyName As String
        Dim strPropertyValue As String

        For Each strDrillRoutSpec As String In cstrDrillRoutSpecs
            ' Each entry is "Name=Value"; any value other than TRUE (in any case) sets the flag to
            ' False.
            strParts = strDrillRoutSpec.Split(CChar("="))
            strPropertyName = strParts(0).Trim
            Select Case strPropertyName
                Case "ContainsPlatedThroughHoles"
                    strPropertyValue = strParts(1).Trim.ToUpper
                    Select Case strPropertyValue
                        Case "TRUE"
                            blnContainsPlatedThroughHoles = True
                        Case Else
                            blnContainsPlatedThroughHoles = False
                    End Select

                Case "ContainsNonPlatedThroughHoles"
                    strPropertyValue = strParts(1).Trim.ToUpper
                    Select Case strPropertyValue
                        Case "TRUE"
                            blnContainsNonPlatedThroughHoles = True
                        Case Else
                            blnContainsNonPlatedThroughHoles = False
                    End Select

                Case "ContainsPlatedInternalRouts"
                    strPropertyValue = strParts(1).Trim.ToUpper
                    Select Case strPropertyValue
                        Case "TRUE"
                            blnContainsPlatedInternalRouts = True
                        Case Else
                            blnContainsPlatedInternalRouts = False
                    End Select

                Case "ContainsNonPlatedInternalRouts"
                    strPropertyValue = strParts(1).Trim.ToUpper
                    Select Case strPropertyValue
                        Case "TRUE"
                            blnContainsNonPlatedInternalRouts = True
                        Case Else
                            blnContainsNonPlatedInternalRouts = False
                    End Select

            End Select
        Next


        'Next, use that value to get names
        Dim cLayerNames As New Collection(Of String)
        cLayerNames = GetLayerNames(strSelectedSpec)

        If cLayerNames.Count Then


            ' Rows are GROUP_SPACE (25) pixels apart, so row i's label top is 3 + 25·i; row 2's
            ' label sits at 53.
            Dim LBL_HEIGHT As Int32 = 22
            Dim LBL_WIDTH As Int32 = 140
            Dim LBL_LEFT As Int32 = 7
            Dim LBL_TOP As Int32 = 3
            Dim BTN_HEIGHT As Int32 = 23
            Dim BTN_WIDTH As Int32 = 44
            Dim BTN_LEFT As Int32 = 154
            Dim BTN_TOP As Int32 = 3
            Dim CHK_HEIGHT As Int32 = 14
            Dim CHK_WIDTH As Int32 = 15
            Dim CHK_LEFT As Int32 = 205
            Dim CHK_TOP As Int32 = 8
            Dim CBO_HEIGHT As Int32 = 21
            Dim CBO_WIDTH As Int32 = 160
            Dim CBO_LEFT As Int32 = 226
            Dim CBO_TOP As Int32 = 5
            Dim GROUP_SPACE As Int32 = 25

            Dim strName As String = ""

            For intLoop = 0 To cLayerNames.Count - 1
                Dim lbl As New Label
                lbl.Name = "lbl" & cLayerNames(intLoop).Replace(" ", "")
                lbl.Parent = pnlBottom
                lbl.Left = LBL_LEFT
                lbl.Height = LBL_HEIGHT
                lbl.Width = LBL_WIDTH
                lbl.Top = LBL_TOP + (intLoop * GROUP_SPACE)
                lbl.ForeColor = SystemColors.ControlText

                ' Sets the background colour by role; any role not listed, outline and copper
                ' included, is shown in red.
                Select Case lbl.Name
                    Case "lblPlatedDrills"
                        lbl.BackColor = Color.PaleGoldenrod
                    Case "lblNonPlatedDrills"
                        lbl.BackColor = Color.PaleTurquoise
                    Case "lblPlatedInternalRouts"
                        lbl.BackColor = Color.AliceBlue
                    Case "lblNonPlatedInternalRouts"
                        lbl.BackColor = Color.BlanchedAlmond
                    Case "lblTopSilkScreen", "lblBottomSilkScreen"
                        lbl.BackColor = Color.White
                    Case "lblTopSolderMask", "lblBottomSolderMask"
                        lbl.BackColor = Color.FromArgb(192, 255, 192) ' These are solder mask layers
                    Case Else
                        lbl.BackColor = Color.FromArgb(255, 192, 192) ' Highlight in Red
                End Select
                lbl.Text = cLayerNames(intLoop)
                lbl.TextAlign = ContentAlignment.MiddleCenter

                Dim btn As New Button
                btn.Name = "btnSet" & cLayerNames(intLoop).Replace(" ", "")
                btn.Parent = pnlBottom
                btn.Left = BTN_LEFT
                btn.Height = BTN_HEIGHT
                btn.Width = BTN_WIDTH
                btn.Top = BTN_TOP + (intLoop * GROUP_SPACE)
                btn.Text = "Set"
                btn.TextAlign = ContentAlignment.MiddleCenter
                btn.UseVisualStyleBackColor = True
                AddHandler btn.Click, AddressOf btnSet_Click

                Dim chk As New CheckBox
                chk.Name = "chk" & cLayerNames(intLoop).Replace(" ", "")
                chk.Parent = pnlBottom
                chk.Left = CHK_LEFT
                chk.Height = CHK_HEIGHT
                chk.Width = CHK_WIDTH
                chk.Top = CHK_TOP + (intLoop * GROUP_SPACE)
                chk.Checked = False
                chk.UseVisualStyleBackColor = True
                AddHandler chk.Click, AddressOf chkCB_Click

                Dim cbo As New ComboBox
                cbo.Name = "cbo" & cLayerNames(intLoop).Replace(" ", "")
                cbo.Parent = pnlBottom
                cbo.Left = CBO_LEFT
                cbo.Height = CBO_HEIGHT
                cbo.Width = CBO_WIDTH
                cbo.Top = CBO_TOP + (intLoop * GROUP_SPACE)
                cbo.MaxDropDownItems = 15
                cbo.DropDownWidth = 300
                ' DropDownList allows only listed items, so a combo's text is always one of its
                ' items or empty.
                cbo.DropDownStyle = ComboBoxStyle.DropDownList
                AddHandler cbo.Click, AddressOf cboCB_Click
                AddHandler cbo.SelectedIndexChanged, AddressOf cboCB_SelectedIndexChanged

            Next
        End If
        pnlBottom.ResumeLayout()
        pnlBottom.Show()
    End Sub

    ''' <summary>
    ''' Builds one blank LayerInfo per spec role, in spec order. Names are spaced as in
    ''' DrawControls, F10LayerNumber runs 1, 2, 3, ..., and all other fields stay empty, with the
    ''' colour White, until the role is identified.
    ''' </summary>
    Private Function BuildLayerInfoCollection() As Collection(Of LayerInfo)
        Dim colLayerInfo As New Collection(Of LayerInfo)

        strSelectedSpec = GetSelectedSpec()

        Dim cLayerNames As New Collection(Of String)

        cLayerNames = GetLayerNames(strSelectedSpec)

        If cLayerNames.Count Then
            Dim intF10LayerNumber As Integer = 0
            Dim tempStruct As LayerInfo
            For intLoop = 0 To cLayerNames.Count - 1
                strNext = cLayerNames(intLoop)
                tempStruct = New LayerInfo
                tempStruct.IdentifyBy = ""
                tempStruct.LayerName = strNext.Replace(" ", "")
                tempStruct.BoardLayerNumber = ""
                intF10LayerNumber += 1
                tempStruct.F10LayerNumber = intF10LayerNumber.ToString
                tempStruct.LayerPolarity = ""
                tempStruct.LayerType = ""
                tempStruct.LayerScratch = ""
                tempStruct.LayerRGBColor = Color.White
                colLayerInfo.Add(tempStruct)
            Next
        End If

        Return colLayerInfo
    End Function

    ''' <summary>
    ''' Set-button mode enables the buttons and disables the combos; combo mode does the reverse.
    ''' Checkboxes stay enabled in both modes, and an unknown name changes nothing.
    ''' </summary>
    Private Sub DetermineControlEnableStatus(ByVal strRadioButtonName As String)
        Dim ctl_temp As Control = Nothing
        Dim btn_temp As Button = Nothing
        Dim chk_temp As CheckBox = Nothing
        Dim cbo_temp As ComboBox = Nothing
        Select Case strRadioButtonName
            Case "optVisibleInVMEZ"
                For Each ctl_temp In pnlBottom.Controls
                    Select Case ctl_temp.GetType.Name
                        Case "Button"
                            btn_temp = CType(ctl_temp, Button)
                            btn_temp.Enabled = True
                        Case "CheckBox"
                            chk_temp = CType(ctl_temp, CheckBox)
                            chk_temp.Enabled = True
                        Case "ComboBox"
                            cbo_temp = CType(ctl_temp, ComboBox)
                            cbo_temp.Enabled = False
                    End Select
                Next
            Case "optLayerName"
                For Each ctl_temp In pnlBottom.Controls
                    Select Case ctl_temp.GetType.Name
                        Case "Button"
                            btn_temp = CType(ctl_temp, Button)
                            btn_temp.Enabled = False
                        Case "CheckBox"
                            chk_temp = CType(ctl_temp, CheckBox)
                            chk_temp.Enabled = True
                        Case "ComboBox"
                            cbo_temp = CType(ctl_temp, ComboBox)
                            cbo_temp.Enabled = True
                    End Select
                Next
        End Select
    End Sub

    ''' <summary>
    ''' The reply lands in cstrLayerNames through ProcessDFMResults.
    ''' </summary>
    Private Sub GetF10LayerNames()
        WF_DFMResults("", "GetF10LayerNames")
    End Sub

    ''' <summary>
    ''' Returns the field that ProcessDFMResults has just refilled; PerformCheck assigns it back to
    ''' the same field.
    ''' </summary>
    Private Function GetRGBColorPalette() As Collection(Of String)
        WF_DFMResults("", "GetRGBColorPalette")
        Return cstrColorPalette
    End Function

    Private Function GetLayerColorIndecies() As Collection(Of String)
        WF_DFMResults("", "GetLayerColors, All") 'Returns the integer code that corresponds to a RGB color included in cstrColorPalette
        Return cstrLayerColorIndex
    End Function

    ''' <summary>
    ''' Maps a viewer layer number to its RGB colour. cstrLayerColorIndex gives a 1-based palette
    ''' index, and fields 1 to 3 of that palette line give R, G and B. For example, index 3 reads
    ''' cstrColorPalette(2).
    ''' </summary>
    Private Function GetColorFromRGBPalette(ByVal strLayerNumber As String) As Color
        Dim clrReturnColor As Color
        Dim strColor As String = ""
        Dim strR As String = ""
        Dim strG As String = ""
        Dim strB As String = ""
        Dim strF10LayerNo As String = ""
        For Each strNext In cstrLayerColorIndex
            ' First we get the parts of our string
            astrNextParts = strNext.Split(CChar(","))
            If astrNextParts(0).Trim = strLayerNumber Then
                ' Found the right layer number
                strF10LayerNo = astrNextParts(1).Trim
                Exit For
            End If
        Next


        'Next we use the color code we get back from the layer number to inspect
        'cstrRGBColors and pick up the appropriate color
        Dim intColor As Integer = 0
        ' If no pair matched, the empty string fails to convert, a message appears and intColor
        ' stays 0, which the range check below turns into Black.
        Try
            intColor = CInt(strF10LayerNo)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        If intColor > cstrColorPalette.Count OrElse intColor < 1 Then
            MessageBox.Show("Failed to get RGB color.  Layer number " & strLayerNumber & " does not exist in cstrColorPalette.", "Index Too High", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Color.Black
        End If
        strColor = cstrColorPalette(intColor - 1)
        ' Next, we need to parse the string.
        Dim strParts2() As String = strColor.Split(CChar(","))
        strR = strParts2(1).Trim
        strG = strParts2(2).Trim
        strB = strParts2(3).Trim
        Try
            ' A failed conversion shows a message and returns the default Color value.
            clrReturnColor = Color.FromArgb(CInt(strR), CInt(strG), CInt(strB))
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return clrReturnColor
    End Function

    ''' <summary>
    ''' Receives each viewer reply. The action is the text before the first comma of the command (or
    ''' the whole command if there is no comma), and the reply file is read into the matching field,
    ''' replacing its old contents. Other methods read those fields right after sending a command.
    ''' </summary>
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        Dim strVMEZAction As String = ""
        Dim strVMEZActionParts() As String
        If Not DoDFM_EventArgument.IndexOf(CChar(",")) = -1 Then
            strVMEZActionParts = DoDFM_EventArgument.Split(CChar(","))
            strVMEZAction = strVMEZActionParts(0).Trim
            ' The bin file path is remembered for the SaveBinFile case below.
            If strVMEZAction = "SaveBinFile" Then strInputFileName = strVMEZActionParts(1).Trim
        Else
            strVMEZAction = DoDFM_EventArgument
        End If

        Select Case strVMEZAction
            Case "GetUnits"
                Dim colTemp As New Collection(Of String)
                colTemp = ReadDFMResultsFile(strReturnedFromVMEZQ)
                strVMEZUnits = colTemp(0).Trim
                Select Case strVMEZUnits
                    Case "inch"
                        ' The viewer's "inch" is shortened to "in" before
                        ' SetBoardOutlineUsingWindowFrame compares it with
                        ' DFMRuleSetUnits_Geometry.
                        strVMEZUnits = "in"
                    Case Else
                        ' Do nothing
                End Select

            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ) ' This returns the names of the layers currently used via ViewMasterEZ
            Case "GetDrillInfo"
                If cstrDrillInfo.Count <> 0 Then cstrDrillInfo.Clear()
                cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ) ' This returns the number of elements per layer
            Case "GetElementCounts"
                If cstrElementCounts.Count <> 0 Then cstrElementCounts.Clear()
                cstrElementCounts = ReadDFMResultsFile(strReturnedFromVMEZQ) ' This returns the number of elements per layer
            Case "GetRGBColorPalette"
                If cstrColorPalette.Count <> 0 Then cstrColorPalette.Clear()
                cstrColorPalette = ReadDFMResultsFile(strReturnedFromVMEZQ) ' This returns the collection of names of the RGB colors.
                WF_DFMResults("Yes", "")
            Case "GetLayerColors"
                If cstrLayerColorIndex.Count <> 0 Then cstrLayerColorIndex.Clear()
                cstrLayerColorIndex = ReadDFMResultsFile(strReturnedFromVMEZQ) ' This returns the collection of names of the RGB colors.
                WF_DFMResults("Yes", "")
            Case "SaveBinFile"
                ' The original backup must stay whole. Every other saved bin is split by
                ' SaveSplitBinaryFiles, and then the combined file is deleted.
                If blnSavingOriginalBinFile Then Exit Sub
                SaveSplitBinaryFiles(strInputFileName)
                Try
                    File.Delete(strInputFileName)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try
                WF_DFMResults("Yes", "")
            Case "GetDimensions"
                If cstrDimensionInfo.Count <> 0 Then cstrDimensionInfo.Clear()
                cstrDimensionInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetLayerVisibility"
                If cstrDFMResults.Count <> 0 Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
        End Select
    End Sub

    ''' <summary>
    ''' Searches the collection by role key. A miss returns the default structure, whose Nothing
    ''' LayerName callers test against "".
    ''' </summary>
    Private Function GetLayerInfo(ByVal strLayerName As String) As LayerInfo
        Dim structReturnedLayerInfo As New LayerInfo
        structReturnedLayerInfo = Nothing
        For Each structCurrentLayerInfo In cstructLayerInfo
            If structCurrentLayerInfo.LayerName = strLayerName Then Return structCurrentLayerInfo
        Next
        Return structReturnedLayerInfo
    End Function

    ''' <summary>
    ''' Overwrites the entry with the same LayerName in place, so the order is kept. It returns
    ''' "OK", or an error text when no entry has that name, in which case nothing is added.
    ''' </summary>
    Private Function ReplaceLayerInfoStructureInCollection(ByVal structLInfo As LayerInfo) As String
        ReplaceLayerInfoStructureInCollection = "OK"

        Dim structTempLInfo As LayerInfo

        Dim blnFound As Boolean = False

        ' Set boolean variable True if we find a match in the collection

        For intLoop = 0 To cstructLayerInfo.Count - 1
            structTempLInfo = cstructLayerInfo(intLoop)
            If structTempLInfo.LayerName = structLInfo.LayerName Then
                cstructLayerInfo(intLoop) = structLInfo
                blnFound = True
                Exit For
            End If
        Next

        If Not blnFound Then
            ReplaceLayerInfoStructureInCollection = "Could not find a ""LayerInfo"" structure for " & structLInfo.LayerName
        End If
    End Function


    ''' <summary>
    ''' The type, polarity and scratch lookups share one pattern: find the cstrLayerNames entry
    ''' whose field 0 equals the number and return field 2, 3 or 4, or "" when none matches.
    ''' </summary>
    Private Function GetLayerType(ByVal strLayerNumber As String) As String

        'We now have an ArrayList of strings in memory.  Next we parse out the info we want
        Dim strCurrentLayer As String
        Dim strReturnValue As String = ""
        If cstrLayerNames.Count Then
            strCurrentLayer = ""
            For Each strNext In cstrLayerNames
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                strCurrentLayer = astrNextParts(0).Trim
                If strCurrentLayer = strLayerNumber Then
                    strReturnValue = astrNextParts(2).Trim
                    Exit For
                End If
            Next
        End If
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Returns field 3 of the matching entry, e.g. "Positive".
    ''' </summary>
    Private Function GetLayerPolarity(ByVal strLayerNumber As String) As String

        'We now have an ArrayList of strings in memory.  Next we parse out the info we want
        Dim strCurrentLayer As String
        Dim strReturnValue As String = ""
        If cstrLayerNames.Count Then
            strCurrentLayer = ""
            For Each strNext In cstrLayerNames
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                strCurrentLayer = astrNextParts(0).Trim
                If strCurrentLayer = strLayerNumber Then
                    strReturnValue = astrNextParts(3).Trim
                    Exit For
                End If
            Next
        End If
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Returns field 4 of the matching entry, e.g. "Paint".
    ''' </summary>
    Private Function GetLayerScratch(ByVal strLayerNumber As String) As String

        'We now have an ArrayList of strings in memory.  Next we parse out the info we want
        Dim strCurrentLayer As String
        Dim strReturnValue As String = ""
        If cstrLayerNames.Count Then
            strCurrentLayer = ""
            For Each strNext In cstrLayerNames
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                strCurrentLayer = astrNextParts(0).Trim
                If strCurrentLayer = strLayerNumber Then
                    strReturnValue = astrNextParts(4).Trim
                    Exit For
                End If
            Next
        End If
        Return strReturnValue
    End Function

    ''' <summary>
    ''' Refreshes cstrLayerNames. An empty list means no data is loaded; that is reported to the
    ''' user and returned as "No Data Loaded", and otherwise "OK" is returned.
    ''' </summary>
    Private Function ProcessF10LayerNames() As String
        'Must be done AFTER initializing stack info above
        'First we get the layer names defined in ViewMasterEZ
        WF_DFMResults("", "GetF10LayerNames") 'This returns layer numbers, names, and types in a FileMaker part file that is no longer saved
        ' If cLayerNames.Count = 0, tell the user that no data is loaded in ViewMaster and exit procedure
        If cstrLayerNames.Count = 0 Then
            MessageBox.Show("No data loaded in ViewMasterEZ." & vbCrLf & vbCrLf & _
                            "Please load your PCB data and begin again.", _
                            "No Data Loaded", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "No Data Loaded"
        End If
        Return "OK"
    End Function

    ''' <summary>
    ''' When no layer has type NTH, asks the viewer to add a NonPlatedDrills layer numbered one past
    ''' the last list entry. A last entry of "12, ..." sends "SetLayer, 13, 13, NonPlatedDrills,
    ''' NTH". The parameter shadows the field of the same name, and the caller re-reads the list
    ''' afterwards.
    ''' </summary>
    Private Sub AddMissingNTHLayer(ByVal cstrLayerNames As Collection(Of String))
        Dim strLayerNumber As String = ""
        Dim strF10LayerNumber As String = ""
        Dim strLayerName As String = ""
        Dim strLayerType As String = ""
        Dim strLayerPolarity As String = ""
        Dim strLayerScratch As String = ""
        Dim blnNTHLayerFound As Boolean = False
        For Each strLayer As String In cstrLayerNames
            ' First we get the parts of our string
            Dim astrLayerParts() As String = strLayer.Split(CChar(","))
            strLayerType = astrLayerParts(2).Trim
            If strLayerType = "NTH" Then
                blnNTHLayerFound = True
                Exit For
            End If
        Next

        If Not blnNTHLayerFound AndAlso cstrLayerNames.Count <> 0 Then
            Dim strMaxLayer As String = cstrLayerNames(cstrLayerNames.Count - 1)
            Dim strParts2() As String = strMaxLayer.Split(CChar(","))
            strLayerNumber = strParts2(0).Trim
            Dim intMaxLayerNumber As Integer = -1
            Try
                intMaxLayerNumber = CInt(strLayerNumber)
                intMaxLayerNumber += 1
                strLayerName = "NonPlatedDrills"
                strLayerNumber = intMaxLayerNumber.ToString
                strF10LayerNumber = strLayerNumber
                strLayerPolarity = "Positive"
                strLayerType = "NTH"
                WF_DFMResults("", "SetLayer, " & strLayerNumber & ", " & _
                             strF10LayerNumber & ", " & _
                             strLayerName & ", " & _
                             strLayerType)

            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

        End If

    End Sub

    ''' <summary>
    ''' Refills every combo with one item per viewer layer, formatted "L&lt;number&gt;, &lt;name&gt;
    ''' (&lt;type&gt;) &lt;polarity&gt;&lt;scratch&gt;", e.g. "L3, top (CPU) PP". Positive/Negative
    ''' and Paint/Scratch are shortened to one letter; any other values are kept as they are.
    ''' </summary>
    Private Sub PopulateLayerNameComboBoxes(ByVal cstrLayerNames As Collection(Of String))
        ' Finally we add the ComboBox items we just read to the appropriate ComboBoxes so the user can select the appropriate layer
        ' Also do not forget, we need to remove any items that have already been selected. No layer should appear in more than one set.
        Dim cboOutsideDFM As ComboBox
        Dim strSaveSelectedItemLayerNumber As String = ""
        For Each ctlTemp As Control In pnlBottom.Controls
            If ctlTemp.GetType.Name = "ComboBox" Then
                cboOutsideDFM = CType(ctlTemp, ComboBox)
                ' The previous choice is restored by text when an identical item still exists.
                ' Setting SelectedItem raises SelectedIndexChanged, which re-runs the
                ' identification for that role.
                strSaveSelectedItemLayerNumber = cboOutsideDFM.Text
                If cboOutsideDFM.Items.Count <> 0 Then cboOutsideDFM.Items.Clear()

                Dim strNext As String = ""
                Dim astrNextParts() As String
                Dim strLayerNumber As String = ""
                Dim strLayerName As String = ""
                Dim strLayerType As String = ""
                Dim strLayerPolarity As String = ""
                Dim strLayerScratch As String = ""
                For Each strNext In cstrLayerNames
                    ' First we get the parts of our string
                    astrNextParts = strNext.Split(CChar(","))
                    strLayerNumber = astrNextParts(0).Trim
                    strLayerName = astrNextParts(1).Trim
                    strLayerType = astrNextParts(2).Trim
                    strLayerPolarity = astrNextParts(3).Trim
                    Select Case strLayerPolarity
                        Case "Positive"
                            strLayerPolarity = "P"
                        Case "Negative"
                            strLayerPolarity = "N"
                    End Select
                    strLayerScratch = astrNextParts(4).Trim
                    Select Case strLayerScratch
                        Case "Paint"
                            strLayerScratch = "P"
                        Case "Scratch"
                            strLayerScratch = "S"
                    End Select
                    cboOutsideDFM.Items.Add("L" & strLayerNumber & ", " & strLayerName & " (" & strLayerType & ") " & strLayerPolarity & strLayerScratch)
                Next

                If strSaveSelectedItemLayerNumber <> "" Then
                    If Not cboOutsideDFM.Items.IndexOf(strSaveSelectedItemLayerNumber) = -1 Then
                        cboOutsideDFM.SelectedItem = strSaveSelectedItemLayerNumber
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Formats a colour as "R, G, B"; White gives "255, 255, 255".
    ''' </summary>
    Private Function GetRGBString(ByVal clrColor As Color) As String
        Dim strR As String = clrColor.R.ToString
        Dim strG As String = clrColor.G.ToString
        Dim strB As String = clrColor.B.ToString
        Return strR & ", " & strG & ", " & strB
    End Function

    ''' <summary>
    ''' Saves elements for the Set-button path to TempDirectory\&lt;role&gt;.bin: the selected
    ''' elements if any are selected, otherwise everything visible. It returns a status word, where
    ''' "Cancel" means the user refused a selection spread over several layers.
    ''' </summary>
    Private Function SaveSelectedOrVisible(ByVal strLyrName As String) As String

        Dim strLayerName As String = TempDirectory & "\" & strLyrName & ".bin"

        'Now that we have the board outline identified, we need to get the correct board outline layer
        'first, we query the data for selected layers and save selected entities off to the BoardOutline.bin file
        WF_DFMResults("No", "GetElementCounts, False, True, All")
        If cstrElementCounts.Count Then 'selected elements
            Dim blnMultipleLayersSelected As Boolean = False
            Dim intSelectedLayerCount As Integer = 0
            Dim strLastSelectedLayerNumber As String = ""
            For Each strNext In cstrElementCounts
                ' First we get the parts of our string
                astrNextParts = strNext.Split(CChar(","))
                ' Each element-count line starts with "<layer>:...", and the part before ":" is
                ' the layer number; a second distinct number means the selection spans several
                ' layers.
                Dim strSelectedLayerName As String = astrNextParts(0).Trim
                Dim astrParts() As String = strSelectedLayerName.Split(CChar(":"))
                Dim strFoundLayerNumber As String = astrParts(0).Trim
                If strLastSelectedLayerNumber = "" Then
                    strLastSelectedLayerNumber = strFoundLayerNumber
                Else
                    If Not strFoundLayerNumber = strLastSelectedLayerNumber Then
                        blnMultipleLayersSelected = True
                        Exit For
                    End If
                End If
            Next
            If blnMultipleLayersSelected Then
                Select Case MessageBox.Show("Warning:" & vbCrLf & vbCrLf & _
                    "There are selected elements on more than one layer." & vbCrLf & _
                    "Are you sure you want to assign the selected elements to the ""Board Outline""?", _
                    "Multiple Layer Selection", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    Case DialogResult.Yes
                        WF_DFMResults("No", "SaveBinFile, " & strLayerName & ", Selected, True, All")
                        Return "MultipleLayerSelectionsSaved"
                    Case DialogResult.No
                        WF_DFMResults("Yes", "")
                        ' Declining disables Next and marks the step unresolved.
                        SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
                        DFMStatus = "Question"
                        Return "Cancel"
                End Select
            Else ' only on layer selected
                WF_DFMResults("No", "SaveBinFile, " & strLayerName & ", Selected, True, All")
                Return "SingleLayerSelectionSaved"
            End If
        Else 'No selected elements
            WF_DFMResults("No", "SaveBinFile, " & strLayerName & ", Visible, True, All")
            Return "VisibleSaved"
        End If

        Return "UnexpectedEnd"
    End Function

    ''' <summary>
    ''' Saves each chosen layer's data to TempDirectory\&lt;role&gt;.bin; cboTopCopper showing "L3,
    ''' ..." saves layer 3 to TopCopper.bin. Combos with nothing chosen are skipped, and the cursor
    ''' is restored in Finally even if a save throws.
    ''' </summary>
    Private Sub SaveFilesSelectedByLayerName()
        Dim cbo As ComboBox = Nothing
        Dim strLayerNumber As String = ""
        Dim strLayerName As String = ""
        Dim strBinaryFilePath As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            For Each B As Control In pnlBottom.Controls
                If B.GetType.Name = "ComboBox" Then
                    cbo = CType(B, ComboBox)
                    If Not cbo.SelectedIndex = -1 Then
                        strNext = cbo.SelectedItem.ToString
                        astrNextParts = strNext.Split(CChar(","))
                        strLayerNumber = astrNextParts(0).Trim.Substring(1)
                        strLayerName = cbo.Name.Substring(3)
                        strBinaryFilePath = TempDirectory & "\" & strLayerName & ".bin"
                        WF_DFMResults("", "SaveBinFile, " & strBinaryFilePath & ", All, True, " & strLayerNumber)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns OK only if every visible checkbox is ticked; the first unticked one makes the status
    ''' Question. Next is enabled on OK, but this method does not disable it on Question.
    ''' </summary>
    Public Overrides Function DetermineDFMStatus() As String
        DFMStatus = "OK"
        Dim chk As CheckBox
        For Each b As Control In pnlBottom.Controls
            If b.GetType.Name = "CheckBox" Then
                chk = CType(b, CheckBox)
                If chk.Visible Then
                    If chk.CheckState = CheckState.Unchecked Then
                        DFMStatus = "Question"
                        Exit For
                    End If
                End If
            End If
        Next
        If DFMStatus = "OK" Then SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
        Return DFMStatus
    End Function

    ''' <summary>
    ''' Writes the step's results into the form XML. It first saves the bin files for the combo
    ''' choices. It then writes a DFMRules/Identify_Layers section with one Layer per LayerInfo and
    ''' a DFMForms/Identify_Layers section with the mode and one row per visible checkbox. The whole
    ''' document is handed back through the SaveXMZFile property as "formName|xml".
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        SaveFilesSelectedByLayerName()
        '====================================================================
        Dim strLayerName As String = ""
        Dim XMZ_Doc As New System.Xml.XmlDocument
        XMZ_Doc = GetXMLDocument(XMZFormName)

        ' Get the actual data here
        Dim strNumberOfBoardLayers As String = ""

        Dim xmlElementNumberOfBoardLayers As System.Xml.XmlNode = XMLReportFile.GetXMLNode(XMZ_Doc, "DFMRules, General_PCB_Info, NumberOfBoardLayers")
        strNumberOfBoardLayers = xmlElementNumberOfBoardLayers.InnerText

        ' Setup the parts of the file first
        Dim xmlElementIdentifyLayersDFMRules As System.Xml.XmlNode = XMLReportFile.GetXMLNode(XMZ_Doc, "DFMRules, Identify_Layers")
        ' A section is rewritten only when the lookup returns a node other than the document root;
        ' its existing children are removed first so repeated saves don't duplicate layers.
        If xmlElementIdentifyLayersDFMRules IsNot XMZ_Doc.DocumentElement Then
            ' We do not need IdentifyBy, LayersIdentified, Layers
            ' If the node exists already, remove all of its children before adding
            If xmlElementIdentifyLayersDFMRules.HasChildNodes Then xmlElementIdentifyLayersDFMRules.RemoveAll()

            ' Add the file parts from here down

            Dim colTemp As New Collection(Of String)
            Dim structTemp As LayerInfo
            For Each structTemp In cstructLayerInfo
                XMZ_Doc = AddLayerNodeToParentNode(XMZ_Doc, xmlElementIdentifyLayersDFMRules, structTemp)
            Next
        End If

        Dim xmlElementIdentifyLayers As System.Xml.XmlNode = XMLReportFile.GetXMLNode(XMZ_Doc, "DFMForms, Identify_Layers")
        If xmlElementIdentifyLayers IsNot XMZ_Doc.DocumentElement Then
            ' If the node exists already, remove all of its children before adding
            If xmlElementIdentifyLayers.HasChildNodes Then xmlElementIdentifyLayers.RemoveAll()

            ' Add the file parts from here down

            Dim xmlElementIdentifyBy As XmlElement = XMZ_Doc.CreateElement("IdentifyBy")
            If optVisibleInVMEZ.Checked Then
                xmlElementIdentifyBy.InnerText = "Using ViewMasterEZ"
            Else
                xmlElementIdentifyBy.InnerText = "Layer Name"
            End If
            xmlElementIdentifyLayers.AppendChild(xmlElementIdentifyBy)

            ' Set up the layers here
            ' First we create the base node to hold the layer data

            Dim strControlName As String = ""
            ' Each row pairs a checkbox with the combo that has the same role suffix;
            ' ComboBox_Text is the shown item text, which is empty when nothing was chosen.
            For Each B As Control In pnlBottom.Controls
                If B.GetType.Name = "CheckBox" Then
                    Dim chk As CheckBox = CType(B, CheckBox)
                    If chk.Visible Then
                        Dim xmlElementLayer As XmlElement = XMZ_Doc.CreateElement("Layer")
                        Dim xmlElementLayerName As XmlElement = XMZ_Doc.CreateElement("Name")
                        strControlName = chk.Name.Substring(3)
                        xmlElementLayerName.InnerText = strControlName
                        xmlElementLayer.AppendChild(xmlElementLayerName)

                        Dim xmlElementNumber As XmlElement = XMZ_Doc.CreateElement("LayerIdentified")
                        If chk.Checked Then
                            xmlElementNumber.InnerText = "Yes"
                        Else
                            xmlElementNumber.InnerText = "No"
                        End If
                        xmlElementLayer.AppendChild(xmlElementNumber)

                        Dim xmlElementComboBoxText As XmlElement = XMZ_Doc.CreateElement("ComboBox_Text")
                        Dim cbo As ComboBox = Nothing
                        For Each ctlTemp As Control In pnlBottom.Controls
                            If ctlTemp.GetType.Name = "ComboBox" Then
                                cbo = CType(ctlTemp, ComboBox)
                                If cbo.Name.Substring(3) = strControlName Then
                                    xmlElementComboBoxText.InnerText = cbo.Text
                                End If
                            End If
                        Next
                        xmlElementLayer.AppendChild(xmlElementComboBoxText)
                        xmlElementIdentifyLayers.AppendChild(xmlElementLayer)
                    End If
                End If
            Next
        End If
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & XMZ_Doc.InnerXml)
    End Sub

    ' Doc: a reference to the XmlDocument that will represent our DFMReport
    ' xmlParentNode: The node that will contain the next Layer element
    ' structLI: LayerInfo structure holding all custom data for this layer 

    Private Function AddLayerNodeToParentNode(ByVal Doc As XmlDocument, ByVal xmlParentNode As System.Xml.XmlNode, ByVal structLI As LayerInfo) As System.Xml.XmlDocument
        Dim xmlElementLayer As XmlElement = Doc.CreateElement("Layer")

        Dim xmlElementLayerName As XmlElement = Doc.CreateElement("LayerName")
        xmlElementLayerName.InnerText = structLI.LayerName
        xmlElementLayer.AppendChild(xmlElementLayerName)

        Dim xmlElementBoardLayerNumber As XmlElement = Doc.CreateElement("BoardLayerNumber")
        xmlElementBoardLayerNumber.InnerText = structLI.BoardLayerNumber
        xmlElementLayer.AppendChild(xmlElementBoardLayerNumber)

        Dim xmlElementF10LayerNumber As XmlElement = Doc.CreateElement("F10LayerNumber")
        xmlElementF10LayerNumber.InnerText = structLI.F10LayerNumber
        xmlElementLayer.AppendChild(xmlElementF10LayerNumber)

        Dim xmlElementLayerType As XmlElement = Doc.CreateElement("LayerType")
        xmlElementLayerType.InnerText = structLI.LayerType
        xmlElementLayer.AppendChild(xmlElementLayerType)

        Dim xmlElementLayerPolarity As XmlElement = Doc.CreateElement("LayerPolarity")
        If structLI.LayerPolarity = "" Then
            xmlElementLayerPolarity.InnerText = "Positive"
        Else
            xmlElementLayerPolarity.InnerText = structLI.LayerPolarity
        End If
        xmlElementLayer.AppendChild(xmlElementLayerPolarity)

        Dim xmlElementLayerScratch As XmlElement = Doc.CreateElement("LayerScratch")
        xmlElementLayerScratch.InnerText = structLI.LayerScratch
        xmlElementLayer.AppendChild(xmlElementLayerScratch)

        Dim xmlElementLayerRGBColor As XmlElement = Doc.CreateElement("LayerRGBColor")
        xmlElementLayerRGBColor.InnerText = structLI.LayerRGBColor.R.ToString() & ", " & _
                                            structLI.LayerRGBColor.G.ToString() & ", " & _
                                            structLI.LayerRGBColor.B.ToString()
        xmlElementLayer.AppendChild(xmlElementLayerRGBColor)

        xmlParentNode.AppendChild(xmlElementLayer)
        Return Doc
    End Function

End Class
