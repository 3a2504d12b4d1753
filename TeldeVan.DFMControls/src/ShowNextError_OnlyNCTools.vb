' Shows a form for stepping through NC drill errors, with one count label and one radio option for
' each of four error groups: NotNC, Unmapped, PlatedDrills and NonPlatedDrills. The owner sets the
' four count properties, which fill the labels and enable or disable the options, and calls
' UpdateLabels to show the details of the current error. Choosing an option sends the chosen group
' to the main form through SetMainFormProperty and, for the two drill groups, fills cboAction with
' fix texts built from the current count. btnDoNow matches the selected text against those same
' texts to decide which request to send, then always asks for a ReCheck.
Imports System.Windows.Forms

Public Class ShowNextError_OnlyNCTools
    Inherits ShowNextError

    ''' <summary>
    ''' These four hold the trimmed fields of the last pipe-separated detail string parsed by
    ''' UpdateLabels.
    ''' </summary>
    Private strErrorType As String = ""
    Private strLayerType As String = ""
    Private strX As String = ""
    Private strY As String = ""
    ''' <summary>
    ''' Stays False until Load has finished, so radio events raised during setup are ignored.
    ''' </summary>
    Private blnMeLoadedAlready As Boolean = False
    ''' <summary>
    ''' Starts as "NotNC", the same option that Load checks.
    ''' </summary>
    Private m_ErrorTypeToDisplay As String = "NotNC"
    ''' <summary>
    ''' The four counts start at -1 until the owner sets them. Only exactly 0 disables an option, so
    ''' -1 or any other value leaves it enabled.
    ''' </summary>
    Private m_NotNCErrorCount As Integer = -1
    Private m_UnmappedErrorCount As Integer = -1
    Private m_PlatedDrillsErrorCount As Integer = -1
    Private m_NonPlatedDrillsErrorCount As Integer = -1


    Friend Property ErrorTypeToDisplay As String
        Get
            Return m_ErrorTypeToDisplay
        End Get

        Set(ByVal value As String)
            m_ErrorTypeToDisplay = value
            ' Checking an option raises CheckedChanged, which sets this property again with the
            ' same value. That option is then already checked, so no further event fires and the
            ' calls do not repeat. An unknown value is stored but changes no option.
            Select Case m_ErrorTypeToDisplay
                Case "NotNC"
                    optNotNCErrors.Checked = True
                Case "Unmapped"
                    optUnmappedErrors.Checked = True
                Case "PlatedDrills"
                    optPlatedErrors.Checked = True
                Case "NonPlatedDrills"
                    optNonPlatedErrors.Checked = True
            End Select
        End Set
    End Property

    Friend Property NotNCErrorCount() As Int32
        Get
            Return m_NotNCErrorCount
        End Get

        Set(ByVal value As Int32)
            ' The label always shows the raw value, including -1, and the option is enabled for
            ' any value except 0. The three count properties below follow the same rule.
            m_NotNCErrorCount = value
            lblNotNCErrorQty.Text = value.ToString()

            If m_NotNCErrorCount = 0 Then
                optNotNCErrors.Enabled = False
            Else
                optNotNCErrors.Enabled = True
            End If
        End Set
    End Property


    Friend Property UnmappedErrorCount() As Int32
        Get
            Return m_UnmappedErrorCount
        End Get

        Set(ByVal value As Int32)
            m_UnmappedErrorCount = value

            lblUnmappedErrorQty.Text = value.ToString()

            If m_UnmappedErrorCount = 0 Then
                optUnmappedErrors.Enabled = False
            Else
                optUnmappedErrors.Enabled = True
            End If
        End Set
    End Property

    Friend Property PlatedDrillsErrorCount() As Int32
        Get
            Return m_PlatedDrillsErrorCount
        End Get

        Set(ByVal value As Int32)
            m_PlatedDrillsErrorCount = value

            lblPlatedErrorQty.Text = value.ToString()

            If m_PlatedDrillsErrorCount = 0 Then
                optPlatedErrors.Enabled = False
            Else
                optPlatedErrors.Enabled = True
            End If
        End Set
    End Property

    Friend Property NonPlatedDrillsErrorCount() As Int32
        Get
            Return m_NonPlatedDrillsErrorCount
        End Get

        Set(ByVal value As Int32)
            m_NonPlatedDrillsErrorCount = value
            lblNonPlatedErrorQty.Text = value.ToString()

            If m_NonPlatedDrillsErrorCount = 0 Then
                optNonPlatedErrors.Enabled = False
            Else
                optNonPlatedErrors.Enabled = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Handlers are wired here, from Load, and not in the designer, so they are attached only once
    ''' the form is loading.
    ''' </summary>
    Private Sub AddEventHandlers()
        AddHandler optPlatedErrors.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optNonPlatedErrors.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optNotNCErrors.CheckedChanged, AddressOf optRadioButton_CheckedChanged
        AddHandler optUnmappedErrors.CheckedChanged, AddressOf optRadioButton_CheckedChanged

        AddHandler btnDoNow.Click, AddressOf btnButton_Click

    End Sub

    Private Sub optRadioButton_CheckedChanged(ByVal sender As Object, ByVal ea As EventArgs)
        'If this sub gets called before Me is fully loaded, com.MainForm will be nothing
        'So exit this sub ever Me has loaded already
        If blnMeLoadedAlready = False Then
            Exit Sub
        End If

        Dim rad As RadioButton = DirectCast(sender, RadioButton)

        ' CheckedChanged fires for both the option losing the check and the one gaining it, so
        ' only the newly checked option is handled.
        If rad.Checked = True Then

            Select Case rad.Name

                Case "optNotNCErrors"
                    Me.ErrorTypeToDisplay = "NotNC"
                    ' Neither NotNC nor Unmapped errors can be fixed from here, so both the action
                    ' list and btnDoNow are disabled. The list keeps whatever it held.
                    Me.cboAction.Enabled = False
                    Me.btnDoNow.Enabled = False

                Case "optUnmappedErrors"
                    Me.ErrorTypeToDisplay = "Unmapped"
                    Me.cboAction.Enabled = False
                    Me.btnDoNow.Enabled = False

                Case "optPlatedErrors"
                    Me.ErrorTypeToDisplay = "PlatedDrills"
                    If PlatedDrillsErrorCount <> 0 Then
                        If Me.cboAction.Items.Count <> 0 Then
                            Me.cboAction.Items.Clear()
                        End If

                        ' Singular and plural texts differ. For example, a count of 3 gives "Move
                        ' 3 Holes to the "Plated Drills" Layer" and "Map 3 "Plated" Holes to "Non
                        ' Plated" Holes". btnButton_Click rebuilds exactly these strings to
                        ' recognise the choice, so both places must change together.
                        Select Case PlatedDrillsErrorCount
                            Case 1
                                Me.cboAction.Items.Add("Move 1 Hole to the ""Plated Drills"" Layer")
                                Me.cboAction.Items.Add("Map 1 ""Plated"" Hole to a ""Non Plated"" Hole")
                            Case Else
                                Me.cboAction.Items.Add("Move " & PlatedDrillsErrorCount.ToString() & " Holes to the ""Plated Drills"" Layer")
                                Me.cboAction.Items.Add("Map " & PlatedDrillsErrorCount.ToString() & " ""Plated"" Holes to ""Non Plated"" Holes")
                        End Select

                        If Me.cboAction.Items.Count <> 0 Then
                            Me.cboAction.SelectedIndex = 0
                        End If
                        Me.btnDoNow.Enabled = True
                        Me.cboAction.Enabled = True
                    Else
                        ' The option is normally disabled when its count is 0, but this branch
                        ' still covers it.
                        Me.btnDoNow.Enabled = False
                        Me.cboAction.Enabled = False
                    End If

                Case "optNonPlatedErrors"
                    Me.ErrorTypeToDisplay = "NonPlatedDrills"
                    If NonPlatedDrillsErrorCount <> 0 Then
                        If Me.cboAction.Items.Count <> 0 Then
                            Me.cboAction.Items.Clear()
                        End If

                        Select Case NonPlatedDrillsErrorCount
                            Case 1
                                Me.cboAction.Items.Add("Move 1 Hole to the ""NonPlated Drills"" Layer")
                                Me.cboAction.Items.Add("Map 1 ""Non Plated"" Hole to a ""Plated"" Hole")
                            Case Else
                                Me.cboAction.Items.Add("Move " & NonPlatedDrillsErrorCount.ToString() & " Holes to the ""NonPlated Drills"" Layer")
                                Me.cboAction.Items.Add("Map " & NonPlatedDrillsErrorCount.ToString() & " ""Non Plated"" Holes to ""Plated"" Holes")
                        End Select

                        Me.btnDoNow.Enabled = True
                        Me.cboAction.Enabled = True
                        If Me.cboAction.Items.Count <> 0 Then
                            Me.cboAction.SelectedIndex = 0
                        End If
                    Else
                        Me.btnDoNow.Enabled = False
                        Me.cboAction.Enabled = False
                    End If

            End Select

            ' The error number is reset to "0" before the collections are rebuilt for the newly
            ' chosen group. Both calls run for all four options, after the action list has been
            ' prepared.
            SetMainFormProperty("SetErrorNumber", "0")
            SetMainFormProperty("Rebuild Collections", m_ErrorTypeToDisplay)

        End If


    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)

        Select Case btn.Name
            Case "btnDoNow"
                Dim strToo As String = cboAction.Text
                ' Each branch accepts either the singular text or the plural text built from the
                ' current count. A plural text made with a different count matches no branch, and
                ' then only the ReCheck below is sent.
                If strToo = "Move 1 Hole to the ""Plated Drills"" Layer" OrElse strToo = "Move " & PlatedDrillsErrorCount.ToString() & " Holes to the ""Plated Drills"" Layer" Then
                    ' PTH/NTH pairs name the hole types. "PTHonNTHtoPTH" moves plated holes found
                    ' on the non-plated layer to the plated layer, and the other three requests
                    ' mirror this.
                    SetMainFormProperty("TransferHoles", "PTHonNTHtoPTH")
                ElseIf strToo = "Map 1 ""Plated"" Hole to a ""Non Plated"" Hole" OrElse strToo = "Map " & PlatedDrillsErrorCount.ToString() & " ""Plated"" Holes to ""Non Plated"" Holes" Then
                    SetMainFormProperty("ChangePlatingStatusOfHoles", "PTHonNTHtoNTH")
                ElseIf strToo = "Move 1 Hole to the ""NonPlated Drills"" Layer" OrElse strToo = "Move " & NonPlatedDrillsErrorCount.ToString() & " Holes to the ""NonPlated Drills"" Layer" Then
                    SetMainFormProperty("TransferHoles", "NTHonPTHtoNTH")
                ElseIf strToo = "Map 1 ""Non Plated"" Hole to a ""Plated"" Hole" OrElse strToo = "Map " & NonPlatedDrillsErrorCount.ToString() & " ""Non Plated"" Holes to ""Plated"" Holes" Then
                    SetMainFormProperty("ChangePlatingStatusOfHoles", "NTHonPTHtoPTH")
                End If

                ' ReCheck is sent after any match, and also when the text is "Select Desired
                ' Action" or matches nothing.
                SetMainFormProperty("ReCheck", "True")
        End Select
    End Sub

    Friend Overrides Sub UpdateLabels(ByVal strLabelDetails As String)
        Select Case strLabelDetails

            ' This branch resets only the labels and controls. The m_ count fields keep their last
            ' values, so the count getters can still report nonzero.
            Case "No Errors"
                lblNotNCErrorQty.Text = "0"
                lblUnmappedErrorQty.Text = "0"
                lblPlatedErrorQty.Text = "0"
                lblNonPlatedErrorQty.Text = "0"

                lblLayerType.Text = "N/A"
                lblErrorType.Text = "N/A"

                lblX.Text = "N/A"
                lblY.Text = "N/A"

                optNotNCErrors.Enabled = False
                optUnmappedErrors.Enabled = False
                optPlatedErrors.Enabled = False
                optNonPlatedErrors.Enabled = False

                If cboAction.Items.Count <> 0 Then
                    cboAction.Items.Clear()
                End If

                ' Adding a single "No Errors" item and selecting it makes the disabled combo show
                ' that text.
                cboAction.Items.Add("No Errors")
                cboAction.SelectedIndex = 0
                cboAction.Enabled = False
                btnDoNow.Enabled = False

            Case Else
                Dim astrLabelDetails() As String
                ' Any value other than "No Errors" must be "ErrorType|LayerType|X|Y", for example
                ' "Unmapped|PlatedDrills|1.25|0.50". Fewer than four fields throws
                ' IndexOutOfRangeException, and any extra fields are ignored.
                astrLabelDetails = strLabelDetails.Split("|"c)
                strErrorType = astrLabelDetails(0).Trim
                strLayerType = astrLabelDetails(1).Trim
                strX = astrLabelDetails(2).Trim
                strY = astrLabelDetails(3).Trim

                ' Any layer value other than these two leaves lblLayerType showing its previous
                ' text.
                Select Case strLayerType
                    Case "PlatedDrills"
                        lblLayerType.Text = "Plated Drills"
                    Case "NonPlatedDrills"
                        lblLayerType.Text = "NonPlated Drills"
                End Select


                lblErrorType.Text = strErrorType

                lblX.Text = strX
                lblY.Text = strY

                ' Only NotNC and Unmapped replace the action list. Other error types keep the list
                ' built when a drill option was checked, so btnDoNow stays usable for them.
                Select Case strErrorType
                    Case "NotNC", "Unmapped"
                        If Me.cboAction.Items.Count <> 0 Then
                            cboAction.Items.Clear()
                        End If

                        cboAction.Items.Add("Cannot AutoCorrect - Correct Manually")


                        Me.cboAction.SelectedIndex = 0
                        Me.btnDoNow.Enabled = False
                        Me.cboAction.Enabled = False
                End Select
        End Select

    End Sub

    Private Sub ShowNextError_OnlyNCTools_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The flag is cleared first so that checking optNotNCErrors below does not send main-form
        ' requests or rebuild the list. The placeholder text therefore stays selected until the
        ' user picks an option.
        blnMeLoadedAlready = False
        AddEventHandlers()
        If Me.cboAction.Items.Count <> 0 Then
            cboAction.Items.Clear()
        End If
        Me.cboAction.Items.Add("Select Desired Action")
        Me.cboAction.SelectedIndex = 0

        optNotNCErrors.Checked = True
        ' From here on every option change is handled in full by optRadioButton_CheckedChanged.
        blnMeLoadedAlready = True

    End Sub

End Class
