Imports System.ComponentModel
Imports System.Collections.ObjectModel  'Required by: Collection(Of T)
Imports System.Timers

Public Class CMST_Only_Drill_Tools_On_Drill_Layers

    Private blnMeLoadedAlready As Boolean = False

    Private tmTM As New System.Timers.Timer
    Private intNumberOfButtonFlashes As Integer = 0   'When = 6, stop flashing
    Private blnContainsPlatedThroughHoles As Boolean = False
    Private blnContainsNonPlatedThroughHoles As Boolean = False
    Private blnContainsPlatedInternalRouts As Boolean = False
    Private blnContainsNonPlatedInternalRouts As Boolean = False
    Private strDrillLayerNumber As String = ""      'whichever drill layer is currently being analyzed.
    ''' <summary>
    ''' Filled by GetF10LayerNames; GetLayerNumberOf looks up layer numbers in it.
    ''' </summary>
    Private cstrLayerNames As New Collection(Of String)
    Private strResultsBeingProcessed As String = ""
    Private cstrPlatedDrillResults As New Collection(Of String)
    Private cstrNonPlatedDrillResults As New Collection(Of String)
    ''' <summary>
    ''' Holds the GetUnits reply first, then the combined check lines in the form "Layer, Type, X,
    ''' Y".
    ''' </summary>
    Private cstrDFMResults As New Collection(Of String)
    Private cstrDrillInfo As New Collection(Of String)
    Private cstrNotNCErrors As New Collection(Of String)
    Private cstrUnmappedErrors As New Collection(Of String)
    Private cstrPTHFoundOnNonPlatedDrillsLayer As New Collection(Of String)
    Private cstrNTHFoundOnPlatedDrillsLayer As New Collection(Of String)
    ''' <summary>
    ''' Shared by DetermineErrorCountsByLayer and CreateErrorMarkerCollection, and each overwrites
    ''' it.
    ''' </summary>
    Private strLayerType As String = ""
    ''' <summary>
    ''' Kept parallel to cstrErrorMarkers, entry for entry.
    ''' </summary>
    Private cstrLabelDetails As New Collection(Of String)
    Private cstrErrorMarkers As New Collection(Of String)
    ''' <summary>
    ''' Position of the marker last shown, counting from 1; it is 0 before the first click.
    ''' PerformCheck does not reset it.
    ''' </summary>
    Private intErrorNumber As Integer = 0

    Private intErrorNumber_PlatedDrills As Integer = 0
    Private intErrorNumber_NonPlatedDrills As Integer = 0
    Private intTotalNotNCErrorNumber As Integer = 0
    Private intTotalNotNCErrorNumber_PlatedDrills As Integer = 0
    Private intTotalNotNCErrorNumber_NonPlatedDrills As Integer = 0
    Private intTotalUnmappedErrorNumber As Integer = 0
    Private intTotalUnmappedErrorNumber_PlatedDrills As Integer = 0
    Private intTotalUnmappedErrorNumber_NonPlatedDrills As Integer = 0
    Private intTotalWrongLayerNumber As Integer = 0
    Private intTotalWrongLayerNumber_PlatedDrills As Integer = 0
    Private intTotalWrongLayerNumber_NonPlatedDrills As Integer = 0

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub
    Private Sub AddEventHandlers()
        ' method to add eventhandlers for the correct errors button and the recheck button, 
        ' and for the timer that flashes the correct errors button.

        AddHandler btnCorrectErrors.Click, AddressOf Me.btnButton_Click
        AddHandler btnReCheck.Click, AddressOf Me.btnButton_Click
        AddHandler tmTM.Elapsed, AddressOf tmTM_Elapsed 'for flashing the Correct Errors button when a design check has errors
        tmTM.SynchronizingObject = Me   'raise Elapsed on the UI thread

    End Sub
    Private Sub btnButton_Click(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' Click Event responder for the correct errors and recheck buttons
        Dim btn As Button = DirectCast(sender, Button)
        ' Dispatch is by control Name, so the designer names "btnCorrectErrors" and "btnReCheck"
        ' must stay as they are. Any other name falls to the empty Case Else.
        Select Case btn.Name
            Case "btnCorrectErrors"
                tmTM.Stop()
                btnCorrectErrors.BackColor = Color.LightYellow
                ShowNextError()
                ' In case the button is pressed when the DFM Report is detached, show that the CorrectErrors button was clicked
                SetEZPCBQuoteProperty("FloatClick", "True")
            Case "btnReCheck"
                tmTM.Stop()
                btnCorrectErrors.BackColor = Color.LightYellow
                PerformCheck()
            Case Else

        End Select
    End Sub
    Private Sub SCQT_Only_Drill_Tools_On_Drill_Layers_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Keep the Load method empty.  When the Windows Forms Designer reloads the form, it will run any code
        'in the Load() method or any method called directly or indirectly from it.
    End Sub

    Public Overrides Sub LoadDFMControlFromFormReport(ByVal strControlText As String) 'called when FormReport is created
        ' Handlers are added only once, because a second AddHandler would make each click run
        ' btnButton_Click twice.
        If Not blnMeLoadedAlready Then
            'make sure to add any event handlers needed.
            AddEventHandlers()
            blnMeLoadedAlready = True
        End If
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")


    End Sub

    ''' <summary>
    ''' Stores the mode, stop point and title that decide auto-advance once the check is OK.
    ''' </summary>
    Public Overrides Sub StartDFMStep(ByVal strAutoOrManual As String, ByVal strStopAfter As String, ByVal strDFMTitle As String)
        AutoOrManual = strAutoOrManual
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle
        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' Layer names must arrive before GetLayerNumberOf reads cstrLayerNames below. Units must
        ' arrive before UpdateFormReport compares strVMEZUnits with the rule set units.
        WF_DFMResults("", "GetF10LayerNames")
        WF_DFMResults("", "GetUnits")

        '==========================================================================================================
        'At this point, CheckControls must figure out what type of drill layers, if any, need to be processed.
        'The first part of each combined result line will be either "PlatedDrills" or "NonPlatedDrills", followed by a comma.

        Dim cstrDrillRoutSpecs As New Collection(Of String)
        cstrDrillRoutSpecs = GetDrillRoutSpecs()                    'Get the drill/rout layer specs
        ' Each spec line has the form "Key=Value", and only the two Contains keys are read. A
        ' matching key must carry an "=" part or the index into astrNextParts fails. A value other
        ' than "True" or "False" leaves the flag as it was after the previous check.
        For Each strNext In cstrDrillRoutSpecs
            astrNextParts = strNext.Split("="c)
            Select Case astrNextParts(0).Trim
                Case "ContainsPlatedThroughHoles"
                    Select Case astrNextParts(1).Trim
                        Case "True"
                            blnContainsPlatedThroughHoles = True
                        Case "False"
                            blnContainsPlatedThroughHoles = False
                    End Select
                Case "ContainsNonPlatedThroughHoles"
                    Select Case astrNextParts(1).Trim
                        Case "True"
                            blnContainsNonPlatedThroughHoles = True
                        Case "False"
                            blnContainsNonPlatedThroughHoles = False
                    End Select
            End Select
        Next
        If cstrPlatedDrillResults.Count <> 0 Then cstrPlatedDrillResults.Clear()
        If cstrNonPlatedDrillResults.Count <> 0 Then cstrNonPlatedDrillResults.Clear()
        ' Perform checks on all drill-tools-on-drill-layers that contain plated through holes
        If blnContainsPlatedThroughHoles Then
            strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
            ' strResultsBeingProcessed must be set before the command goes out. ProcessDFMResults
            ' uses it to decide whether the OnlyNCTools reply fills the plated or the non-plated
            ' collection.
            strResultsBeingProcessed = "PlatedDrills"
            ' The plated layer is searched for "NTH" and the non-plated layer for "PTH", which is
            ' the hole type that does not belong on that layer. DetermineErrorCountsByLayer counts
            ' those hits as wrong-layer errors.
            WF_DFMResults("", "OnlyNCTools, " & strDrillLayerNumber & ", NTH")
        End If
        ' Perform checks on all drill-tools-on-drill-layers that contain non-plated through holes
        If blnContainsNonPlatedThroughHoles Then
            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
            strResultsBeingProcessed = "NonPlatedDrills"
            WF_DFMResults("", "OnlyNCTools, " & strDrillLayerNumber & ", PTH")
        End If


        '==========================================================================================================
        ' Now that we have the results from the appripriate drill layer(s), combine the results for reporting purposes.
        If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
        ' cstrDFMResults still held the GetUnits reply from the start of this method, so it is
        ' cleared before reuse. Each line is tagged with its layer, so "NotNC, 1.25, 0.50" from
        ' the plated layer becomes "PlatedDrills, NotNC, 1.25, 0.50".
        For Each strNext In cstrPlatedDrillResults
            cstrDFMResults.Add("PlatedDrills, " & strNext)
        Next
        For Each strNext In cstrNonPlatedDrillResults
            cstrDFMResults.Add("NonPlatedDrills, " & strNext)
        Next

        DetermineErrorCountsByLayer()
        DFMStatus = ProcessOnlyNCTools()

        ' CreateErrorMarkerCollection may have reassigned strDrillLayerNumber for each marker, so
        ' the layer shown here is the one of the last marker built. With no errors, it is the last
        ' layer checked above, which is the non-plated one when both layers exist.
        WF_DFMResults("", "SetLayerVisibility, Only, " & strDrillLayerNumber)
        WF_DFMResults("", "SetActiveLayer, " & strDrillLayerNumber)

        WF_DFMResults("Yes", "")  'starts checkcontrol execution immediately or prepares control to execute.

    End Sub
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, ByVal DoDFM_EventArgument As String, ByVal strReturnedFromVMEZQ As String)
        ' Process the string returned to ezPCBQuote from VMEZQ.  In this case, the command, result file, or any combination of 
        ' those is expected.  

        'first, determine what VMEZ command we are checking the result from

        Dim strCommand As String = ""
        Dim strResultsFileName As String = ""
        Dim astrEventStringParts() As String
        ' The command is the text before the first comma, so "OnlyNCTools, <layer>, NTH" gives
        ' "OnlyNCTools". With no comma, the whole argument is the command.
        If DoDFM_EventArgument.IndexOf(",") <> -1 Then
            astrEventStringParts = DoDFM_EventArgument.Split(","c)
            strCommand = astrEventStringParts(0).Trim
        Else
            strCommand = DoDFM_EventArgument
        End If

        Select Case strCommand
            ' Place the VMEZQ commands that you analyze here
            Case "OnlyNCTools"
                ' Record the result for the appropriate drill layer
                Select Case strResultsBeingProcessed
                    ' The reply is routed by strResultsBeingProcessed, not by anything in the
                    ' reply itself. If that field is neither "PlatedDrills" nor "NonPlatedDrills",
                    ' the reply is dropped.
                    Case "PlatedDrills"
                        If cstrPlatedDrillResults.Count <> 0 Then cstrPlatedDrillResults.Clear()
                        cstrPlatedDrillResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                    Case "NonPlatedDrills"
                        If cstrNonPlatedDrillResults.Count <> 0 Then cstrNonPlatedDrillResults.Clear()
                        cstrNonPlatedDrillResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                End Select
            Case "GetF10LayerNames"
                If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "GetUnits"
                ' GetUnits shares cstrDFMResults with the check results, and PerformCheck clears
                ' it again before combining the drill results.
                If cstrDFMResults.Count <> 0 Then cstrDFMResults.Clear()
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)
                ' "inch" is stored as "in", and any other unit string passes through as given. If
                ' the reply has several lines, the last one wins.
                For Each strNext In cstrDFMResults
                    If strNext = "inch" Then
                        strVMEZUnits = "in"
                    Else
                        strVMEZUnits = strNext
                    End If
                Next
            Case "GetDrillInfo"
                If cstrDrillInfo.Count <> 0 Then cstrDrillInfo.Clear()
                cstrDrillInfo = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case Else
                ' Code to manage outside of the ideal situation. 
        End Select

    End Sub
    ''' <summary>
    ''' Fills the per-layer grid from cstrDFMResults. A plated layer counts NotNC, Unmapped and NTH;
    ''' a non-plated layer counts NotNC, Unmapped and PTH. Any other layer or type shows a message
    ''' box once per line.
    ''' </summary>
    Private Sub DetermineErrorCountsByLayer()
        ' Subroutine to make grid error counts display the correct color

        Dim strErrorType As String = ""
        ' Image 0 of imglstOnlyNCTools is the OK image and image 1 is the error image. Every
        ' indicator starts at 0 and switches to 1 only below, so a clean re-check resets them.
        lblStatus_PlatedDrills.ImageIndex = 0
        lblStatus_NonPlatedDrills.ImageIndex = 0
        lblPTHonlyPTHStatus.ImageIndex = 0
        lblNPTHonlyNPTH_Status.ImageIndex = 0
        lblStatus_TotalErrors.ImageIndex = 0

        If cstrDFMResults.Count <> 0 Then
            ' Flashing starts whenever any result exists, before the counts are known.
            HighlightCorrectErrorsButton()
            intErrorNumber_PlatedDrills = 0
            intErrorNumber_NonPlatedDrills = 0
            intTotalNotNCErrorNumber_PlatedDrills = 0
            intTotalNotNCErrorNumber_NonPlatedDrills = 0
            intTotalUnmappedErrorNumber_PlatedDrills = 0
            intTotalUnmappedErrorNumber_NonPlatedDrills = 0
            intTotalWrongLayerNumber_PlatedDrills = 0
            intTotalWrongLayerNumber_NonPlatedDrills = 0
            For Each strNext In cstrDFMResults
                ' Each entry contains two parts - the layer (PlatedDrills, NonPlatedDrills) and the error or result
                ' "ErrorOrLayerToProcess, errorName"
                astrNextParts = strNext.Split(","c)
                ' This writes the shared strLayerType field, which CreateErrorMarkerCollection
                ' also overwrites.
                strLayerType = astrNextParts(0).Trim
                strErrorType = astrNextParts(1).Trim

                Select Case strLayerType
                    Case "PlatedDrills"
                        Select Case strErrorType.ToUpper
                            Case "NOTNC"
                                intTotalNotNCErrorNumber_PlatedDrills += 1
                            Case "UNMAPPED"
                                intTotalUnmappedErrorNumber_PlatedDrills += 1
                            Case "NTH"
                                intTotalWrongLayerNumber_PlatedDrills += 1
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in CMST_Only_Drill_Tools_On_Drill_Layers; DetermineErrorCountsByLayer;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Select
                    Case "NonPlatedDrills"
                        Select Case strErrorType.ToUpper
                            Case "NOTNC"
                                intTotalNotNCErrorNumber_NonPlatedDrills += 1
                            Case "UNMAPPED"
                                intTotalUnmappedErrorNumber_NonPlatedDrills += 1
                            Case "PTH"
                                intTotalWrongLayerNumber_NonPlatedDrills += 1
                            Case Else
                                MessageBox.Show("Additional cases need to be handled in CMST_Only_Drill_Tools_On_Drill_Layers; DetermineErrorCountsByLayer;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End Select
                    Case Else
                        MessageBox.Show("Additional cases need to be handled in CMST_Only_Drill_Tools_On_Drill_Layers; DetermineErrorCountsByLayer;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End Select
            Next
            lblNotNCErrors_PlatedDrills.Text = intTotalNotNCErrorNumber_PlatedDrills.ToString
            lblUnmappedErrors_PlatedDrills.Text = intTotalUnmappedErrorNumber_PlatedDrills.ToString
            lblNotNCErrors_NonPlatedDrills.Text = intTotalNotNCErrorNumber_NonPlatedDrills.ToString
            lblUnmappedErrors_NonPlatedDrills.Text = intTotalUnmappedErrorNumber_NonPlatedDrills.ToString
            lblWrongLayer_PlatedDrills.Text = intTotalWrongLayerNumber_PlatedDrills.ToString
            lblWrongLayer_NonPlatedDrills.Text = intTotalWrongLayerNumber_NonPlatedDrills.ToString
            ' The total indicator shows the error image whenever any result line exists, even one
            ' of an unrecognized type.
            lblStatus_TotalErrors.ImageIndex = 1
            ' This is the sum of the plated layer's three counts. For example, 2 NotNC + 0
            ' Unmapped + 1 NTH = 3, which is above 0, so the error image is shown.
            If intTotalNotNCErrorNumber_PlatedDrills + intTotalUnmappedErrorNumber_PlatedDrills + intTotalWrongLayerNumber_PlatedDrills > 0 Then lblStatus_PlatedDrills.ImageIndex = 1
            If intTotalNotNCErrorNumber_NonPlatedDrills + intTotalUnmappedErrorNumber_NonPlatedDrills + intTotalWrongLayerNumber_NonPlatedDrills > 0 Then lblStatus_NonPlatedDrills.ImageIndex = 1
            ' "Plated contains only PTH" depends only on NTH entries from the plated layer, not on
            ' NotNC or Unmapped entries.
            If intTotalWrongLayerNumber_PlatedDrills > 0 Then lblPTHonlyPTHStatus.ImageIndex = 1
            If intTotalWrongLayerNumber_NonPlatedDrills > 0 Then lblNPTHonlyNPTH_Status.ImageIndex = 1
        Else
            ' The per-layer counters are not reset on this path; only the labels show zero.
            lblNotNCErrors_PlatedDrills.Text = "0"
            lblUnmappedErrors_PlatedDrills.Text = "0"
            lblNotNCErrors_NonPlatedDrills.Text = "0"
            lblUnmappedErrors_NonPlatedDrills.Text = "0"
            lblWrongLayer_PlatedDrills.Text = "0"
            lblWrongLayer_NonPlatedDrills.Text = "0"
        End If
    End Sub

    ''' <summary>
    ''' Returns "Error" when any result line exists and "OK" otherwise. On the interactive path it
    ''' also updates totals, indicators, markers and the ErrorCount property.
    ''' </summary>
    Private Function ProcessOnlyNCTools() As String
        'Process to check that only NC tools are on the NC layer
        Dim strNextResult As String = ""                    'Current value that's being parsed
        Dim astrNextResultParts() As String                 'Collection that contains parsed values from the current result
        Dim strErrorType As String = ""                     'Result that's being processed --- NotNC, Unmapped, PTH on NonPlated Drills Layer, NTH on Plated Drills Layer
        Dim strErrorMarkerDetails As String = ""            'Part of Error Marker File that holds X & Y coordinates of current result

        ' The four buckets are emptied first so that a ReCheck does not add to the previous run's
        ' entries.
        If cstrNotNCErrors.Count <> 0 Then cstrNotNCErrors.Clear()
        If cstrUnmappedErrors.Count <> 0 Then cstrUnmappedErrors.Clear()
        If cstrPTHFoundOnNonPlatedDrillsLayer.Count <> 0 Then cstrPTHFoundOnNonPlatedDrillsLayer.Clear()
        If cstrNTHFoundOnPlatedDrillsLayer.Count <> 0 Then cstrNTHFoundOnPlatedDrillsLayer.Clear()

        ' In batch review, the status depends only on whether any result line exists. Labels,
        ' markers and the error counts are left as they were.
        If blnRunningDFMReview Then  'required for batch processing file
            If cstrDFMResults.Count <> 0 Then
                Return "Error"
            Else
                Return "OK"
            End If
        End If
        If cstrDFMResults.Count <> 0 Then
            For Each strNextResult In cstrDFMResults
                astrNextResultParts = strNextResult.Split(","c)
                strErrorType = astrNextResultParts(1).Trim
                ' Each combined line must hold at least four comma-separated fields: layer, error
                ' type, X and Y. "PlatedDrills, NotNC, 1.25, 0.50" becomes the bucket entry
                ' "PlatedDrills| 1.25| 0.50". Because the split is on commas, X and Y cannot
                ' themselves contain a comma.
                strErrorMarkerDetails = astrNextResultParts(2).Trim & "|" & " " & astrNextResultParts(3).Trim
                Select Case astrNextResultParts(1).Trim.ToUpper
                    Case "NOTNC"
                        cstrNotNCErrors.Add(astrNextResultParts(0).Trim & "|" & " " & strErrorMarkerDetails)
                    Case "UNMAPPED"
                        cstrUnmappedErrors.Add(astrNextResultParts(0).Trim & "|" & " " & strErrorMarkerDetails)
                    Case "PTH"
                        cstrPTHFoundOnNonPlatedDrillsLayer.Add(astrNextResultParts(0).Trim & "|" & " " & strErrorMarkerDetails)
                    Case "NTH"
                        cstrNTHFoundOnPlatedDrillsLayer.Add(astrNextResultParts(0).Trim & "|" & " " & strErrorMarkerDetails)
                    Case Else
                        'Should not be here...
                End Select
            Next

            ' Markers are built before label details, and both walk the four buckets in the same
            ' order (NotNC, Unmapped, PTH, NTH). This keeps entry n of cstrErrorMarkers matched to
            ' entry n of cstrLabelDetails for ShowNextError.
            CreateErrorMarkerCollection()
            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)
            CreateLabelDetailsCollection()
            intTotalNotNCErrorNumber = cstrNotNCErrors.Count
            intTotalUnmappedErrorNumber = cstrUnmappedErrors.Count
            intTotalWrongLayerNumber = cstrPTHFoundOnNonPlatedDrillsLayer.Count + cstrNTHFoundOnPlatedDrillsLayer.Count

            lblNotNCErrors_Total.Text = intTotalNotNCErrorNumber.ToString
            lblUnmappedErrors_Total.Text = intTotalUnmappedErrorNumber.ToString
            lblWrongLayer_Total.Text = intTotalWrongLayerNumber.ToString

            If cstrNotNCErrors.Count <> 0 Then
                lblOnlyNC_Status.ImageIndex = 1
                ' ErrorQty sums all four buckets, so 2 NotNC + 1 Unmapped + 1 PTH + 0 NTH gives 4.
                ' A result line with an unrecognized type falls into no bucket and is not counted,
                ' yet the status below is still "Error".
                ErrorQty = cstrNotNCErrors.Count
            Else
                lblOnlyNC_Status.ImageIndex = 0
                ErrorQty = 0
            End If
            If cstrUnmappedErrors.Count <> 0 Then
                lblAllToolsMapped_Status.ImageIndex = 1
                ErrorQty += cstrUnmappedErrors.Count
            Else
                lblAllToolsMapped_Status.ImageIndex = 0
            End If
            If cstrPTHFoundOnNonPlatedDrillsLayer.Count <> 0 Then ErrorQty += cstrPTHFoundOnNonPlatedDrillsLayer.Count
            If cstrNTHFoundOnPlatedDrillsLayer.Count <> 0 Then ErrorQty += cstrNTHFoundOnPlatedDrillsLayer.Count
            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)

            ' Status is "Error" whenever any result line came back, whatever its type.
            DFMStatus = "Error"
            btnCorrectErrors.Enabled = True
            If cstrErrorMarkers.Count <> 0 Then
                WF_DFMResults("No", "ShowErrors, True, " & m_strMarkerFileName)
            End If
        Else
            If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()
            If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()
            ErrorQty = 0
            WarningQty = 0
            btnCorrectErrors.Enabled = False
            ' The marker file is deleted and the screen markers cleared only when a file exists
            ' from an earlier run. Otherwise no ShowErrors command is sent.
            If IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
                Try
                    IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                Catch DeleteOutlineEx As System.Exception
                    MessageBox.Show(DeleteOutlineEx.Message)
                End Try
                WF_DFMResults("No", "ShowErrors, False")  'clears error markers from the screen.
                WF_DFMResults("Yes", "")
            End If
            lblNotNCErrors_Total.Text = "0"
            lblUnmappedErrors_Total.Text = "0"
            lblWrongLayer_Total.Text = "0"
            SetEZPCBQuoteProperty("ErrorCount", "0")

            lblAllToolsMapped_Status.ImageIndex = 0
            lblOnlyNC_Status.ImageIndex = 0
            DFMStatus = "OK"
            SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
            ' The check advances to the next step only in Auto mode, and only when this step is
            ' not the one named as the stopping point.
            If AutoOrManual = "Auto" Then
                If StopAfter <> DFMTitle Then
                    SetEZPCBQuoteProperty("Advance", "True")
                End If
            End If

        End If
        Return DFMStatus
    End Function

    Private Sub tempy()

        Select Case DFMStatus
            Case "OK", "Warning"
                SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")
                If AutoOrManual = "Auto" Then
                    If StopAfter <> DFMTitle Then
                        SetEZPCBQuoteProperty("Advance", "True")
                    End If
                End If
            Case "Error"
                SetEZPCBQuoteProperty("NextButtonStatus", "Disabled")
                SetEZPCBQuoteProperty("Advance", "False")
        End Select

        If DFMStatus = "OK" Then
            If IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
                Try
                    IO.File.Delete(TempDirectory & "\" & m_strMarkerFileName)
                Catch DeleteOutlineEx As System.Exception
                    MessageBox.Show(DeleteOutlineEx.Message)
                End Try
                WF_DFMResults("No", "ShowErrors, False")  'clears error markers from the screen.
                WF_DFMResults("Yes", "")
            End If
        End If
    End Sub

    Friend Overrides Sub CreateErrorMarkerCollection()
        ' Creates a collection of strings of the errors on the current layer.  It is formatted to contain the following elements in each entry:
        '     "ShowNextError|" & " " & strlayerNumber & "|" & " " & "Position|" & " " & strX & "|" & " " & strY & "|" & " " & PopupMessage()
        Dim strNext As String = ""                      'Variable to hold the next row of the Errors collection to process
        Dim strNextParts() As String                    'Collection with each element of the current layer's errors stored in different elements
        Dim strX As String = ""                         'X coordinate of the current error
        Dim strY As String = ""                         'Y coordinate of the current error
        Dim strErrorMarker As String = ""               'String that will be put into the cstrErrorMarkers collection
        Dim strErrorFlag As String = ""                 'String that identifies the type of error and is displayed in the Popup.

        If cstrErrorMarkers.Count <> 0 Then cstrErrorMarkers.Clear()  'Reset collection of Error Markers

        'First containing the Not NC Errors
        If cstrNotNCErrors.Count <> 0 Then
            For Each strNext In cstrNotNCErrors
                ' Record the orginal layer the element was on.  Extract the X & Y coordinates and store in the variables below.
                strNextParts = strNext.Split("|"c)
                ' Layer names are turned into display text first, so the second Select must match
                ' the display form ("Plated Drills"), not the raw one.
                strLayerType = strNextParts(0).Trim
                Select Case strLayerType
                    Case "PlatedDrills"
                        strLayerType = "Plated Drills"
                    Case "NonPlatedDrills"
                        strLayerType = "NonPlated Drills"
                End Select
                strX = strNextParts(1).Trim
                strY = strNextParts(2).Trim
                Select Case strLayerType
                    Case "Plated Drills"
                        ' An unrecognized layer name leaves strDrillLayerNumber at its previous
                        ' value, so the marker points at that layer.
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                    Case "NonPlated Drills"
                        strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                End Select

                ' The marker format is "ShowNextError| <layer>| Position| 1.25| 0.50| <message>",
                ' with a space after every "|".
                strErrorMarker = "ShowNextError" & "|" & " " & strDrillLayerNumber & "|" & " " & "Position" & "|" & " " & strX & "|" & " " & strY & "|" & " "
                strErrorFlag = "A non NC element was found on the " & strLayerType & " layer  at (X = " & strX & ", Y = " & strY & ")"

                cstrErrorMarkers.Add(strErrorMarker & strErrorFlag)
            Next
        End If

        'Next containing the Unmapped Errors
        If cstrUnmappedErrors.Count <> 0 Then
            For Each strNext In cstrUnmappedErrors
                strNextParts = strNext.Split("|"c)
                strLayerType = strNextParts(0).Trim
                Select Case strLayerType
                    Case "PlatedDrills"
                        strLayerType = "Plated Drills"
                    Case "NonPlatedDrills"
                        strLayerType = "NonPlated Drills"
                End Select
                strX = strNextParts(1).Trim
                strY = strNextParts(2).Trim
                Select Case strLayerType
                    Case "Plated Drills"
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                    Case "NonPlated Drills"
                        strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                End Select

                strErrorMarker = "ShowNextError" & "|" & " " & strDrillLayerNumber & "|" & " " & "Position" & "|" & " " & strX & "|" & " " & strY & "|" & " "
                strErrorFlag = "An unmapped tool code was found on the " & strLayerType & " layer at (X = " & strX & ", Y = " & strY & ")"

                cstrErrorMarkers.Add(strErrorMarker & strErrorFlag)
            Next
        End If

        'Next containing the Wrong Layer Errors (PTH on NonPlated layer)
        If cstrPTHFoundOnNonPlatedDrillsLayer.Count <> 0 Then
            ' Unlike the first two loops, this one does not convert the layer name. The raw names
            ' are matched, and the message names its layer as fixed text.
            For Each strNext In cstrPTHFoundOnNonPlatedDrillsLayer
                strNextParts = strNext.Split("|"c)
                strLayerType = strNextParts(0).Trim
                strX = strNextParts(1).Trim
                strY = strNextParts(2).Trim
                Select Case strLayerType
                    Case "PlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                    Case "NonPlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                End Select

                strErrorMarker = "ShowNextError" & "|" & " " & strDrillLayerNumber & "|" & " " & "Position" & "|" & " " & strX & "|" & " " & strY & "|" & " "
                strErrorFlag = "A plated through hole was found on the ""NonPlated Drills"" layer at (X = " & strX & ", Y = " & strY & ")"

                cstrErrorMarkers.Add(strErrorMarker & strErrorFlag)
            Next
        End If

        'Next containing the Wrong Layer Errors (NTH on PTH layer)
        If cstrNTHFoundOnPlatedDrillsLayer.Count <> 0 Then
            For Each strNext In cstrNTHFoundOnPlatedDrillsLayer
                strNextParts = strNext.Split("|"c)
                strLayerType = strNextParts(0).Trim
                strX = strNextParts(1).Trim
                strY = strNextParts(2).Trim
                Select Case strLayerType
                    Case "PlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                    Case "NonPlatedDrills"
                        strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                End Select
                strErrorMarker = "ShowNextError" & "|" & " " & strDrillLayerNumber & "|" & " " & "Position" & "|" & " " & strX & "|" & " " & strY & "|" & " "
                strErrorFlag = "A non-plated through hole was found on the ""Plated Drills"" layer at (X = " & strX & ", Y = " & strY & ")"

                cstrErrorMarkers.Add(strErrorMarker & strErrorFlag)
            Next
        End If

        ErrorMarkers = cstrErrorMarkers
    End Sub
    Private Sub CreateLabelDetailsCollection()
        Dim strNext As String = ""                      'Variable to hold the next row of the Errors collection to process
        If cstrLabelDetails.Count <> 0 Then cstrLabelDetails.Clear()

        'First containing the Not NC Errors
        If cstrNotNCErrors.Count <> 0 Then
            For Each strNext In cstrNotNCErrors
                ' Each label detail is the error type prefixed to the bucket entry, for example
                ' "NotNC| PlatedDrills| 1.25| 0.50".
                cstrLabelDetails.Add("NotNC| " & strNext)
            Next
        End If
        'Next containing the Unmapped Errors
        If cstrUnmappedErrors.Count <> 0 Then
            For Each strNext In cstrUnmappedErrors
                cstrLabelDetails.Add("Unmapped| " & strNext)
            Next
        End If
        'Next containing the Wrong Layer Errors (PTH on NonPlated layer)
        If cstrPTHFoundOnNonPlatedDrillsLayer.Count <> 0 Then
            For Each strNext In cstrPTHFoundOnNonPlatedDrillsLayer
                cstrLabelDetails.Add("PTH| " & strNext)
            Next
        End If
        'Next containing the Wrong Layer Errors (NTH on PTH layer)
        If cstrNTHFoundOnPlatedDrillsLayer.Count <> 0 Then
            For Each strNext In cstrNTHFoundOnPlatedDrillsLayer
                cstrLabelDetails.Add("NTH| " & strNext)
            Next
        End If


        LabelDetails = cstrLabelDetails
    End Sub
    ''' <summary>
    ''' Steps through the errors one at a time, counting from 1. With three markers, intErrorNumber
    ''' goes 0, 1, 2, 3 and then wraps to 1. The bound comes from cstrLabelDetails but the index
    ''' goes into cstrErrorMarkers, so both collections must keep the same length and order.
    ''' </summary>
    Private Sub ShowNextError()
        If intErrorNumber < cstrLabelDetails.Count Then
            intErrorNumber += 1
        Else
            intErrorNumber = 1
        End If
        ShowError(cstrErrorMarkers, intErrorNumber)
    End Sub

    ''' <summary>
    ''' Each toggle takes 750 ms and the timer stops after six toggles. That is about 4.5 seconds,
    ''' or three yellow/blue cycles, ending on LightYellow.
    ''' </summary>
    Private Sub HighlightCorrectErrorsButton()
        tmTM.Interval = 750
        tmTM.AutoReset = True
        ' The count is reset before each Start because the stop test is an exact match on 6.
        ' Without the reset, a second run would never reach 6 again and the button would flash
        ' until clicked.
        intNumberOfButtonFlashes = 0

        tmTM.Start() 'This turns the process on
    End Sub
    Private Sub tmTM_Elapsed(sender As Object, tea As System.Timers.ElapsedEventArgs)
        ' Each tick toggles between LightYellow and LightSkyBlue. Clicking either button stops the
        ' timer and restores LightYellow.
        If btnCorrectErrors.BackColor = Color.LightYellow Then
            btnCorrectErrors.BackColor = Color.LightSkyBlue
        Else
            btnCorrectErrors.BackColor = Color.LightYellow
        End If
        intNumberOfButtonFlashes += 1   'counted separately from clicks

        If intNumberOfButtonFlashes = 6 Then
            tmTM.Stop()
            btnCorrectErrors.BackColor = Color.LightYellow
        End If
    End Sub
    Public Overrides Function RunDFMReview() As Collection(Of String)
        ' Loads the control first when review runs before the report form has loaded it, so that
        ' the button and timer handlers exist.
        If Not blnMeLoadedAlready Then LoadDFMControlFromFormReport("")
        Dim cstrReviewResults As New Collection(Of String)
        Me.Cursor = Cursors.WaitCursor
        PerformCheck()
        Me.Cursor = Cursors.Arrow
        ' Results are returned in a fixed order: status, error count, warning count.
        cstrReviewResults.Add(DFMStatus)
        cstrReviewResults.Add(ErrorQty.ToString)
        cstrReviewResults.Add(WarningQty.ToString)
        Return cstrReviewResults
    End Function

    ''' <summary>
    ''' Rebuilds the Only_Drill_Tools_On_Drill_Layers node of the report. Its children are removed,
    ''' then a PlatedDrills and a NonPlatedDrills element are added, each only when that layer
    ''' exists and GetDrillInfo returned lines. Each element holds a ToolList of ToolCode entries, a
    ''' SmallestDrillSize and a TotalHoleCount.
    ''' </summary>
    Public Overrides Sub UpdateFormReport(ByVal strFileName As String)
        Dim xmldoc As New System.Xml.XmlDocument
        xmldoc = GetXMLDocument(XMZFormName)
        Dim xnResultsNode As System.Xml.XmlNode
        xnResultsNode = XMLReportFile.GetXMLNode(xmldoc, "DFMRules, Only_Drill_Tools_On_Drill_Layers")
        Dim intTotalPlatedHolesQty As Integer = 0
        Dim intTotalNonPlatedHolesQty As Integer = 0
        Dim strToolCode As String = ""
        Dim strDiameter As String = ""
        Dim cstrLayerType As String = ""
        Dim strQty As String = ""
        Dim dblDrillResultsSmallDrillSize As Double = 0
        Dim dblDrillResultsSmallestDrillSize As Double = 100
        Dim strDrillResultsSmallestDrillSize As String = ""

        ' When the lookup returns the document element, nothing is written, but the document is
        ' still saved below.
        If xnResultsNode IsNot xmldoc.DocumentElement Then  'A child called Results exists
            If xnResultsNode.HasChildNodes Then     'There are existing child notes of "Results"
                xnResultsNode.RemoveAll()           'that may have been previously added and need to be wiped out.
            End If

            'ADD Plated Drills Attributes
            intTotalPlatedHolesQty = 0
            intTotalNonPlatedHolesQty = 0
            strToolCode = ""
            strDiameter = ""
            cstrLayerType = ""
            strQty = ""
            dblDrillResultsSmallDrillSize = 0
            dblDrillResultsSmallestDrillSize = 100      'Start at a number clearly bigger than is possible.
            strDrillResultsSmallestDrillSize = ""

            Dim xnPlatedDrills As System.Xml.XmlElement             'Main Node for the DFM Item.
            xnPlatedDrills = xmldoc.CreateElement("PlatedDrills")   'Attribute of "Results" Node; all children of "Results" are considered results.
            If blnContainsPlatedThroughHoles Then
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                strResultsBeingProcessed = "PlatedDrills"
                ' The GetDrillInfo reply lands in cstrDrillInfo through ProcessDFMResults. Each
                ' line must hold tool code, diameter, quantity and layer type, separated by
                ' commas.
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                If cstrDrillInfo.Count <> 0 Then
                    Dim xnToolList As System.Xml.XmlElement             'List of all tools and quantities
                    xnToolList = xmldoc.CreateElement("ToolList")   'Attribute of "Results" Node; all children of "Results" are considered results.
                    For Each strNext In cstrDrillInfo
                        astrNextParts = strNext.Split(","c)
                        strToolCode = astrNextParts(0).Trim
                        strDiameter = astrNextParts(1).Trim
                        strQty = astrNextParts(2).Trim
                        cstrLayerType = astrNextParts(3).Trim
                        Try
                            ' If the quantity or diameter fails to convert, the message is shown
                            ' and the tool is still written. It carries the raw quantity and, when
                            ' the failure came before formatting, the diameter text as received.
                            intTotalPlatedHolesQty += CType(strQty, Integer)
                            ' Diameters are parsed with ciUS and written with m_DFMRuleSetCulture,
                            ' so the decimal separator in the report follows the rule set culture.
                            dblDrillResultsSmallDrillSize = c2dbl(strDiameter, ciUS)
                            If strVMEZUnits <> DFMRuleSetUnits_Drill Then dblDrillResultsSmallDrillSize = ConvertNumber(dblDrillResultsSmallDrillSize, strVMEZUnits, DFMRuleSetUnits_Drill)
                            ' The value is rounded to four places and formatted with at least one
                            ' and at most four decimals. So 0.34287 becomes "0.3429" and 1 becomes
                            ' "1.0".
                            dblDrillResultsSmallDrillSize = Math.Round(dblDrillResultsSmallDrillSize, 4)
                            strDiameter = dblDrillResultsSmallDrillSize.ToString("#####0.0###", m_DFMRuleSetCulture)
                            ' With the seed of 100, any diameter below 100 in rule set units
                            ' replaces it. Because the test is <=, a tie takes the later tool's
                            ' text.
                            If dblDrillResultsSmallDrillSize <= dblDrillResultsSmallestDrillSize Then
                                dblDrillResultsSmallestDrillSize = dblDrillResultsSmallDrillSize
                                strDrillResultsSmallestDrillSize = strDiameter
                            End If
                        Catch exErr As Exception
                            MessageBox.Show(exErr.Message)

                        End Try
                        Dim xnToolCode As System.Xml.XmlElement             'List of Tool Code, diameter, and qty for each tool
                        xnToolCode = xmldoc.CreateElement("ToolCode")   'Attribute of "Results" Node; all children of "Results" are considered results.
                        Dim xnToolCodeNumber As System.Xml.XmlElement             'Tool Code number - "T01", "W11" are examples
                        xnToolCodeNumber = xmldoc.CreateElement("ToolCodeNumber")
                        xnToolCodeNumber.InnerText = strToolCode
                        xnToolCode.AppendChild(xnToolCodeNumber)
                        Dim xnDiameter As System.Xml.XmlElement             'List of Tool Code, diameter, and qty for each tool
                        xnDiameter = xmldoc.CreateElement("Diameter")   'Attribute of "Results" Node; all children of "Results" are considered results.
                        xnDiameter.InnerText = strDiameter & " " & DFMRuleSetUnits_Drill
                        xnToolCode.AppendChild(xnDiameter)
                        Dim xnQuantity As System.Xml.XmlElement
                        xnQuantity = xmldoc.CreateElement("HoleCount")
                        xnQuantity.InnerText = strQty
                        xnToolCode.AppendChild(xnQuantity)
                        xnToolList.AppendChild(xnToolCode)
                    Next
                    xnPlatedDrills.AppendChild(xnToolList)
                    Dim xnSmallestDrillSize As System.Xml.XmlElement
                    xnSmallestDrillSize = xmldoc.CreateElement("SmallestDrillSize")
                    xnSmallestDrillSize.InnerText = strDrillResultsSmallestDrillSize & " " & DFMRuleSetUnits_Drill
                    xnPlatedDrills.AppendChild(xnSmallestDrillSize)
                    Dim xnTotalHoleCount As System.Xml.XmlElement
                    xnTotalHoleCount = xmldoc.CreateElement("TotalHoleCount")
                    xnTotalHoleCount.InnerText = intTotalPlatedHolesQty.ToString
                    xnPlatedDrills.AppendChild(xnTotalHoleCount)
                    xnResultsNode.AppendChild(xnPlatedDrills)
                End If
            End If

            'ADD NonPlated Drills Attributes
            dblDrillResultsSmallestDrillSize = 100      'Start at a number clearly bigger than is possible.
            Dim xndrillResultsNonPlatedDrills As System.Xml.XmlElement             'Main Node for the DFM Item.
            xndrillResultsNonPlatedDrills = xmldoc.CreateElement("NonPlatedDrills")   'Attribute of "Results" Node; all children of "Results" are considered results.

            If blnContainsNonPlatedThroughHoles Then
                strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                strResultsBeingProcessed = "NonPlatedDrills"
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                If cstrDrillInfo.Count <> 0 Then
                    Dim xndrillResultsToolList As System.Xml.XmlElement             'List of all tools and quantities
                    xndrillResultsToolList = xmldoc.CreateElement("ToolList")   'Attribute of "Results" Node; all children of "Results" are considered results.
                    For Each strNext In cstrDrillInfo
                        astrNextParts = strNext.Split(","c)
                        strToolCode = astrNextParts(0).Trim
                        strDiameter = astrNextParts(1).Trim
                        strQty = astrNextParts(2).Trim
                        cstrLayerType = astrNextParts(3).Trim
                        Try
                            intTotalNonPlatedHolesQty += CType(strQty, Integer)
                            dblDrillResultsSmallDrillSize = c2dbl(strDiameter, ciUS)
                            If strVMEZUnits <> DFMRuleSetUnits_Drill Then dblDrillResultsSmallDrillSize = ConvertNumber(dblDrillResultsSmallDrillSize, strVMEZUnits, DFMRuleSetUnits_Drill)
                            dblDrillResultsSmallDrillSize = Math.Round(dblDrillResultsSmallDrillSize, 4)
                            strDiameter = dblDrillResultsSmallDrillSize.ToString("#####0.0###", m_DFMRuleSetCulture)
                            If dblDrillResultsSmallDrillSize <= dblDrillResultsSmallestDrillSize Then
                                dblDrillResultsSmallestDrillSize = dblDrillResultsSmallDrillSize
                                strDrillResultsSmallestDrillSize = strDiameter
                            End If
                        Catch exErr As Exception
                            MessageBox.Show(exErr.Message)

                        End Try
                        Dim xnToolCode As System.Xml.XmlElement             'List of Tool Code, diameter, and qty for each tool
                        xnToolCode = xmldoc.CreateElement("ToolCode")   'Attribute of "Results" Node; all children of "Results" are considered results.
                        Dim xnToolCodeNumber As System.Xml.XmlElement             'Tool Code number - "T01", "W11" are examples
                        xnToolCodeNumber = xmldoc.CreateElement("ToolCodeNumber")
                        xnToolCodeNumber.InnerText = strToolCode
                        xnToolCode.AppendChild(xnToolCodeNumber)
                        Dim xnDiameter As System.Xml.XmlElement             'List of Tool Code, diameter, and qty for each tool
                        xnDiameter = xmldoc.CreateElement("Diameter")   'Attribute of "Results" Node; all children of "Results" are considered results.
                        xnDiameter.InnerText = strDiameter & " " & DFMRuleSetUnits_Drill
                        xnToolCode.AppendChild(xnDiameter)
                        Dim xnQuantity As System.Xml.XmlElement
                        xnQuantity = xmldoc.CreateElement("HoleCount")
                        xnQuantity.InnerText = strQty
                        xnToolCode.AppendChild(xnQuantity)
                        xndrillResultsToolList.AppendChild(xnToolCode)
                    Next
                    xndrillResultsNonPlatedDrills.AppendChild(xndrillResultsToolList)
                    Dim xnSmallestDrillSize As System.Xml.XmlElement
                    xnSmallestDrillSize = xmldoc.CreateElement("SmallestDrillSize")
                    xnSmallestDrillSize.InnerText = strDrillResultsSmallestDrillSize & " " & DFMRuleSetUnits_Drill
                    xndrillResultsNonPlatedDrills.AppendChild(xnSmallestDrillSize)
                    Dim xnTotalHoleCount As System.Xml.XmlElement
                    xnTotalHoleCount = xmldoc.CreateElement("TotalHoleCount")
                    xnTotalHoleCount.InnerText = intTotalNonPlatedHolesQty.ToString
                    xndrillResultsNonPlatedDrills.AppendChild(xnTotalHoleCount)
                    xnResultsNode.AppendChild(xndrillResultsNonPlatedDrills)
                End If
            End If

        End If
        ' The whole document is sent as the form name and the XML joined by "|".
        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & xmldoc.InnerXml)
    End Sub


End Class
