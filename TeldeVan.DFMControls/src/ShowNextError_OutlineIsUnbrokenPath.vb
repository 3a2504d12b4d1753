Public Class ShowNextError_OutlineIsUnbrokenPath
    Inherits ShowNextError

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        ' Only the exact text "No Errors" means nothing is left, and it skips parsing.
        If strLabelDetails = "No Errors" Then
            Call InitializeLabels()
            Exit Sub
        End If

        ' The detail written by CMST_Outline_Is_Unbroken_Path is "None", "Open| X| Y",
        ' "Intersects| X| Y" or "Closed| Type, X, Y[, ...]", and frmShowNextError adds the
        ' remaining errors, "| k of n", as the last field.
        astrLabelDetails = strLabelDetails.Split("|"c)

        lblElementType.Text = "N/A"
        lblXCoordinate.Text = "N/A"
        lblYCoordinate.Text = "N/A"
        Select Case astrLabelDetails(0).Trim
            Case "None"
                lblFinding.Text = "No Board Outline"
            Case "Open"
                lblFinding.Text = "Outline Is Open"
                lblXCoordinate.Text = astrLabelDetails(1).Trim
                lblYCoordinate.Text = astrLabelDetails(2).Trim
            Case "Intersects"
                lblFinding.Text = "Outline Intersects Itself"
                lblXCoordinate.Text = astrLabelDetails(1).Trim
                lblYCoordinate.Text = astrLabelDetails(2).Trim
            Case "Closed"
                ' The outline is closed, but the layer holds other data, given as "Type, X, Y"
                ' followed by more coordinates for a Trace or an Arc.
                Dim astrElementParts() As String = astrLabelDetails(1).Split(","c)
                lblFinding.Text = "Other Data On Outline"
                lblElementType.Text = astrElementParts(0).Trim
                lblXCoordinate.Text = astrElementParts(1).Trim
                lblYCoordinate.Text = astrElementParts(2).Trim
        End Select
        lblRemainingErrors.Text = astrLabelDetails(astrLabelDetails.GetUpperBound(0)).Trim

    End Sub

    ''' <summary>
    ''' Placeholders shown when no error remains.
    ''' </summary>
    Private Sub InitializeLabels()
        lblFinding.Text = "N/A"
        lblElementType.Text = "N/A"
        lblXCoordinate.Text = "N/A"
        lblYCoordinate.Text = "N/A"
        lblRemainingErrors.Text = "No Errors"
    End Sub
End Class
