' Runs a review window that steps through a board's layers on a timer, highlighting one layer
' label at a time and asking the host, through WF_DFMResults_Event, to show only the drill, board
' outline and that layer. It also relays zoom and cursor-move commands, and persists settings
' through SetEZPCBQuoteProperty_Event. Requests go out as events, and ProcessDFMResults stores the
' replies in the layer-name and cursor/screen fields. SetLayerVisibility and MoveCursor read those
' fields right after raising a request, so they use whatever ProcessDFMResults last stored. On
' load the XML is fetched, the spec decides which labels stay visible, the visible labels are
' collected in panel order, and the timer starts.
Imports TeldeVan.DFMControls.XMLReportFile
Public Class LayerReview

#Region " Class scoped variables - General "
  Dim ciCurrentCulture As New Globalization.CultureInfo(Globalization.CultureInfo.CurrentCulture.Name)
  ''' <summary>
  ''' Culture used for all numbers exchanged with the host, so decimals are written and parsed with
  ''' a point whatever the user's locale.
  ''' </summary>
  Dim ciUS As New Globalization.CultureInfo("en-US")
  ''' <summary>
  ''' Scratch values reused by the GetScreen branch of ProcessDFMResults while splitting the host's
  ''' reply lines.
  ''' </summary>
  Dim strNext As String = ""
  Dim astrNextParts() As String
  ''' <summary>
  ''' Resting back colors that DetermineLabelColors restores to solder-mask labels and to the
  ''' copper/inner-layer labels.
  ''' </summary>
  Dim clrSolderMask_BackColor As Color = Color.FromArgb(192, 255, 192)
  Dim clrCopper_BackColor As Color = Color.FromArgb(255, 192, 192)
  ''' <summary>
  ''' Layer names from the latest GetF10LayerNames reply, replaced on each reply and searched by
  ''' SetLayerVisibility.
  ''' </summary>
  Dim cstrLayerNames As New ObjectModel.Collection(Of String)
  Dim UC As DFMUserControl = New DFMUserControl
#End Region

#Region " Class scoped variables - Review Delay control "
  Dim tmrReviewDelay As Timer = New Timer
  ''' <summary>
  ''' The splitter position runs 0 to 100 and maps linearly onto 0 to this maximum in milliseconds.
  ''' </summary>
  Dim intMaximumTimeDelay As Int32 = 10000 ' 10 seconds.
  ''' <summary>
  ''' Used in place of a computed delay of 0 or less, because a timer interval must be positive.
  ''' </summary>
  Dim intMinimumTimeDelay As Int32 = 200   ' 1/5 second.
  ''' <summary>
  ''' Current review delay in milliseconds, also returned unchanged by GetTimerInterval while
  ''' lblReviewSpeed is empty.
  ''' </summary>
  Dim intTimeDelay As Int32 = 0
  ''' <summary>
  ''' Visible layer labels in pnlMain order, built once at load; the timer cycles through them.
  ''' </summary>
  Dim clblVisibleLabels As New ObjectModel.Collection(Of Label)
  ''' <summary>
  ''' Index of the next label the timer will show, not of the last one shown; it wraps to 0 after
  ''' the final entry.
  ''' </summary>
  Dim intLastSelectedLabelIndex As Int32 = 0
#End Region

#Region " Class scoped variables - Position Cursor control "
  ''' <summary>
  ''' Cursor position and screen corners as text from the host's GetScreen reply and as parsed
  ''' doubles; MoveCursor computes the new position from these.
  ''' </summary>
  Dim strCursorX As String = ""
  Dim dblCursorX As Double = 0.0
  Dim strCursorY As String = ""
  Dim dblCursorY As Double = 0.0
  Dim dblNewCursorX As Double = 0.0
  Dim dblNewCursorY As Double = 0.0
  Dim strNewCursorX As String = ""
  Dim strNewCursorY As String = ""
  Dim dblScreenX As Double = 0.0
  Dim dblScreenY As Double = 0.0
  Dim strScreen_LLX As String = ""
  Dim strScreen_LLY As String = ""
  Dim strScreen_URX As String = ""
  Dim strScreen_URY As String = ""
  Dim dblScreen_LLX As Double = 0.0
  Dim dblScreen_LLY As Double = 0.0
  Dim dblScreen_URX As Double = 0.0
  Dim dblScreen_URY As Double = 0.0
  ''' <summary>
  ''' Makes the ShowVMEZScreen request go out only on the first timer tick.
  ''' </summary>
  Dim blnVMEZSetToShowAlready As Boolean = False
