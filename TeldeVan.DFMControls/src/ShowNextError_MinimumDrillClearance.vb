''' <summary>
''' Shows one minimum drill clearance error by splitting a pipe-delimited record into labels, or
''' sets every label to "N/A" when the record is exactly "No Errors".
''' </summary>
Public Class ShowNextError_MinimumDrillClearance

    Private strLayerNumber As String = ""
    Private strLayerType As String = ""
    Private strToolCode As String = ""
    Private strHoleDiameter As String = ""
    Private strClearanceDistance As String = ""
    Private strX As String = ""
    Private strY As String = ""
    Private strErrorMargin As String = ""
    Private strEdgeToEdgeClearance_Requirement As String = ""
    Private dblEdgeToEdgeClearance_Requirement As Double = 0
    Private dblClearanceDistance As Double = 0
    Private dblErrorMargin As Double = 0

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)

        ' Only the exact text "No Errors" matches, so any other input is parsed as a record.
        Select Case strLabelDetails
            Case "No Errors"
                lblLayerType.Text = "N/A"
                lblToolCode.Text = "N/A"
                lblHD.Text = "N/A"
                lblCD.Text = "N/A"
                lblXCoordinate.Text = "N/A"
                lblYCoordinate.Text = "N/A"
                lblErrorMargin.Text = "N/A"
                lblRequirement.Text = "N/A"
                Exit Sub
        End Select

        ' Fields are read by position: 0 layer type, 1 layer number, 3 tool code, 4 clearance
        ' distance, 5 hole diameter, 6 and 7 X and Y, 8 requirement, and 9 error margin. Index 2
        ' is skipped, and a record with fewer than ten fields throws IndexOutOfRangeException.
        astrLabelDetails = strLabelDetails.Split("|"c)
        strLayerType = astrLabelDetails(0).Trim
        strLayerNumber = astrLabelDetails(1).Trim
        strToolCode = astrLabelDetails(3).Trim
        strClearanceDistance = astrLabelDetails(4).Trim
        strHoleDiameter = astrLabelDetails(5).Trim
        strX = astrLabelDetails(6).Trim
        strY = astrLabelDetails(7).Trim
        strEdgeToEdgeClearance_Requirement = astrLabelDetails(8).Trim
        strErrorMargin = astrLabelDetails(9).Trim
        lblLayerType.Text = strLayerType
        lblToolCode.Text = strToolCode
        lblHD.Text = strHoleDiameter
        lblCD.Text = strClearanceDistance

        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY

        lblErrorMargin.Text = strErrorMargin
        ' The requirement is shown as a minimum, so a requirement of "0.2" displays as ">= 0.2".
        lblRequirement.Text = ">= " + strEdgeToEdgeClearance_Requirement

    End Sub

End Class
