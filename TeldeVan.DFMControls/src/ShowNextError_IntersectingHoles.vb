''' <summary>
''' Shows one intersecting-holes error: UpdateLabels either resets the labels for the "No Errors"
''' case or splits a pipe-delimited string into two holes' details, a layer name and a
''' remaining-error count.
''' </summary>
Public Class ShowNextError_IntersectingHoles
    Inherits ShowNextError

    Dim strHD1 As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strHD2 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strLayerName As String = ""
    Dim strRemainingErrors As String = ""

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        ' The match is exact and case-sensitive, so "no errors" would be split as error data
        ' instead.
        If strLabelDetails = "No Errors" Then
            call InitializeLabels()
            Exit Sub
        End If

        ' Needs at least eight fields, or the indexing below throws; extra fields are ignored.
        astrLabelDetails = strLabelDetails.Split("|")

        strHD1 = astrLabelDetails(0).Trim
        strX1 = astrLabelDetails(1).Trim
        strY1 = astrLabelDetails(2).Trim
        strHD2 = astrLabelDetails(3).Trim
        strX2 = astrLabelDetails(4).Trim
        strY2 = astrLabelDetails(5).Trim
        strLayerName = astrLabelDetails(6).Trim

        lblHD1.Text = strHD1
        lblXCoordinate1.Text = strX1
        lblYCoordinate1.Text = strY1
        lblHD2.Text = strHD2
        lblXCoordinate2.Text = strX2
        lblYCoordinate2.Text = strY2
        lblLayerType.Text = strLayerName
        ' The eighth field, such as "3" from "A|1|2|B|3|4|Top|3", goes straight to the label
        ' without being stored.
        lblRemainingErrors.Text = astrLabelDetails(7).Trim

    End Sub

    Private Sub InitializeLabels()
        lblHD1.Text = "N/A"
        lblXCoordinate1.Text = "N/A"
        lblYCoordinate1.Text = "N/A"
        lblHD2.Text = "N/A"
        lblXCoordinate2.Text = "N/A"
        lblYCoordinate2.Text = "N/A"
        lblLayerType.Text = "N/A"
        lblRemainingErrors.Text = "No Errors"
    End Sub
End Class