#End Region

#Region " Class scoped properties "
  Private m_TempDirectory As String = ""
  Private m_XMZFormName As String = ""
  Private m_XMLString As String = ""

  ''' <summary>
  ''' Passed on to UC when the form loads.
  ''' </summary>
  Public Property TempDirectory() As String
    Get
      Return m_TempDirectory
    End Get
    Set(ByVal value As String)
      m_TempDirectory = value
    End Set
  End Property

  ''' <summary>
  ''' Sent as the value of the GetXMLString request and passed on to UC.
  ''' </summary>
  Public Property XMZFormName() As String
    Get
      Return m_XMZFormName
    End Get
    Set(ByVal value As String)
      m_XMZFormName = value
    End Set
  End Property

  ''' <summary>
  ''' Write-only; the XML is read at load right after the GetXMLString request, so it must be set by
  ''' the time that event returns.
  ''' </summary>
  Public WriteOnly Property XML_String() As String
    Set(ByVal value As String)
      m_XMLString = value
    End Set
  End Property
#End Region

#Region " Class scoped sub's & function's "
  ''' <summary>
  ''' Wires every control to shared handlers that branch on the sender's Name, so a renamed control
  ''' falls to a Case Else or is ignored.
  ''' </summary>
  Private Sub AddEventHandlers()
    ' Individual layer label
    AddHandler lblTopSilkScreen.Click, AddressOf Label_Click
    AddHandler lblTopSolderMask.Click, AddressOf Label_Click
    AddHandler lblTopCopper.Click, AddressOf Label_Click
    AddHandler lbl2.Click, AddressOf Label_Click
    AddHandler lbl3.Click, AddressOf Label_Click
    AddHandler lbl4.Click, AddressOf Label_Click
    AddHandler lbl5.Click, AddressOf Label_Click
    AddHandler lblBottomCopper.Click, AddressOf Label_Click
    AddHandler lblBottomSolderMask.Click, AddressOf Label_Click
    AddHandler lblBottomSilkScreen.Click, AddressOf Label_Click
    ' Review player toolstrip buttons
    AddHandler tsbStartReview.Click, AddressOf tsb_Click
    AddHandler tsbStopReview.Click, AddressOf tsb_Click
    AddHandler tsbZoom_In.Click, AddressOf tsb_Click
    AddHandler tsbZoom_Out.Click, AddressOf tsb_Click
    AddHandler tsbZoom_Home.Click, AddressOf tsb_Click
    ' Review speed control
    AddHandler btnReviewSpeed_Faster.Click, AddressOf btnReviewSpeed_Click
    AddHandler btnReviewSpeed_Slower.Click, AddressOf btnReviewSpeed_Click
    AddHandler splReviewSpeed.SplitterMoved, AddressOf spl_SplitterMoved
    AddHandler splReviewSpeed.SplitterMoving, AddressOf spl_SplitterMoving
    AddHandler pnlReviewSpeed_Top.Click, AddressOf pnlReviewSpeed_Click
    AddHandler pnlReviewSpeed_Bottom.Click, AddressOf pnlReviewSpeed_Click
    AddHandler tmrReviewDelay.Tick, AddressOf tmrReviewDelay_Tick
    ' Cursor control
    AddHandler lblMoveCursor_Center.MouseDown, AddressOf lblMoveCursor_MouseDown
    AddHandler lblMoveCursor_Down.MouseDown, AddressOf lblMoveCursor_MouseDown
    AddHandler lblMoveCursor_Left.MouseDown, AddressOf lblMoveCursor_MouseDown
    AddHandler lblMoveCursor_Right.MouseDown, AddressOf lblMoveCursor_MouseDown
    AddHandler lblMoveCursor_Up.MouseDown, AddressOf lblMoveCursor_MouseDown
    AddHandler lblMoveCursor_Center.MouseUp, AddressOf lblMoveCursor_MouseUp
    AddHandler lblMoveCursor_Down.MouseUp, AddressOf lblMoveCursor_MouseUp
    AddHandler lblMoveCursor_Left.MouseUp, AddressOf lblMoveCursor_MouseUp
    AddHandler lblMoveCursor_Right.MouseUp, AddressOf lblMoveCursor_MouseUp
    AddHandler lblMoveCursor_Up.MouseUp, AddressOf lblMoveCursor_MouseUp
  End Sub

  Private Sub Label_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
    Dim lblSelectedLayerLabel As Label = DirectCast(sender, Label)
    ' Hidden labels cannot be clicked in the UI, but the check also guards programmatic clicks on
    ' layers this spec lacks.
    If lblSelectedLayerLabel.Visible Then
      DetermineLabelColors(lblSelectedLayerLabel)
      SetLayerVisibility(lblSelectedLayerLabel)
    End If
  End Sub

  Private Sub tsb_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
    Dim Button = DirectCast(sender, ToolStripButton)
    Select Case Button.Name

      Case "tsbStartReview"
        ' Start and Stop swap enabled states so exactly one of them can be used while the timer
        ' runs or rests.
        tsbStopReview.Enabled = True
        tsbStartReview.Enabled = False
        tmrReviewDelay.Start()

      Case "tsbStopReview"
        tsbStartReview.Enabled = True
        tsbStopReview.Enabled = False
        tmrReviewDelay.Stop()

      Case "tsbZoom_In"
        ' The zoom buttons send one "ZoomIn" command whose second field selects in (True), out
        ' (False) or Home.
        WF_DFMResults("", "ZoomIn, True")

      Case "tsbZoom_Out"
        WF_DFMResults("", "ZoomIn, False")

      Case "tsbZoom_Home"
        WF_DFMResults("", "ZoomIn, Home")

      Case Else
        MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                        "tsb_Click;", "Alert to programmer!", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select
  End Sub

  Private Sub btnReviewSpeed_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
    Dim Button = DirectCast(sender, Button)
    Select Case Button.Name
      Case "btnReviewSpeed_Faster"

        Try
          ' Faster moves the splitter up 5 units, cutting the delay by 5% of 10000 ms, i.e. 500
          ' ms; the splitter may reject out-of-range values, which are reported instead of thrown.
          Me.splReviewSpeed.SplitPosition -= 5
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      Case "btnReviewSpeed_Slower"

        Try
          Me.splReviewSpeed.SplitPosition += 5
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      Case Else
        ' do nothing
    End Select
  End Sub

  Private Sub pnlReviewSpeed_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
    Dim Panel = DirectCast(sender, Panel)
    Select Case Panel.Name
      Case "pnlReviewSpeed_Top"
        ' Clicking the empty area above or below the splitter acts like the Faster or Slower
        ' button.
        btnReviewSpeed_Faster.PerformClick()

      Case "pnlReviewSpeed_Bottom"
        btnReviewSpeed_Slower.PerformClick()

      Case Else
        ' do nothing
    End Select
  End Sub

  Private Sub spl_SplitterMoved(ByVal sender As Object, ByVal sea As SplitterEventArgs)
    Dim splReview As Splitter = Me.splReviewSpeed
    Dim intTimerInterval As Int32 = splReview.SplitPosition
    ' Recomputes the delay from the new splitter position and shows it, e.g. position 30 gives 30
    ' * 10000 / 100 = 3000 ms, shown as "3 s".
    intTimeDelay = GetTimerInterval()
    lblReviewSpeed.Text = FormatLabelContents(intTimeDelay)
    If intTimeDelay <> 0 Then
      tmrReviewDelay.Interval = GetTimerInterval()
    Else
      tmrReviewDelay.Interval = intMinimumTimeDelay
    End If
  End Sub

  Private Sub spl_SplitterMoving(ByVal sender As Object, ByVal sea As SplitterEventArgs)
    Dim splReview As Splitter = Me.splReviewSpeed
    ' While dragging, the offset of the split line from the top panel serves as a 0 to 100
    ' preview; for example an offset of 25 shows 2500 ms as "2.5 s", and offsets outside that
    ' range leave the label unchanged.
    Dim intTimerInterval As Int32 = sea.SplitY - pnlReviewSpeed_Top.Top
    If intTimerInterval < 101 AndAlso intTimerInterval > -1 Then
      lblReviewSpeed.Text = FormatLabelContents(CInt(intTimerInterval * intMaximumTimeDelay / 100))
    End If
  End Sub

  Private Sub tmrReviewDelay_Tick(ByVal sender As Object, ByVal ea As System.EventArgs)
    ' The delay is re-read on every tick, so a splitter change takes effect from the next interval
    ' even without SplitterMoved.
    intTimeDelay = GetTimerInterval()
    ' With the splitter at the top, its position may read -1 (the panel above has no height
    ' left, as under Mono); that falls back to the minimum delay like 0.
    If intTimeDelay > 0 Then
      tmrReviewDelay.Interval = GetTimerInterval()
    Else
      tmrReviewDelay.Interval = intMinimumTimeDelay
    End If
    ' Shows the label at the stored index and then advances it; with three visible labels the
    ' order is 0, 1, 2, 0 and so on.
    Dim lblLayerToSetVisible As Label = clblVisibleLabels(intLastSelectedLabelIndex)
    DetermineLabelColors(lblLayerToSetVisible)
    SetLayerVisibility(lblLayerToSetVisible)
    If intLastSelectedLabelIndex = clblVisibleLabels.Count - 1 Then
      intLastSelectedLabelIndex = 0
    Else
      intLastSelectedLabelIndex += 1
    End If
    If blnVMEZSetToShowAlready = False Then
      blnVMEZSetToShowAlready = True
      ' Asks the host to show its display once, on the first tick, after the first layer has been
      ' selected.
      SetEZPCBQuoteProperty("ShowVMEZScreen", "True")
    End If
  End Sub

  Private Sub lblMoveCursor_MouseDown(ByVal sender As Object, ByVal mea As MouseEventArgs)
    Dim Label = DirectCast(sender, Label)
    If mea.Button = Windows.Forms.MouseButtons.Left Then
      Select Case Label.Name
        Case "lblMoveCursor_Center"
          ' Press and release step the image index up and down by one, showing the pressed image
          ' while the left button is held; both handlers must stay paired to keep the index
          ' balanced.
          Label.ImageIndex += 1
          MoveCursor("Center")

        Case "lblMoveCursor_Down"
          Label.ImageIndex += 1
          MoveCursor("Down")

        Case "lblMoveCursor_Left"
          Label.ImageIndex += 1
          MoveCursor("Left")

        Case "lblMoveCursor_Right"
          Label.ImageIndex += 1
          MoveCursor("Right")

        Case "lblMoveCursor_Up"
          Label.ImageIndex += 1
          MoveCursor("Up")

        Case Else
          MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                          "lblMoveCursor_Click;", "Alert to programmer!", _
                          MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Select
    End If
  End Sub

  Private Sub lblMoveCursor_MouseUp(ByVal sender As Object, ByVal mea As MouseEventArgs)
    Dim Label = DirectCast(sender, Label)
    If mea.Button = Windows.Forms.MouseButtons.Left Then
      Select Case Label.Name
        Case "lblMoveCursor_Center"
          Label.ImageIndex -= 1

        Case "lblMoveCursor_Down"
          Label.ImageIndex -= 1

        Case "lblMoveCursor_Left"
          Label.ImageIndex -= 1

        Case "lblMoveCursor_Right"
          Label.ImageIndex -= 1

        Case "lblMoveCursor_Up"
          Label.ImageIndex -= 1

        Case Else
          MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                          "lblMoveCursor_Click;", "Alert to programmer!", _
                          MessageBoxButtons.OK, MessageBoxIcon.Error)
      End Select
    End If
  End Sub

  Private Sub LayerReview_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' Saves the window position as "X, Y" and stops the timer so no tick runs against a closing
    ' form.
    SetEZPCBQuoteProperty("LayerReviewLocation", Me.Location.X.ToString & ", " & Me.Location.Y.ToString)
    tmrReviewDelay.Stop()
    tmrReviewDelay.Dispose()
  End Sub

  Private Sub LayerReview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    AddEventHandlers()
    ' The handler is expected to set XML_String before this event returns; m_XMLString is read
    ' immediately after.
    SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
    Dim xRulesDocument As New Xml.XmlDocument
    ' With no resolver, external DTDs or entities referenced by the XML are not fetched while
    ' parsing.
    xRulesDocument.XmlResolver = Nothing
    Try
      xRulesDocument.LoadXml(m_XMLString)
    Catch ex As System.Xml.XmlException
      ' A parse error is only reported, and loading continues with whatever XML string was given.
      MessageBox.Show(ex.Message)
    End Try
    UC.TempDirectory = TempDirectory
    UC.XMZFormName = XMZFormName
    UC.XML_String = m_XMLString
    Dim strSelectedSpec As String = UC.GetSelectedSpec
    ' Label visibility must be settled before the visible-label collection is built, since the
    ' timer only cycles the labels collected here.
    DetermineControlEnableStatus(strSelectedSpec)
    clblVisibleLabels = BuildVisibleLabelCollection()
    Dim splReview As Splitter = Me.splReviewSpeed
    ' Starts the review at position 10, i.e. 10 * 10000 / 100 = 1000 ms per layer.
    splReview.SplitPosition = 10
    Dim intTimerInterval As Int32 = splReview.SplitPosition
    intTimeDelay = GetTimerInterval()
    lblReviewSpeed.Text = FormatLabelContents(intTimeDelay)
    If intTimeDelay <> 0 Then
      tmrReviewDelay.Interval = GetTimerInterval()
    Else
      tmrReviewDelay.Interval = intMinimumTimeDelay
    End If
    ' The review begins running at once, so Start is disabled and Stop enabled to match.
    tsbStartReview.Enabled = False
    tsbStopReview.Enabled = True
    tmrReviewDelay.Start()
  End Sub

