''' <summary>
''' Shows the details of one hole-spacing error or warning and lets the user choose whether errors,
''' warnings or both are marked. UpdateLabels fills the labels from a pipe-delimited record, or from
''' "N/A" when there is nothing to show. After Load attaches the checkbox handler, each check change
''' keeps at least one box checked, rewrites the marker file for the chosen part of
''' ErrorMarkersCollection, and then passes that file's name to WaitFor_DFMResults.
''' </summary>
Public Class ShowNextError_HoleSpacing

    Dim strHD1 As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strHD2 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strHS As String = ""
    Dim strErrorMargin As String = ""
    Dim strLayerType As String = ""
    Dim strErrorsOrWarningsOrBoth As String = ""
    Dim strErrorMarkerFileName As String = "\ErrorMarkers.txt"
    Dim strRemainingErrors As String = ""

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        ' The record needs at least nine pipe-separated fields, read by position 0 to 8; fewer
        ' fields make the indexing below throw.
        astrLabelDetails = strLabelDetails.Split("|")

        ' The whole unsplit string is compared, so only the exact texts "No Errors" or "No Errors
        ' or Warnings" take the "N/A" branch.
        Select Case strLabelDetails
            Case "No Errors", "No Errors or Warnings"
                strHD1 = "N/A"
                strX1 = "N/A"
                strY1 = "N/A"
                strHD2 = "N/A"
                strX2 = "N/A"
                strY2 = "N/A"
                strHS = "N/A"
                strErrorMargin = "N/A"
                lblLayerType.Text = "N/A"
            Case Else
                strHD1 = astrLabelDetails(0).Trim
                strX1 = astrLabelDetails(1).Trim
                strY1 = astrLabelDetails(2).Trim
                strHD2 = astrLabelDetails(3).Trim
                strX2 = astrLabelDetails(4).Trim
                strY2 = astrLabelDetails(5).Trim
                strHS = astrLabelDetails(6).Trim
                strErrorMargin = astrLabelDetails(7).Trim
                strLayerType = astrLabelDetails(8).Trim
                lblLayerType.Text = strLayerType
        End Select

        lblHD1.Text = strHD1
        lblXCoordinate1.Text = strX1
        lblYCoordinate1.Text = strY1
        lblHD2.Text = strHD2
        lblXCoordinate2.Text = strX2
        lblYCoordinate2.Text = strY2
        lblHS.Text = strHS
        lblErrorMargin.Text = strErrorMargin

        ' A count of exactly 1 gets the singular word; 0 gives "0 Errors".
        If ErrorCount = 1 Then
            lblErrors.Text = ErrorCount.ToString & " Error"
        Else
            lblErrors.Text = ErrorCount.ToString & " Errors"
        End If

        If WarningCount = 1 Then
            lblWarnings.Text = WarningCount.ToString & " Warning"
        Else
            lblWarnings.Text = WarningCount.ToString & " Warnings"
        End If
    End Sub

    ''' <summary>
    ''' Worked example with ErrorCount 3 and five markers: Errors writes indexes 0 to 2, Warnings 3
    ''' to 4, and Both 0 to 4.
    ''' </summary>
    Private Sub chkCB_CheckStateChanged(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim chk As CheckBox = sender
        Dim strCBName As String = chk.Name

        'Force at least one checkbox to remain checked.
        If chkShowErrors.CheckState = CheckState.Unchecked And chkShowWarnings.CheckState = CheckState.Unchecked Then
            ' Re-checking the other box raises CheckStateChanged again, so this handler runs once
            ' more inside itself before this call continues.
            Select Case strCBName
                Case "chkShowErrors"
                    chkShowWarnings.CheckState = CheckState.Checked
                Case "chkShowWarnings"
                    chkShowErrors.CheckState = CheckState.Checked
            End Select
        End If

        'Both checkboxes checked = show both errors and warnings.
        'Only warnings checkbox checked = show warnings only.
        'Only errors checkbox checked = show errors only.
        strErrorsOrWarningsOrBoth = GetErrorMarkerString()

        ' The marker file is rewritten before the next call names that file. Errors come first in
        ' the collection and warnings after them, so the choice picks the range written.
        Call CreateErrorMarkerFile(ErrorMarkersCollection, If(strErrorsOrWarningsOrBoth = "Warnings", ErrorCount, 0), If(strErrorsOrWarningsOrBoth = "Errors", ErrorCount, ErrorMarkersCollection.Count) - 1, strErrorMarkerFileName)

        ' The command names the marker file, so this call must come after CreateErrorMarkerFile
        ' has rewritten it.
        Call WaitFor_DFMResults("No", "ShowErrors, True, " & strErrorMarkerFileName)
    End Sub

    ''' <summary>
    ''' Returns "Errors" whenever warnings is unchecked, whatever the errors box shows.
    ''' </summary>
    Private Function GetErrorMarkerString() As String
        If chkShowWarnings.CheckState = CheckState.Unchecked Then
            'Errors
            Return "Errors"
        Else
            If chkShowErrors.CheckState = CheckState.Checked Then
                'Both errors and warnings
                Return "Both"
            Else
                Return "Warnings"
            End If
        End If

    End Function

    Private Sub ShowNextError_HoleSpacing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Both boxes share one handler, which tells them apart by the sender's Name.
        AddHandler chkShowErrors.CheckStateChanged, AddressOf chkCB_CheckStateChanged
        AddHandler chkShowWarnings.CheckStateChanged, AddressOf chkCB_CheckStateChanged
    End Sub

End Class
