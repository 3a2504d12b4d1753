''' <summary>
''' Drives a panel that steps through minimum-spacing problems one at a time. UpdateLabels fills the
''' detail labels from a single pipe-delimited record, rewrites the error and warning counts for the
''' chosen cost tier, and then SetLabelColors tints those counts. Each change of the error/warning
''' option or the cost-tier option resets the main form's error number to 0, recalculates margins
''' and shows the next error through SetMainFormProperty. GetStartIndex and GetEndIndex return the
''' index range for the current choice in a list ordered as all errors and then all warnings, with
''' higher cost first inside each group. They return -1 when that range is empty.
''' </summary>
Public Class ShowNextError_MinimumSpacing
    Inherits TeldeVan.DFMControls.ShowNextError

    ''' <summary>
    ''' These hold the detail values last applied by UpdateLabels, either parsed from a record or
    ''' set to one of the placeholder words.
    ''' </summary>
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
    Dim strErrorMarkerFileName As String = "\ErrorMarkers.txt"

    ''' <summary>
    ''' The background tints for the count labels are light green for a zero count, light red for
    ''' errors and light yellow for warnings.
    ''' </summary>
    Dim m_clrZeroErrorsOrWarnings As Color = Color.FromArgb(128, 255, 128)
    Dim m_clrErrors As Color = Color.FromArgb(255, 128, 128)
    Dim m_clrWarnings As Color = Color.FromArgb(255, 255, 128)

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

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)

        ' These two exact strings are sentinels rather than records, so every detail label shows a
        ' placeholder instead of parsed text.
        Select Case strLabelDetails
            Case "No Errors or Warnings"
                strLayerNumber = "TBD"
                strLayerName = "TBD"
                strX1 = "TBD"
                strY1 = "TBD"
                strX2 = "TBD"
                strY2 = "TBD"
                strMS = "TBD"
                strMS_Requirement = "TBD"
                strErrorMargin = "TBD"

            Case "No Errors Associated With Selected Cost Type"
                strLayerNumber = "N/A"
                strLayerName = "N/A"
                strX1 = "N/A"
                strY1 = "N/A"
                strX2 = "N/A"
                strY2 = "N/A"
                strMS = "N/A"
                strMS_Requirement = "N/A"
                strErrorMargin = "N/A"

            Case Else
                ' Element 0 is skipped and elements 1 to 9 are read, so a record needs at least
                ' ten fields or indexing throws. The margin comes before the requirement in the
                ' record.
                astrLabelDetails = strLabelDetails.Split("|"c)
                strLayerNumber = astrLabelDetails(1).Trim
                strLayerName = astrLabelDetails(2).Trim
                strX1 = astrLabelDetails(3).Trim
                strY1 = astrLabelDetails(4).Trim
                strX2 = astrLabelDetails(5).Trim
                strY2 = astrLabelDetails(6).Trim
                strMS = astrLabelDetails(7).Trim
                strErrorMargin = astrLabelDetails(8).Trim
                strMS_Requirement = astrLabelDetails(9).Trim

        End Select

        lblLayerType.Text = strLayerName
        lblX1.Text = strX1
        lblY1.Text = strY1
        lblX2.Text = strX2
        lblY2.Text = strY2
        lblMS.Text = strMS
        lblMS_Requirement.Text = ">= " & strMS_Requirement
        lblErrorMargin.Text = strErrorMargin

        ' Tiers are cumulative: MediumCost counts medium plus highest, and LowestCost uses the
        ' overall totals. For example, medium 2 plus highest 1 shows "3 Errors". An unrecognised
        ' tier leaves both count labels unchanged.
        Select Case strSelectedCostType
            Case "LowestCost"
                If Me.ErrorCount = 1 Then
                    Me.lblErrors.Text = "1 Error"
                Else
                    Me.lblErrors.Text = Me.ErrorCount.ToString & " Errors"
                End If

                If Me.WarningCount = 1 Then
                    Me.lblWarnings.Text = "1 Warning"
                Else
                    Me.lblWarnings.Text = Me.WarningCount.ToString & " Warnings"
                End If

            Case "MediumCost"
                If Me.ErrorCount_MediumCost + Me.ErrorCount_HighestCost = 1 Then
                    Me.lblErrors.Text = "1 Error"
                Else
                    Me.lblErrors.Text = (Me.ErrorCount_MediumCost + Me.ErrorCount_HighestCost).ToString & " Errors"
                End If

                If Me.WarningCount_MediumCost + Me.WarningCount_HighestCost = 1 Then
                    Me.lblWarnings.Text = "1 Warning"
                Else
                    Me.lblWarnings.Text = (Me.WarningCount_MediumCost + Me.WarningCount_HighestCost).ToString & " Warnings"
                End If

            Case "HighestCost"
                If Me.ErrorCount_HighestCost = 1 Then
                    Me.lblErrors.Text = "1 Error"
                Else
                    Me.lblErrors.Text = Me.ErrorCount_HighestCost.ToString & " Errors"
                End If

                If Me.WarningCount_HighestCost = 1 Then
                    Me.lblWarnings.Text = "1 Warning"
                Else
                    Me.lblWarnings.Text = Me.WarningCount_HighestCost.ToString & " Warnings"
                End If

        End Select

        ' This must run after the count texts are set, because the colours are chosen by comparing
        ' that text.
        SetLabelColors()

    End Sub

    ''' <summary>
    ''' Handlers are attached at runtime from Load, before the options are checked there, so that
    ''' checking them in Load already runs the navigation handlers.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler optErrors.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optWarnings.CheckedChanged, AddressOf optErrorsOrWarnings_CheckedChanged
        AddHandler optLowestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optMediumCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged
        AddHandler optHighestCostErrors.CheckedChanged, AddressOf optRB_CheckedChanged

    End Sub

    Private Sub optErrorsOrWarnings_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)

        Dim rb As RadioButton = CType(sender, RadioButton)

        ' Switching options raises CheckedChanged on both the button being cleared and the one
        ' being set, so only the newly checked button carries on.
        If Not rb.Checked Then
            Exit Sub
        End If

        Select Case rb.Name
            Case "optErrors"
            Case "optWarnings"
        End Select

        'rather than run different code depending on whether we want to show errors or warnings, simply move to the appropriate start item
        Me.SetMainFormProperty("SetErrorNumber", "0")
        ' The error number is reset before margins are recalculated and the next error is shown,
        ' so navigation restarts at the first item of the newly selected range.
        Me.SetMainFormProperty("RecalculateErrorMargins", strSelectedCostType)
        Me.SetMainFormProperty("ShowNextError", strSelectedCostType)

    End Sub

    Private Sub optRB_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        Dim rb As RadioButton = CType(sender, RadioButton)

        If Not rb.Checked Then
            Exit Sub
        End If

        Select Case rb.Name
            Case "optLowestCostErrors"
                ' The tier is stored before the main-form calls below because those calls pass it
                ' on.
                strSelectedCostType = "LowestCost"
            Case "optMediumCostErrors"
                strSelectedCostType = "MediumCost"
            Case "optHighestCostErrors"
                strSelectedCostType = "HighestCost"
        End Select

        'rather than run different code depending on whether we want to show errors or warnings, simply move to the appropriate start item
        Me.SetMainFormProperty("SetErrorNumber", "0")
        Me.SetMainFormProperty("RecalculateErrorMargins", strSelectedCostType)
        Me.SetMainFormProperty("ShowNextError", strSelectedCostType)

    End Sub

    Private Sub ShowNextError_MinimumSpacing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        AddEventHandlers()
        ' Checking this option here fires optErrorsOrWarnings_CheckedChanged through the handlers
        ' just attached.
        Me.optErrors.Checked = True

        ' When the saved tier is known, checking its option fires optRB_CheckedChanged, which
        ' stores the same tier and navigates again. An empty or unknown tier leaves every tier
        ' option unchecked.
        Select Case Me.SelectedCostType
            Case "HighestCost"
                Me.optHighestCostErrors.Checked = True
            Case "MediumCost"
                Me.optMediumCostErrors.Checked = True
            Case "LowestCost"
                Me.optLowestCostErrors.Checked = True
            Case Else
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' In the assumed layout, errors occupy 0 to ErrorCount-1 and warnings follow. Within each
    ''' group, highest cost comes first, then medium, then lowest. So every tier's range starts at 0
    ''' for errors or at ErrorCount for warnings. The function returns -1 when the selected tier has
    ''' no items.
    ''' </summary>
    Friend Function GetStartIndex() As Integer

        Dim iStartIndex As Integer = -1

        If optErrors.Checked Then

            Select Case strSelectedCostType
                ' An empty tier defaults to HighestCost, and the default is written back into the
                ' base property, so later calls see it.
                Case ""
                    strSelectedCostType = "HighestCost"
                    If ErrorCount_HighestCost <> 0 Then
                        iStartIndex = 0
                    End If
                Case "HighestCost"
                    If ErrorCount_HighestCost <> 0 Then
                        iStartIndex = 0
                    End If
                Case "MediumCost"
                    If ErrorCount_HighestCost + ErrorCount_MediumCost <> 0 Then
                        iStartIndex = 0
                    End If
                Case "LowestCost"
                    If ErrorCount <> 0 Then
                        iStartIndex = 0
                    End If
                Case Else
                    ' An unrecognised tier shows this alert and then falls through to return -1.
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumSpacing; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Else
            ' Warnings begin right after all errors. For example, with ErrorCount 5, the first
            ' warning is at index 5.
            Select Case strSelectedCostType
                Case ""
                    strSelectedCostType = "HighestCost"
                    If WarningCount_HighestCost <> 0 Then
                        iStartIndex = Me.ErrorCount
                    End If
                Case "HighestCost"
                    If WarningCount_HighestCost <> 0 Then
                        iStartIndex = Me.ErrorCount
                    End If
                Case "MediumCost"
                    If WarningCount_HighestCost + WarningCount_MediumCost <> 0 Then
                        iStartIndex = Me.ErrorCount
                    End If
                Case "LowestCost"
                    If Me.WarningCount <> 0 Then
                        iStartIndex = Me.ErrorCount
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumSpacing; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        Return iStartIndex

    End Function

    ''' <summary>
    ''' This has no case for an empty tier, so GetStartIndex must run first to replace it. Example:
    ''' ErrorCount 5 with highest 2 and medium 1 gives error ends 1, 2 and 4. WarningCount 4 with
    ''' highest 1 and medium 2 gives warning ends 5, 7 and 8.
    ''' </summary>
    Friend Function GetEndIndex() As Integer

        Dim iEndIndex As Integer = -1

        If optErrors.Checked Then
            Select Case strSelectedCostType
                Case "HighestCost"
                    If ErrorCount_HighestCost <> 0 Then
                        iEndIndex = Me.ErrorCount_HighestCost - 1
                    End If
                Case "MediumCost"
                    If ErrorCount_HighestCost + ErrorCount_MediumCost <> 0 Then
                        iEndIndex = Me.ErrorCount_HighestCost + Me.ErrorCount_MediumCost - 1
                    End If
                Case "LowestCost"
                    If Me.ErrorCount <> 0 Then
                        iEndIndex = Me.ErrorCount - 1
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumSpacing; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        Else
            Select Case strSelectedCostType
                Case "HighestCost"
                    If WarningCount_HighestCost <> 0 Then
                        iEndIndex = Me.ErrorCount + Me.WarningCount_HighestCost - 1
                    End If
                Case "MediumCost"
                    If WarningCount_HighestCost + WarningCount_MediumCost <> 0 Then
                        iEndIndex = Me.ErrorCount + Me.WarningCount_HighestCost + Me.WarningCount_MediumCost - 1
                    End If
                Case "LowestCost"
                    If Me.WarningCount <> 0 Then
                        iEndIndex = Me.ErrorCount + Me.WarningCount - 1
                    End If
                Case Else
                    MessageBox.Show("Additional cases need to be handled in ShowNextError_MinimumSpacing; GetStartIndex;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
        End If

        Return iEndIndex

    End Function

    Friend Sub SetLabelColors()

        ' Only the exact plural text built by UpdateLabels for a zero count gets the zero colour.
        ' Any other text, including placeholders, gets the error or warning colour.
        If Me.lblErrors.Text <> "0 Errors" Then
            Me.lblErrors.BackColor = m_clrErrors
        Else
            Me.lblErrors.BackColor = m_clrZeroErrorsOrWarnings
        End If
        If Me.lblWarnings.Text <> "0 Warnings" Then
            Me.lblWarnings.BackColor = m_clrWarnings
        Else
            Me.lblWarnings.BackColor = m_clrZeroErrorsOrWarnings
        End If

    End Sub

End Class