#Region " Class scoped sub's & function's - Position Cursor control "
  Private Sub MoveCursor(ByVal strMoveMode As String)
    ' Get edge coordinates of VMEZ display screen....
    WF_DFMResults("", "GetScreen")

    Dim fltFactor As Double = 0.05   ' Default move is 5% of the screen width and or height.
    ' The keys are compared for equality, so Shift and Control together match neither line and the
    ' move stays at 5%.
    If Control.ModifierKeys = Keys.Shift Then fltFactor = 0.005 ' Shift key is pressed; minimize move.
    If Control.ModifierKeys = Keys.Control Then fltFactor = 0.1 ' Control key is pressed; maximize move.

    Try
      ' Screen size from the corners, e.g. LLX 0 and URX 200 give a width of 200, so a Right step
      ' moves X by 0.05 * 200 = 10, or by 1 with Shift.
      dblScreenX = dblScreen_URX - dblScreen_LLX
      dblScreenY = dblScreen_URY - dblScreen_LLY
    Catch ex As Exception
      MessageBox.Show(ex.Message)
    End Try
    Select Case strMoveMode
      Case "Center"
        ' Center the cursor on the VMEZ screen.
        ' Calculate the center X,Y coordinates.
        ' Determine the center of the VMEZ display screen.....
        '    Screen center = (0.5)(LL + UR)
        Try
          ' Midpoint of the corners, e.g. LL (0, 0) and UR (200, 100) put the cursor at (100, 50).
          dblNewCursorX = 0.5 * (dblScreen_LLX + dblScreen_URX)
          dblNewCursorY = 0.5 * (dblScreen_LLY + dblScreen_URY)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      Case "Down"
        dblNewCursorX = dblCursorX
        dblNewCursorY = dblCursorY - (fltFactor * dblScreenY)

      Case "Left"
        dblNewCursorY = dblCursorY
        dblNewCursorX = dblCursorX - (fltFactor * dblScreenX)

      Case "Right"
        dblNewCursorY = dblCursorY
        dblNewCursorX = dblCursorX + (fltFactor * dblScreenX)

      Case "Up"
        dblNewCursorX = dblCursorX
        ' Up adds to Y and Down subtracts from it, so Y is treated as growing upward on the host's
        ' screen.
        dblNewCursorY = dblCursorY + (fltFactor * dblScreenY)

      Case Else
        MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                        "MoveCursor;", "Alert to programmer!", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select
    ' Formats with a point and at least one decimal, e.g. 100 becomes "100.0", so the command
    ' reads "MoveCursor, True,100.0, 50.0".
    strNewCursorX = dblNewCursorX.ToString("######0.0#######", ciUS)
    strNewCursorY = dblNewCursorY.ToString("######0.0#######", ciUS)
    WF_DFMResults("", "MoveCursor, True," & strNewCursorX & ", " & strNewCursorY)
  End Sub
