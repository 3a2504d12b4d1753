''' <summary>
''' Shows the details of one minimum drill pad error by splitting a pipe-delimited record into its
''' labels, or puts N/A in every label when given the text "No Errors". It inherits ShowNextError
''' and overrides UpdateLabels.
''' </summary>
Public Class ShowNextError_MinimumDrillPad
    Inherits ShowNextError

    Dim strLayerNumber As String = ""
    Dim strLayerType As String = ""
    Dim strToolCode As String = ""
    Dim strCopperDistance As String = ""
    Dim strHoleDiameter As String = ""
    Dim strX As String = ""
    Dim strY As String = ""
    Dim strErrorMargin As String = ""
    Dim strEdgeToEdgePad_Requirement As String = ""
    Dim dblEdgeToEdgePad_Requirement As Double = 0
    Dim dblCopperDistance As Double = 0
    Dim dblErrorMargin As Double = 0

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)

        ' Only the exact text "No Errors" is matched here; it resets the labels and returns before
        ' any splitting, so that text never reaches the index lookups below.
        Select Case strLabelDetails
            Case "No Errors"
                lblLayerType.Text = "N/A"
                lblToolCode.Text = "N/A"
                lblHD.Text = "N/A"
                lblCopperDistance.Text = "N/A"
                lblXCoordinate.Text = "N/A"
                lblYCoordinate.Text = "N/A"
                lblErrorMargin.Text = "N/A"
                lblRequirement.Text = "N/A"
                Exit Sub
        End Select

        ' The record needs at least ten fields, or the indexing below throws
        ' IndexOutOfRangeException, and fields 1 and 2 are never read; for example
        ' "Top|a|b|T3|0.1|0.3|1.0|2.0|0.15|0.05" gives tool T3, copper distance 0.1, hole 0.3, X
        ' 1.0, Y 2.0, requirement 0.15 and margin 0.05.
        astrLabelDetails = strLabelDetails.Split("|"c)
        strLayerType = astrLabelDetails(0).Trim()
        strToolCode = astrLabelDetails(3).Trim()
        strCopperDistance = astrLabelDetails(4).Trim()
        strHoleDiameter = astrLabelDetails(5).Trim()
        strX = astrLabelDetails(6).Trim()
        strY = astrLabelDetails(7).Trim()
        strEdgeToEdgePad_Requirement = astrLabelDetails(8).Trim()
        strErrorMargin = astrLabelDetails(9).Trim()

        lblLayerType.Text = strLayerType
        lblToolCode.Text = strToolCode
        lblHD.Text = strHoleDiameter
        lblCopperDistance.Text = strCopperDistance
        lblXCoordinate.Text = strX
        lblYCoordinate.Text = strY
        lblErrorMargin.Text = strErrorMargin
        ' Only the requirement gets a prefix, so it reads as a minimum such as ">= 0.15"; every
        ' other label shows its trimmed field unchanged.
        lblRequirement.Text = ">= " & strEdgeToEdgePad_Requirement

    End Sub


End Class
