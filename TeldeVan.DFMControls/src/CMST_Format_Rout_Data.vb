#Region " Imports "

Imports System.IO
Imports System.Data.SqlTypes
Imports System.Xml
Imports System.Collections.ObjectModel
Imports TeldeVan.WebDFM.WebComm

#End Region

''' <summary>
''' Wizard step that copies the board outline and internal rout layers to new layers, turns them
''' into rout paths with the chosen tool size, and builds a composite view and marker files in
''' TempDirectory. It writes tool totals into the Format_Rout_Data report node.
''' </summary>
Public Class CMST_Format_Rout_Data
    Inherits DFMUserControl

    Dim IsTrue As Integer = 1
    Dim IsFalse As Integer = 0

    ''' <summary>
    ''' 1-based number of the marker shown; 0 means none shown yet.
    ''' </summary>
    Dim intWarningNumber As Integer = 0
    Private strSelectedSpec As String = ""

    Dim blnMeLoadedAlready As Boolean = False

    Private cstrLayerNames As New Collection(Of String)
    Private cstrDrillRoutSpecs As New Collection(Of String)

    Dim blnContainsPlatedThroughHoles As Boolean = True ' Default to formatting data assuming that the board contains Plated Through Holes (PTH's)

    Dim blnContainsNonPlatedThroughHoles As Boolean = False ' By default, Non-PTH's on on a custom layer.
    Dim blnContainsPlatedInternalRouts As Boolean = False
    Dim blnContainsNonPlatedInternalRouts As Boolean = False

    Dim strRoutLayerNumber_BoardOutline As String = ""
    Dim intRoutLayerNumber_BoardOutline As Integer = 0   '    RB
    Dim strRoutLayerNumber_NonPlatedInternalRouts As String = ""
    Dim intRoutLayerNumber_NonPlatedInternalRouts As Integer = 0 '    RNI
    Dim strRoutLayerNumber_PlatedInternalRouts As String = ""
    Dim intRoutLayerNumber_PlatedInternalRouts As Integer = 0 '    RPI
    Dim strRoutLayerNumber_PCBView As String = "" ' Used to create a view of the PCB with the Rout layers and Top Copper.
    Dim intRoutLayerNumber_PCBView As Integer = 0 '
    Dim strLayerNumber_CompositeView As String = ""
    Dim intLayerNumber_CompositeView As Integer = 0

    ''' <summary>
    ''' Set before each conversion request; ProcessDFMResults uses it to pick the marker file name.
    ''' </summary>
    Dim strRoutLayerBeingProcessed As String = ""

    Dim strTempLayerNumber As String = ""
    Dim intTempLayerNumber As Integer = 0
    Private strTempFileName As String = ""

    Dim strToolDiameter As String = ""
    ''' <summary>
    ''' Each entry is a ready command built by BuildErrorMarkerCollection.
    ''' </summary>
    Private cstrErrorMarkers As New Collection(Of String)
    Private cstrLabelDetails As New Collection(Of String)

    Private cstrOriginalColorPallete As New Collection(Of String)
    Private strRGBOfIndex13 As String = ""
    Private strRGBOfIndex14 As String = ""
    Private cstrRoutInfo As New Collection(Of String)

#Region "User Control Routines"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub CMST_Format_Rout_Data_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

    Private Sub AddEventHandlers()
        AddHandler btnShowNext.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
        AddHandler btnAcceptResults.Click, AddressOf btnButton_Click

        AddHandler optPCBViewWithCutouts.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optCompositeView.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optBoardOutlinePath.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optNonPlatedInternalRouts.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optPlatedInternalRouts.CheckedChanged, AddressOf optRB_CheckedChanged

        AddHandler optDefault.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optSmallest.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optErrorMakers_Show.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optErrorMarkers_Hide.CheckedChanged, AddressOf optRB_CheckedChanged

    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        ' Process Button clicks.

        Dim btnButton As Button = sender
        ' Buttons are told apart by their Name property, so renaming a control in the designer
        ' stops its action here.
        Select Case btnButton.Name
            Case "btnShowNext"

                ShowNextWarning()

            Case "btnReCheck"

                ' If the user has selected a different tool size, then redo a check.
                PerformCheck()

            Case "btnAcceptResults"

                ' Same actions as the no-warning path of PerformCheck; keep the two in step.
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                ' Clear the PCB view of No selection or Error markers.
                WF_DFMResults("", "ShowErrors, False")

                ' Continue on to next screen.
                DFMStatus = "OK"

                ' Restore the original colors of Index 13 and 14.
                RestoreOriginalLayerColors()

        End Select

    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        ' Process radio button changes.

        Dim optRadioButton As RadioButton = sender

        ' CheckedChanged fires for the option being cleared as well as the one being set. Ignoring
        ' the cleared one makes each click act once.
        If optRadioButton.Checked = False Then
            Exit Sub
        End If

        ' Options are matched by Name, as for the buttons above.
        Select Case optRadioButton.Name

            Case "optPCBViewWithCutouts"
                ShowView("PCBViewWithCutouts")

            Case "optCompositeView"
                ShowView("CompositeView")

            Case "optBoardOutlinePath"
                ShowView("BoardOutlinePath")

            Case "optNonPlatedInternalRouts"
                ShowView("NonPlatedInternalRouts")

            Case "optPlatedInternalRouts"
                ShowView("PlatedInternalRouts")

            ' A tool size change reruns the whole check. The event for the option being cleared is
            ' skipped above.
            Case "optDefault"
                PerformCheck()  ' Re-check the PCB.

            Case "optSmallest"
                PerformCheck()  ' Re-check the PCB.

            Case "optErrorMakers_Show"
                ShowErrorMarkers()

            Case "optErrorMarkers_Hide"

                ' Clear the Error Markers.
                WF_DFMResults("", "ShowErrors, False")

        End Select

    End Sub

#End Region

