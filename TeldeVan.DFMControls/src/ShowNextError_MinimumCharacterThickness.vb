' A results form for minimum character thickness checks that shows the details of one error or
' warning and lets the user choose whether errors, warnings or both are marked. UpdateLabels takes
' a pipe-separated record and fills the labels from it. The two check boxes share one handler.
' That handler keeps at least one box ticked, writes the chosen part of ErrorMarkersCollection to
' ErrorMarkers.txt, and then sends a ShowErrors command that names that file.
Imports System.Windows.Forms

Public Class ShowNextError_MinimumCharacterThickness
    Inherits ShowNextError

    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strMS As String = ""
    Dim strErrorMargin As String = ""
    Dim strMS_Requirement As String = ""
    Dim strErrorsOrWarningsOrBoth As String = ""
    Dim strErrorMarkerFileName As String = "ErrorMarkers.txt"

    ''' <summary>
    ''' Expects at least nine pipe-separated fields in this order: layer number, layer name, X1, Y1,
    ''' X2, Y2, MS, error margin, MS requirement. A shorter record throws on indexing. The exact
    ''' text "No Errors or Warnings" fills every field with TBD instead.
    ''' </summary>
    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)

        If strLabelDetails = "No Errors or Warnings" Then
            strLayerNumber = "TBD"
            strLayerName = "TBD"
            strX1 = "TBD"
            strY1 = "TBD"
            strX2 = "TBD"
            strY2 = "TBD"
            strMS = "TBD"
            strMS_Requirement = "TBD"
            strErrorMargin = "TBD"
        Else
            astrLabelDetails = strLabelDetails.Split("|"c)
            strLayerNumber = astrLabelDetails(0).Trim
            strLayerName = astrLabelDetails(1).Trim
            strX1 = astrLabelDetails(2).Trim
            strY1 = astrLabelDetails(3).Trim
            strX2 = astrLabelDetails(4).Trim
            strY2 = astrLabelDetails(5).Trim
            strMS = astrLabelDetails(6).Trim
            strErrorMargin = astrLabelDetails(7).Trim
            strMS_Requirement = astrLabelDetails(8).Trim
        End If

        'Update Labels
        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMS.Text = strMS
        ' Shown as a lower bound, so a requirement of 0.2 reads ">= 0.2".
        lblMS_Requirement.Text = ">= " & strMS_Requirement
        lblErrorMargin.Text = strErrorMargin

    End Sub

    Private Sub AddEventHandlers()
        ' Both boxes go to one handler, which tells them apart by control name.
        AddHandler chkShowErrors.CheckStateChanged, AddressOf Me.chkCB_CheckStateChanged
        AddHandler chkShowWarnings.CheckStateChanged, AddressOf Me.chkCB_CheckStateChanged
    End Sub

    Private Sub chkCB_CheckStateChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)

        Dim chk As System.Windows.Forms.CheckBox = DirectCast(sender, System.Windows.Forms.CheckBox)

        ' Clearing the last ticked box ticks the other one instead. That change raises this
        ' handler again, so the markers are written for the corrected state.
        If chkShowErrors.CheckState = Windows.Forms.CheckState.Unchecked And chkShowWarnings.CheckState = Windows.Forms.CheckState.Unchecked Then

            Select Case chk.Name
                Case "chkShowErrors"
                    chkShowWarnings.CheckState = Windows.Forms.CheckState.Checked
                Case "chkShowWarnings"
                    chkShowErrors.CheckState = Windows.Forms.CheckState.Checked
            End Select

        End If

        strErrorsOrWarningsOrBoth = GetErrorMarkerString()

        ' Errors come first in the collection and warnings after them, so the choice picks the
        ' range written: errors alone, warnings alone, or the whole collection for both.
        CreateErrorMarkerFile(ErrorMarkersCollection, If(strErrorsOrWarningsOrBoth = "Warnings", ErrorCount, 0), If(strErrorsOrWarningsOrBoth = "Errors", ErrorCount, ErrorMarkersCollection.Count) - 1, strErrorMarkerFileName)
        WaitFor_DFMResults("No", "ShowErrors, True, " & strErrorMarkerFileName)

    End Sub

    Private Function GetErrorMarkerString() As String

        ' Warnings unchecked gives Errors, both checked gives Both, and only errors unchecked
        ' gives Warnings.
        If chkShowWarnings.CheckState = Windows.Forms.CheckState.Unchecked Then
            Return "Errors"
        Else
            If chkShowErrors.CheckState = Windows.Forms.CheckState.Checked Then
                Return "Both"
            Else
                Return "Warnings"
            End If
        End If

    End Function

    Private Sub ShowNextError_MinimumCharacterThickness_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Handlers are attached only at Load, so check-state changes made before Load write no
        ' marker file.
        AddEventHandlers()

    End Sub
End Class
