Imports System.Collections.ObjectModel

''' <summary>
''' Checks the board outline layer against three requirements in order: it exists, it forms one
''' closed path without intersections, and it holds no other data. It shows each result, marks error
''' positions in the editor, and returns the status and error counts to the review.
''' </summary>
Public Class CMST_Outline_Is_Unbroken_Path

    Private blnMeLoadedAlready As Boolean = False

    ' To hold the returned results.
    Dim cstrLayerNames As New Collection(Of String)

    Dim strBoardOutlineNumber As String = ""
    Dim cstrErrorMarkers As New Collection(Of String) ' Holds error positions returned back to this form when clicking on a ShowNextError.
    Dim cstrLabelDetails As New Collection(Of String) ' Holds error details returned back to this form when clicking on a ShowNextError.

    ' These variables used for a new layer that is added if there are no traces in the board 
    ' outline layer so that we can check it for anything.
    Dim strLayerNumber As String = ""
    Dim strEmptyLayerNumber As String = ""

    Dim cstrDFMResults As New Collection(Of String)

    ' This subroutine adds all the event handlers.
    Private Sub AddEventHandlers()
        AddHandler btnShowErrorsInViewMasterEZ.Click, AddressOf btnButton_Click
        AddHandler btnReCheck.Click, AddressOf btnButton_Click
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = CType(sender, System.Windows.Forms.Button)

        ' Buttons are told apart by their Name, so renaming either button in the designer stops
        ' its click from doing anything.
        Select Case btn.Name
            Case "btnShowErrorsInViewMasterEZ"
                WF_DFMResults("No", "GetF10LayerNames")
                strBoardOutlineNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineNumber)
                WF_DFMResults("Yes", "")
                SetEZPCBQuoteProperty("FloatClick", "False")
            Case "btnReCheck"
                PerformCheck()
        End Select
    End Sub

    Private Sub SCQT_Outline_Is_Unbroken_Path_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Moved the contents of this subroutine to LoadDFMControlFromFormReport below because when the VB form is loaded @ startup,
        ' it's contents don't exist yet in the editor form.  Its controls will be filled in with a call
        ' to LoadDFMControlFromFormReport, which is called during the opening of each DFM Inspection Checklist that uses it.
    End Sub

    ' This subroutine gets executed once when this VB form is first opened from within the editor project in VisualBasic, 
    ' and again when a DFM Inspection Checklist is opened from within the editor that uses this control.
    Public Overrides Sub LoadDFMControlFromFormReport(strControlText As String)

        ' AddEventHandlers must run only once; adding the handlers again would make every click
        ' run its action twice.
        If Not (blnMeLoadedAlready) Then

            ' Wire up all the event handlers in the controls on this form.
            AddEventHandlers()

            ' Since this subroutine only gets run once from within the editor, set this "I've loaded already" variable now.
            blnMeLoadedAlready = True

            ' Must set the text of this button here instead of having the wrong text showing on the form in VMEZV, then 
            ' getting replaced with its correct text.
            btnShowErrorsInViewMasterEZ.Text = "Show Errors In " & EditorName

        End If

        ' If DFM Buttons are accessed before the DFM Inspection Checklist is used, then they will be 
        ' disabled in VMEZQ.  Thus these buttons should always be enabled when this form loads.
        SetEZPCBQuoteProperty("BackButtonStatus", "Enabled")
        SetEZPCBQuoteProperty("FloatButtonStatus", "Enabled")

        ' Can always save data (write the form report file) when accessing the DFM Buttons.
        SetEZPCBQuoteProperty("AbilityToSave", "Enabled")

    End Sub

    ' This subroutine is called from within the VMEZQ code (within the DFM Inspection Checklist form).
    ' If you click the Next/Apply button, then you start all the DFMUserControl's with this call.
    ' If you click on this control in the DFM menu, then ONLY that DFM will call this function in VMEZQ.
    Public Overrides Sub StartDFMStep(strAutoOrManual As String, strStopAfter As String, strDFMTitle As String)

        ' Set this VB form's publicly accessible variables with the values passed into this form from within the VMEZQ code.
        AutoOrManual = strAutoOrManual
        ' These must be set before PerformCheck, because the no-error path reads AutoOrManual,
        ' StopAfter and DFMTitle to decide whether to advance.
        StopAfter = strStopAfter
        DFMTitle = strDFMTitle

        PerformCheck()
    End Sub

    Private Sub PerformCheck()
        ' The layer names must be requested before the board outline layer number is looked up
        ' from them.
        WF_DFMResults("", "GetF10LayerNames")
        strBoardOutlineNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
        ' The outline layer is made the only visible and the active layer, and its paths are
        ' turned into traces, before the unbroken path check runs on it.
        WF_DFMResults("", "SetLayerVisibility, Only, " & strBoardOutlineNumber)
        WF_DFMResults("", "SetActiveLayer, " & strBoardOutlineNumber)
        WF_DFMResults("", "PathsToTraces, " & strBoardOutlineNumber)
        WF_DFMResults("", "OutlineIsUnbrokenPath, " & strBoardOutlineNumber)
        WF_DFMResults("Yes", "")
    End Sub

    ' All "ProcessDFM..." subroutine will be execute from within the code in VMEZQ (within the DFM Inspection Checklist form).
    ' This subroutine takes the results returned by a Format 10 command within this user component, 
    ' determines if the requirements have been met or not, and displays the results to the user.
    Public Overrides Sub ProcessDFMResults(ByVal Status As String, DoDFM_EventArgument As String, strReturnedFromVMEZQ As String)

        ' Strip the Format 10 command out of the DoDFM_EventArgument variable and set strCommand to what is 
        ' returned (the Format 10 command).
        Dim strCommand As String = ""
        ' Only the text before the first comma names the command, so "OutlineIsUnbrokenPath, 12"
        ' selects the "OutlineIsUnbrokenPath" case; a command with no comma is matched whole.
        If Not (DoDFM_EventArgument.IndexOf(","c) = -1) Then
            Dim arrCommandAndValue() As String = DoDFM_EventArgument.Split(",")
            strCommand = arrCommandAndValue(0).Trim()
        Else
            strCommand = DoDFM_EventArgument
        End If

        ' Depending on which Format 10 DoDFM function you need to check the results of, create a Case for that Format 10 command and, 
        ' within that Case, create a call to a checking function and call it with any results returned from VMEZQ.
        Select Case strCommand
            Case "GetF10LayerNames"
                If (cstrLayerNames.Count <> 0) Then
                    cstrLayerNames.Clear()
                End If
                cstrLayerNames = ReadDFMResultsFile(strReturnedFromVMEZQ)
            Case "OutlineIsUnbrokenPath"
                If (cstrDFMResults.Count <> 0) Then
                    cstrDFMResults.Clear()
                End If
                cstrDFMResults = ReadDFMResultsFile(strReturnedFromVMEZQ)

                DFMStatus = ProcessOutlineIsUnbrokenPath()
            ' Nothing is read from the results of these commands.
            Case "PathsToTraces"
            Case "SetActiveLayer"
        End Select
    End Sub

    ' This subroutine determines if the board outline is an unbroken path.
    Private Function ProcessOutlineIsUnbrokenPath() As String

        ' This stays "OK" only when there are no result lines or the outline is closed with
        ' nothing else on the layer.
        Dim strDFMStatus As String = "OK" ' Always assume it's OK unless we find otherwise.

        ' These are cleared on every run so that the markers, details and error count of an
        ' earlier check do not carry over into this one, a review that passes included.
        If (cstrErrorMarkers.Count <> 0) Then
            cstrErrorMarkers.Clear()
        End If
        If (cstrLabelDetails.Count <> 0) Then
            cstrLabelDetails.Clear()
        End If
        ErrorQty = 0

        ' With no result lines at all, nothing is shown or counted and the status stays "OK".
        If (cstrDFMResults.Count <> 0) Then

            Dim strDFMResultLine As String = ""
            Dim arrDFMResultLine() As String
            Dim strItem As String = ""
            Dim strX1 As String = ""
            Dim strY1 As String = ""
            Dim strX2 As String = ""
            Dim strY2 As String = ""
            Dim strXC As String = ""
            Dim strYC As String = ""
            Dim strNthItem As String = ""
            Dim strErrorMarker As String = ""
            Dim strNthErrorMarker As String = ""

            ' Get first line in VMEZQ's returned file, which will be either "None.", or "Open.", or "Intersects.", or "Closed."
            strDFMResultLine = cstrDFMResults(0)

            ' Get first "word" in the returned line, "None", "Open", "Inte(rsects)" or "Clos(ed)".
            Select Case strDFMResultLine.Substring(0, 4)
                ' Only the first four characters pick the case, so the returned first line must be
                ' at least four characters long.
                Case "None"
                    ' Image 0 means OK, 1 means Error and 2 means Question, matching the image
                    ' list keys. A requirement left at 2 could not be judged because an earlier
                    ' one failed.
                    lblExistsStatus.ImageIndex = 1
                    lblUnbrokenStatus.ImageIndex = 2
                    lblNoOtherDataStatus.ImageIndex = 2
                    strDFMStatus = "Error"
                    ErrorQty = 1

                    ' During a DFM review only the status and error count are wanted, so this
                    ' returns before any markers are built or the marker file is updated.
                    If blnRunningDFMReview Then Return "Error"

                    cstrLabelDetails.Add("None")
                    cstrErrorMarkers.Add("ShowNextError| " & strBoardOutlineNumber & "| Position| 0.000000| 0.000000| No Board Outline Found")

                Case "Open"
                    lblExistsStatus.ImageIndex = 0
                    lblUnbrokenStatus.ImageIndex = 1
                    lblNoOtherDataStatus.ImageIndex = 2
                    strDFMStatus = "Error"
                    ErrorQty = 1

                    If blnRunningDFMReview Then Return "Error"

                    ' The line has the form "Open., X, Y", so "Open., 1.250000, 0.500000" gives X1
                    ' = "1.250000" and Y1 = "0.500000". At least three comma-separated fields are
                    ' required.
                    arrDFMResultLine = strDFMResultLine.Split(",")

                    ' Get X and Y values.
                    strX1 = arrDFMResultLine(1).Trim
                    strY1 = arrDFMResultLine(2).Trim

                    cstrLabelDetails.Add("Open| " & strX1 & "| " & strY1)
                    cstrErrorMarkers.Add("ShowNextError| " & strBoardOutlineNumber & "| Position| " & strX1 & "| " & strY1 & "| Outline is open at X = " & strX1 & ", Y = " & strY1)

                Case "Inte"
                    lblExistsStatus.ImageIndex = 0
                    lblUnbrokenStatus.ImageIndex = 1
                    lblNoOtherDataStatus.ImageIndex = 2
                    strDFMStatus = "Error"
                    ErrorQty = 1

                    If blnRunningDFMReview Then Return "Error"

                    arrDFMResultLine = strDFMResultLine.Split(",")

                    ' Get X and Y values.
                    strX1 = arrDFMResultLine(1).Trim
                    strY1 = arrDFMResultLine(2).Trim

                    cstrLabelDetails.Add("Intersects| " & strX1 & "| " & strY1)
                    cstrErrorMarkers.Add("ShowNextError| " & strBoardOutlineNumber & "| Position| " & strX1 & "| " & strY1 & "| Outline has an intersection at X = " & strX1 & ", Y = " & strY1)

                Case "Clos"
                    lblExistsStatus.ImageIndex = 0
                    lblUnbrokenStatus.ImageIndex = 0

                    ' If anything other than "Closed." is returned (meaning additional data exists somewhere near
                    ' the outline, then show that data and return an error.
                    If (cstrDFMResults.Count > 1) Then

                        lblNoOtherDataStatus.ImageIndex = 2
                        strDFMStatus = "Error"
                        ErrorQty = cstrDFMResults.Count - 1

                        If blnRunningDFMReview Then Return "Error"

                        ' Index 0 is the "Closed." line itself, so only the lines after it are
                        ' extra items. Each line is "Type, X, Y, ...": Trace and Arc add X2 and Y2
                        ' at indexes 3 and 4, and Arc adds XC and YC at indexes 5 and 6.
                        For intLoop = 1 To cstrDFMResults.Count - 1

                            strDFMResultLine = cstrDFMResults(intLoop)
                            arrDFMResultLine = strDFMResultLine.Split(",")
                            strX1 = arrDFMResultLine(1).Trim ' X
                            strY1 = arrDFMResultLine(2).Trim ' Y
                            strItem = arrDFMResultLine(0).Trim

                            Select Case strItem
                                Case "Pad"
                                    strNthItem = "Closed| " & strDFMResultLine
                                    strNthErrorMarker = "ShowNextError| " & strBoardOutlineNumber & "| Position| " & strX1 & "| " & strY1 & "| "
                                    strErrorMarker = "Pad (X = " & strX1 & ", Y = " & strY1 & ") found on outline layer."

                                Case "Trace"
                                    strX2 = arrDFMResultLine(3).Trim ' X
                                    strY2 = arrDFMResultLine(4).Trim ' Y

                                    strNthItem = "Closed| " & strDFMResultLine
                                    strNthErrorMarker = "ShowNextError| " & strBoardOutlineNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                                    strErrorMarker = "Trace (X1 = " & strX1 & ", Y1 = " & strY1 & "), (X2 = " & strX2 & ", Y2 = " & strY2 & ") found on outline layer."

                                Case "Arc"
                                    strX2 = arrDFMResultLine(3).Trim ' X
                                    strY2 = arrDFMResultLine(4).Trim ' Y
                                    strXC = arrDFMResultLine(5).Trim ' X
                                    strYC = arrDFMResultLine(6).Trim ' Y

                                    strNthItem = "Closed| " & strDFMResultLine
                                    strNthErrorMarker = "ShowNextError| " & strBoardOutlineNumber & "| Arrow| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                                    strErrorMarker = "Arc (X1 = " & strX1 & ", Y1 = " & strY1 & "), (X2 = " & strX2 & ", Y2 = " & strY2 & "), (XC = " & strXC & ", YC = " & strYC & ") found on outline layer."

                                Case "Polygon"
                                    strNthItem = "Closed| " & strDFMResultLine
                                    strNthErrorMarker = "ShowNextError| " & strBoardOutlineNumber & "| Position| " & strX1 & "| " & strY1 & "| " & strX2 & "| " & strY2 & "| "
                                    strErrorMarker = "Polygon with first coordinate at (X = " & strX1 & ", Y = " & strY1 & ") found on outline layer."

                                Case "Path"
                                    strNthItem = "Closed| " & strDFMResultLine
                                    strNthErrorMarker = "ShowNextError| " & strBoardOutlineNumber & "| Position| " & strX1 & "| " & strY1 & "| "
                                    strErrorMarker = "Path with first coordinate at (X = " & strX1 & ", Y = " & strY1 & ") found on outline layer."

                            End Select

                            ' Each extra item adds exactly one label detail, and ErrorQty is later
                            ' taken from that count, so three stray items on the outline report
                            ' three errors.
                            cstrLabelDetails.Add(strNthItem)

                            ' We need to hold on to all the markers needed - markers that will show all the DFM 
                            ' violators when you click on each individual violator in the DFM Properties window.
                            cstrErrorMarkers.Add(strNthErrorMarker & strErrorMarker)

                        Next

                    Else
                        ' Won't show these non-error ImageIndexes in the reviewer frame, so return here if blnRunningDFMReview.
                        If blnRunningDFMReview Then Return "OK"

                        ' Reached only when the outline exists, is closed, and the returned file
                        ' holds the single "Closed." line.
                        lblNoOtherDataStatus.ImageIndex = 0

                        ' NO ERRORS
                        SetEZPCBQuoteProperty("NextButtonStatus", "Enabled")

                        ' If the program is to be run automatically and this isn't the last DFM to be run, 
                        ' then advance to the next step automatically.
                        If (AutoOrManual = "Auto") Then If Not (StopAfter = DFMTitle) Then SetEZPCBQuoteProperty("Advance", "True")

                        ' Reset the ErrorCount label in the DFM Frame.
                        ErrorQty = 0
                        SetEZPCBQuoteProperty("ErrorCount", "0")

                        ' Hide the error markers if the marker file exists.
                        If System.IO.File.Exists(TempDirectory & "\" & m_strMarkerFileName) Then
                            ' Old markers are hidden only when an earlier check left a marker file
                            ' behind.
                            WF_DFMResults("No", "ShowErrors, False")
                            WF_DFMResults("Yes", "")
                        End If

                        If (AutoOrManual = "Auto") Then If Not (StopAfter = DFMTitle) Then SetEZPCBQuoteProperty("Advance", "True")

                        Return strDFMStatus
                    End If

            End Select

            ' ErrorQty comes from the number of label details: 1 for None, Open or Intersects, and
            ' one per extra item for Closed.
            LabelDetails = cstrLabelDetails
            ErrorMarkers = cstrErrorMarkers

            ' Set the error qty in the DFM Frame.
            ErrorQty = LabelDetails.Count
            SetEZPCBQuoteProperty("ErrorCount", ErrorQty.ToString)

            ' Create the marker file.
            CreateErrorMarkerFile(cstrErrorMarkers, 0, cstrErrorMarkers.Count - 1, m_strMarkerFileName)

            ' Show Markers of all found violators.
            WF_DFMResults("No", "ShowErrors, True, ErrorMarkers.txt")
            WF_DFMResults("Yes", "")

        End If

        Return strDFMStatus

    End Function

    ' This subroutine gets called when the "View Data" button is clicked in the DFM Frame in the
    ' editor form.
    Public Overrides Sub UpdateFormReport(strFileName As String)

    End Sub

    ' This function gets called by the Reporting Software after the
    ' user clicks the appropriate "Run DFMs" buttons.
    ' If it happens to be the first time this code has been called, e.g.
    ' if this is the first time a user ever runs the DFM review on
    ' a specific account, then the DFMControl will be loaded explicitly
    ' so that the review can take place.
    ' Return:
    ' 1) DFM Status - Error, Skipped or OK.
    ' 2) ErrorQty - qty of errors
    ' 3) WarningQty - qty of warnings
    Public Overrides Function RunDFMReview() As Collection(Of String)

        ' This forces loading here if this is the first time
        ' this has been run, e.g. on first time running DFM Review
        ' on a specific account.
        If Not (blnMeLoadedAlready) Then
            ' A review can run before any checklist has opened this control, so it is loaded here
            ' first to wire up the handlers and set the button text.
            LoadDFMControlFromFormReport("")
        End If

        Dim cstrDFMReview As New Collection(Of String)

        Me.Cursor = Cursors.WaitCursor

        PerformCheck()

        Me.Cursor = Cursors.Arrow

        ' The order of the returned collection is status, error count, then warning count.
        cstrDFMReview.Add(DFMStatus)
        cstrDFMReview.Add(ErrorQty.ToString)
        cstrDFMReview.Add(WarningQty.ToString)

        Return cstrDFMReview

    End Function

End Class
