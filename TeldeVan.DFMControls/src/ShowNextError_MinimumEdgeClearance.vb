Imports System.Windows.Forms

''' <summary>
''' Detail panel for one minimum edge clearance result, filled from a "|"-separated detail line.
''' </summary>
Public Class ShowNextError_MinimumEdgeClearance
    Inherits ShowNextError

    Dim strLayerNumber As String = ""
    Dim strLayerName As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strMEC As String = ""
    Dim strMEC_Requirement As String = ""
    Dim strErrorMargin As String = ""
    Dim dblMEC_Requirement As Double = 0
    Dim strErrorsOrWarningsOrBoth As String = ""
    Dim strErrorMarkerFileName As String = "\ErrorMarkers.txt"

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        If strLabelDetails = "No Errors or Warnings" Then

            strLayerNumber = "TBD"
            strLayerName = "TBD"
            strX1 = "TBD"
            strY1 = "TBD"
            strX2 = "TBD"
            strY2 = "TBD"
            strMEC = "TBD"
            strErrorMargin = "TBD"
            strMEC_Requirement = "TBD"

        Else

            'The format of strLabelDetails is as follows:
            'strLayerNumber | strLayerName | strX1 | strY1 | strX2 | strY2 | strMEC | strErrorMargin | strMEC_Requirement

            'String split the strings and fill the variables with them
            astrLabelDetails = strLabelDetails.Split(Chr(124))

            ' Needs at least nine "|"-separated fields or indexing throws; fields past the ninth
            ' are ignored.
            strLayerNumber = astrLabelDetails(0).Trim
            strLayerName = astrLabelDetails(1).Trim
            strX1 = astrLabelDetails(2).Trim
            strY1 = astrLabelDetails(3).Trim
            strX2 = astrLabelDetails(4).Trim
            strY2 = astrLabelDetails(5).Trim
            strMEC = astrLabelDetails(6).Trim
            strErrorMargin = astrLabelDetails(7).Trim
            strMEC_Requirement = astrLabelDetails(8).Trim
        End If

        'Update labels with the appropriate values.
        lblLayerName.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMEC.Text = strMEC
        ' Shown as a lower bound, so a requirement of "0.2" reads ">= 0.2".
        lblMEC_Requirement.Text = ">= " & strMEC_Requirement
        lblErrorMargin.Text = strErrorMargin
    End Sub

    Private Sub AddEventHandlers()
        AddHandler chkShowErrors.CheckStateChanged, AddressOf chkCB_CheckStateChanged
        AddHandler chkShowWarnings.CheckStateChanged, AddressOf chkCB_CheckStateChanged
    End Sub

    Private Sub ShowNextError_MinimumEdgeClearance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddEventHandlers()
    End Sub

    Private Sub chkCB_CheckStateChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        ' Throws if the sender is not a CheckBox; only the two show boxes are wired to this
        ' handler.
        Dim chkSingleCB As CheckBox = CType(sender, CheckBox)

        ' Checking the other box raises CheckStateChanged again, so on that click the marker file
        ' is written and the results refreshed twice: once from the nested call and once here.
        If chkShowErrors.CheckState = CheckState.Unchecked And chkShowWarnings.CheckState = CheckState.Unchecked Then
            'Purpose:  Don't allow both checkboxes to be unchecked by the user.  Always show at least one checkbox.
            'If they try to uncheck both boxes, set the other box to checked.  This logic works regardless of which
            'checkbox state was changed.
            Select Case chkSingleCB.Name
                ' Matched on the control's Name text, so renaming either checkbox silently stops
                ' this guard from working.
                Case "chkShowErrors"
                    chkShowWarnings.CheckState = CheckState.Checked
                Case "chkShowWarnings"
                    chkShowErrors.CheckState = CheckState.Checked
            End Select
        End If

        'We need to find out if they both checkboxes are checked or only 1 of the checkboxes
        'is checked. Determine this, then set the "strErrorOrWarningOrBoth" variable accordingly.
        'This variable will be written into the "ErrorMarkers.txt" file.
        strErrorsOrWarningsOrBoth = GetErrorMarkerString()

        'Create the Marker file based on the new check box selections: errors come first in the
        'collection and warnings after them.
        CreateErrorMarkerFile(ErrorMarkersCollection, If(strErrorsOrWarningsOrBoth = "Warnings", ErrorCount, 0), If(strErrorsOrWarningsOrBoth = "Errors", ErrorCount, ErrorMarkersCollection.Count) - 1, strErrorMarkerFileName)

        'With the new marker file, we now need to "Display only the selected results" for the given error
        'Call the DFM DLL.
        WaitFor_DFMResults("No", "ShowErrors" & "," & " True" & "," & " " & strErrorMarkerFileName)

    End Sub

    ''' <summary>
    ''' Depends on the rule that both boxes are never unchecked; if both were, this would still
    ''' return "Errors".
    ''' </summary>
    Private Function GetErrorMarkerString() As String
        If chkShowWarnings.CheckState = CheckState.Unchecked Then
            'Only show errors
            Return "Errors"
        Else
            If chkShowErrors.CheckState = CheckState.Checked Then
                ' show both
                Return "Both"
            Else
                'Only show warnings
                Return "Warnings"
            End If
        End If
    End Function

End Class