#Region "Overridden Routines"

    ' All the controls recognized by VMEZQuote.exe have been overridden in this class file.
    ' This has the side affect of removing all the "trashed" property values for each control.

    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)

        ' Runs once per control instance. Handlers added twice would run every action twice. The
        ' palette must be saved before SetCompositeLayerColors first changes indexes 13 and 14, or
        ' the restore would bring back the changed colors.
        If blnMeLoadedAlready = False Then

            'Load Event Handlers for this screen.
            AddEventHandlers()

            ' Stays "Question" until a check finds no markers or the user accepts the results.
            DFMStatus = "Question"

            ' Save the original colors of Index 13 and 14.
            SaveColorIndex13And14()

            blnMeLoadedAlready = True

        End If

        If cstrDrillRoutSpecs.Count = 0 Then
        Else
            cstrDrillRoutSpecs.Clear()
        End If
        cstrDrillRoutSpecs = GetDrillRoutSpecs()

        For Each strNext In cstrDrillRoutSpecs
            ' Entries are "Key = Value"; only the two keys below are read, and any value other
            ' than "True" counts as false. A flag keeps its last value when its key is absent.
            astrNextParts = strNext.Split("=")

            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsPlatedInternalRouts = True
                    Else
                        blnContainsPlatedInternalRouts = False
                    End If

                Case "ContainsNonPlatedInternalRouts"
                    If astrNextParts(1).Trim = "True" Then
                        blnContainsNonPlatedInternalRouts = True
                    Else
                        blnContainsNonPlatedInternalRouts = False
                    End If

            End Select
        Next

        ' Assume that this control is required.
        blnControlShouldBeSkipped = False

        ' Do not Advance to the next DFM screen automatically.
        SetEZPCBQuoteProperty("Advance", "False")

        ' Enable the "Back" button on the upper left of the screen 
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")

        ' Disable the "Float/Dock" button from the upper right of the screen
        SetEZPCBQuoteProperty("FloatButtonStatus", "Disabled")

    End Sub

    ''' <summary>
    ''' Hiding the direction group leaves the cut directions at the list defaults set in
    ''' PerformCheck.
    ''' </summary>
    Public Overrides Sub StartDFMStep(strAutoOrManual As String, strStopAfter As String, strDFMTitle As String)

        ' Disable the Select Cut Direction group box.
        grpSelectCutDirection.Enabled = False
        grpSelectCutDirection.Visible = False

        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()

    End Sub

    ''' <summary>
    ''' The steps depend on each other in this order. Layer names set the new layer numbers, and the
    ''' conversions write the per-layer marker files. The composite marker file is built from those
    ''' files before any markers are shown. Runs again on every tool size change and on ReCheck.
    ''' </summary>
    Private Sub PerformCheck()

        strTempFileName = TempDirectory & "\Temp.bin"

        ' Set the cut direction to the default direction
        If cboBoardOutlineCWCCW.Items.Count = 0 Then
        Else
            ' Index 0 selects "CCW" for the board outline and "CW" for internal routs, the first
            ' items in their lists. Since StartDFMStep hides the direction group, these are the
            ' directions always used.
            cboBoardOutlineCWCCW.SelectedIndex = 0
        End If

        If cboInternalRoutsCWCCW.Items.Count = 0 Then
        Else
            cboInternalRoutsCWCCW.SelectedIndex = 0
        End If

        ' Get Layer Data from Eagle file
        WF_DFMResults("No", "GetF10LayerNames") ' VMEZQ will place the layer names into a file that this DFM can read.
        WF_DFMResults("", "GetUnits")           ' Get the Units used in this Eagle file.(Normally, Inches are used when drawing rout layers.)

        ' By using Fab Notes, the user can specify a pth or npth rout layer and a milling layer
        ' Convert rout layers with specified tool size
        InitializeLayerNumbers()

        ConvertRoutData()

        CreateCompositeLayer()

        ' Get a Composite Error file: Composite of Board Outline Error, Internal Rout Path Error, & PTH Rout Path Error
        Dim strCompositeErrorMarkerCount As String = ""
        strCompositeErrorMarkerCount = BuildCompositeErrorMarkerFile()

        ' Set the color of composite layer.
        SetCompositeLayerColors()

        ' Show Error markers
        If optErrorMakers_Show.Checked = True Then
            ShowErrorMarkers()
        End If


        ' The layer numbers of all three rout layers are passed even when a layer was not created.
        WF_DFMResults("", "MakeRoutPCBView, " & strRoutLayerNumber_PCBView & ", " & strRoutLayerNumber_BoardOutline & ", " & strRoutLayerNumber_NonPlatedInternalRouts & ", " & strRoutLayerNumber_PlatedInternalRouts)

        ' Show the Composite View.
        optCompositeView.Checked = True
        ShowView("CompositeView")

        WF_DFMResults("Yes", "")                ' Show the graphics window.
        WF_DFMResults("", "ZoomIn, Home")        ' Show the composite view.

        ' Only the no-warning path marks the step OK and restores the palette here; with warnings
        ' that waits for Accept Results.
        If strCompositeErrorMarkerCount = "0" Then  ' No Warnings

            SetEZPCBQuoteProperty("WarningCount", "0")
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

            ' Clear the PCB view of No selection or Error markers.
            WF_DFMResults("", "ShowErrors, False")

            ' Continue on to next screen.
            DFMStatus = "OK"

            ' Restore the original colors of Index 13 and 14.
            RestoreOriginalLayerColors()

            ' Advances on its own only in automatic mode and when this step is not the one to stop
            ' after.
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If
        Else    ' Display Warnings
        End If

    End Sub

    Public Overrides Sub ProcessDFMResults(Status As String, DoDFM_EventArgument As String, strReturnedFromVMEZQ As String)
        ' This section is the second phase of this control.
        ' All the WF_DFMResults in one phase of this control are followed by this routine (ProcessDFMResults).

        Dim astrDFMEventArgumentParts() As String
        Dim strMyActionRequested As String = ""
        Dim strMyArgument As String = ""

        ' Only the first two comma-separated fields are used: "GetRoutInfo, 12" gives action
        ' "GetRoutInfo" and argument "12". With no comma the whole string is the action.
        If DoDFM_EventArgument.IndexOf(",") = -1 Then
            strMyActionRequested = DoDFM_EventArgument
        Else
            astrDFMEventArgumentParts = DoDFM_EventArgument.Split(",")
            strMyActionRequested = astrDFMEventArgumentParts(0).Trim
            strMyArgument = astrDFMEventArgumentParts(1).Trim
        End If

        Select Case strMyActionRequested

            Case "CopyLayer"
                ' No actions processed for this DFM.

            Case "GetF10LayerNames"
                If cstrLayerNames.Count = 0 Then
                Else
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetUnits"

                Dim cstrUnits As New Collection(Of String)

                cstrUnits = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' Only the first line is read. "inch" is shortened to "in" so it can be compared
                ' with DFMRuleSetUnits_Rout; any other unit is kept as given.
                strVMEZUnits = cstrUnits(0).Trim

                Select Case strVMEZUnits
                    Case "inch"
                        strVMEZUnits = "in"
                End Select

                WF_DFMResults("Yes", "")                ' Show the graphics window.

            Case "ConvertDataToRoutPaths"
                ' Repackage data from VMEZQ

                Dim cstrErrorMarkerFile As New Collection(Of String)
                cstrErrorMarkerFile = ReadDFMResultsFile(strReturnedFromVMEZQ)

                Dim strErrorMarkerFileName As String = ""
                strErrorMarkerFileName = TempDirectory

                Select Case strRoutLayerBeingProcessed

                    Case "BoardOutline"
                        strErrorMarkerFileName = strErrorMarkerFileName & "\RoutErrors_BoardOutline.txt"

                    Case "NonPlatedInternalRouts"
                        strErrorMarkerFileName = strErrorMarkerFileName & "\RoutErrors_NonPlatedInternalRouts.txt"

                    Case "PlatedInternalRouts"
                        strErrorMarkerFileName = strErrorMarkerFileName & "\RoutErrors_PlatedInternalRouts.txt"

                End Select

                ' Any file left by an earlier check is deleted before the new one is written.
                ' Nothing is written when the layer returns no markers, so a clean layer leaves no
                ' file. BuildCompositeErrorMarkerFile and ShowErrorMarkers treat a missing file as
                ' no warnings.
                If File.Exists(strErrorMarkerFileName) Then
                    Try
                        File.Delete(strErrorMarkerFileName)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If
                ' The conversion report becomes marker lines headed by a time stamp. An empty
                ' report gives an empty collection and so no file.
                cstrErrorMarkerFile = CreateRoutPathErrorMarkerFile(cstrErrorMarkerFile)

                If cstrErrorMarkerFile.Count = 0 Then
                Else
                    Try
                        Dim sw As New StreamWriter(strErrorMarkerFileName)
                        For Each strNext In cstrErrorMarkerFile
                            sw.WriteLine(strNext)
                        Next
                        sw.Close()
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try
                End If


            Case "GetRGBColorPalette"
                If cstrOriginalColorPallete.Count = 0 Then
                Else
                    cstrOriginalColorPallete.Clear()
                End If
                cstrOriginalColorPallete = ReadDFMResultsFile(strReturnedFromVMEZQ)

            Case "GetRoutInfo"
                If cstrRoutInfo.Count = 0 Then
                Else
                    cstrRoutInfo.Clear()
                End If
                cstrRoutInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)

        End Select

    End Sub

#End Region     ' Overridden Routines

#Region "DFM Specific Routines"

    Private Sub InitializeLayerNumbers()

        ' Zero only before the first check of this control.
        If intTempLayerNumber = 0 Then
            ' No Action required
        Else
            ' Delete rout layers, if any exist.
            Dim strLayersToDelete As String = ""
            ' The last check created six layers, from intTempLayerNumber to intTempLayerNumber +
            ' 5. They are removed and the layer names read again, because the list fetched at the
            ' top of PerformCheck still counts them and would push the new numbers higher on each
            ' recheck.
            strLayersToDelete = intTempLayerNumber.ToString & "-" & (intTempLayerNumber + 5).ToString
            WF_DFMResults("", "DeleteData, " & strLayersToDelete)
            WF_DFMResults("", "GetF10LayerNames") ' VMEZQ will place the layer names into a file that this DFM can read.
        End If

        ' The new layers follow the design's last layer. With 10 layers: temporary 11, board
        ' outline 12, non-plated internal 13, plated internal 14, PCB view 15, composite 16.
        intTempLayerNumber = cstrLayerNames.Count + 1

        strTempLayerNumber = intTempLayerNumber.ToString

        intRoutLayerNumber_BoardOutline = intTempLayerNumber + 1
        intRoutLayerNumber_NonPlatedInternalRouts = intTempLayerNumber + 2
        intRoutLayerNumber_PlatedInternalRouts = intTempLayerNumber + 3
        intRoutLayerNumber_PCBView = intTempLayerNumber + 4
        intLayerNumber_CompositeView = intTempLayerNumber + 5

        ' Get and save the layer names of the rout layers
        strRoutLayerNumber_BoardOutline = intRoutLayerNumber_BoardOutline.ToString
        strRoutLayerNumber_NonPlatedInternalRouts = intRoutLayerNumber_NonPlatedInternalRouts.ToString
        strRoutLayerNumber_PlatedInternalRouts = intRoutLayerNumber_PlatedInternalRouts.ToString
        strRoutLayerNumber_PCBView = intRoutLayerNumber_PCBView.ToString
        strLayerNumber_CompositeView = intLayerNumber_CompositeView.ToString

    End Sub

    Private Sub ConvertRoutData()

        ' All copies are made before any conversion.
        CopyMyLayer("BoardOutline")

        If blnContainsNonPlatedInternalRouts Then
            CopyMyLayer("NonPlatedInternalRouts")
        End If

        If blnContainsPlatedInternalRouts Then
            CopyMyLayer("PlatedInternalRouts")
        End If

        ConvertDataToRoutPaths("BoardOutline")

        If blnContainsNonPlatedInternalRouts Then
            ConvertDataToRoutPaths("NonPlatedInternalRouts")
        End If

        If blnContainsPlatedInternalRouts Then
            ConvertDataToRoutPaths("PlatedInternalRouts")
        End If

    End Sub

    Private Sub CopyMyLayer(strLayerNameToCopy As String)

        If File.Exists(strTempFileName) Then
            Try
                File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        Dim strMyLayerNumber As String = ""
        Dim strNewLayerNumber As String = ""
        Dim strNewLayerName As String = ""
        Dim strNewLayerDescription As String = ""
        Dim strNewLayerColor As String = ""

        Select Case strLayerNameToCopy

            Case "BoardOutline"
                strMyLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                strNewLayerNumber = strRoutLayerNumber_BoardOutline
                strNewLayerName = strRoutLayerNumber_BoardOutline
                strNewLayerDescription = "BoardOutline Rout Data"
                strNewLayerColor = "RNE"

            Case "NonPlatedInternalRouts"
                strMyLayerNumber = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                strNewLayerNumber = strRoutLayerNumber_NonPlatedInternalRouts
                strNewLayerName = strRoutLayerNumber_NonPlatedInternalRouts
                strNewLayerDescription = "NonPlated Internal Rout Data"
                strNewLayerColor = "RNI"

            Case "PlatedInternalRouts"
                strMyLayerNumber = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                strNewLayerNumber = strRoutLayerNumber_PlatedInternalRouts
                strNewLayerName = strRoutLayerNumber_PlatedInternalRouts
                strNewLayerDescription = "Plated Internal Rout Data"
                strNewLayerColor = "RPI"

        End Select

        ' The source layer is copied to the new number first, then named and colored.
        WF_DFMResults("", "CopyLayer, " & strNewLayerNumber & ", " & strMyLayerNumber)
        WF_DFMResults("", "SetLayer, " & strNewLayerNumber & ", " & strNewLayerName & ", " & strNewLayerDescription & ", " & strNewLayerColor)

    End Sub

    Private Sub ConvertDataToRoutPaths(strLayerNameToConvert As String)

        ' Turn on the rout layers.
        WF_DFMResults("", "SetLayerVisibility, On, " & strRoutLayerNumber_BoardOutline & "-" & strRoutLayerNumber_PCBView)

        ' Save strRoutLayerBeingProcessed for later use.
        strRoutLayerBeingProcessed = strLayerNameToConvert

        Dim strDefaultOrSmallest As String = ""
        If optDefault.Checked = True Then
            strDefaultOrSmallest = "Default"
        Else    ' optSmallest.Checked = True
            strDefaultOrSmallest = "Smallest"
        End If

        Dim strCWorCCW As String = ""
        Dim strLeftOrRight As String = ""
        Select Case strLayerNameToConvert

            Case "BoardOutline"
                ' The board outline is cut with the non-plated tool size.
                strToolDiameter = GetRoutToolSize("NonPlated", strDefaultOrSmallest)
                ' PerformCheck selects an item before this runs; with nothing selected
                ' SelectedItem is Nothing and ToString throws.
                strCWorCCW = cboBoardOutlineCWCCW.SelectedItem.ToString
                ' For the board outline CW pairs with "Left" and CCW with "Right"; the internal
                ' routs below use the opposite side for the same direction.
                Select Case strCWorCCW
                    Case "CW"
                        strCWorCCW = "ClockWise"
                        strLeftOrRight = "Left"
                    Case "CCW"
                        strCWorCCW = "CounterClockWise"
                        strLeftOrRight = "Right"
                End Select

                WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutLayerNumber_BoardOutline & ", " & strCWorCCW & ", " & strLeftOrRight & ", 0, " & strToolDiameter)

            Case "NonPlatedInternalRouts"
                strToolDiameter = GetRoutToolSize("NonPlated", strDefaultOrSmallest)
                strCWorCCW = cboInternalRoutsCWCCW.SelectedItem.ToString
                Select Case strCWorCCW
                    Case "CW"
                        strCWorCCW = "ClockWise"
                        strLeftOrRight = "Right"
                    Case "CCW"
                        strCWorCCW = "CounterClockWise"
                        strLeftOrRight = "Left"
                End Select

                WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutLayerNumber_NonPlatedInternalRouts & ", " & strCWorCCW & ", " & strLeftOrRight & ", 0, " & strToolDiameter)

            Case "PlatedInternalRouts"
                strToolDiameter = GetRoutToolSize("Plated", strDefaultOrSmallest)
                strCWorCCW = cboInternalRoutsCWCCW.SelectedItem.ToString
                Select Case strCWorCCW
                    Case "CW"
                        strCWorCCW = "ClockWise"
                        strLeftOrRight = "Right"
                    Case "CCW"
                        strCWorCCW = "CounterClockWise"
                        strLeftOrRight = "Left"
                End Select

                WF_DFMResults("", "ConvertDataToRoutPaths, " & strRoutLayerNumber_PlatedInternalRouts & ", " & strCWorCCW & ", " & strLeftOrRight & ", 0, " & strToolDiameter)

        End Select
    End Sub


    ''' <summary>
    ''' Combines the source rout layers into one composite layer for the composite view.
    ''' </summary>
    Private Sub CreateCompositeLayer()

        If File.Exists(strTempFileName) Then
            Try
                File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        Dim strLayersToCopy As String = ""
        Dim strNewLayerNumber As String = ""
        Dim strNewLayerName As String = ""
        Dim strNewLayerDescription As String = ""
        Dim strNewLayerColor As String = ""


        ' Build the list of layers to save in a bin file.
        strLayersToCopy = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        If blnContainsNonPlatedInternalRouts Then
            Dim strNonPlatedInternalRoutsLayerNumber As String = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
            strLayersToCopy = strLayersToCopy & ", " & strNonPlatedInternalRoutsLayerNumber
        End If
        If blnContainsPlatedInternalRouts Then
            Dim strPlatedInternalRoutsLayerNumber As String = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
            strLayersToCopy = strLayersToCopy & ", " & strPlatedInternalRoutsLayerNumber
        End If

        strNewLayerNumber = strLayerNumber_CompositeView
        strNewLayerName = "Composite View"
        strNewLayerDescription = "Composite View"
        strNewLayerColor = "OTH"

        ' The source layers, not the rout path layers, are saved together into the temp file and
        ' loaded back as one composite layer. The file is deleted before and after, so no earlier
        ' data can be loaded.
        WF_DFMResults("", "SaveBinFile, " & strTempFileName & ", All, True, " & strLayersToCopy)

        ' Load the bin file into the composite layer.
        Try
            WF_DFMResults("", "LoadBinFile, " & strTempFileName & ", " & strNewLayerNumber & ", " & strLayerNumber_CompositeView & ", " & strNewLayerName & ", " & strNewLayerDescription & ", " & strNewLayerColor)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        If File.Exists(strTempFileName) Then
            Try
                File.Delete(strTempFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

    End Sub

    Private Function BuildCompositeErrorMarkerFile() As String

        ' The name starts with a backslash and is appended straight to TempDirectory.
        ' ShowErrorMarkers adds the backslash itself, and both give the same path.
        Dim strCompositeErrorMarkerFileName As String = "\RoutErrors_Composite.txt"

        Dim cstrErrorMarkerFile_Composite As New Collection(Of String)
        cstrErrorMarkerFile_Composite.Add("Error Marker File Created " & Now())

        ' Board Outline Error Markers
        Dim cstrErrorMarkerFile_BoardOutline As New Collection(Of String)

        Dim strErrorMarkerFileName As String = TempDirectory & "\RoutErrors_BoardOutline.txt"
        If File.Exists(strErrorMarkerFileName) Then
            cstrErrorMarkerFile_BoardOutline = ReadErrorMarkerFile(strErrorMarkerFileName)


            If cstrErrorMarkerFile_BoardOutline.Count < 1 Then
            Else
                ' Field 0 of each marker is replaced by the composite layer number and the rest
                ' kept. With the composite as layer 16, "12, Arrow, P, 1.5, 2.0, True" becomes a
                ' line starting with "16" that keeps the remaining fields.
                For intLoop = 1 To cstrErrorMarkerFile_BoardOutline.Count - 1
                    strNext = cstrErrorMarkerFile_BoardOutline(intLoop)
                    astrNextParts = strNext.Split(",")
                    strNext = strLayerNumber_CompositeView
                    For intLayerNumberLoopCount = 1 To astrNextParts.GetUpperBound(0)
                        strNext = strNext & ", " & astrNextParts(intLayerNumberLoopCount)
                    Next
                    cstrErrorMarkerFile_Composite.Add(strNext)
                Next
            End If
        End If

        ' NPT Internal Rout Error Markers
        strErrorMarkerFileName = TempDirectory & "\RoutErrors_NonPlatedInternalRouts.txt"
        If File.Exists(strErrorMarkerFileName) Then
            ' The same collection is reused for each source file.
            cstrErrorMarkerFile_BoardOutline = ReadErrorMarkerFile(strErrorMarkerFileName)

            If cstrErrorMarkerFile_BoardOutline.Count < 1 Then
            Else
                For intLoop = 1 To cstrErrorMarkerFile_BoardOutline.Count - 1
                    strNext = cstrErrorMarkerFile_BoardOutline(intLoop)
                    astrNextParts = strNext.Split(",")
                    strNext = strLayerNumber_CompositeView
                    For intLayerNumberLoopCount = 1 To astrNextParts.GetUpperBound(0)
                        strNext = strNext & ", " & astrNextParts(intLayerNumberLoopCount)
                    Next
                    cstrErrorMarkerFile_Composite.Add(strNext)
                Next
            End If
        End If

        ' PTH Internal Rout Error Markers
        strErrorMarkerFileName = TempDirectory & "\RoutErrors_PlatedInternalRouts.txt"
        If File.Exists(strErrorMarkerFileName) Then
            cstrErrorMarkerFile_BoardOutline = ReadErrorMarkerFile(strErrorMarkerFileName)
            If cstrErrorMarkerFile_BoardOutline.Count < 1 Then
            Else
                For intLoop = 1 To cstrErrorMarkerFile_BoardOutline.Count - 1
                    strNext = cstrErrorMarkerFile_BoardOutline(intLoop)
                    astrNextParts = strNext.Split(",")
                    strNext = strLayerNumber_CompositeView
                    For intLayerNumberLoopCount = 1 To astrNextParts.GetUpperBound(0)
                        strNext = strNext & ", " & astrNextParts(intLayerNumberLoopCount)
                    Next
                    cstrErrorMarkerFile_Composite.Add(strNext)
                Next
            End If
        End If

        ' The old composite file is removed first. When this run finds no markers,
        ' ShowErrorMarkers then finds no file and shows "No Warnings" rather than markers from the
        ' last run.
        If File.Exists(TempDirectory & strCompositeErrorMarkerFileName) Then
            Try
                File.Delete(TempDirectory & strCompositeErrorMarkerFileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If

        ' Save composite error marker file.
        If cstrErrorMarkerFile_Composite.Count > 1 Then
            SetEZPCBQuoteProperty("WarningCount", (cstrErrorMarkerFile_Composite.Count - 1).ToString)

            Try
                Dim sw As New StreamWriter(TempDirectory & strCompositeErrorMarkerFileName)
                For Each strNext In cstrErrorMarkerFile_Composite
                    sw.WriteLine(strNext)
                Next
                sw.Close()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            Return "0"
        End If

        Return cstrErrorMarkerFile_Composite.Count.ToString

    End Function

    Private Function GetRoutToolSize(strNonPlatedOrPlated As String, strDefaultOrSmallest As String) As String

        ' Determine the appropriate tool size based upon layer and user defined constants.

        Select Case strDefaultOrSmallest
            Case "Smallest"
                ' Assume that all the Allowed Rout Sizes are in the same units as the current job: VMEZUnits
                ' Also assume these shapes are all centered on zero
                Dim cstrAllowedRoutSizes As New Collection(Of String)

                ' Only entries whose text before the pipe is "PlatedRout" or "NonPlatedRout",
                ' matching the requested kind, are kept.
                For Each strNext In AllowedRoutSizes
                    astrNextParts = strNext.Split("|")  ' This is the pipe symbol between the two words "[AllowedRoutSizes | 0.062 0.125
                    Dim strEntityType As String = astrNextParts(0).Trim
                    Select Case strEntityType
                        Case "PlatedRout"
                            If strNonPlatedOrPlated = "Plated" Then
                                cstrAllowedRoutSizes.Add(strNext)
                            End If
                        Case "NonPlatedRout"
                            If strNonPlatedOrPlated = "NonPlated" Then
                                cstrAllowedRoutSizes.Add(strNext)
                            End If
                    End Select
                Next

                ' With no matching entry strToolDiameter, a class field, keeps the value left by
                ' the previous call or by UpdateFormReport, and that value is converted below.
                If cstrAllowedRoutSizes.Count = 0 Then
                    MessageBox.Show("No Allowed Rout Sizes Found.", "Fatal Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Else ' Get the minimum allowed shape size.
                    Dim astrShapeCodeAsArray() As String

                    ReDim astrShapeCodeAsArray(cstrAllowedRoutSizes.Count - 1)
                    Dim intArrayListCounter As Integer = -1

                    For intLoop = 0 To cstrAllowedRoutSizes.Count - 1

                        strNext = cstrAllowedRoutSizes(intLoop)
                        astrNextParts = strNext.Split("|")
                        astrNextParts = astrNextParts(1).Trim.Split(" ")

                        astrShapeCodeAsArray(intLoop) = astrNextParts(0).Trim

                    Next
                    ' Sort the user defined list.
                    Array.Sort(astrShapeCodeAsArray)
                    ' Array.Sort orders these entries as text, not as numbers, and the first one
                    ' is taken; "0.062" sorts ahead of "0.125". Only the first size after the pipe
                    ' of each entry is considered.
                    strToolDiameter = astrShapeCodeAsArray(0)

                End If
            Case "Default"
                ' Entries are "Key = size"; when a key appears more than once, the last one wins.
                For Each strNext In DefaultRoutSizes
                    astrNextParts = strNext.Split("=")
                    Select Case astrNextParts(0).Trim
                        Case "PlatedRoutDefaultSize"
                            If strNonPlatedOrPlated = "Plated" Then
                                strToolDiameter = astrNextParts(1).Trim
                            End If
                        Case "NonPlatedRoutDefaultSize"
                            If strNonPlatedOrPlated = "NonPlated" Then
                                strToolDiameter = astrNextParts(1).Trim
                            End If
                    End Select
                Next

        End Select


        Try

            ' Rule-set values are parsed with the rule-set culture and converted from rule-set
            ' units to the board's units, the opposite direction to UpdateFormReport.
            Dim dblToolDiameter As Double = c2dbl(strToolDiameter, m_DFMRuleSetCulture) ' Convert the text value into a double.

            ' See if the units used for the Rule Set values matches that of the current .brd file.  
            If strVMEZUnits <> DFMRuleSetUnits_Rout Then
                ' Convert the DFM value to units matching the .brd file.
                dblToolDiameter = ConvertNumber(dblToolDiameter, DFMRuleSetUnits_Rout, strVMEZUnits)
            End If

            ' The size is written with ciUS so its decimal separator is always a point. A comma
            ' would be read as a field break in the comma-separated command built from it. The
            ' pattern keeps one to six decimals, so 2 becomes "2.0" and 0.0625 stays "0.0625".
            strToolDiameter = dblToolDiameter.ToString("#####0.0#####", ciUS)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

        Return strToolDiameter

    End Function

    Private Sub ShowView(strWhatToView As String)

        Dim strLayerNumbersToSee As String = ""
        ' ShowErrorMarkers, called below, sets the button again and decides its final state.
        btnShowNext.Enabled = True

        Select Case strWhatToView
            Case "PCBViewWithCutouts" ' This is used to display all rout layers.
                strLayerNumbersToSee = strRoutLayerNumber_PCBView
                Dim strLayerNumberOfTopCopper As String = GetLayerNumberOf("TopCopper", cstrLayerNames)
                strLayerNumbersToSee = strLayerNumbersToSee & ", " & strLayerNumberOfTopCopper
                btnShowNext.Enabled = False
            Case "CompositeView" ' This is used to display all rout layers.
                strLayerNumbersToSee = strLayerNumber_CompositeView & ", " & strRoutLayerNumber_PCBView
                Dim strLayerNumberOfTopCopper As String = GetLayerNumberOf("TopCopper", cstrLayerNames)
                strLayerNumbersToSee = strLayerNumbersToSee & ", " & strLayerNumberOfTopCopper
            Case "BoardOutlinePath"
                Dim strLayerNumberOfBoardOutline As String = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                strLayerNumbersToSee = strLayerNumberOfBoardOutline & ", " & strRoutLayerNumber_BoardOutline
            Case "PlatedInternalRouts"
                Dim strLayerNumberOfPlatedInternalRouts As String = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                strLayerNumbersToSee = strLayerNumberOfPlatedInternalRouts & ", " & strRoutLayerNumber_PlatedInternalRouts
            Case "NonPlatedInternalRouts"
                Dim strLayerNumberOfNonPlatedInternalRouts As String = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                strLayerNumbersToSee = strLayerNumberOfNonPlatedInternalRouts & ", " & strRoutLayerNumber_NonPlatedInternalRouts
        End Select

        ' An unknown view name leaves layer visibility unchanged.
        If strLayerNumbersToSee = "" Then
        Else
            WF_DFMResults("", "SetLayerVisibility, Only, " & strLayerNumbersToSee)
        End If


        ShowErrorMarkers()

        ' Zoom to see all of the panel in the drawing area.
        WF_DFMResults("", "ZoomIn, Home")


    End Sub

    ''' <summary>
    ''' Each input line is split on commas and fields 1 to 5 are used; field 0 is dropped. "a, 12,
    ''' P, 1.5, 2.0, True" gives "12, Arrow, P, 1.5, 2.0, True". A line with fewer than six fields
    ''' throws.
    ''' </summary>
    Private Function CreateRoutPathErrorMarkerFile(cstrDFMReportFile As Collection(Of String)) As Collection(Of String)
        ' Repackage the Rout Path Markers into another Collection to save
        ' in a file and creates the Error Marker file

        Dim cstrMyErrorMarkerFile As New Collection(Of String)

        Dim strLayerNumber As String = ""
        Dim strDrillPathType As String = ""
        Dim strXpos As String = ""
        Dim strYpos As String = ""
        Dim strDoAll As String = ""
        Dim strLabel As String = ""

        If cstrDFMReportFile.Count = 0 Then
        Else
            cstrMyErrorMarkerFile.Add("Error marker file created " & Now())
            For Each strNext In cstrDFMReportFile
                'Collection is: Layer Num, Text of "Arrow", X loc, Y loc, Do all current layers
                astrNextParts = strNext.Split(",")
                strLayerNumber = astrNextParts(1).Trim
                strDrillPathType = astrNextParts(2).Trim
                strXpos = astrNextParts(3).Trim
                strYpos = astrNextParts(4).Trim
                strDoAll = astrNextParts(5).Trim

                strLabel = strLayerNumber & ", Arrow, " & strDrillPathType & ", " & strXpos & ", " & strYpos & ", " & strDoAll

                cstrMyErrorMarkerFile.Add(strLabel)
            Next
        End If

        Return cstrMyErrorMarkerFile

    End Function

    ''' <summary>
    ''' Saves palette entries 13 and 14 so RestoreOriginalLayerColors can bring them back after
    ''' SetCompositeLayerColors changes them.
    ''' </summary>
    Private Sub SaveColorIndex13And14()

        WF_DFMResults("", "GetRGBColorPalette")
        ' The palette list must already be filled by ProcessDFMResults when the call above
        ' returns; entries 12 and 13 are kept for color indexes 13 and 14.
        ' RestoreOriginalLayerColors sends each saved line as the whole argument, so the line has
        ' to start with its own index number for the right index to be restored.
        strRGBOfIndex13 = cstrOriginalColorPallete(12)
        strRGBOfIndex14 = cstrOriginalColorPallete(13)

    End Sub

    Private Sub SetCompositeLayerColors()
        ' Index 13 is used to outline the panel or for the PCB View of rout layers and associated other data.
        ' Index 14 is used to view the Composite LayerView.

        ' Green is used for the PCB View layer.
        Dim strExactRGBOfPCBViewLayer As String = "0, 127, 0"

        ' Super Bright Blue is used for Composite layer view data.
        Dim strExactRGBOfCompositeLayerNumber = "0, 0, 255"

        WF_DFMResults("", "MapColorIndexToRGB, 13, " & strExactRGBOfPCBViewLayer)
        WF_DFMResults("", "MapColorIndexToRGB, 14, " & strExactRGBOfCompositeLayerNumber)

        ' Maps each layer to an index whose color was set just above.
        WF_DFMResults("", "MapLayerToColorIndex, 13, " & strRoutLayerNumber_PCBView)
        WF_DFMResults("", "MapLayerToColorIndex, 14, " & strLayerNumber_CompositeView)

    End Sub

    Private Sub RestoreOriginalLayerColors()

        ' Restore Index 13 to its original color.
        WF_DFMResults("", "MapColorIndexToRGB, " & strRGBOfIndex13)

        ' Restore Index 14 to its original color.
        WF_DFMResults("", "MapColorIndexToRGB, " & strRGBOfIndex14)

    End Sub

    ''' <summary>
    ''' Shows the marker file that matches the selected view and moves to its first marker.
    ''' </summary>
    Private Sub ShowErrorMarkers()

        btnShowNext.Enabled = True
        ' Markers of the previous view are cleared first so switching views never leaves them
        ' shown.
        WF_DFMResults("", "ShowErrors, False")

        Dim strErrorMarkerFileName As String = ""
        ' The options are in one group, so at most one of these matches.
        If optCompositeView.Checked Then
            strErrorMarkerFileName = "RoutErrors_Composite.txt"
        End If
        If optBoardOutlinePath.Checked Then
            strErrorMarkerFileName = "RoutErrors_BoardOutline.txt"
        End If
        If optNonPlatedInternalRouts.Checked Then
            strErrorMarkerFileName = "RoutErrors_NonPlatedInternalRouts.txt"
        End If
        If optPlatedInternalRouts.Checked Then
            strErrorMarkerFileName = "RoutErrors_PlatedInternalRouts.txt"
        End If

        ' With the PCB view selected no file name is set, so the path is only the temp directory
        ' with a trailing backslash. File.Exists returns False for a directory, so the "No
        ' Warnings" branch runs before the text is replaced below.
        If File.Exists(TempDirectory & "\" & strErrorMarkerFileName) Then
            BuildErrorMarkerCollection(strErrorMarkerFileName)

            WF_DFMResults("", "ShowErrors, True, " & strErrorMarkerFileName)

            ' Counts for the selected view only. ErrorQty stays zero because this step reports
            ' warnings only.
            ErrorQty = 0
            WarningQty = cstrErrorMarkers.Count

            ' Show the first warning.
            If WarningQty = 0 Then
            Else

                ' Reset to 0 so ShowNextWarning advances to the first marker.
                intWarningNumber = 0

                ShowNextWarning()
            End If
        Else
            txtErrorMarkers.Text = "No Warnings"
            btnShowNext.Enabled = False
        End If

        If optPCBViewWithCutouts.Checked = True Then
            txtErrorMarkers.Text = "N/A in this View"
        End If

    End Sub

    Private Sub BuildErrorMarkerCollection(strErrorMarkerFileName As String)

        Dim cstrErrorMarkerFile As New Collection(Of String)

        If cstrErrorMarkers.Count = 0 Then
        Else
            cstrErrorMarkers.Clear()
        End If

        If cstrLabelDetails.Count = 0 Then
        Else
            cstrLabelDetails.Clear()
        End If

        Dim strErrorNumber As String = ""
        Dim strXpos As String = ""
        Dim strYpos As String = ""

        Dim strReport_A As String = ""
        Dim strReport_B As String = ""

        ' Read error file
        strErrorMarkerFileName = TempDirectory & "\" & strErrorMarkerFileName
        cstrErrorMarkerFile = ReadErrorMarkerFile(strErrorMarkerFileName)

        For intRecordLoop = 1 To cstrErrorMarkerFile.Count - 1 ' Note, the 0 record is a date time stamp.

            ' Reset MarkerLabel
            strReport_A = ""

            strNext = cstrErrorMarkerFile(intRecordLoop)
            astrNextParts = strNext.Split(",")
            strErrorNumber = astrNextParts(0).Trim
            strXpos = astrNextParts(3).Trim
            strYpos = astrNextParts(4).Trim

            For intLoop = 0 To astrNextParts.GetUpperBound(0)
                ' Every field of the line, trimmed, is kept in order, each followed by " | ".
                strReport_A = strReport_A & astrNextParts(intLoop).Trim & " | "
            Next

            strReport_B = "The rout data on layer number " & strErrorNumber & vbCrLf & "differs from the intended data at" & vbCrLf & vbCrLf & "(X = " & strXpos & ", Y = " & strYpos & ")."

            ' Stored with "ShowNextError" first so ShowNextWarning can send it as a command once
            ' the pipes are replaced.
            cstrErrorMarkers.Add("ShowNextError" & " | " & strReport_A & strReport_B)

        Next

    End Sub

    Private Function ReadErrorMarkerFile(strErrorMarkerFileName As String) As Collection(Of String)

        Dim cstrErrorMarkerFile As New Collection(Of String)

        Try
            Dim sr As New StreamReader(strErrorMarkerFileName)

            While sr.Peek <> -1
                ' Read through each record in the error marker file.
                cstrErrorMarkerFile.Add(sr.ReadLine())
            End While
            sr.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            cstrErrorMarkerFile.Add("Could not read Error Marker File.")
        End Try

        Return cstrErrorMarkerFile

    End Function

    Private Sub ShowNextWarning()
        ' Report and show selected error marker.

        Dim strLabel As String = ""

        '  Show the next error marker.
        If intWarningNumber = cstrErrorMarkers.Count Then
            ' Past the last marker the number wraps: with 3 markers it shows 1, 2, 3, 1 and so on.
            intWarningNumber = 1
        Else
            intWarningNumber += 1
        End If

        If cstrErrorMarkers.Count > 0 Then
            If cstrErrorMarkers.Count = 1 Then
                ' The next report format is correct in English and Spanish when the "X of X Warning(s)" has this format.
                txtErrorMarkers.Text = intWarningNumber.ToString & " of " & cstrErrorMarkers.Count & " Warning"
            Else
                ' The next report format is correct in English and Spanish when the "X of X Warning(s)" has this format.
                txtErrorMarkers.Text = intWarningNumber.ToString & " of " & cstrErrorMarkers.Count & " Warnings"
            End If
        Else
            txtErrorMarkers.Text = "No Warnings"
        End If

        ' Each stored marker is a "|"-separated command; turning the pipes into commas gives the
        ' comma-separated form WF_DFMResults takes.
        strLabel = cstrErrorMarkers(intWarningNumber - 1).Replace("|", ",")
        WF_DFMResults("", strLabel)

    End Sub

    ''' <summary>
    ''' The returned list is always "OK", "0", "0" (status, errors, warnings), and DFMStatus is set
    ''' to "OK". The counts shown on screen come from PerformCheck and ShowErrorMarkers.
    ''' </summary>
    Public Overrides Function RunDFMReview() As Collection(Of String)

        If blnMeLoadedAlready = False Then
            LoadDFMControlFromFormReport("")
        End If

        ' Look at design and Set DFM status
        ' Do your DFM review/check (s) here
        ' The Rule Set drop downs loops through this function for each data version.
        ' so the error counts are usually reset to zero at start of each loop

        ' Create return value collection
        Dim cstrReturnedValues As New Collection(Of String)

        'Set Default Status.  Note this DFM can have only "OK" or "Question" status 
        DFMStatus = "OK"

        ' Add Status to return collection (PENDING)
        cstrReturnedValues.Add(DFMStatus)
        ' Initialize Error counter
        ErrorQty = 0
        ' Initialize Warning counter
        WarningQty = 0

        ' Add Error count to return collection (PENDING)
        ' Add Warning count to return collection (PENDING)
        cstrReturnedValues.Add(ErrorQty.ToString)
        cstrReturnedValues.Add(WarningQty.ToString)

        Return cstrReturnedValues

    End Function

    ''' <summary>
    ''' Rebuilds the Format_Rout_Data node from scratch. A BoardOutlineRouts section is always
    ''' written; NonPlatedInternalRouts and PlatedInternalRouts only when the specs say the board
    ''' has them. The six work layers are deleted at the end, even when the node is missing.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(strFileName As String)

        ' Read XMZ file into XML Document
        Dim xmlFormReportFile As New XmlDocument
        xmlFormReportFile = GetXMLDocument(XMZFormName)

        ' Get Rout_Data Node
        Dim xmlRoutDataNode As XmlNode = XMLReportFile.GetXMLNode(xmlFormReportFile, "DFMRules, Format_Rout_Data")

        ' If no node, we are at top of the document - only clean up
        If xmlRoutDataNode IsNot xmlFormReportFile.DocumentElement Then

            ' If we have a node, delete previous child nodes from it
            If xmlRoutDataNode.HasChildNodes Then
                ' On an element RemoveAll drops attributes as well as children.
                xmlRoutDataNode.RemoveAll()
            End If

            ' Return if control is to be skipped
            If blnControlShouldBeSkipped Then
                ' A skipped step still saves the report, with this node left empty.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlFormReportFile.InnerXml)
                Exit Sub
            End If

            ' Routing Details/ InternalBoardOutline rout
            ' Initialize variables to match default values in XML file

            Dim dblSmallestToolSize As Double = 100.0
            Dim strSmallestToolSize As String = ""

            Dim dblTotalPathLength As Double = 0.0
            Dim strTotalPathLength As String = ""
            Dim intTotalNumberOfPaths As Integer = 0

            Dim strToolCodeNumber As String = ""
            Dim strToolPathCount As String = ""
            Dim strToolSize As String = ""
            Dim strToolPathLength As String = ""

            Dim dblToolDiameter As Double
            Dim dblToolPathLength As Double
            Dim intToolPathCount As Integer

            ' Build Board Outline Rout XML ***********************************

            ' Start by creating the XML nodes to be appended
            Dim xmlBoardOutlineRoutNode As XmlElement = xmlFormReportFile.CreateElement("BoardOutlineRouts")

            ' Next, create the table of tool information.

            ' Get the size and the foot of each tool used on this layer.
            Dim xmlToolListNode As XmlElement = xmlFormReportFile.CreateElement("ToolList")

            ' cstrRoutInfo is read right after this call, so ProcessDFMResults must have replaced
            ' it by the time the call returns.
            WF_DFMResults("", "GetRoutInfo, " & strRoutLayerNumber_BoardOutline)
            For Each strNext In cstrRoutInfo

                'ToolList has 5 attributes: ToolID, ToolDia, ToolSpeed, ToolSize, ToolPathLength
                '***NEW REPORT FORMAT VALUES
                astrNextParts = strNext.Split(",")
                ' Fields used: 0 tool code, 1 diameter, 2 path count, 4 path length. Field 3 is
                ' read but not written to the report.
                strToolCodeNumber = astrNextParts(0).Trim
                strToolDiameter = astrNextParts(1).Trim
                strToolPathCount = astrNextParts(2).Trim
                strToolSize = astrNextParts(3).Trim
                strToolPathLength = astrNextParts(4).Trim  ' Labels the length of this tool path

                Dim xmlToolInfoNode As XmlElement = xmlFormReportFile.CreateElement("ToolCode")
                Dim xmlToolCodeNumberNode As XmlElement = xmlFormReportFile.CreateElement("ToolCodeNumber")
                xmlToolCodeNumberNode.InnerText = strToolCodeNumber
                xmlToolInfoNode.AppendChild(xmlToolCodeNumberNode)


                Try
                    ' Values come back with a point as decimal separator, hence ciUS. On a parse
                    ' failure the previous tool's values stay in these variables, or zero for the
                    ' first tool.
                    dblToolDiameter = c2dbl(strToolDiameter, ciUS)
                    intToolPathCount = CInt(strToolPathCount)
                    dblToolPathLength = c2dbl(strToolPathLength, ciUS)
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

                intTotalNumberOfPaths += intToolPathCount

                ' See if the units of the .brd file match that of the DFM consultant rule set.  
                If strVMEZUnits = DFMRuleSetUnits_Rout Then
                    ' No conversion required.
                Else
                    ' Board units are converted to rule-set units here, the reverse of
                    ' GetRoutToolSize.
                    dblToolDiameter = ConvertNumber(dblToolDiameter, strVMEZUnits, DFMRuleSetUnits_Rout)
                End If

                '  Round this number to 4 decimal places, eg. 0.0001
                dblToolDiameter = Math.Round(dblToolDiameter, 4)

                ' Math.Round rounds half to even, so 0.03125 becomes 0.0312. The pattern prints at
                ' least one decimal: 0.25 gives "0.25" and 1 gives "1.0".
                strToolDiameter = dblToolDiameter.ToString("#####0.0###", m_DFMRuleSetCulture)

                ' See if last measured trace width is less that this one. (min function)
                If dblToolDiameter <= dblSmallestToolSize Then
                    dblSmallestToolSize = dblToolDiameter
                End If

                Dim xmlToolDiameterNode As XmlElement = xmlFormReportFile.CreateElement("Diameter")
                xmlToolDiameterNode.InnerText = strToolDiameter & " " & DFMRuleSetUnits_Rout
                xmlToolInfoNode.AppendChild(xmlToolDiameterNode)

                ' See if the units of the .brd file match that of the DFM consultant rule set.  
                If strVMEZUnits = DFMRuleSetUnits_Rout Then
                    ' No conversion required.
                Else
                    dblToolPathLength = ConvertNumber(dblToolPathLength, strVMEZUnits, DFMRuleSetUnits_Rout)
                End If

                ' The total adds the unrounded length. Two paths of 1.006 each show "1.01", but
                ' the total prints "2.0" with one decimal.
                dblTotalPathLength += dblToolPathLength

                '  Round this number to 2 decimal places, eg. 0.01
                dblToolPathLength = Math.Round(dblToolPathLength, 2)

                strToolPathLength = dblToolPathLength.ToString("#########0.0#", m_DFMRuleSetCulture)

                Dim xmlToolPathLengthNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathLength")
                xmlToolPathLengthNode.InnerText = strToolPathLength & " " & DFMRuleSetUnits_Rout
                xmlToolInfoNode.AppendChild(xmlToolPathLengthNode)

                Dim xmlToolPathCountNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathCount")
                xmlToolPathCountNode.InnerText = intToolPathCount.ToString

                xmlToolInfoNode.AppendChild(xmlToolPathCountNode)

                xmlToolListNode.AppendChild(xmlToolInfoNode)

            Next

            xmlBoardOutlineRoutNode.AppendChild(xmlToolListNode)

            strSmallestToolSize = dblSmallestToolSize.ToString("#####0.0###", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout
            strTotalPathLength = dblTotalPathLength.ToString("#########0.0", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout

            Dim xmlSmallestRoutSizeNode As XmlElement = xmlFormReportFile.CreateElement("SmallestRoutSize")
            xmlSmallestRoutSizeNode.InnerText = strSmallestToolSize
            xmlBoardOutlineRoutNode.AppendChild(xmlSmallestRoutSizeNode)

            Dim xmlTotalPathCountNode As XmlElement = xmlFormReportFile.CreateElement("TotalPathCount")
            xmlTotalPathCountNode.InnerText = intTotalNumberOfPaths.ToString
            xmlBoardOutlineRoutNode.AppendChild(xmlTotalPathCountNode)

            Dim xmlTotalPathLengthNode As XmlElement = xmlFormReportFile.CreateElement("TotalPathLength")
            xmlTotalPathLengthNode.InnerText = strTotalPathLength
            xmlBoardOutlineRoutNode.AppendChild(xmlTotalPathLengthNode)


            ' Add the BoardOutlineRouts node to the root node, "Format_Rout_Data"
            xmlRoutDataNode.AppendChild(xmlBoardOutlineRoutNode)

            ' Build NonPlatedInternalRouts XML **************************************************
            ' Initialize variables to match default values in XML file
            dblSmallestToolSize = 100.0

            ' Totals restart for each section so each layer is reported on its own.
            dblTotalPathLength = 0.0
            intTotalNumberOfPaths = 0

            ' The section is written only when the specs flag this layer.
            If blnContainsNonPlatedInternalRouts Then ' then Send data to XML
                ' Start by creating the XML nodes to be appended
                ' Get the size and the foot of each tool used on this layer.
                WF_DFMResults("", "GetRoutInfo, " & strRoutLayerNumber_NonPlatedInternalRouts)

                Dim xmlNonPlatedInternalRoutsNode As XmlElement = xmlFormReportFile.CreateElement("NonPlatedInternalRouts")
                Dim xmlToolListNode_NonPlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("ToolList")
                For Each strNext In cstrRoutInfo

                    'ToolList has 5 attributes: ToolID, ToolDia, ToolSpeed, ToolSize, ToolPathLength
                    '***NEW REPORT FORMAT VALUES
                    astrNextParts = strNext.Split(",")
                    strToolCodeNumber = astrNextParts(0).Trim
                    strToolDiameter = astrNextParts(1).Trim
                    strToolPathCount = astrNextParts(2).Trim
                    strToolSize = astrNextParts(3).Trim
                    strToolPathLength = astrNextParts(4).Trim  ' Labels the length of this tool path

                    Dim xmlToolInfoNode As XmlElement = xmlFormReportFile.CreateElement("ToolCode")
                    Dim xmlToolCodeNumberNode As XmlElement = xmlFormReportFile.CreateElement("ToolCodeNumber")
                    xmlToolCodeNumberNode.InnerText = strToolCodeNumber
                    xmlToolInfoNode.AppendChild(xmlToolCodeNumberNode)

                    Try
                        dblToolDiameter = c2dbl(strToolDiameter, ciUS)
                        intToolPathCount = CInt(strToolPathCount)
                        dblToolPathLength = c2dbl(strToolPathLength, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    intTotalNumberOfPaths += intToolPathCount

                    ' See if the units of the .brd file match that of the DFM consultant rule set.  
                    If strVMEZUnits = DFMRuleSetUnits_Rout Then
                        ' No conversion required.
                    Else
                        dblToolDiameter = ConvertNumber(dblToolDiameter, strVMEZUnits, DFMRuleSetUnits_Rout)
                    End If

                    '  Round this number to 4 decimal places, eg. 0.0001
                    dblToolDiameter = Math.Round(dblToolDiameter, 4)

                    strToolDiameter = dblToolDiameter.ToString("#####0.0###", m_DFMRuleSetCulture)

                    ' See if last measured trace width is less that this one. (min function)
                    If dblToolDiameter <= dblSmallestToolSize Then
                        dblSmallestToolSize = dblToolDiameter
                    End If

                    Dim xmlToolDiameterNode As XmlElement = xmlFormReportFile.CreateElement("Diameter")
                    xmlToolDiameterNode.InnerText = strToolDiameter & " " & DFMRuleSetUnits_Rout
                    xmlToolInfoNode.AppendChild(xmlToolDiameterNode)

                    ' See if the units of the .brd file match that of the DFM consultant rule set.  
                    If strVMEZUnits = DFMRuleSetUnits_Rout Then
                        ' No conversion required.
                    Else
                        dblToolPathLength = ConvertNumber(dblToolPathLength, strVMEZUnits, DFMRuleSetUnits_Rout)
                    End If

                    dblTotalPathLength += dblToolPathLength

                    '  Round this number to 2 decimal places, eg. 0.01
                    dblToolPathLength = Math.Round(dblToolPathLength, 2)

                    strToolPathLength = dblToolPathLength.ToString("#########0.0#", m_DFMRuleSetCulture)

                    Dim xmlToolPathLengthNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathLength")
                    xmlToolPathLengthNode.InnerText = strToolPathLength & " " & DFMRuleSetUnits_Rout
                    xmlToolInfoNode.AppendChild(xmlToolPathLengthNode)

                    Dim xmlToolPathCountNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathCount")
                    xmlToolPathCountNode.InnerText = intToolPathCount.ToString

                    xmlToolInfoNode.AppendChild(xmlToolPathCountNode)

                    xmlToolListNode_NonPlatedInternalRouts.AppendChild(xmlToolInfoNode)

                Next
                xmlNonPlatedInternalRoutsNode.AppendChild(xmlToolListNode_NonPlatedInternalRouts)

                strSmallestToolSize = dblSmallestToolSize.ToString("#####0.0###", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout
                strTotalPathLength = dblTotalPathLength.ToString("#########0.0", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout

                Dim xmlSmallestRoutSizeNode_NonPlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("SmallestRoutSize")
                xmlSmallestRoutSizeNode_NonPlatedInternalRouts.InnerText = strSmallestToolSize
                xmlNonPlatedInternalRoutsNode.AppendChild(xmlSmallestRoutSizeNode_NonPlatedInternalRouts)

                Dim xmlTotalPathCountNode_NonPlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("TotalPathCount")
                xmlTotalPathCountNode_NonPlatedInternalRouts.InnerText = intTotalNumberOfPaths.ToString
                xmlNonPlatedInternalRoutsNode.AppendChild(xmlTotalPathCountNode_NonPlatedInternalRouts)

                Dim xmlTotalPathLengthNode_NonPlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("TotalPathLength")
                xmlTotalPathLengthNode_NonPlatedInternalRouts.InnerText = strTotalPathLength
                xmlNonPlatedInternalRoutsNode.AppendChild(xmlTotalPathLengthNode_NonPlatedInternalRouts)

                ' Add the NonPlatedInternalRouts node to the root node, "Format_Rout_Data"
                xmlRoutDataNode.AppendChild(xmlNonPlatedInternalRoutsNode)

            End If ' End of sending NonPlated Internal Routs XML

            ' Build PlatedInternalRouts XML **************************************************
            '   Step 1) Initialize variables to match default values in XML file
            dblSmallestToolSize = 100.0

            dblTotalPathLength = 0.0
            intTotalNumberOfPaths = 0

            If blnContainsPlatedInternalRouts Then ' then Send data to XML
                '   Step 2) Start by creating the XML nodes to be appended
                '   Step 3) Get the size and the foot of each tool used on this layer.
                WF_DFMResults("", "GetRoutInfo, " & strRoutLayerNumber_PlatedInternalRouts)

                Dim xmlPlatedInternalRoutsNode As XmlElement = xmlFormReportFile.CreateElement("PlatedInternalRouts")
                Dim xmlToolListNode_PlatedInternalRouts = xmlFormReportFile.CreateElement("ToolList")
                For Each strNext In cstrRoutInfo

                    'ToolList has 5 attributes: ToolID, ToolDia, ToolSpeed, ToolSize, ToolPathLength
                    '***NEW REPORT FORMAT VALUES
                    astrNextParts = strNext.Split(",")
                    strToolCodeNumber = astrNextParts(0).Trim
                    strToolDiameter = astrNextParts(1).Trim
                    strToolPathCount = astrNextParts(2).Trim
                    strToolSize = astrNextParts(3).Trim
                    strToolPathLength = astrNextParts(4).Trim  ' Labels the length of this tool path

                    Dim xmlToolInfoNode As XmlElement = xmlFormReportFile.CreateElement("ToolCode")
                    Dim xmlToolCodeNumberNode As XmlElement = xmlFormReportFile.CreateElement("ToolCodeNumber")
                    xmlToolCodeNumberNode.InnerText = strToolCodeNumber
                    xmlToolInfoNode.AppendChild(xmlToolCodeNumberNode)

                    Try
                        dblToolDiameter = c2dbl(strToolDiameter, ciUS)
                        intToolPathCount = CInt(strToolPathCount)
                        dblToolPathLength = c2dbl(strToolPathLength, ciUS)
                    Catch ex As Exception
                        MessageBox.Show(ex.Message)
                    End Try

                    intTotalNumberOfPaths += intToolPathCount

                    ' See if the units of the .brd file match that of the DFM consultant rule set.  
                    If strVMEZUnits = DFMRuleSetUnits_Rout Then
                        ' No conversion required.
                    Else
                        dblToolDiameter = ConvertNumber(dblToolDiameter, strVMEZUnits, DFMRuleSetUnits_Rout)
                    End If

                    '  Round this number to 4 decimal places, eg. 0.0001
                    dblToolDiameter = Math.Round(dblToolDiameter, 4)

                    strToolDiameter = dblToolDiameter.ToString("#####0.0###", m_DFMRuleSetCulture)

                    ' See if last measured trace width is less that this one. (min function)
                    If dblToolDiameter <= dblSmallestToolSize Then
                        dblSmallestToolSize = dblToolDiameter
                    End If

                    Dim xmlToolDiameterNode As XmlElement = xmlFormReportFile.CreateElement("Diameter")
                    xmlToolDiameterNode.InnerText = strToolDiameter & " " & DFMRuleSetUnits_Rout
                    xmlToolInfoNode.AppendChild(xmlToolDiameterNode)

                    ' See if the units of the .brd file match that of the DFM consultant rule set.  
                    If strVMEZUnits = DFMRuleSetUnits_Rout Then
                        ' No conversion required.
                    Else
                        dblToolPathLength = ConvertNumber(dblToolPathLength, strVMEZUnits, DFMRuleSetUnits_Rout)
                    End If

                    dblTotalPathLength += dblToolPathLength

                    '  Round this number to 2 decimal places, eg. 0.01
                    dblToolPathLength = Math.Round(dblToolPathLength, 2)

                    strToolPathLength = dblToolPathLength.ToString("#########0.0#", m_DFMRuleSetCulture)

                    Dim xmlToolPathLengthNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathLength")
                    xmlToolPathLengthNode.InnerText = strToolPathLength & " " & DFMRuleSetUnits_Rout
                    xmlToolInfoNode.AppendChild(xmlToolPathLengthNode)

                    Dim xmlToolPathCountNode As XmlElement = xmlFormReportFile.CreateElement("ToolPathCount")
                    xmlToolPathCountNode.InnerText = intToolPathCount.ToString

                    xmlToolInfoNode.AppendChild(xmlToolPathCountNode)

                    xmlToolListNode_PlatedInternalRouts.AppendChild(xmlToolInfoNode)

                Next
                xmlPlatedInternalRoutsNode.AppendChild(xmlToolListNode_PlatedInternalRouts)

                strSmallestToolSize = dblSmallestToolSize.ToString("#####0.0###", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout
                strTotalPathLength = dblTotalPathLength.ToString("#########0.0", m_DFMRuleSetCulture) & " " & DFMRuleSetUnits_Rout

                Dim xmlSmallestRoutSizeNode_PlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("SmallestRoutSize")
                xmlSmallestRoutSizeNode_PlatedInternalRouts.InnerText = strSmallestToolSize
                xmlPlatedInternalRoutsNode.AppendChild(xmlSmallestRoutSizeNode_PlatedInternalRouts)

                Dim xmlTotalPathCountNode_PlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("TotalPathCount")
                xmlTotalPathCountNode_PlatedInternalRouts.InnerText = intTotalNumberOfPaths.ToString
                xmlPlatedInternalRoutsNode.AppendChild(xmlTotalPathCountNode_PlatedInternalRouts)

                Dim xmlTotalPathLengthNode_PlatedInternalRouts As XmlElement = xmlFormReportFile.CreateElement("TotalPathLength")
                xmlTotalPathLengthNode_PlatedInternalRouts.InnerText = strTotalPathLength
                xmlPlatedInternalRoutsNode.AppendChild(xmlTotalPathLengthNode_PlatedInternalRouts)

                'Add the PlatedInternalRouts node to the root node, "Format_Rout_Data"
                xmlRoutDataNode.AppendChild(xmlPlatedInternalRoutsNode)

            End If ' End of sending Plated Internal Routs XML

            ' Save XML report file
            SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmlFormReportFile.InnerXml)

        End If

        ' Clean up this graphic.
        WF_DFMResults("", "DeleteData, " & strTempLayerNumber & "-" & strLayerNumber_CompositeView)

    End Sub ' UpdateFormReport

#End Region

End Class