#End Region

#Region " Class scoped sub's & function's - Review Delay control "
  Private Function GetTimerInterval() As Int32
    ' Until lblReviewSpeed has text, the stored delay is returned unchanged instead of being read
    ' from the splitter.
    If lblReviewSpeed.Text <> "" Then
      Try
        ' The product divided by 100 gives a Double that is converted back to Int32 on assignment,
        ' e.g. position 37 gives 3700 ms.
        intTimeDelay = splReviewSpeed.SplitPosition * intMaximumTimeDelay / 100
      Catch ex As Exception
        MessageBox.Show(ex.Message)
      End Try
    End If
    Return intTimeDelay
  End Function

  Private Function BuildVisibleLabelCollection() As ObjectModel.Collection(Of Label)
    Dim clblLayerLabels As New ObjectModel.Collection(Of Label)
    Dim lblLayerLabel As Label
    For Each loopControl As Control In pnlMain.Controls
      ' Matches the exact type name, so controls of a class derived from Label are not collected.
      If loopControl.GetType().Name = "Label" Then
        lblLayerLabel = DirectCast(loopControl, Label)
        ' Only labels left visible by DetermineControlEnableStatus become part of the review
        ' cycle.
        If lblLayerLabel.Visible Then
          clblLayerLabels.Add(lblLayerLabel)
        End If
      End If
    Next
    Return clblLayerLabels
  End Function

  Private Sub DetermineControlEnableStatus(ByVal strSelectedSpec As String)
    ' Every value defaults to "None", so a missing XML element hides that layer's label below.
    Dim strSolderMaskTop As String = "None"
    Dim strSolderMaskBottom As String = "None"
    Dim strSilkScreenTop As String = "None"
    Dim strSilkScreenBottom As String = "None"

    SetEZPCBQuoteProperty("GetXMLString", XMZFormName)
    Dim xRulesDocument As New Xml.XmlDocument
    xRulesDocument.XmlResolver = Nothing
    Try
      xRulesDocument.LoadXml(m_XMLString)
    Catch ex As System.Xml.XmlException
      MessageBox.Show(ex.Message)
    End Try
    Dim xRulesNode As Xml.XmlNode = GetXMLNode(xRulesDocument, _
          "DFMRules, General_PCB_Info")
    ' When GetXMLNode hands back the document element itself, the node is taken as not found and
    ' the defaults stay.
    If xRulesNode IsNot xRulesDocument.DocumentElement Then
      If xRulesNode.HasChildNodes Then
        For Each loopXmlNode As Xml.XmlNode In xRulesNode
          Select Case loopXmlNode.Name
            Case "SilkScreenColorTop"
              strSilkScreenTop = loopXmlNode.InnerText
            Case "SilkScreenColorBottom"
              strSilkScreenBottom = loopXmlNode.InnerText
            Case "SolderMaskTop"
              strSolderMaskTop = loopXmlNode.InnerText
            Case "SolderMaskBottom"
              strSolderMaskBottom = loopXmlNode.InnerText
          End Select
        Next
      End If
    End If
    pnlMain.SuspendLayout()
    ' Every control is shown first so the spec and XML rules below start from a full set before
    ' hiding layers.
    For Each loopControl As Control In pnlMain.Controls
      loopControl.Show()
    Next
    Select Case strSelectedSpec
      Case "2LayerWithoutMask"
        ' Two-layer specs hide all inner layers 2 to 5; four-layer hides 4 and 5; six-layer keeps
        ' them all.
        lbl2.Hide()
        lbl3.Hide()
        lbl4.Hide()
        lbl5.Hide()
      Case "2LayerWithMask"
        lbl2.Hide()
        lbl3.Hide()
        lbl4.Hide()
        lbl5.Hide()
      Case "4LayerWithMask"
        lbl4.Hide()
        lbl5.Hide()
      Case "6LayerWithMask"

      Case Else
        ' An unknown spec is reported and its name shown, and every inner-layer label stays
        ' visible.
        MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                        "LoadDFMControlFromDFMReport;", "Alert to programmer!", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        MessageBox.Show(strSelectedSpec)
    End Select
    If strSilkScreenTop = "None" Then lblTopSilkScreen.Hide()
    If strSilkScreenBottom = "None" Then lblBottomSilkScreen.Hide()
    If strSolderMaskTop = "None" Then lblTopSolderMask.Hide()
    If strSolderMaskBottom = "None" Then lblBottomSolderMask.Hide()
    pnlMain.ResumeLayout()
  End Sub

  Private Sub DetermineLabelColors(ByVal lblSelectedLabel As Label)
    ' Reset all of the labels in the panel so that none of the labels have the
    ' highlight color.  Then highlight the selected layer label.
    For Each loopControl As Control In pnlMain.Controls
      If loopControl.GetType().Name = "Label" Then
        Dim loopLabel As Label = DirectCast(loopControl, Label)
        ' Labels are matched by Name, so only the selected one is highlighted and every other
        ' label gets its resting color back.
        If loopLabel.Name = lblSelectedLabel.Name Then
          loopLabel.BackColor = SystemColors.Highlight
          loopLabel.ForeColor = SystemColors.HighlightText
        Else
          loopLabel.ForeColor = Color.Black
          Select Case loopLabel.Name
            Case "lblTopSilkScreen", "lblBottomSilkScreen"
              loopLabel.BackColor = Color.White
            Case "lblTopSolderMask", "lblBottomSolderMask"
              loopLabel.BackColor = clrSolderMask_BackColor
            Case Else
              ' Any label that is neither silk screen nor solder mask, including the numbered
              ' inner layers, gets the copper color.
              loopLabel.BackColor = clrCopper_BackColor
          End Select
        End If
      End If
    Next
  End Sub

  Private Sub SetLayerVisibility(ByVal lblSelectedLabel As Label)
    Dim strLayersToDisplay As String = ""
    ' Drops the three-letter prefix, so "lblTopCopper" becomes "TopCopper" and "lbl2" becomes "2",
    ' which is the name looked up among the host's layers.
    Dim strSelectedLayerName As String = lblSelectedLabel.Name.Substring(3)
    ' Refreshes cstrLayerNames through ProcessDFMResults before the layer numbers are looked up in
    ' it.
    WF_DFMResults("No", "GetF10LayerNames")
    strLayersToDisplay = UC.GetLayerNumberOf("Drill", cstrLayerNames)
    strLayersToDisplay &= ", " & UC.GetLayerNumberOf("BoardOutline", cstrLayerNames)
    strLayersToDisplay &= ", " & UC.GetLayerNumberOf(strSelectedLayerName, cstrLayerNames)

    ' Sends the drill, board outline and selected layer numbers as one comma list after "Only";
    ' the two requests carry "No" and a final call with "Yes" and an empty rule follows.
    WF_DFMResults("No", "SetLayerVisibility, Only, " & strLayersToDisplay)
    WF_DFMResults("Yes", "")
  End Sub

  Private Function FormatLabelContents(ByVal intTimeDelay As Int32) As String
    ' Converts milliseconds to seconds using the user's culture, e.g. 2500 gives "2.5 s" or "2,5
    ' s".
    Return (intTimeDelay / 1000).ToString & " s"
  End Function
