''' <summary>
''' Fills five labels with one drill-void error: a pipe-separated record is split into the inherited
''' astrLabelDetails array, and fields 1, 3, 5, 6 and 7 are trimmed and shown, while the text "No
''' Errors" sets every label to "N/A".
''' </summary>
Public Class ShowNextError_DrillVoids
    Inherits ShowNextError

    Dim strLayerNumber As String = "" '0|   1370|^M49|1|1006|   41|    105|   55
    Dim strToolCode As String = ""
    Dim strHoleDiameter As String = ""
    Dim strX As String = ""
    Dim strY As String = ""

    'For Drill Voids
    'Used to update labels on the current elements being shown
    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        Select Case strLabelDetails
            Case "No Errors"
                lblLayerNumber.Text = "N/A"
                lblToolCode.Text = "N/A"
                lblHD.Text = "N/A"
                lblXCoordinate.Text = "N/A"
                lblYCoordinate.Text = "N/A"
                Exit Sub
        End Select

        ' The record needs at least eight fields; with the sample record above, the labels show
        ' layer "1370", tool code "1", hole diameter "41", X "105" and Y "55".
        astrLabelDetails = strLabelDetails.Split("|")

        strLayerNumber = astrLabelDetails(1).Trim
        strToolCode = astrLabelDetails(3).Trim
        strHoleDiameter = astrLabelDetails(5).Trim
        strX = astrLabelDetails(6).Trim
        strY = astrLabelDetails(7).Trim

        lblLayerNumber.Text = strLayerNumber
        lblToolCode.Text = strToolCode
        lblHD.Text = strHoleDiameter
        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY
    End Sub

End Class
