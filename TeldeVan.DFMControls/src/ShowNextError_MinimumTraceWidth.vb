' Shows one minimum trace width result at a time on a panel derived from ShowNextError.
' UpdateLabels takes either a pipe-delimited record or one of two sentinel messages, fills the
' layer, coordinate, width, requirement and margin labels, and writes the error and warning counts
' for the chosen cost tier. Radio buttons pick errors or warnings and a cost tier. Each new
' selection asks the main form, through SetMainFormProperty, to reset the error number,
' recalculate margins and show the next error. GetStartIndex and GetEndIndex turn the current
' choices into an index range over a list where all errors come first and warnings follow, with
' higher-cost entries ahead of lower ones in each part.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color

Public Class ShowNextError_MinimumTraceWidth
    Inherits ShowNextError

    'Information from DFM/GenPlus
    Dim strLayerNumber As String = ""
    ''' <summary>
    ''' These fields hold the text shown in the labels. They read "TBD" when there are no errors or
    ''' warnings at all, and "N/A" when the chosen tier has none.
    ''' </summary>
    Dim strLayerName As String = ""
    Dim strX1 As String = ""
    Dim strY1 As String = ""
    Dim strX2 As String = ""
    Dim strY2 As String = ""
    Dim strMTW As String = ""
    Dim strErrorMargin As String = ""
    Dim strMTW_Requirement As String = ""

    'Member variables to track user inputs
    Dim strErrorsOrWarningsOrBoth As String = ""
    Dim strErrorMarkerFileName As String = "\" & "ErrorMarkers.txt"

    ''' <summary>
    ''' The cost tier chosen on this panel. It is the base SelectedCostType, which
    ''' frmShowNextError reads for the counts it shows.
    ''' </summary>
    Private Property strSelectedCostType() As String
        Get
            Return SelectedCostType
        End Get
        Set(ByVal value As String)
            SelectedCostType = value
        End Set
    End Property

    'Color Palette
    Dim m_clrZeroErrorsOrWarnings As Color = Color.FromArgb(128, 255, 128)
    ''' <summary>
    ''' Non-zero error counts get this red tint and non-zero warning counts get the yellow below.
    ''' SetLabelColors picks the green above only for a zero count.
    ''' </summary>
    Dim m_clrErrors As Color = Color.FromArgb(255, 128, 128)
    Dim m_clrWarnings As Color = Color.FromArgb(255, 255, 128)

    ''' <summary>
    ''' Fills the detail labels from a sentinel message or a record, then rewrites the count labels
    ''' for the current tier and recolours them.
    ''' </summary>
    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        Select Case strLabelDetails
            Case "No Errors or Warnings"
                strLayerNumber = "TBD"
                strLayerName = "TBD"
                strX1 = "TBD"
                strY1 = "TBD"
                strX2 = "TBD"
                strY2 = "TBD"
                strMTW = "TBD"
                strMTW_Requirement = "TBD"
                strErrorMargin = "TBD"
            Case "No Errors Associated With Selected Cost Type"
                strLayerNumber = "N/A"
                strLayerName = "N/A"
                strX1 = "N/A"
                strY1 = "N/A"
                strX2 = "N/A"
                strY2 = "N/A"
                strMTW = "N/A"
                strMTW_Requirement = "N/A"
                strErrorMargin = "N/A"
            Case Else
                'Rudimentary parsing
                astrLabelDetails = strLabelDetails.Split("|"c)
                strLayerNumber = astrLabelDetails(1).Trim
                strLayerName = astrLabelDetails(2).Trim
                strX1 = astrLabelDetails(3).Trim
                strY1 = astrLabelDetails(4).Trim
                strX2 = astrLabelDetails(5).Trim
                strY2 = astrLabelDetails(6).Trim
                strMTW = astrLabelDetails(7).Trim
                strErrorMargin = astrLabelDetails(8).Trim
                strMTW_Requirement = astrLabelDetails(9).Trim
        End Select

        lblLayerType.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMTW.Text = strMTW
        ' The prefix is added to whatever value is held, so the sentinel cases read ">= TBD" or
        ' ">= N/A".
        lblMTW_Requirement.Text = ">= " & strMTW_Requirement
        lblErrorMargin.Text = strErrorMargin

        ' Each tier counts itself plus every tier above it: LowestCost uses the totals, MediumCost
        ' adds medium and highest, HighestCost uses highest alone. For example, 3 highest and 4
        ' medium errors show "7 Errors" under MediumCost. A count of exactly one gets the singular
        ' word. Any other tier value leaves both count labels unchanged.
        Select Case strSelectedCostType
            Case "LowestCost"
                If ErrorCount = 1 Then
                    lblErrors.Text = "1 Error"
                Else
                    lblErrors.Text = ErrorCount.ToString & " Errors"
                End If

                If WarningCount = 1 Then
                    lblWarnings.Text = "1 Warning"
                Else
                    lblWarnings.Text = WarningCount.ToString & " Warnings"
                End If
            Case "MediumCost"
                If ErrorCount_MediumCost + ErrorCount_HighestCost = 1 Then
                    lblErrors.Text = "1 Error"
                Else
                    lblErrors.Text = (ErrorCount_MediumCost + ErrorCount_HighestCost).ToString & " Errors"
                End If

                If WarningCount_MediumCost + WarningCount_HighestCost = 1 Then
                    lblWarnings.Text = "1 Warning"
                Else
                    lblWarnings.Text = (WarningCount_MediumCost + WarningCount_HighestCost).ToString & " Warnings"
                End If
            Case "HighestCost"
                If ErrorCount_HighestCost = 1 Then
                    lblErrors.Text = "1 Error"
                Else
                    lblErrors.Text = ErrorCount_HighestCost.ToString & " Errors"
                End If

                If WarningCount_HighestCost = 1 Then
                    lblWarnings.Text = "1 Warning"
                Else
                    lblWarnings.Text = WarningCount_HighestCost.ToString & " Warnings"
                End If
        End Select

        ' Must come after the count text is written, because the colours are chosen from that
        ' text.
        SetLabelColors()

    End Sub

    ''' <summary>
    ''' Handlers are attached here rather than by Handles clauses, and must be attached before Load
    ''' sets Checked so that those assignments reach them. Calling this twice would attach each
    ''' handler twice and run the main-form requests twice per change.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler optErrors.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optWarnings.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optLowestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optMediumCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optHighestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
    End Sub

    Private Sub optErrorsOrWarnings_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim rbSender As RadioButton = CType(sender, RadioButton)

        ' A radio button raises CheckedChanged for the button being cleared as well as the one
        ' being set. Ignoring the cleared one makes the requests below run once per switch.
        If Not rbSender.Checked Then Return

        Select Case rbSender.Name
            Case "optErrors"

            Case "optWarnings"

        End Select

        ' The error number is reset before the show request, so that request sees number 0 and
        ' works within the margins just recalculated for this tier.
        SetMainFormProperty("SetErrorNumber", "0")
        SetMainFormProperty("RecalculateErrorMargins", strSelectedCostType)
        SetMainFormProperty("ShowNextError", strSelectedCostType)

    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As System.Object, ByVal ea As System.EventArgs)
        Dim rbSender As RadioButton = CType(sender, RadioButton)

        If Not rbSender.Checked Then Return

        Select Case rbSender.Name
            Case "optLowestCostErrors"
                ' These strings must match exactly the ones tested in UpdateLabels, GetStartIndex
                ' and GetEndIndex. Otherwise the counts and index ranges fall through to their
                ' default branches.
                strSelectedCostType = "LowestCost"
            Case "optMediumCostErrors"
                strSelectedCostType = "MediumCost"
            Case "optHighestCostErrors"
                strSelectedCostType = "HighestCost"
        End Select

        SetMainFormProperty("SetErrorNumber", "0")
        SetMainFormProperty("RecalculateErrorMargins", strSelectedCostType)
        SetMainFormProperty("ShowNextError", strSelectedCostType)

    End Sub

    Private Sub ShowNextError_MinimumTraceWidth_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        AddEventHandlers()

        ' Errors are the default view. Setting Checked raises CheckedChanged only if the state
        ' actually changes.
        optErrors.Checked = True

        ' Restores the tier already held in the base SelectedCostType. Checking a button runs
        ' optRB_CheckedChanged, which writes the same value back and asks for the next error. An
        ' empty or unknown tier checks no button.
        Select Case SelectedCostType
            Case "HighestCost"
                optHighestCostErrors.Checked = True
            Case "MediumCost"
                optMediumCostErrors.Checked = True
            Case "LowestCost"
                optLowestCostErrors.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' Returns the first list index for the chosen kind and tier, or -1 when that range is empty.
    ''' Errors always start at 0, and warnings start at ErrorCount because they sit after all
    ''' errors. An unknown tier shows a message box and returns -1.
    ''' </summary>
    Friend Function GetStartIndex() As Integer
        Dim iAnswer As Integer = -1

        If optErrors.Checked Then
            Select Case strSelectedCostType
                Case ""
                    ' An empty tier is replaced by HighestCost and written back to the base
                    ' property. Later calls, including GetEndIndex, then see a valid tier.
                    strSelectedCostType = "HighestCost"

                    If ErrorCount_HighestCost <> 0 Then
                        iAnswer = 0
                    End If
                Case "HighestCost"
                    If ErrorCount_HighestCost <> 0 Then
                        iAnswer = 0
                    End If
                Case "MediumCost"
                    If ErrorCount_HighestCost + ErrorCount_MediumCost <> 0 Then
                        iAnswer = 0
                    End If
                Case "LowestCost"
                    If ErrorCount <> 0 Then
                        iAnswer = 0
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumTraceWidth; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Else
            Select Case strSelectedCostType
                Case ""
                    strSelectedCostType = "HighestCost"

                    If WarningCount_HighestCost <> 0 Then
                        ' For example, with ErrorCount 10 the first warning is at index 10,
                        ' whatever the tier.
                        iAnswer = ErrorCount 'Warnings come after the errors
                    End If
                Case "HighestCost"
                    If WarningCount_HighestCost <> 0 Then
                        iAnswer = ErrorCount 'Warnings come after the errors
                    End If
                Case "MediumCost"
                    If WarningCount_HighestCost + WarningCount_MediumCost <> 0 Then
                        iAnswer = ErrorCount 'Warnings come after the errors
                    End If
                Case "LowestCost"
                    If WarningCount <> 0 Then
                        iAnswer = ErrorCount 'Warnings come after the errors
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumTraceWidth; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        Return iAnswer
    End Function

    ''' <summary>
    ''' Returns the last index of the range, inclusive, or -1 when the range is empty. There is no
    ''' empty-tier case here, so an empty tier reaches the message box unless GetStartIndex has
    ''' already set it. Example: with highest 3 and medium 4 errors, MediumCost errors end at 6,
    ''' giving the range 0 to 6.
    ''' </summary>
    Friend Function GetEndIndex() As Integer
        Dim iAnswer As Integer = -1

        If optErrors.Checked Then
            Select Case strSelectedCostType
                Case "HighestCost"
                    If ErrorCount_HighestCost <> 0 Then
                        iAnswer = ErrorCount_HighestCost - 1
                    End If
                Case "MediumCost"
                    If ErrorCount_HighestCost + ErrorCount_MediumCost <> 0 Then
                        iAnswer = ErrorCount_HighestCost + ErrorCount_MediumCost - 1
                    End If
                Case "LowestCost"
                    If ErrorCount <> 0 Then
                        iAnswer = ErrorCount - 1
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumTraceWidth; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Else
            Select Case strSelectedCostType
                Case "HighestCost"
                    If WarningCount_HighestCost <> 0 Then
                        ' With ErrorCount 10 and WarningCount_HighestCost 2 this gives 11, so
                        ' highest-cost warnings occupy 10 to 11. Under LowestCost with
                        ' WarningCount 5 the range is 10 to 14.
                        iAnswer = ErrorCount + WarningCount_HighestCost - 1 'Warnings come after the errors
                    End If
                Case "MediumCost"
                    If WarningCount_HighestCost + WarningCount_MediumCost <> 0 Then
                        iAnswer = ErrorCount + WarningCount_HighestCost + WarningCount_MediumCost - 1 'Warnings come after the errors
                    End If
                Case "LowestCost"
                    If WarningCount <> 0 Then
                        iAnswer = ErrorCount + WarningCount - 1 'Warnings come after the errors
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumTraceWidth; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        Return iAnswer
    End Function

    ''' <summary>
    ''' Compares against the exact text UpdateLabels writes, so only a count of zero turns a label
    ''' green. Any other text, including "1 Error", gets the red or yellow tint.
    ''' </summary>
    Friend Sub SetLabelColors()
        If lblErrors.Text <> "0 Errors" Then
            lblErrors.BackColor = m_clrErrors
        Else
            lblErrors.BackColor = m_clrZeroErrorsOrWarnings
        End If

        If lblWarnings.Text <> "0 Warnings" Then
            lblWarnings.BackColor = m_clrWarnings
        Else
            lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
        End If
    End Sub


End Class
