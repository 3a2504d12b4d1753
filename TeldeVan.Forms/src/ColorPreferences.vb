''' <summary>
''' Dialog form for viewing and editing one RGB color per board layer, which returns the result as a
''' single preference string. On load it parses g_ColorPreferences into the background colors of the
''' swatch labels, fills the recent-color swatches (slot numbers 0 to 13) and selects the first
''' layer. Clicking a layer name or its swatch selects that layer and copies its color into the
''' three RGB boxes, whose TextChanged handler redraws the preview label. The map button then copies
''' the preview color onto the selected layer's swatch. OK turns every swatch back into the string
''' and raises SetEZPCBQuoteProperty_Event with it before closing.
''' </summary>
Public Class ColorPreferences

    ''' <summary>
    ''' Working values used by AssignLayerColors while it parses one entry. They are kept at class
    ''' level, so between calls they hold the last entry that was parsed.
    ''' </summary>
    Dim strNext As String = ""
    Dim astrNextParts() As String
    Dim intRed As Integer = 0
    Dim intGreen As Integer = 0
    Dim intBlue As Integer = 0
    Dim strLabelName As String = ""
    ''' <summary>
    ''' Shared loop variables: For Each loops across the class assign ctlControl and lblLabel, and
    ''' SetRecentColorLabelColor overwrites both, so a caller must not rely on them after calling
    ''' it.
    ''' </summary>
    Dim ctlControl As Control = Nothing
    Dim lblLabel As Label = Nothing
    ''' <summary>
    ''' Swatch of the currently selected layer. SelectLabel sets it and the map button writes to it;
    ''' it stays Nothing until a selection finds its swatch.
    ''' </summary>
    Dim lblColorLabel As Label = Nothing
    ''' <summary>
    ''' Recent slot written last, cycling from 0 to 13. The value -1 means none has been written
    ''' yet, so the next advance writes slot 0.
    ''' </summary>
    Dim intLastRecentColorNumber As Integer = -1

    ''' <summary>
    ''' Attaches click handlers at run time by scanning the containers. It runs once from Load; a
    ''' second call would attach every handler again, so each click would fire twice.
    ''' </summary>
    Private Sub AddEventHandlers()

        'Add labels in panel to list of label event handlers
        For Each ctlControl In pnlLayerNames.Controls
            ' GetType().Name compares the exact type, so subclasses of Label in the panel are
            ' skipped.
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                AddHandler lblLabel.Click, AddressOf lblLayerName_Click
            End If
        Next

        'Add labels in panel to list of label event handlers
        For Each ctlControl In pnlLayerColors.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                AddHandler lblLabel.Click, AddressOf lblLayerColor_Click
            End If
        Next

        'Add labels in groupbox to list of label event handlers
        For Each ctlControl In grpSelectedColorDetails.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                ' The length check keeps Substring(0, 9) from throwing on short names, so only
                ' labels named lblRecent plus a suffix get the handler.
                If lblLabel.Name.Length > 9 Then
                    If lblLabel.Name.Substring(0, 9) = "lblRecent" Then
                        AddHandler lblLabel.Click, AddressOf lblRecentColor_Click
                    End If
                End If
            End If
        Next

        ' All five buttons share one handler that branches on the button's Name, so renaming a
        ' button in the designer drops its action.
        AddHandler btnOK.Click, AddressOf btnButton_Click
        AddHandler btnCancel.Click, AddressOf btnButton_Click
        AddHandler btnSelectNewColor.Click, AddressOf btnButton_Click
        AddHandler btnMapSelectedColorToSelectedLayer.Click, AddressOf btnButton_Click
        AddHandler btnUseColorsFromOriginalData.Click, AddressOf btnButton_Click

        ' KeyPress filters the keystrokes and TextChanged checks the resulting value.
        AddHandler txtRed.KeyPress, AddressOf txtTextBox_Keypress
        AddHandler txtGreen.KeyPress, AddressOf txtTextBox_Keypress
        AddHandler txtBlue.KeyPress, AddressOf txtTextBox_Keypress

        AddHandler txtRed.TextChanged, AddressOf txtTextBox_TextChanged
        AddHandler txtGreen.TextChanged, AddressOf txtTextBox_TextChanged
        AddHandler txtBlue.TextChanged, AddressOf txtTextBox_TextChanged
    End Sub

    Private Sub lblLayerName_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim lblSender As Label = CType(sender, Label)
        SelectLabel(lblSender)
    End Sub

    ''' <summary>
    ''' Clicking a swatch selects its layer. The Select Case is the inverse of GetLayerColorLabel,
    ''' so a new layer must be added to both tables.
    ''' </summary>
    Private Sub lblLayerColor_Click(ByVal sender As Object, ByVal ea As EventArgs)

        'Get the Layer Name label's color 

        Dim lblFramedColor As Label = Nothing
        Dim lblSender As Label = CType(sender, Label)
        Dim strSelectedLabel = lblSender.Name

        'Find the label in the frame matching the selected layer.
        Select Case strSelectedLabel
            Case "lblColor_PlatedDrills"
                lblFramedColor = lblPlatedDrills
            Case "lblColor_NonPlatedDrills"
                lblFramedColor = lblNonPlatedDrills
            Case "lblColor_InternalRouts"
                lblFramedColor = lblInternalRouts
            Case "lblColor_BoardOutline"
                lblFramedColor = lblBoardOutline
            Case "lblColor_TopSilkScreen"
                lblFramedColor = lblTopSilkScreen
            Case "lblColor_TopSolderMask"
                lblFramedColor = lblTopSolderMask
            Case "lblColor_TopCopper"
                lblFramedColor = lblTopCopper
            Case "lblColor_2"
                lblFramedColor = lbl2
            Case "lblColor_3"
                lblFramedColor = lbl3
            Case "lblColor_4"
                lblFramedColor = lbl4
            Case "lblColor_5"
                lblFramedColor = lbl5
            Case "lblColor_BottomCopper"
                lblFramedColor = lblBottomCopper
            Case "lblColor_BottomSolderMask"
                lblFramedColor = lblBottomSolderMask
            Case "lblColor_BottomSilkScreen"
                lblFramedColor = lblBottomSilkScreen
        End Select

        'Select the matching layer name label
        SelectLabel(lblFramedColor)

    End Sub

    ''' <summary>
    ''' Loads a recent swatch into the RGB boxes only, and the preview follows through TextChanged.
    ''' No layer swatch changes until the map button is pressed, and the recent ring does not
    ''' advance.
    ''' </summary>
    Private Sub lblRecentColor_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim lblSender As Label = CType(sender, Label)
        With lblSender
            txtRed.Text = .BackColor.R.ToString
            txtGreen.Text = .BackColor.G.ToString
            txtBlue.Text = .BackColor.B.ToString
        End With
    End Sub

    ''' <summary>
    ''' Dispatches on the sender's Name; a name not listed here does nothing.
    ''' </summary>
    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As EventArgs)
        Dim btnSender As Button = CType(sender, Button)
        Select Case btnSender.Name
            Case "btnOK"
                'Set the LayerColors preference string

                'If preferences are saved and closed, update main form with new colors

                'Set form results to OK
                SaveColorPreferences()
                ' The event carries the freshly saved string and is raised before the dialog
                ' closes, so its handlers run while the form is still open.
                SetEZPCBQuoteProperty("UpdateColorPreferences", g_ColorPreferences)

                Me.DialogResult = Windows.Forms.DialogResult.OK
                'close the dialog
                Me.Close()

            ' Cancel leaves m_ColorPreferences as the caller passed it, because only
            ' SaveColorPreferences rebuilds it.
            Case "btnCancel"
                'Set form results to Cancel
                'Leave the layer colors alone
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

            Case "btnSelectNewColor"
                ' Seeding the dialog with the preview color lets the user start from the current
                ' value.
                Dim newColorDlg As New ColorDialog
                newColorDlg.AnyColor = True
                newColorDlg.FullOpen = True
                newColorDlg.Color = lblSelectedColor.BackColor

                Select Case newColorDlg.ShowDialog()
                    Case Windows.Forms.DialogResult.OK
                        txtRed.Text = newColorDlg.Color.R.ToString
                        txtGreen.Text = newColorDlg.Color.G.ToString
                        txtBlue.Text = newColorDlg.Color.B.ToString

                        ' Advances the recent ring: from -1 the first pick goes to slot 0, and
                        ' after slot 13 the next pick overwrites slot 0.
                        If intLastRecentColorNumber = 13 Then
                            intLastRecentColorNumber = 0
                        Else
                            intLastRecentColorNumber += 1
                        End If

                        SetRecentColorLabelColor(intLastRecentColorNumber, newColorDlg.Color)

                    ' A cancelled dialog leaves the boxes, the preview and the ring unchanged.
                    Case Windows.Forms.DialogResult.Cancel
                        Exit Sub
                End Select

            Case "btnMapSelectedColorToSelectedLayer"
                'Set layer color label back color to selected Color
                If lblColorLabel IsNot Nothing Then
                    ' Only this button changes a layer's swatch; editing the boxes alone changes
                    ' just the preview.
                    lblColorLabel.BackColor = lblSelectedColor.BackColor
                End If

            Case "btnUseColorsFromOriginalData"
                MessageBox.Show("Not Yet Implemented")

        End Select
    End Sub

    Private Sub txtTextBox_Keypress(ByVal sender As Object, ByVal kea As KeyPressEventArgs)
        Dim txtTextBoxSender As TextBox = CType(sender, TextBox)
        ' Control characters pass so Backspace still works. Char.IsNumber also admits non-ASCII
        ' numeric characters, and pasted text skips KeyPress, so TextChanged still has to cope
        ' with text that CInt rejects.
        If Not Char.IsNumber(kea.KeyChar) AndAlso Not Char.IsControl(kea.KeyChar) Then
            kea.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Checks the box that changed, then rebuilds the preview from all three boxes. Setting the
    ''' boxes in code fires this once per box: replacing (200, 200, 200) with (10, 20, 30), red
    ''' first, shows (10, 200, 200), then (10, 20, 200), then (10, 20, 30).
    ''' </summary>
    Private Sub txtTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs)

        Dim oTxtTextBox As TextBox = CType(sender, TextBox)
        ' An empty box skips the check. The preview step below also waits until all three boxes
        ' hold text.
        If (oTxtTextBox.Text.Length <> 0) Then
            Dim intValue As Integer = -1
            Try
                intValue = CInt(oTxtTextBox.Text)
                ' A value above 255 is reported and selected for retyping, and Exit Sub leaves the
                ' preview at its previous color.
                If intValue > 255 Then
                    MessageBox.Show("You must enter a value between 0 and 255, inclusive. Please try again.", _
                    "Illegal Value", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    oTxtTextBox.SelectAll()
                    oTxtTextBox.Focus()
                    Exit Sub
                End If
            Catch ex As Exception
                ' A digit string too long for Integer, such as 99999999999, makes CInt throw
                ' OverflowException. Its message is shown and the preview is left as it was.
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try

        End If

        If txtRed.Text.Length <> 0 AndAlso txtGreen.Text.Length <> 0 AndAlso txtBlue.Text.Length <> 0 Then

            Dim NewColor As New Color
            Try
                ' These locals hide the same-named fields, so the fields AssignLayerColors uses
                ' are not changed here.
                Dim intRed As Integer = CInt(txtRed.Text)
                Dim intGreen As Integer = CInt(txtGreen.Text)
                Dim intBlue As Integer = CInt(txtBlue.Text)
                ' A box still holding a value above 255 leaves the preview at its previous color.
                If intRed <= 255 AndAlso intGreen <= 255 AndAlso intBlue <= 255 Then
                    NewColor = Color.FromArgb(intRed, intGreen, intBlue)
                    lblSelectedColor.BackColor = NewColor
                End If
            Catch ex As InvalidCastException
            Catch ex As OverflowException
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Backing store for the preference string. Entries are separated by '|', and each holds a
    ''' layer name and R, G, B separated by commas, as in "PlatedDrills, 255, 0, 0| BoardOutline, 0,
    ''' 128, 0".
    ''' </summary>
    Private m_ColorPreferences As String = ""
    ''' <summary>
    ''' The caller must set this before the form loads, because Load parses it. After OK it holds
    ''' the string rebuilt by SaveColorPreferences.
    ''' </summary>
    Friend Property g_ColorPreferences() As String
        Get
            Return m_ColorPreferences
        End Get
        Set(value As String)
            m_ColorPreferences = value
        End Set
    End Property

    ''' <summary>
    ''' The order matters. Handlers are attached first so the TextChanged preview works during
    ''' SelectLabel, and colors are assigned before the recent slots copy them.
    ''' </summary>
    Private Sub ColorPreferences_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        AddEventHandlers()
        AssignLayerColors(g_ColorPreferences)
        InitializeRecentColorLabelColors()
        ' InitializeRecentColorLabelColors leaves the counter at the last label's slot. Resetting
        ' it to -1 makes the first selection below write slot 0.
        intLastRecentColorNumber = -1
        ' Selecting the first layer fills the RGB boxes and the preview and writes its color into
        ' recent slot 0.
        SelectLabel(lblPlatedDrills)
    End Sub

    Private Sub AssignLayerColors(ByVal strColorPreferences As String)

        ' An empty string skips parsing, and the swatches keep their designer colors.
        If (strColorPreferences.Length <> 0) Then
            'Assign label colors based strColorPreferences string
            Dim lblTempLabel As Label = Nothing
            Dim NewColor As New Color

            'Split overall preferences string into field/value pair strings
            Dim astrKVP() As String = strColorPreferences.Split("|"c)
            Dim intK As Integer
            For intK = 0 To astrKVP.GetUpperBound(0)
                'For each field/value pair, separate the field name from the color value
                strNext = astrKVP(intK)
                astrNextParts = strNext.Split(","c)

                'Get Label Name, RGB Values
                strLabelName = "lbl" + astrNextParts(0).Trim
                intRed = CInt(astrNextParts(1).Trim)
                intGreen = CInt(astrNextParts(2).Trim)
                intBlue = CInt(astrNextParts(3).Trim)

                'Create New Color
                NewColor = Color.FromArgb(intRed, intGreen, intBlue)

                'Get Label Object
                lblTempLabel = GetLayerColorLabel(strLabelName)

                'Set label Backcolor to NewColor
                If lblTempLabel IsNot Nothing Then
                    lblTempLabel.BackColor = NewColor
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies each swatch's color into the recent slot fixed for its layer, so slots 0 to 13 start
    ''' with the loaded colors in layer order. It reuses intLastRecentColorNumber as the slot index,
    ''' so a label missing from the table reuses the previous label's slot.
    ''' </summary>
    Private Sub InitializeRecentColorLabelColors()
        For Each ctlControl In pnlLayerColors.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                Select Case lblLabel.Name
                    Case "lblColor_PlatedDrills"
                        intLastRecentColorNumber = 0
                    Case "lblColor_NonPlatedDrills"
                        intLastRecentColorNumber = 1
                    Case "lblColor_InternalRouts"
                        intLastRecentColorNumber = 2
                    Case "lblColor_BoardOutline"
                        intLastRecentColorNumber = 3
                    Case "lblColor_TopSilkScreen"
                        intLastRecentColorNumber = 4
                    Case "lblColor_TopSolderMask"
                        intLastRecentColorNumber = 5
                    Case "lblColor_TopCopper"
                        intLastRecentColorNumber = 6
                    Case "lblColor_2"
                        intLastRecentColorNumber = 7
                    Case "lblColor_3"
                        intLastRecentColorNumber = 8
                    Case "lblColor_4"
                        intLastRecentColorNumber = 9
                    Case "lblColor_5"
                        intLastRecentColorNumber = 10
                    Case "lblColor_BottomCopper"
                        intLastRecentColorNumber = 11
                    Case "lblColor_BottomSolderMask"
                        intLastRecentColorNumber = 12
                    Case "lblColor_BottomSilkScreen"
                        intLastRecentColorNumber = 13
                End Select

                SetRecentColorLabelColor(intLastRecentColorNumber, lblLabel.BackColor)

            End If
        Next
    End Sub

    ''' <summary>
    ''' Rebuilds m_ColorPreferences from every label in pnlLayerColors, in the panel's control
    ''' order, in the format AssignLayerColors reads. The first entry has no leading separator.
    ''' </summary>
    Private Sub SaveColorPreferences()
        Dim strLabel As String = ""
        Dim lblColor As New Color
        m_ColorPreferences = ""

        For Each ctlControl In pnlLayerColors.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl

                'Label Name is of form lblColor_BoardOutline
                'Get the Layer name from the label name 

                'drop the "lblColor_" part
                strLabel = lblLabel.Name.Substring(9)

                'Get the backcolor of label
                lblColor = lblLabel.BackColor

                If m_ColorPreferences = "" Then
                    m_ColorPreferences = strLabel + ", " + lblColor.R.ToString + ", " + lblColor.G.ToString + ", " + lblColor.B.ToString
                Else
                    m_ColorPreferences += "| " + strLabel + ", " + lblColor.R.ToString + ", " + lblColor.G.ToString + ", " + lblColor.B.ToString
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Shows an any-color dialog opened to its custom-color section; the chosen color is not read.
    ''' </summary>
    Private Sub DisplayColorDialog()
        Dim dlgColor As New ColorDialog
        dlgColor.FullOpen = True
        dlgColor.AnyColor = True

        dlgColor.ShowDialog()

    End Sub

    ''' <summary>
    ''' Highlights the layer label whose Name matches lblL and returns the others to normal colors.
    ''' For the match it stores the swatch in lblColorLabel, copies its RGB into the boxes (which
    ''' updates the preview) and records the color in the next recent slot.
    ''' </summary>
    Private Sub SelectLabel(ByVal lblL As Label)
        For Each ctlControl In pnlLayerNames.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                If lblLabel.Name = lblL.Name Then
                    lblLabel.BackColor = SystemColors.Highlight
                    lblLabel.ForeColor = SystemColors.HighlightText
                    ' The field is set, not a local, because the map button writes to whichever
                    ' swatch was selected last.
                    lblColorLabel = GetLayerColorLabel(lblLabel.Name)
                    If lblColorLabel IsNot Nothing Then
                        Dim SelectedBackColor As Color = lblColorLabel.BackColor
                        txtRed.Text = SelectedBackColor.R.ToString
                        txtGreen.Text = SelectedBackColor.G.ToString
                        txtBlue.Text = SelectedBackColor.B.ToString

                        If intLastRecentColorNumber = 13 Then
                            intLastRecentColorNumber = 0
                        Else
                            intLastRecentColorNumber += 1
                        End If

                        SetRecentColorLabelColor(intLastRecentColorNumber, SelectedBackColor)
                    Else
                        MessageBox.Show("Could not retrieve color label associated with " + lblLabel.Name + ".", _
                        "Color Label Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' Exit Sub ends the loop, so layer labels after this one keep their
                        ' current highlight.
                        Exit Sub
                    End If
                Else
                    lblLabel.BackColor = SystemColors.ControlLight
                    lblLabel.ForeColor = SystemColors.ControlText

                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Maps a layer label's name to its swatch for AssignLayerColors and SelectLabel. An unlisted
    ''' name shows a message box and returns Nothing, which both callers check.
    ''' </summary>
    Private Function GetLayerColorLabel(ByVal strLabelName As String) As Label
        Dim rtnLabel As Label = Nothing
        Select Case strLabelName
            Case "lblPlatedDrills"
                Return lblColor_PlatedDrills
            Case "lblNonPlatedDrills"
                Return lblColor_NonPlatedDrills
            Case "lblInternalRouts"
                Return lblColor_InternalRouts
            Case "lblBoardOutline"
                Return lblColor_BoardOutline
            Case "lblTopSilkScreen"
                Return lblColor_TopSilkScreen
            Case "lblTopSolderMask"
                Return lblColor_TopSolderMask
            Case "lblTopCopper"
                Return lblColor_TopCopper
            Case "lbl2"
                Return lblColor_2
            Case "lbl3"
                Return lblColor_3
            Case "lbl4"
                Return lblColor_4
            Case "lbl5"
                Return lblColor_5
            Case "lblBottomCopper"
                Return lblColor_BottomCopper
            Case "lblBottomSolderMask"
                Return lblColor_BottomSolderMask
            Case "lblBottomSilkScreen"
                Return lblColor_BottomSilkScreen
            Case Else
                'We should never be getting here
                MessageBox.Show("Additional cases need to be handled in ColorPreferences; GetLayerColorLabel;", _
                    "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Select

        Return rtnLabel

    End Function

    ''' <summary>
    ''' Sets the background of each group box label whose name starts with lblRecent and whose text
    ''' after the last underscore parses to intColorNumber; for example, a name ending in _7 is set
    ''' for slot 7.
    ''' </summary>
    Private Sub SetRecentColorLabelColor(ByVal intColorNumber As Integer, ByVal clrRecent As Color)
        Dim intRecentColorArrayIndex As Integer = 0

        For Each ctlControl In grpSelectedColorDetails.Controls
            If ctlControl.GetType().Name = "Label" Then
                lblLabel = ctlControl
                If lblLabel.Name.Length > 9 Then
                    If lblLabel.Name.Substring(0, 9) = "lblRecent" Then
                        Try
                            ' A name with no underscore makes LastIndexOf return -1, so the whole
                            ' name is parsed, CInt throws and the empty Catch skips that label.
                            intRecentColorArrayIndex = CInt(lblLabel.Name.Substring(lblLabel.Name.LastIndexOf("_"c) + 1))
                            If intRecentColorArrayIndex = intColorNumber Then
                                lblLabel.BackColor = clrRecent
                            End If
                        Catch ex As Exception
                        End Try

                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Raised through SetEZPCBQuoteProperty so the owner can apply a named setting; btnOK uses it
    ''' to send the saved color string.
    ''' </summary>
    Public Event SetEZPCBQuoteProperty_Event As SetEZPCBQuoteProperty_EventHandler

    ''' <summary>
    ''' Wraps the name and value in event args and raises the event with this form as sender. With
    ''' no handler attached, nothing happens.
    ''' </summary>
    Public Sub SetEZPCBQuoteProperty(ByVal PropertyToSet As String, ByVal PropertyValue As String)

        Dim pcbQ As New SetEZPCBQuoteProperty_EventArgs(PropertyToSet, PropertyValue)
        RaiseEvent SetEZPCBQuoteProperty_Event(Me, pcbQ)

    End Sub

    ''' <summary>
    ''' Read-only name and value pair passed to handlers. Because it inherits CancelEventArgs,
    ''' handlers also see a Cancel flag.
    ''' </summary>
    Public Class SetEZPCBQuoteProperty_EventArgs
        Inherits System.ComponentModel.CancelEventArgs

        Private m_PropertyToSet As String
        Private m_PropertyValue As String
        Public Sub New(ByVal PropertyToSet As String, ByVal PropertyValue As String)
            m_PropertyToSet = PropertyToSet
            m_PropertyValue = PropertyValue
        End Sub

        Public ReadOnly Property PropertyToSet() As String
            Get
                Return m_PropertyToSet
            End Get
        End Property

        Public ReadOnly Property PropertyValue() As String
            Get
                Return m_PropertyValue
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature that handlers of SetEZPCBQuoteProperty_Event must match.
    ''' </summary>
    Public Delegate Sub SetEZPCBQuoteProperty_EventHandler(ByVal sender As Object, ByVal e As SetEZPCBQuoteProperty_EventArgs)
End Class