#End Region

  Public Sub ProcessDFMResults(ByVal Status As String, _
                               ByVal DoDFM_EventArgument As String, _
                               ByVal strReturnedFromVMEZQ As String)
    Dim strPrimaryAction As String = ""
    ' The action is the trimmed text before the first comma, e.g. "SetLayerVisibility, Only, 3, 4,
    ' 7" gives "SetLayerVisibility"; an argument without a comma is used as is, untrimmed.
    If DoDFM_EventArgument.IndexOf(","c) <> -1 Then
      Dim astrEventArguments() As String = DoDFM_EventArgument.Split(","c)
      strPrimaryAction = astrEventArguments(0).Trim
    Else
      strPrimaryAction = DoDFM_EventArgument
    End If
    Select Case strPrimaryAction
      Case "ZoomIn"

      ' The whole layer-name list is replaced by the newly read one on every reply.
      Case "GetF10LayerNames"
        If cstrLayerNames.Count <> 0 Then cstrLayerNames.Clear()
        cstrLayerNames = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)

      Case "GetScreen"
        Dim clstrReturnedFromVMEZQ As New ObjectModel.Collection(Of String)
        clstrReturnedFromVMEZQ = UC.ReadDFMResultsFile(strReturnedFromVMEZQ)
        ' The reply is read as two lines: the first holds "cursorX, cursorY", the second "LLX,
        ' LLY, URX, URY".
        strNext = clstrReturnedFromVMEZQ(0)
        astrNextParts = strNext.Split(","c)
        strCursorX = astrNextParts(0).Trim
        strCursorY = astrNextParts(1).Trim
        strNext = clstrReturnedFromVMEZQ(1)
        astrNextParts = strNext.Split(","c)
        strScreen_LLX = astrNextParts(0).Trim
        strScreen_LLY = astrNextParts(1).Trim
        strScreen_URX = astrNextParts(2).Trim
        strScreen_URY = astrNextParts(3).Trim
        Try
          ' All six values are converted by UC.c2dbl with en-US rules; a failure is reported, and
          ' values already converted keep their new values while the rest keep their previous
          ' ones.
          dblCursorX = UC.c2dbl(strCursorX, ciUS)
          dblCursorY = UC.c2dbl(strCursorY, ciUS)
          dblScreen_LLX = UC.c2dbl(strScreen_LLX, ciUS)
          dblScreen_LLY = UC.c2dbl(strScreen_LLY, ciUS)
          dblScreen_URX = UC.c2dbl(strScreen_URX, ciUS)
          dblScreen_URY = UC.c2dbl(strScreen_URY, ciUS)
        Catch ex As Exception
          MessageBox.Show(ex.Message)
        End Try

      ' These commands, like ZoomIn, need no reply handling.
      Case "MoveCursor", "SetLayerVisibility"

      Case Else
        MessageBox.Show("Additional cases need to be handled in LayerReview; " & _
                          "ProcessDFMResults;", "Alert to programmer!", _
                          MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Select
  End Sub
#End Region

#Region " Events specific to Interface "

#Region " WF_DFMResults_Event "
  ''' <summary>
  ''' Carries every command to the host as a rule string whose first comma-separated field names the
  ''' action.
  ''' </summary>
  Public Event WF_DFMResults_Event(ByVal sender As System.Object, ByVal e As WF_DFMResults_EventArgs)
  Public Class WF_DFMResults_EventArgs
    Inherits System.ComponentModel.CancelEventArgs
    Private m_EnableInterface As String
    Private m_DFMRule As String
    Sub New(ByVal EnableInterface As String, ByVal DFMRule As String)
      MyBase.New()
      Me.m_EnableInterface = EnableInterface
      Me.m_DFMRule = DFMRule
    End Sub
    Public ReadOnly Property EnableInterface() As String
      Get
        Return Me.m_EnableInterface
      End Get
    End Property
    Public ReadOnly Property DFMRule() As String
      Get
        Return Me.m_DFMRule
      End Get
    End Property
  End Class
  Public Sub WF_DFMResults(ByVal EnableInterface As String, _
                           ByVal DFMRule As String)
    ' When no handler is attached, RaiseEvent does nothing and the request is simply dropped.
    Dim e As New WF_DFMResults_EventArgs(EnableInterface, DFMRule)
    RaiseEvent WF_DFMResults_Event(Me, e)
  End Sub
#End Region

#Region " SetEZPCBQuoteProperty_Event "
  ''' <summary>
  ''' Carries name/value pairs to the host, such as GetXMLString, ShowVMEZScreen and
  ''' LayerReviewLocation.
  ''' </summary>
  Public Event SetEZPCBQuoteProperty_Event(ByVal sender As System.Object, _
                                           ByVal e As SetEZPCBQuoteProperty_EventArgs)
  Public Class SetEZPCBQuoteProperty_EventArgs
    Inherits System.ComponentModel.CancelEventArgs
    Private m_PropertyToSet As String
    Private m_PropertyValue As String
    Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
      MyBase.New()
      Me.m_PropertyToSet = PropertyToSet
      Me.m_PropertyValue = PropertyValue
    End Sub
    Public ReadOnly Property PropertyToSet() As String
      Get
        Return Me.m_PropertyToSet
      End Get
    End Property
    Public ReadOnly Property PropertyValue() As String
      Get
        Return Me.m_PropertyValue
      End Get
    End Property
  End Class
  Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, _
                                   ByVal PropertyValue As String)
    Dim e As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
    RaiseEvent SetEZPCBQuoteProperty_Event(Me, e)
  End Sub
#End Region

#End Region

End Class
