#Region "Imports"
Imports System.Drawing.Printing
#End Region

Partial Public Class DFMReportViewerAndPrinter
    Inherits Form

#Region "DrawPanelContents"
    ''' <summary>
    ''' This fills each section panel with new labels, or a picture box for the sketch, in the order
    ''' given by cstrSectionNames, and sets each panel's Height to fit what it drew. It reads values
    ''' already stored in class fields and draws nothing when a list is empty. Nothing here removes
    ''' controls from an earlier call, so every call adds a new set of controls to the panels.
    ''' </summary>
    Private Sub DrawPanelContents()

        'this sub writes the contents of the panels which will be displayed on the metro window
        'slightly modified method to display message box errors
        Dim pnlRun As Panel = Nothing


        ' Each name in cstrSectionNames must match one of the Case strings exactly. A name with
        ' different spelling or spacing falls through to the alert at the end of this Select. In
        ' every case shown, the panel name is "pnl" + the section name with spaces turned into
        ' underscores + "_Contents".
        For Each strSectionName As String In cstrSectionNames

            ' The order in which sections are drawn comes from the order of names in
            ' cstrSectionNames, not from the order of these cases. Each recognised case assigns
            ' pnlRun again from GetPanel before using it, so no case relies on the panel left over
            ' from the section before. The Case Else branch does not touch pnlRun.
            Select Case strSectionName

                ' This section builds a small grid of caption and value pairs. The first row holds
                ' two pairs, the selected vendor and the rule set. The second row holds three
                ' version pairs. Every caption and value takes its width from the first caption's
                ' 170 px.
                Case "Header Information"
                    ' The returned panel is used at once with no check, so GetPanel must supply a
                    ' panel for this exact name before this method runs. All ten labels built
                    ' below are parented to it.
                    pnlRun = GetPanel("pnlHeader_Information_Contents")

                    Dim lblSelectedPCBVendorLabel As New Label
                    ' Every other Left in this section is worked out from this label's Left,
                    ' directly or through a neighbour. Changing intContentsLeft or this line
                    ' therefore shifts the whole grid sideways while keeping the column spacing.
                    lblSelectedPCBVendorLabel.Left = intContentsLeft
                    ' All Tops in this section are measured from this value. The value labels sit
                    ' one intVerticalDistance lower, and the second caption row sits two
                    ' intVerticalDistance steps lower.
                    lblSelectedPCBVendorLabel.Top = 0
                    ' This width is the base for the whole section. The other captions and values
                    ' copy lblSelectedPCBVendorLabel.Width rather than repeating 170, so this one
                    ' literal sets every column width here.
                    lblSelectedPCBVendorLabel.Width = 170
                    lblSelectedPCBVendorLabel.Height = intLabelHeight
                    lblSelectedPCBVendorLabel.Text = "Selected PCB Vendor"
                    ' BottomLeft puts the caption text on the lower edge of its label, so it reads
                    ' as a title sitting just above the filled value cell beneath it.
                    lblSelectedPCBVendorLabel.TextAlign = ContentAlignment.BottomLeft
                    ' Setting Parent adds the label to pnlRun's Controls collection. Without it
                    ' the label would be created but never shown. Position and size are relative
                    ' to the panel, so they may be set before or after this line.
                    lblSelectedPCBVendorLabel.Parent = pnlRun


                    Dim lblSelectedPCBVendorValue As New Label
                    ' The value takes its Left from its own caption, so caption and value stay in
                    ' one column even if the caption is moved.
                    lblSelectedPCBVendorValue.Left = lblSelectedPCBVendorLabel.Left
                    ' Each value sits one intVerticalDistance below its caption and uses the
                    ' odd-row back colour, so it reads as a filled cell under a plain title.
                    lblSelectedPCBVendorValue.Top = lblSelectedPCBVendorLabel.Top + intVerticalDistance
                    ' The value's width copies the caption it belongs to, so the filled cell is
                    ' exactly as wide as its title.
                    lblSelectedPCBVendorValue.Width = lblSelectedPCBVendorLabel.Width
                    lblSelectedPCBVendorValue.Height = intLabelHeight
                    ' clrBackColor_OddRow is a class field. The value cells of both the Header
                    ' Information and General PCB Info sections read it, so changing it recolours
                    ' both sections together.
                    lblSelectedPCBVendorValue.BackColor = clrBackColor_OddRow
                    ' MiddleCenter centres the value text inside its cell, while the captions stay
                    ' left-aligned at the bottom.
                    lblSelectedPCBVendorValue.TextAlign = ContentAlignment.MiddleCenter
                    ' This method only reads the vendor field. Whatever string it holds when the
                    ' method runs is what the cell shows, so the field must be filled beforehand.
                    lblSelectedPCBVendorValue.Text = strSelecetedPCBVendor
                    ' The value label is added to the same panel as its caption, so both scroll
                    ' and print together with the section.
                    lblSelectedPCBVendorValue.Parent = pnlRun


                    Dim lblSelectedDFMRuleSetLabel As New Label
                    ' The header columns are 170 px wide with a 2 px gap, so the second column
                    ' starts at intContentsLeft + 172. Values sit one intVerticalDistance below
                    ' their labels and share their label's width.
                    lblSelectedDFMRuleSetLabel.Left = lblSelectedPCBVendorLabel.Left + lblSelectedPCBVendorLabel.Width + 2
                    ' Sharing the first caption's Top puts the rule-set caption on the same row,
                    ' 172 px to the right.
                    lblSelectedDFMRuleSetLabel.Top = lblSelectedPCBVendorLabel.Top
                    ' Copying the first caption's width keeps both columns of the first row at the
                    ' same 170 px.
                    lblSelectedDFMRuleSetLabel.Width = lblSelectedPCBVendorLabel.Width
                    lblSelectedDFMRuleSetLabel.Height = intLabelHeight
                    lblSelectedDFMRuleSetLabel.Text = "Selected DFM Rule Set"
                    ' This uses the same bottom-left alignment as the first caption, so the two
                    ' titles line up along one baseline.
                    lblSelectedDFMRuleSetLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSelectedDFMRuleSetLabel.Parent = pnlRun


                    Dim lblSelectedDFMRuleSetValue As New Label
                    lblSelectedDFMRuleSetValue.Left = lblSelectedDFMRuleSetLabel.Left
                    ' Like every value in this section, the rule-set value sits exactly one
                    ' intVerticalDistance below its caption.
                    lblSelectedDFMRuleSetValue.Top = lblSelectedDFMRuleSetLabel.Top + intVerticalDistance
                    ' The width is taken from the vendor caption rather than the rule-set caption.
                    ' Both are 170 px, so the result is the same.
                    lblSelectedDFMRuleSetValue.Width = lblSelectedPCBVendorLabel.Width
                    lblSelectedDFMRuleSetValue.Height = intLabelHeight
                    lblSelectedDFMRuleSetValue.BackColor = clrBackColor_OddRow
                    ' The rule-set text comes from a class field set before this method runs. It
                    ' is shown unchanged and centred.
                    lblSelectedDFMRuleSetValue.Text = strSelectedDFMRuleSet
                    lblSelectedDFMRuleSetValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSelectedDFMRuleSetValue.Parent = pnlRun


                    ' This caption opens the second row. Its Top is taken from the rule-set value,
                    ' which gives 2 * intVerticalDistance from the panel top. For example,
                    ' intVerticalDistance 22 puts it at 44.
                    Dim lblViewMasterEZVersionLabel As New Label
                    lblViewMasterEZVersionLabel.Left = lblSelectedPCBVendorLabel.Left
                    ' The row is placed from the value above it, not from a fixed multiple, so
                    ' moving the first row's values also moves this whole row.
                    lblViewMasterEZVersionLabel.Top = lblSelectedDFMRuleSetValue.Top + intVerticalDistance
                    lblViewMasterEZVersionLabel.Width = lblSelectedPCBVendorLabel.Width
                    lblViewMasterEZVersionLabel.Height = intLabelHeight
                    ' The caption text is fixed here. Only the version value comes from a field.
                    lblViewMasterEZVersionLabel.Text = "Smart DFM Version"
                    lblViewMasterEZVersionLabel.TextAlign = ContentAlignment.BottomLeft
                    lblViewMasterEZVersionLabel.Parent = pnlRun

                    Dim lblViewMasterEZVersionValue As New Label
                    lblViewMasterEZVersionValue.Left = lblViewMasterEZVersionLabel.Left
                    ' The value is one intVerticalDistance below its caption, so with
                    ' intVerticalDistance 22 it lands at 66.
                    lblViewMasterEZVersionValue.Top = lblViewMasterEZVersionLabel.Top + intVerticalDistance
                    lblViewMasterEZVersionValue.Width = lblSelectedPCBVendorLabel.Width
                    lblViewMasterEZVersionValue.Height = intLabelHeight
                    lblViewMasterEZVersionValue.BackColor = clrBackColor_OddRow
                    ' The version value is read from strViewMasterEZVersion, which must already
                    ' hold the text to display.
                    lblViewMasterEZVersionValue.Text = strViewMasterEZVersion
                    lblViewMasterEZVersionValue.TextAlign = ContentAlignment.MiddleCenter
                    lblViewMasterEZVersionValue.Parent = pnlRun


                    Dim lblDFMControlsVersionLabel As New Label
                    ' With the shared 170 px width this gives intContentsLeft + 172. That is the
                    ' same Left as the rule-set column above, so the two rows form aligned
                    ' columns.
                    lblDFMControlsVersionLabel.Left = lblViewMasterEZVersionLabel.Left + lblViewMasterEZVersionLabel.Width + 2
                    ' Sharing the row's first caption Top keeps the DFMControls caption on the
                    ' second row.
                    lblDFMControlsVersionLabel.Top = lblViewMasterEZVersionLabel.Top
                    lblDFMControlsVersionLabel.Width = lblSelectedPCBVendorLabel.Width
                    lblDFMControlsVersionLabel.Height = intLabelHeight
                    lblDFMControlsVersionLabel.Text = "DFMControls.dll Version"
                    lblDFMControlsVersionLabel.TextAlign = ContentAlignment.BottomLeft
                    lblDFMControlsVersionLabel.Parent = pnlRun


                    Dim lblDFMControlsVersionValue As New Label
                    lblDFMControlsVersionValue.Left = lblDFMControlsVersionLabel.Left
                    ' The value sits one intVerticalDistance below its caption, matching every
                    ' other pair in the section.
                    lblDFMControlsVersionValue.Top = lblDFMControlsVersionLabel.Top + intVerticalDistance
                    lblDFMControlsVersionValue.Width = lblSelectedPCBVendorLabel.Width
                    lblDFMControlsVersionValue.Height = intLabelHeight
                    lblDFMControlsVersionValue.BackColor = clrBackColor_OddRow
                    ' The DFMControls version text comes from a class field and is shown
                    ' unchanged.
                    lblDFMControlsVersionValue.Text = strDFMControlsVersion
                    lblDFMControlsVersionValue.TextAlign = ContentAlignment.MiddleCenter
                    lblDFMControlsVersionValue.Parent = pnlRun


                    ' The third column of the version row is placed after the DFMControls column,
                    ' at intContentsLeft + 344, and sits on the same Top as the Smart DFM Version
                    ' label.
                    Dim lblFormsVersionLabel As New Label
                    ' 172 + 172 gives intContentsLeft + 344 for this column. With its 170 px width
                    ' the second row ends at intContentsLeft + 514, which is 172 px past the first
                    ' row's end.
                    lblFormsVersionLabel.Left = lblDFMControlsVersionLabel.Left + lblDFMControlsVersionLabel.Width + 2
                    ' This copies the first caption of the second row. It has the same Top as the
                    ' DFMControls caption, so any of the three gives the same row.
                    lblFormsVersionLabel.Top = lblViewMasterEZVersionLabel.Top
                    lblFormsVersionLabel.Width = lblSelectedPCBVendorLabel.Width
                    lblFormsVersionLabel.Height = intLabelHeight
                    lblFormsVersionLabel.Text = "Forms.dll Version"
                    lblFormsVersionLabel.TextAlign = ContentAlignment.BottomLeft
                    lblFormsVersionLabel.Parent = pnlRun


                    Dim lblFormsVersionValue As New Label
                    lblFormsVersionValue.Left = lblFormsVersionLabel.Left
                    ' Like the other pairs, the Forms.dll value sits one intVerticalDistance below
                    ' its caption.
                    lblFormsVersionValue.Top = lblFormsVersionLabel.Top + intVerticalDistance
                    lblFormsVersionValue.Width = lblSelectedPCBVendorLabel.Width
                    lblFormsVersionValue.Height = intLabelHeight
                    lblFormsVersionValue.BackColor = clrBackColor_OddRow
                    ' The Forms.dll version text is read from strFormsVersion, filled before this
                    ' method runs.
                    lblFormsVersionValue.Text = strFormsVersion
                    lblFormsVersionValue.TextAlign = ContentAlignment.MiddleCenter
                    ' This is the last label of the header section. After it, only the panel
                    ' height is set.
                    lblFormsVersionValue.Parent = pnlRun

                    ' The Header Information section is four label rows deep: label, value, label,
                    ' value. Each row is intLabelHeight plus a 2 px gap, plus 5 px of margin. For
                    ' example, intLabelHeight 20 gives 4 * 22 + 5 = 93. A further label/value pair
                    ' needs this factor raised to match.
                    pnlRun.Height = 4 * (intLabelHeight + 2) + 5

                ' General PCB Info draws three rows of caption and value pairs in 120 px columns.
                ' The first row has five pairs, from Selected Spec to Surface Finish. The second
                ' has four, from Number of Layers to Board Area. The third has four silkscreen and
                ' soldermask pairs. Because the height is a constant, it can be set before any
                ' label is drawn.
                Case "General PCB Info"
                    ' As in the other sections, the panel name must be one GetPanel can find,
                    ' because the height is set on it straight away.
                    pnlRun = GetPanel("pnlGeneral_PCB_Info_Contents")
                    ' The General PCB Info panel has a fixed height of 160 px, unlike the other
                    ' sections. Its contents reach 5 * intVerticalDistance + intLabelHeight, so
                    ' this height only fits while those values stay small.
                    pnlRun.Height = 160


                    'this information is assembled in GetGeneral_PCB_Information
                    Dim lblSelectedSpecLabel As New Label
                    ' All three rows start at intContentsLeft. The first row measures its columns
                    ' from this label.
                    lblSelectedSpecLabel.Left = intContentsLeft
                    ' The first row sits at the top of the panel, and the later rows are placed at
                    ' fixed multiples of intVerticalDistance below it.
                    lblSelectedSpecLabel.Top = 0
                    ' The 120 px columns are narrower than the 170 px header columns, so five fit
                    ' in one row. The fifth starts at intContentsLeft + 488 and ends at
                    ' intContentsLeft + 608.
                    lblSelectedSpecLabel.Width = 120
                    lblSelectedSpecLabel.Height = intLabelHeight
                    lblSelectedSpecLabel.Text = "Selected Spec"
                    lblSelectedSpecLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSelectedSpecLabel.Parent = pnlRun

                    Dim lblSelectedSpecValue As New Label
                    lblSelectedSpecValue.Left = lblSelectedSpecLabel.Left
                    ' The value sits one intVerticalDistance below its caption, the same rule as
                    ' in the header section.
                    lblSelectedSpecValue.Top = lblSelectedSpecLabel.Top + intVerticalDistance
                    lblSelectedSpecValue.Width = lblSelectedSpecLabel.Width
                    lblSelectedSpecValue.Height = intLabelHeight
                    lblSelectedSpecValue.BackColor = clrBackColor_OddRow
                    ' This reads strSelectedSpec before the field is overwritten at the end of
                    ' this case. The label keeps the text it was given here.
                    lblSelectedSpecValue.Text = strSelectedSpec
                    lblSelectedSpecValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSelectedSpecValue.Parent = pnlRun

                    Dim lblBoardThicknessLabel As New Label
                    ' With 120 px columns and a 2 px gap this column starts at intContentsLeft +
                    ' 122.
                    lblBoardThicknessLabel.Left = lblSelectedSpecLabel.Left + lblSelectedSpecLabel.Width + 2
                    lblBoardThicknessLabel.Top = lblSelectedSpecLabel.Top
                    ' This width is a literal 120 rather than a copy of the first caption. A
                    ' change to the column width has to be made in each literal in this row and in
                    ' the silkscreen row.
                    lblBoardThicknessLabel.Width = 120
                    lblBoardThicknessLabel.Height = intLabelHeight
                    lblBoardThicknessLabel.Text = "Board Thickness"
                    lblBoardThicknessLabel.TextAlign = ContentAlignment.BottomLeft
                    lblBoardThicknessLabel.Parent = pnlRun

                    Dim lblBoardThicknessValue As New Label
                    lblBoardThicknessValue.Left = lblBoardThicknessLabel.Left
                    ' The board thickness value is one intVerticalDistance below its caption.
                    lblBoardThicknessValue.Top = lblBoardThicknessLabel.Top + intVerticalDistance
                    lblBoardThicknessValue.Width = lblBoardThicknessLabel.Width
                    lblBoardThicknessValue.Height = intLabelHeight
                    lblBoardThicknessValue.BackColor = clrBackColor_OddRow
                    ' strBoardThickness is read as stored. The stack-up section does not show it.
                    lblBoardThicknessValue.Text = strBoardThickness
                    lblBoardThicknessValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardThicknessValue.Parent = pnlRun

                    Dim lblCopperWeightOuterLabel As New Label
                    ' The third column starts at intContentsLeft + 244.
                    lblCopperWeightOuterLabel.Left = lblBoardThicknessLabel.Left + lblBoardThicknessLabel.Width + 2
                    ' The Top comes from the Board Thickness caption, which itself copies the
                    ' Selected Spec caption, so all five first-row captions share one Top.
                    lblCopperWeightOuterLabel.Top = lblBoardThicknessLabel.Top
                    lblCopperWeightOuterLabel.Width = 120
                    lblCopperWeightOuterLabel.Height = intLabelHeight
                    lblCopperWeightOuterLabel.Text = "Copper Weight Outer"
                    lblCopperWeightOuterLabel.TextAlign = ContentAlignment.BottomLeft
                    lblCopperWeightOuterLabel.Parent = pnlRun

                    Dim lblCopperWeightOuterValue As New Label
                    lblCopperWeightOuterValue.Left = lblCopperWeightOuterLabel.Left
                    ' The outer copper value is one intVerticalDistance below its caption.
                    lblCopperWeightOuterValue.Top = lblCopperWeightOuterLabel.Top + intVerticalDistance
                    lblCopperWeightOuterValue.Width = lblCopperWeightOuterLabel.Width
                    lblCopperWeightOuterValue.Height = intLabelHeight
                    lblCopperWeightOuterValue.BackColor = clrBackColor_OddRow
                    ' The outer copper weight is shown as stored in its class field.
                    lblCopperWeightOuterValue.Text = strCopperWeight_Outer
                    lblCopperWeightOuterValue.TextAlign = ContentAlignment.MiddleCenter
                    lblCopperWeightOuterValue.Parent = pnlRun

                    Dim lblCopperWeightInnerLabel As New Label
                    ' The fourth column starts at intContentsLeft + 366.
                    lblCopperWeightInnerLabel.Left = lblCopperWeightOuterLabel.Left + lblCopperWeightOuterLabel.Width + 2
                    ' Like the others in this row, the Top is copied from the Board Thickness
                    ' caption.
                    lblCopperWeightInnerLabel.Top = lblBoardThicknessLabel.Top
                    lblCopperWeightInnerLabel.Width = 120
                    lblCopperWeightInnerLabel.Height = intLabelHeight
                    lblCopperWeightInnerLabel.Text = "Copper Weight Inner"
                    lblCopperWeightInnerLabel.TextAlign = ContentAlignment.BottomLeft
                    lblCopperWeightInnerLabel.Parent = pnlRun

                    Dim lblCopperWeightInnerValue As New Label
                    lblCopperWeightInnerValue.Left = lblCopperWeightInnerLabel.Left
                    ' The inner copper value is one intVerticalDistance below its caption.
                    lblCopperWeightInnerValue.Top = lblCopperWeightInnerLabel.Top + intVerticalDistance
                    lblCopperWeightInnerValue.Width = lblCopperWeightInnerLabel.Width
                    lblCopperWeightInnerValue.Height = intLabelHeight
                    lblCopperWeightInnerValue.BackColor = clrBackColor_OddRow
                    ' The inner copper weight is shown as stored in its class field.
                    lblCopperWeightInnerValue.Text = strCopperWeight_Inner
                    lblCopperWeightInnerValue.TextAlign = ContentAlignment.MiddleCenter
                    lblCopperWeightInnerValue.Parent = pnlRun

                    Dim lblSurfaceFinishLabel As New Label
                    ' The fifth and last column of the first row starts at intContentsLeft + 488.
                    lblSurfaceFinishLabel.Left = lblCopperWeightInnerLabel.Left + lblCopperWeightInnerLabel.Width + 2
                    lblSurfaceFinishLabel.Top = lblBoardThicknessLabel.Top
                    lblSurfaceFinishLabel.Width = 120
                    lblSurfaceFinishLabel.Height = intLabelHeight
                    lblSurfaceFinishLabel.Text = "Surface Finish"
                    lblSurfaceFinishLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSurfaceFinishLabel.Parent = pnlRun

                    Dim lblSurfaceFinishValue As New Label
                    lblSurfaceFinishValue.Left = lblSurfaceFinishLabel.Left
                    ' The surface finish value is one intVerticalDistance below its caption.
                    lblSurfaceFinishValue.Top = lblSurfaceFinishLabel.Top + intVerticalDistance
                    lblSurfaceFinishValue.Width = lblSurfaceFinishLabel.Width
                    lblSurfaceFinishValue.Height = intLabelHeight
                    lblSurfaceFinishValue.BackColor = clrBackColor_OddRow
                    ' The surface finish text is read from strSurfaceFinish.
                    lblSurfaceFinishValue.Text = strSurfaceFinish
                    lblSurfaceFinishValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSurfaceFinishValue.Parent = pnlRun

                    Dim lblNumberOfLayersLabel As New Label
                    ' The second row shares the first row's left edge, so its columns line up
                    ' under Selected Spec, Board Thickness, and so on.
                    lblNumberOfLayersLabel.Left = lblSelectedSpecLabel.Left
                    ' The second block of General PCB Info labels is placed by a multiple of
                    ' intVerticalDistance rather than from the label above it. Its Top therefore
                    ' depends only on intVerticalDistance.
                    lblNumberOfLayersLabel.Top = 2 * intVerticalDistance
                    ' The width is copied from Selected Spec, so this row follows a change to that
                    ' caption's width, while the first row's other columns keep their literal 120.
                    lblNumberOfLayersLabel.Width = lblSelectedSpecLabel.Width
                    lblNumberOfLayersLabel.Height = intLabelHeight
                    lblNumberOfLayersLabel.Text = "Number of Layers"
                    lblNumberOfLayersLabel.TextAlign = ContentAlignment.BottomLeft
                    lblNumberOfLayersLabel.Parent = pnlRun

                    Dim lblNumberOfLayersValue As New Label
                    lblNumberOfLayersValue.Left = lblNumberOfLayersLabel.Left
                    ' The layer-count value sits at 3 * intVerticalDistance, one step below its
                    ' caption.
                    lblNumberOfLayersValue.Top = lblNumberOfLayersLabel.Top + intVerticalDistance
                    lblNumberOfLayersValue.Width = lblNumberOfLayersLabel.Width
                    lblNumberOfLayersValue.Height = intLabelHeight
                    lblNumberOfLayersValue.BackColor = clrBackColor_OddRow
                    ' strNumberOfLayers is shown as stored. The stack-up section draws the layers
                    ' themselves from cstrMS and cstrMTW, not from this count.
                    lblNumberOfLayersValue.Text = strNumberOfLayers
                    lblNumberOfLayersValue.TextAlign = ContentAlignment.MiddleCenter
                    lblNumberOfLayersValue.Parent = pnlRun

                    Dim lblBoardWidthLabel As New Label
                    ' The second column of this row starts at intContentsLeft + 122, under Board
                    ' Thickness.
                    lblBoardWidthLabel.Left = lblNumberOfLayersLabel.Left + lblNumberOfLayersLabel.Width + 2
                    lblBoardWidthLabel.Top = lblNumberOfLayersLabel.Top
                    ' The width copies the Number of Layers caption, which in turn copies Selected
                    ' Spec.
                    lblBoardWidthLabel.Width = lblNumberOfLayersLabel.Width
                    lblBoardWidthLabel.Height = intLabelHeight
                    lblBoardWidthLabel.Text = "Board Width"
                    lblBoardWidthLabel.TextAlign = ContentAlignment.BottomLeft
                    lblBoardWidthLabel.Parent = pnlRun

                    Dim lblBoardWidthValue As New Label
                    lblBoardWidthValue.Left = lblBoardWidthLabel.Left
                    ' The board width value sits one intVerticalDistance below its caption.
                    lblBoardWidthValue.Top = lblBoardWidthLabel.Top + intVerticalDistance
                    lblBoardWidthValue.Width = lblBoardWidthLabel.Width
                    lblBoardWidthValue.Height = intLabelHeight
                    lblBoardWidthValue.BackColor = clrBackColor_OddRow
                    ' strBoardWidth is also shown as "W =" in the Board Outline row of the
                    ' stack-up section, so both places read the same field.
                    lblBoardWidthValue.Text = strBoardWidth
                    lblBoardWidthValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardWidthValue.Parent = pnlRun

                    Dim lblBoardHeightLabel As New Label
                    ' The third column starts at intContentsLeft + 244.
                    lblBoardHeightLabel.Left = lblBoardWidthLabel.Left + lblBoardWidthLabel.Width + 2
                    lblBoardHeightLabel.Top = lblNumberOfLayersLabel.Top
                    lblBoardHeightLabel.Width = lblNumberOfLayersLabel.Width
                    lblBoardHeightLabel.Height = intLabelHeight
                    lblBoardHeightLabel.Text = "Board Height"
                    lblBoardHeightLabel.TextAlign = ContentAlignment.BottomLeft
                    lblBoardHeightLabel.Parent = pnlRun

                    Dim lblBoardHeightValue As New Label
                    lblBoardHeightValue.Left = lblBoardHeightLabel.Left
                    ' The board height value sits one intVerticalDistance below its caption.
                    lblBoardHeightValue.Top = lblBoardHeightLabel.Top + intVerticalDistance
                    lblBoardHeightValue.Width = lblBoardHeightLabel.Width
                    lblBoardHeightValue.Height = intLabelHeight
                    lblBoardHeightValue.BackColor = clrBackColor_OddRow
                    ' strBoardHeight is also shown as "H =" in the stack-up Board Outline row.
                    lblBoardHeightValue.Text = strBoardHeight
                    lblBoardHeightValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardHeightValue.Parent = pnlRun

                    Dim lblBoardAreaLabel As New Label
                    ' The fourth and last column of this row starts at intContentsLeft + 366. This
                    ' row has no fifth column.
                    lblBoardAreaLabel.Left = lblBoardHeightLabel.Left + lblBoardHeightLabel.Width + 2
                    lblBoardAreaLabel.Top = lblNumberOfLayersLabel.Top
                    lblBoardAreaLabel.Width = lblNumberOfLayersLabel.Width
                    lblBoardAreaLabel.Height = intLabelHeight
                    lblBoardAreaLabel.Text = "Board Area"
                    lblBoardAreaLabel.TextAlign = ContentAlignment.BottomLeft
                    lblBoardAreaLabel.Parent = pnlRun

                    Dim lblBoardAreaValue As New Label
                    lblBoardAreaValue.Left = lblBoardAreaLabel.Left
                    ' The board area value sits one intVerticalDistance below its caption.
                    lblBoardAreaValue.Top = lblBoardAreaLabel.Top + intVerticalDistance
                    lblBoardAreaValue.Width = lblBoardAreaLabel.Width
                    lblBoardAreaValue.Height = intLabelHeight
                    lblBoardAreaValue.BackColor = clrBackColor_OddRow
                    ' strBoardArea is also shown as "A =" in the stack-up Board Outline row.
                    lblBoardAreaValue.Text = strBoardArea
                    lblBoardAreaValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardAreaValue.Parent = pnlRun

                    Dim lblSilkScreenTopLabel As New Label
                    ' The third row takes its left edge straight from intContentsLeft rather than
                    ' from a caption above it.
                    lblSilkScreenTopLabel.Left = intContentsLeft
                    ' This block's Top is also a fixed multiple of intVerticalDistance, and the
                    ' next three labels copy it, so the whole row moves together.
                    lblSilkScreenTopLabel.Top = 4 * intVerticalDistance
                    ' This width is a literal 120, separate from the Selected Spec width that the
                    ' second row copies.
                    lblSilkScreenTopLabel.Width = 120
                    lblSilkScreenTopLabel.Height = intLabelHeight
                    lblSilkScreenTopLabel.Text = "SilkScreen Top"
                    lblSilkScreenTopLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSilkScreenTopLabel.Parent = pnlRun

                    Dim lblSilkScreenTopValue As New Label
                    lblSilkScreenTopValue.Left = lblSilkScreenTopLabel.Left
                    ' These values sit at 5 * intVerticalDistance, the lowest labels in the panel.
                    lblSilkScreenTopValue.Top = lblSilkScreenTopLabel.Top + intVerticalDistance
                    lblSilkScreenTopValue.Width = lblSilkScreenTopLabel.Width
                    lblSilkScreenTopValue.Height = intLabelHeight
                    lblSilkScreenTopValue.BackColor = clrBackColor_OddRow
                    ' The top silkscreen value is read from strSilkScreenTop.
                    lblSilkScreenTopValue.Text = strSilkScreenTop
                    lblSilkScreenTopValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSilkScreenTopValue.Parent = pnlRun

                    Dim lblSilkScreenBottomLabel As New Label
                    ' intContentsLeft + 120 + 2 gives the same +122 offset as the second column of
                    ' the other two rows.
                    lblSilkScreenBottomLabel.Left = intContentsLeft + lblSilkScreenTopLabel.Width + 2
                    lblSilkScreenBottomLabel.Top = lblSilkScreenTopLabel.Top
                    lblSilkScreenBottomLabel.Width = 120
                    lblSilkScreenBottomLabel.Height = intLabelHeight
                    lblSilkScreenBottomLabel.Text = "SilkScreen Bottom"
                    lblSilkScreenBottomLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSilkScreenBottomLabel.Parent = pnlRun

                    Dim lblSilkScreenBottomValue As New Label
                    lblSilkScreenBottomValue.Left = lblSilkScreenBottomLabel.Left
                    lblSilkScreenBottomValue.Top = lblSilkScreenBottomLabel.Top + intVerticalDistance
                    lblSilkScreenBottomValue.Width = lblSilkScreenBottomLabel.Width
                    lblSilkScreenBottomValue.Height = intLabelHeight
                    lblSilkScreenBottomValue.BackColor = clrBackColor_OddRow
                    lblSilkScreenBottomValue.Text = strSilkScreenBottom
                    lblSilkScreenBottomValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSilkScreenBottomValue.Parent = pnlRun

                    Dim lblSolderMaskTopLabel As New Label
                    ' Placed from the SilkScreen Bottom caption, this column starts at
                    ' intContentsLeft + 244.
                    lblSolderMaskTopLabel.Left = lblSilkScreenBottomLabel.Left + lblSilkScreenBottomLabel.Width + 2
                    ' All four third-row captions copy SilkScreen Top's Top, so moving that one
                    ' label moves the whole row.
                    lblSolderMaskTopLabel.Top = lblSilkScreenTopLabel.Top
                    lblSolderMaskTopLabel.Width = 120
                    lblSolderMaskTopLabel.Height = intLabelHeight
                    lblSolderMaskTopLabel.Text = "SolderMask Top"
                    lblSolderMaskTopLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSolderMaskTopLabel.Parent = pnlRun

                    Dim lblSolderMaskTopValue As New Label
                    lblSolderMaskTopValue.Left = lblSolderMaskTopLabel.Left
                    ' The top soldermask value is one intVerticalDistance below its caption.
                    lblSolderMaskTopValue.Top = lblSolderMaskTopLabel.Top + intVerticalDistance
                    lblSolderMaskTopValue.Width = lblSolderMaskTopLabel.Width
                    lblSolderMaskTopValue.Height = intLabelHeight
                    lblSolderMaskTopValue.BackColor = clrBackColor_OddRow
                    ' The top soldermask value is read from strSolderMaskTop.
                    lblSolderMaskTopValue.Text = strSolderMaskTop
                    lblSolderMaskTopValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSolderMaskTopValue.Parent = pnlRun

                    Dim lblSolderMaskBottomLabel As New Label
                    ' The last column of the third row starts at intContentsLeft + 366.
                    lblSolderMaskBottomLabel.Left = lblSolderMaskTopLabel.Left + lblSolderMaskTopLabel.Width + 2
                    lblSolderMaskBottomLabel.Top = lblSilkScreenTopLabel.Top
                    lblSolderMaskBottomLabel.Width = 120
                    lblSolderMaskBottomLabel.Height = intLabelHeight
                    lblSolderMaskBottomLabel.Text = "SolderMask Bottom"
                    lblSolderMaskBottomLabel.TextAlign = ContentAlignment.BottomLeft
                    lblSolderMaskBottomLabel.Parent = pnlRun


                    Dim lblSolderMaskBottomValue As New Label
                    lblSolderMaskBottomValue.Left = lblSolderMaskBottomLabel.Left
                    ' The bottom soldermask value is one intVerticalDistance below its caption.
                    lblSolderMaskBottomValue.Top = lblSolderMaskBottomLabel.Top + intVerticalDistance
                    lblSolderMaskBottomValue.Width = lblSolderMaskBottomLabel.Width
                    lblSolderMaskBottomValue.Height = intLabelHeight
                    lblSolderMaskBottomValue.BackColor = clrBackColor_OddRow
                    ' The bottom soldermask value is read from strSolderMaskBottom.
                    lblSolderMaskBottomValue.Text = strSolderMaskBottom
                    lblSolderMaskBottomValue.TextAlign = ContentAlignment.MiddleCenter
                    ' This is the last label of General PCB Info. Only the reset of the spec field
                    ' follows.
                    lblSolderMaskBottomValue.Parent = pnlRun

                    ' The Selected Spec label already holds its text, so this does not change what
                    ' is shown. A later reader of strSelectedSpec, including a second call of this
                    ' method, gets "Not Available" unless the field is set again first.
                    strSelectedSpec = "Not Available"

                ' Graphic Sketch shows imgImage in one picture box. The box is scaled down to the
                ' print width when needed, and the panel height follows the box.
                Case "Graphic Sketch"

                    ' This panel must exist under this name, because AutoScroll and Height are set
                    ' on it directly.
                    pnlRun = GetPanel("pnlGraphic_Sketch_Contents")
                    ' AutoScroll lets the user scroll the sketch when the picture box is wider or
                    ' taller than the panel's visible area.
                    pnlRun.AutoScroll = True
                    ' Both sizes start at 0, and each branch of the If below replaces both, so the
                    ' box never keeps these starting values.
                    Dim intTargetWidth As Integer = 0
                    Dim intTargetHeight As Integer = 0
                    ' The sketch is scaled so it is never wider than intPrintWidth. The ratio is
                    ' the image width over the print width. For example, a 1000 x 700 image with
                    ' intPrintWidth 640 gives a ratio of 1.5625.
                    Dim dblZoomLevel As Double = CType(imgImage.Width, Double) / intPrintWidth
                    ' A ratio below 1 means the image is already narrower than the print width. It
                    ' is then shown at its native size and never enlarged.
                    If dblZoomLevel < 1 Then
                        ' For example, a 500 x 300 image with intPrintWidth 640 gives a ratio of
                        ' about 0.78, so the box is 500 x 300 and the panel becomes 320 px tall.
                        intTargetWidth = imgImage.Width
                        ' The height is kept as it is even for a very tall, narrow image. The
                        ' panel grows to fit it, and AutoScroll covers anything beyond the visible
                        ' area.
                        intTargetHeight = imgImage.Height
                    Else
                        ' Both sides are divided by the same ratio, so the aspect ratio is kept.
                        ' Int floors the result. With the numbers above, 1000 / 1.5625 = 640 and
                        ' 700 / 1.5625 = 448, so the box is 640 x 448. A ratio of exactly 1 also
                        ' lands here and leaves the size unchanged.
                        intTargetWidth = CType(Int(imgImage.Width / dblZoomLevel), Integer)
                        ' The height uses the same ratio as the width, so only the width is
                        ' bounded by intPrintWidth. A tall image can still give a tall box.
                        intTargetHeight = CType(Int(imgImage.Height / dblZoomLevel), Integer)
                    End If

                    ' A new picture box is made on each call, so repeated calls place several
                    ' boxes in this panel.
                    Dim imgSketch As New PictureBox
                    imgSketch.Width = intTargetWidth
                    imgSketch.Height = intTargetHeight
                    ' The box refers to the imgImage object itself rather than a resized copy. The
                    ' shrinking is done only by the box size together with SizeMode.
                    imgSketch.Image = imgImage
                    ' Zoom keeps the image's aspect ratio inside the box. Because the box was
                    ' given the same proportions, the picture fills it with no bands.
                    imgSketch.SizeMode = PictureBoxSizeMode.Zoom
                    ' With no border, the 10 px inset and the panel background are the only frame
                    ' around the sketch.
                    imgSketch.BorderStyle = BorderStyle.None
                    ' Parenting the box to the panel means the 10 px Left and Top below are
                    ' measured from the panel's corner.
                    imgSketch.Parent = pnlRun
                    ' A 10 px inset on the left matches the 10 px top inset, so the sketch has
                    ' equal margins on those sides.
                    imgSketch.Left = 10
                    imgSketch.Top = 10
                    ' The picture sits 10 px from the top, so adding 20 leaves a 10 px margin
                    ' above and below it.
                    pnlRun.Height = imgSketch.Height + 20

                ' PCB StackUp Info draws one row per entry in cstrMTW. Each row holds a 200 px
                ' layer-name cell followed by summary cells, or by MTW/MS cells, depending on the
                ' layer name taken from cstrMS.
                Case "PCB StackUp Info"
                    ' The panel's height is set only after the loop, from the final row count.
                    pnlRun = GetPanel("pnlPCB_StackUp_Info_Contents")
                    ' These three strings are rewritten on every pass of the loop below. Each row
                    ' uses only the values parsed for its own index.
                    Dim strMSLayerName As String = ""
                    Dim strMTWLayerName As String = ""
                    Dim strMTWMS As String = ""
                    ' The name column is 200 px wide. Every extra cell in a row starts 2 px to its
                    ' right, at intContentsLeft + 202.
                    Dim intColumn2Width As Integer = 200
                    ' This colour is used for both soldermask rows and for their MTW and MS cells.
                    Dim clrTopSolderMask As Color = Color.FromArgb(192, 255, 192)
                    ' Silkscreen rows, top and bottom, and their MTW and MS cells are drawn in
                    ' white.
                    Dim clrTopSilkScreen As Color = Color.White
                    ' This colour is used for the copper rows, for any unrecognised layer name,
                    ' and for their MTW and MS cells.
                    Dim clrBackColor As Color = Color.FromArgb(255, 192, 192)
                    ' intRowNumber is shared with the drill tables and is a class field. It must
                    ' be zeroed here, or the stack-up rows would start below the last position
                    ' used by an earlier section.
                    intRowNumber = 0
                    ' The bound comes from cstrMTW, but cstrMS is read with the same index i. So
                    ' cstrMS must hold at least as many entries as cstrMTW, or the lookup fails
                    ' part way through the stack-up. Both lists must also be in the same layer
                    ' order, because entry i of one is shown beside entry i of the other on the
                    ' same row.
                    For i As Integer = 0 To cstrMTW.Count - 1
                        ' Each cstrMS entry must contain a "|" separator. Field 0 is the layer
                        ' name, matched exactly (after Trim) against the Case strings below. Field
                        ' 1 is shown as "MS = ...". An entry without a separator has no x(1), so
                        ' the split fails for that row.
                        Dim strTemp As String = cstrMS(i)
                        ' Split keeps any further fields, so an entry with three or more parts
                        ' still works. Only fields 0 and 1 are read.
                        Dim x As String() = strTemp.Split("|"c)
                        ' The trimmed field 0 is what both Select statements below test, so stray
                        ' spaces around the name in cstrMS do not stop a match.
                        strMSLayerName = x(0).Trim
                        ' For example, an entry "TopCopper | 35" gives the layer name "TopCopper"
                        ' and the MS value "35".
                        strMTWMS = x(1).Trim

                        ' The variable first holds the whole cstrMTW entry. It is replaced by
                        ' field 1 two lines below, so no later code sees the raw entry.
                        strMTWLayerName = cstrMTW(i)
                        ' Each cstrMTW entry must also contain a "|". Only field 1 is used, and it
                        ' is shown as "MTW = ..." on the same row. Field 0 is ignored here.
                        x = strMTWLayerName.Split("|"c)
                        ' For example, "TopCopper|18" leaves strMTWLayerName as "18". Despite its
                        ' name, the variable ends up holding the value shown after "MTW =".
                        strMTWLayerName = x(1).Trim

                        ' A new layer-name label is created for every entry. Its colour and text
                        ' are set by the Select below, before it is parented.
                        Dim lblLayerName As New Label
                        ' The layer names are centred, while every extra cell in the row is
                        ' left-aligned with leading spaces.
                        lblLayerName.TextAlign = ContentAlignment.MiddleCenter
                        lblLayerName.Height = intLabelHeight
                        lblLayerName.Left = intContentsLeft
                        ' Every layer-name cell has the same 200 px width, whatever text the
                        ' Select gives it.
                        lblLayerName.Width = intColumn2Width
                        ' Each stack-up row is intLabelHeight tall with a 2 px gap, under a 5 px
                        ' top margin. For example, with intLabelHeight 20 the fourth layer (row 3)
                        ' starts at 3 * 22 + 5 = 71.
                        lblLayerName.Top = intRowNumber * (intLabelHeight + 2) + 5


                        ' This first Select sets each row's colour and caption. For the five
                        ' summary layers, it also draws their extra cells.
                        Select Case strMSLayerName
                            ' The Board Outline row carries board width, height and area, then the
                            ' default-size path length and warnings.
                            Case "BoardOutline"
                                lblLayerName.BackColor = Color.LightSkyBlue
                                ' Only this branch gives the layer label a Name. The other layer
                                ' labels keep an empty name.
                                lblLayerName.Name = "lblBoardOutline"
                                ' The caption is fixed text. The cstrMS name "BoardOutline" is
                                ' used only to match this case.
                                lblLayerName.Text = "Board Outline"

                                Dim lblBoardDimensions As New Label
                                ' The leading spaces act as a left indent, since the cell is
                                ' left-aligned.
                                lblBoardDimensions.Text = "  W = " & strBoardWidth
                                lblBoardDimensions.TextAlign = ContentAlignment.MiddleLeft
                                ' The extra cells start 2 px right of the 200 px name column and
                                ' then touch each other with no gap. Their left edges are
                                ' intContentsLeft + 202, + 312 and + 422, and the 170 px
                                ' path-length cell starts at + 532, so the row ends at
                                ' intContentsLeft + 702.
                                lblBoardDimensions.Left = lblLayerName.Left + lblLayerName.Width + 2
                                ' Three 110 px cells in a row take 330 px, from intContentsLeft +
                                ' 202 to + 532.
                                lblBoardDimensions.Width = 110
                                lblBoardDimensions.Top = lblLayerName.Top
                                lblBoardDimensions.Height = intLabelHeight
                                lblBoardDimensions.BackColor = Color.LightSkyBlue
                                lblBoardDimensions.Parent = pnlRun

                                Dim lblBoardWidth As New Label
                                ' This cell, whatever its variable name, shows "H =" and the board
                                ' height field.
                                lblBoardWidth.Text = "  H = " & strBoardHeight
                                lblBoardWidth.TextAlign = ContentAlignment.MiddleLeft
                                ' There is no gap added here, so this cell touches the width cell
                                ' at intContentsLeft + 312.
                                lblBoardWidth.Left = lblBoardDimensions.Left + lblBoardDimensions.Width
                                lblBoardWidth.Width = 110
                                lblBoardWidth.Top = lblLayerName.Top
                                lblBoardWidth.Height = intLabelHeight
                                lblBoardWidth.BackColor = Color.LightSkyBlue
                                lblBoardWidth.Parent = pnlRun

                                Dim lblBoardArea As New Label
                                ' The area cell starts at intContentsLeft + 422 and shows the
                                ' board area field after "A =".
                                lblBoardArea.Text = "  A = " & strBoardArea
                                lblBoardArea.TextAlign = ContentAlignment.MiddleLeft
                                lblBoardArea.Left = lblBoardWidth.Left + lblBoardWidth.Width
                                lblBoardArea.Width = 110
                                lblBoardArea.Top = lblLayerName.Top
                                lblBoardArea.Height = intLabelHeight
                                lblBoardArea.BackColor = Color.LightSkyBlue
                                lblBoardArea.Parent = pnlRun

                                Dim lblPathLength_DefaultSize_BoardOutline As New Label
                                ' For example, a path length of "12.5" and warnings of "1" give
                                ' "PL=12.5; 1 Warning". Warnings of "3" give "PL=12.5; 3
                                ' Warnings".
                                lblPathLength_DefaultSize_BoardOutline.Text = "PL=" & strPathLength_DefaultSize_BoardOutline & "; " & strWarnings_DefaultSize_BoardOutline
                                ' The test is a plain string comparison, so only the exact text
                                ' "1" gets the singular. "0", an empty string, " 1" or "1.0" all
                                ' get " Warnings". The same rule applies to every Hole, Path and
                                ' Warning suffix below.
                                If strWarnings_DefaultSize_BoardOutline = "1" Then
                                    ' This appends the singular word. The count itself is already
                                    ' in the text from the line above.
                                    lblPathLength_DefaultSize_BoardOutline.Text &= " Warning"
                                Else : lblPathLength_DefaultSize_BoardOutline.Text &= " Warnings"
                                End If
                                lblPathLength_DefaultSize_BoardOutline.TextAlign = ContentAlignment.MiddleLeft
                                ' This cell starts at intContentsLeft + 532, after the three 110
                                ' px cells.
                                lblPathLength_DefaultSize_BoardOutline.Left = lblBoardArea.Left + lblBoardArea.Width
                                ' The path-length cell is 170 px wide, wider than the others, to
                                ' hold both the length and the warnings text.
                                lblPathLength_DefaultSize_BoardOutline.Width = 170
                                lblPathLength_DefaultSize_BoardOutline.Top = lblLayerName.Top
                                lblPathLength_DefaultSize_BoardOutline.Height = intLabelHeight
                                ' This copies the row colour from the layer-name label, so it must
                                ' stay after the Select branch has set that colour (LightSkyBlue
                                ' here). Moved earlier, it would copy the default back colour. The
                                ' same ordering holds for every label below that copies
                                ' lblLayerName.BackColor.
                                lblPathLength_DefaultSize_BoardOutline.BackColor = lblLayerName.BackColor
                                lblPathLength_DefaultSize_BoardOutline.Parent = pnlRun

                            ' The Plated Drills row shows the hole count and the smallest drill
                            ' size, coloured Bisque.
                            Case "PlatedDrills"
                                lblLayerName.BackColor = Color.Bisque
                                lblLayerName.Text = "Plated Drills"

                                Dim lblTotalNumberOfHoles As New Label
                                ' For example, "1" gives "  1 Hole" and "24" gives "  24 Holes".
                                ' The count is shown exactly as the field holds it.
                                If strTotalNumberOfHoles_Plated = "1" Then
                                    lblTotalNumberOfHoles.Text = "  " & strTotalNumberOfHoles_Plated & " Hole"
                                Else : lblTotalNumberOfHoles.Text = "  " & strTotalNumberOfHoles_Plated & " Holes"
                                End If
                                lblTotalNumberOfHoles.TextAlign = ContentAlignment.MiddleLeft
                                ' The hole-count cell starts at intContentsLeft + 202, as in every
                                ' row.
                                lblTotalNumberOfHoles.Left = lblLayerName.Left + lblLayerName.Width + 2
                                lblTotalNumberOfHoles.Width = 110
                                lblTotalNumberOfHoles.Top = lblLayerName.Top
                                lblTotalNumberOfHoles.Height = intLabelHeight
                                ' This copies Bisque from the layer label, which was set at the
                                ' start of this case.
                                lblTotalNumberOfHoles.BackColor = lblLayerName.BackColor
                                lblTotalNumberOfHoles.Parent = pnlRun

                                Dim lblSmallestDrillSize As New Label
                                ' The smallest plated drill size is shown after "Smallest=" with a
                                ' two-space indent.
                                lblSmallestDrillSize.Text = "  Smallest=" & strSmallestDrillSize_Plated
                                lblSmallestDrillSize.TextAlign = ContentAlignment.MiddleLeft
                                ' This cell touches the hole-count cell, so the row ends at
                                ' intContentsLeft + 422.
                                lblSmallestDrillSize.Left = lblTotalNumberOfHoles.Left + lblTotalNumberOfHoles.Width
                                lblSmallestDrillSize.Width = 110
                                lblSmallestDrillSize.Top = lblLayerName.Top
                                lblSmallestDrillSize.Height = intLabelHeight
                                lblSmallestDrillSize.BackColor = lblLayerName.BackColor
                                lblSmallestDrillSize.Parent = pnlRun


                            ' The NonPlated Drills row has the same layout as the plated one, but
                            ' reads the _NonPlated fields and is coloured AliceBlue.
                            Case "NonPlatedDrills"
                                lblLayerName.BackColor = Color.AliceBlue
                                lblLayerName.Text = "NonPlated Drills"

                                Dim lblTotalNumberOfHoles As New Label
                                ' The Hole/Holes choice follows the same "1" test as in the plated
                                ' row.
                                If strTotalNumberOfHoles_NonPlated = "1" Then
                                    lblTotalNumberOfHoles.Text = "  " & strTotalNumberOfHoles_NonPlated & " Hole"
                                Else : lblTotalNumberOfHoles.Text = "  " & strTotalNumberOfHoles_NonPlated & " Holes"
                                End If
                                lblTotalNumberOfHoles.TextAlign = ContentAlignment.MiddleLeft
                                lblTotalNumberOfHoles.Left = lblLayerName.Left + lblLayerName.Width + 2
                                lblTotalNumberOfHoles.Width = 110
                                lblTotalNumberOfHoles.Top = lblLayerName.Top
                                lblTotalNumberOfHoles.Height = intLabelHeight
                                lblTotalNumberOfHoles.BackColor = lblLayerName.BackColor
                                lblTotalNumberOfHoles.Parent = pnlRun

                                Dim lblSmallestDrillSize As New Label
                                ' The smallest non-plated drill size is read from its own field,
                                ' separate from the plated one.
                                lblSmallestDrillSize.Text = "  Smallest=" & strSmallestDrillSize_NonPlated
                                lblSmallestDrillSize.TextAlign = ContentAlignment.MiddleLeft
                                lblSmallestDrillSize.Left = lblTotalNumberOfHoles.Left + lblTotalNumberOfHoles.Width
                                lblSmallestDrillSize.Width = 110
                                lblSmallestDrillSize.Top = lblLayerName.Top
                                lblSmallestDrillSize.Height = intLabelHeight
                                lblSmallestDrillSize.BackColor = lblLayerName.BackColor
                                lblSmallestDrillSize.Parent = pnlRun

                            ' The Plated Internal Routs row has three cells: path count,
                            ' default-size length and default-size warnings. It ends at
                            ' intContentsLeft + 532.
                            Case "PlatedInternalRouts"
                                lblLayerName.BackColor = Color.LightGray
                                lblLayerName.Text = "Plated Internal Routs"


                                Dim lblPathCount_PlatedInternalRouts As New Label
                                ' The count is written first and the singular or plural word is
                                ' appended below, so "2" becomes "  2 Paths".
                                lblPathCount_PlatedInternalRouts.Text = "  " & strPathCount_PlatedInternalRouts
                                If strPathCount_PlatedInternalRouts = "1" Then
                                    lblPathCount_PlatedInternalRouts.Text &= " Path"
                                Else : lblPathCount_PlatedInternalRouts.Text &= " Paths"
                                End If
                                lblPathCount_PlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                lblPathCount_PlatedInternalRouts.Left = lblLayerName.Left + lblLayerName.Width + 2
                                lblPathCount_PlatedInternalRouts.Width = 110
                                lblPathCount_PlatedInternalRouts.Top = lblLayerName.Top
                                lblPathCount_PlatedInternalRouts.Height = intLabelHeight
                                lblPathCount_PlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblPathCount_PlatedInternalRouts.Parent = pnlRun

                                Dim lblPathLength_DefaultSize_PlatedInternalRouts As New Label
                                ' The default-size path length is shown after "Length=". This is
                                ' the same field that the Rout Data table shows in its plated row.
                                lblPathLength_DefaultSize_PlatedInternalRouts.Text = "  Length=" & strPathLength_DefaultSize_PlatedInternalRouts
                                lblPathLength_DefaultSize_PlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                lblPathLength_DefaultSize_PlatedInternalRouts.Left = lblPathCount_PlatedInternalRouts.Left + lblPathCount_PlatedInternalRouts.Width
                                lblPathLength_DefaultSize_PlatedInternalRouts.Width = 110
                                lblPathLength_DefaultSize_PlatedInternalRouts.Top = lblLayerName.Top
                                lblPathLength_DefaultSize_PlatedInternalRouts.Height = intLabelHeight
                                lblPathLength_DefaultSize_PlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblPathLength_DefaultSize_PlatedInternalRouts.Parent = pnlRun

                                Dim lblWarnings_DefaultSize_PlatedInternalRouts As New Label
                                ' The warnings count is written first, then " Warning" or "
                                ' Warnings" is appended using the same "1" test.
                                lblWarnings_DefaultSize_PlatedInternalRouts.Text = "  " & strWarnings_DefaultSize_PlatedInternalRouts
                                If strWarnings_DefaultSize_PlatedInternalRouts = "1" Then
                                    lblWarnings_DefaultSize_PlatedInternalRouts.Text &= " Warning"
                                Else : lblWarnings_DefaultSize_PlatedInternalRouts.Text &= " Warnings"
                                End If
                                lblWarnings_DefaultSize_PlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                ' This cell starts at intContentsLeft + 422, after the count and
                                ' length cells.
                                lblWarnings_DefaultSize_PlatedInternalRouts.Left = lblPathLength_DefaultSize_PlatedInternalRouts.Left + lblPathLength_DefaultSize_PlatedInternalRouts.Width
                                lblWarnings_DefaultSize_PlatedInternalRouts.Width = 110
                                lblWarnings_DefaultSize_PlatedInternalRouts.Top = lblLayerName.Top
                                lblWarnings_DefaultSize_PlatedInternalRouts.Height = intLabelHeight
                                lblWarnings_DefaultSize_PlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblWarnings_DefaultSize_PlatedInternalRouts.Parent = pnlRun


                            ' The NonPlated Internal Routs row has the same layout as the plated
                            ' one, reads the _NonPlated fields and is coloured
                            ' LightGoldenrodYellow.
                            Case "NonPlatedInternalRouts"
                                lblLayerName.BackColor = Color.LightGoldenrodYellow
                                lblLayerName.Text = "NonPlated Internal Routs"


                                Dim lblPathCount_NonPlatedInternalRouts As New Label
                                ' The path count is shown as stored, with the Path/Paths suffix
                                ' appended below.
                                lblPathCount_NonPlatedInternalRouts.Text = "  " & strPathCount_NonPlatedInternalRouts
                                If strPathCount_NonPlatedInternalRouts = "1" Then
                                    lblPathCount_NonPlatedInternalRouts.Text &= " Path"
                                Else : lblPathCount_NonPlatedInternalRouts.Text &= " Paths"
                                End If
                                lblPathCount_NonPlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                lblPathCount_NonPlatedInternalRouts.Left = lblLayerName.Left + lblLayerName.Width + 2
                                lblPathCount_NonPlatedInternalRouts.Width = 110
                                lblPathCount_NonPlatedInternalRouts.Top = lblLayerName.Top
                                lblPathCount_NonPlatedInternalRouts.Height = intLabelHeight
                                lblPathCount_NonPlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblPathCount_NonPlatedInternalRouts.Parent = pnlRun

                                Dim lblPathLength_DefaultSize_NonPlatedInternalRouts As New Label
                                ' The default-size length for non-plated internal routs, after
                                ' "Length=".
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Text = "  Length=" & strPathLength_DefaultSize_NonPlatedInternalRouts
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Left = lblPathCount_NonPlatedInternalRouts.Left + lblPathCount_NonPlatedInternalRouts.Width
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Width = 110
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Top = lblLayerName.Top
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Height = intLabelHeight
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblPathLength_DefaultSize_NonPlatedInternalRouts.Parent = pnlRun

                                Dim lblWarnings_DefaultSize_NonPlatedInternalRouts As New Label
                                ' The non-plated warnings count, with the Warning/Warnings suffix
                                ' appended below.
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Text = "  " & strWarnings_DefaultSize_NonPlatedInternalRouts
                                If strWarnings_DefaultSize_NonPlatedInternalRouts = "1" Then
                                    lblWarnings_DefaultSize_NonPlatedInternalRouts.Text &= " Warning"
                                Else : lblWarnings_DefaultSize_NonPlatedInternalRouts.Text &= " Warnings"
                                End If
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.TextAlign = ContentAlignment.MiddleLeft
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Left = lblPathLength_DefaultSize_NonPlatedInternalRouts.Left + lblPathLength_DefaultSize_NonPlatedInternalRouts.Width
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Width = 110
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Top = lblLayerName.Top
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Height = intLabelHeight
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.BackColor = lblLayerName.BackColor
                                lblWarnings_DefaultSize_NonPlatedInternalRouts.Parent = pnlRun


                            ' Silkscreen, copper and soldermask cases set only the caption and
                            ' colour. Their MTW and MS cells are added by the second Select.
                            Case "TopSilkScreen"
                                lblLayerName.BackColor = clrTopSilkScreen
                                lblLayerName.Text = "Top SilkScreen"

                            Case "BottomSilkScreen"
                                ' Top and bottom silkscreen share one colour, and so do top and
                                ' bottom soldermask. The pairs look alike in the stack-up, and the
                                ' MTW/MS cells below use the same pairing.
                                lblLayerName.BackColor = clrTopSilkScreen
                                lblLayerName.Text = "Bottom SilkScreen"

                            ' Both copper layers use clrBackColor, the same colour as the Case
                            ' Else rows.
                            Case "TopCopper"
                                lblLayerName.BackColor = clrBackColor
                                lblLayerName.Text = "Top Copper"

                            Case "BottomCopper"
                                lblLayerName.BackColor = clrBackColor
                                lblLayerName.Text = "Bottom Copper"

                            ' The soldermask rows use clrTopSolderMask for both top and bottom.
                            Case "TopSolderMask"
                                lblLayerName.BackColor = clrTopSolderMask
                                lblLayerName.Text = "Top SolderMask"

                            Case "BottomSolderMask"
                                lblLayerName.BackColor = clrTopSolderMask
                                lblLayerName.Text = "Bottom SolderMask"

                            ' Any layer name not listed above is shown as it is spelled in cstrMS.
                            ' It takes the copper colour and gets MTW/MS cells.
                            Case Else
                                ' An unlisted name is drawn like a copper row. This covers any
                                ' layer name in cstrMS that is not one of the named cases above.
                                lblLayerName.BackColor = clrBackColor
                                ' The caption is the trimmed field 0, shown exactly as it appears
                                ' in cstrMS.
                                lblLayerName.Text = strMSLayerName


                        End Select


                        ' The label is parented only after the Select, so it joins the panel with
                        ' its final colour and text. Every branch, including Case Else, reaches
                        ' this line.
                        lblLayerName.Parent = pnlRun

                        ' The five layers listed here get their own summary cells in the Select
                        ' above and no MTW/MS cells. Every other layer, including unrecognised
                        ' names, gets the two MTW/MS cells coloured to match its row.
                        Select Case strMSLayerName
                            ' Listing these names with no body is what keeps them out of Case
                            ' Else. A new summary layer has to be added here as well as in the
                            ' first Select.
                            Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"
                            Case Else
                                ' The MTW cell is placed in the first extra-cell slot, where the
                                ' summary rows put their first figure.
                                Dim lblMTW As New Label
                                ' This shows field 1 of the cstrMTW entry, for example "  MTW =
                                ' 18".
                                lblMTW.Text = "  MTW = " & strMTWLayerName
                                lblMTW.TextAlign = ContentAlignment.MiddleLeft
                                ' The MTW cell starts at intContentsLeft + 202, matching the first
                                ' summary cell of the other rows.
                                lblMTW.Left = lblLayerName.Left + lblLayerName.Width + 2
                                lblMTW.Width = 110
                                lblMTW.Top = lblLayerName.Top
                                lblMTW.Height = intLabelHeight
                                ' Bisque is only a starting colour. The inner Select below
                                ' replaces it with one of three row colours for every name that
                                ' reaches this branch.
                                lblMTW.BackColor = Color.Bisque
                                lblMTW.Parent = pnlRun

                                Dim lblMS As New Label
                                ' This shows field 1 of the cstrMS entry, for example "  MS = 35".
                                lblMS.Text = "  MS = " & strMTWMS
                                lblMS.TextAlign = ContentAlignment.MiddleLeft
                                lblMS.Width = 110
                                ' The MS cell touches the MTW cell at intContentsLeft + 312, so
                                ' these rows end at intContentsLeft + 422.
                                lblMS.Left = lblMTW.Left + lblMTW.Width
                                lblMS.Top = lblMTW.Top
                                lblMS.Height = intLabelHeight
                                lblMS.BackColor = Color.Bisque
                                lblMS.Parent = pnlRun

                                ' This gives the two cells the same colour as their layer name.
                                ' Silkscreen rows become white, soldermask rows take the
                                ' soldermask colour, and everything else takes clrBackColor.
                                Select Case strMSLayerName
                                    Case "TopSilkScreen", "BottomSilkScreen"
                                        lblMTW.BackColor = clrTopSilkScreen
                                        lblMS.BackColor = clrTopSilkScreen
                                    Case "TopSolderMask", "BottomSolderMask"
                                        lblMTW.BackColor = clrTopSolderMask
                                        lblMS.BackColor = clrTopSolderMask
                                    Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "PlatedInternalRouts", "NonPlatedInternalRouts"
                                    ' For copper and unrecognised layers, the cells take
                                    ' clrBackColor to match the layer label set by the first
                                    ' Select.
                                    Case Else
                                        lblMTW.BackColor = clrBackColor
                                        lblMS.BackColor = clrBackColor


                                End Select
                        End Select

                        ' This runs once for every cstrMTW entry, whatever the layer name. So
                        ' every entry, including unrecognised names, takes exactly one row, and
                        ' the final count sizes the panel.
                        Me.intRowNumber += 1
                    Next
                    ' This matches the row formula above. There are intRowNumber rows of
                    ' intLabelHeight + 2, plus 5 px above and 5 px below. With no layers the panel
                    ' is only 10 px tall.
                    pnlRun.Height = intRowNumber * (intLabelHeight + 2) + 10

                ' Drill Data builds two tables side by side, plated on the left and non-plated on
                ' the right. Each has a crimson summary banner, a four-column header and one
                ' striped row per drill entry.
                Case "Drill Data"
                    pnlRun = GetPanel("pnlDrill_Data_Contents")
                    ' 60 px is the base unit for both tables. Tool # is 10 px narrower and the
                    ' other three columns are 20 px wider.
                    Dim intColumnWidth As Integer = 60

                    Dim lblPlated As New Label
                    ' Only the two banners in this section get a Name. The headers and value cells
                    ' are unnamed.
                    lblPlated.Name = "lblPlatedDrills"
                    lblPlated.Left = intContentsLeft
                    ' The summary banner spans exactly the four drill columns with their gaps.
                    ' Tool # is 60 - 10 = 50, and Diameter, Hole Qty and Tool Type are 60 + 20 =
                    ' 80 each. Three 2 px gaps make 50 + 3 * 80 + 6 = 296 = 4 * 60 + 56. Changing
                    ' intColumnWidth or any column's width offset means redoing this sum.
                    lblPlated.Width = 4 * intColumnWidth + 56
                    ' The banners start 5 px from the panel top. The headers below them start at 5
                    ' + 80 + 2 = 87.
                    lblPlated.Top = 5
                    ' vbNewLine splits the banner into a title line and the tool-count line, which
                    ' the 80 px height has room for.
                    lblPlated.Text = "Plated Drills Summary" & vbNewLine & "Number Of Tools = " & strTotalNumberOfTools_Plated
                    lblPlated.TextAlign = ContentAlignment.MiddleCenter
                    ' The banner height is read later through lblPlated.Height, both for the
                    ' header Top and for the panel height, so this one value drives both.
                    lblPlated.Height = 80
                    lblPlated.BackColor = Color.Crimson
                    ' The yellow text on a crimson background is repeated for the non-plated
                    ' banner and the Rout Data summary.
                    lblPlated.ForeColor = Color.Yellow
                    lblPlated.Parent = pnlRun

                    ' The column header keeps the default Label height because Height is not set.
                    ' The value rows are placed from this header's Top + Height, so setting a
                    ' height here moves every drill row.
                    Dim lblToolNumberHeader As New Label
                    lblToolNumberHeader.BackColor = Color.LightSteelBlue
                    lblToolNumberHeader.Left = lblPlated.Left
                    ' The Tool # column is 50 px wide at intContentsLeft.
                    lblToolNumberHeader.Width = intColumnWidth - 10
                    lblToolNumberHeader.Text = "Tool #"
                    lblToolNumberHeader.TextAlign = ContentAlignment.MiddleCenter
                    ' With the 80 px banner at Top 5, the header sits at 87. All plated rows are
                    ' measured from here.
                    lblToolNumberHeader.Top = lblPlated.Top + lblPlated.Height + 2
                    lblToolNumberHeader.Parent = pnlRun


                    Dim lblToolDiameterHeader As New Label
                    lblToolDiameterHeader.BackColor = Color.LightSteelBlue
                    ' The Diameter column starts at intContentsLeft + 52.
                    lblToolDiameterHeader.Left = lblToolNumberHeader.Left + lblToolNumberHeader.Width + 2
                    ' Diameter, Hole Qty and Tool Type are each 80 px wide.
                    lblToolDiameterHeader.Width = intColumnWidth + 20
                    lblToolDiameterHeader.Text = "Diameter"
                    lblToolDiameterHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblToolDiameterHeader.Top = lblToolNumberHeader.Top
                    lblToolDiameterHeader.Parent = pnlRun


                    Dim lblHoleQtyHeader As New Label
                    lblHoleQtyHeader.BackColor = Color.LightSteelBlue
                    ' The Hole Qty column starts at intContentsLeft + 134.
                    lblHoleQtyHeader.Left = lblToolDiameterHeader.Left + lblToolDiameterHeader.Width + 2
                    lblHoleQtyHeader.Width = intColumnWidth + 20
                    lblHoleQtyHeader.Text = "Hole Qty"
                    lblHoleQtyHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblHoleQtyHeader.Top = lblToolNumberHeader.Top
                    lblHoleQtyHeader.Parent = pnlRun

                    Dim lblToolTypeHeader As New Label
                    lblToolTypeHeader.BackColor = Color.LightSteelBlue
                    ' The Tool Type column starts at intContentsLeft + 216 and ends at + 296, the
                    ' banner's right edge.
                    lblToolTypeHeader.Left = lblHoleQtyHeader.Left + lblHoleQtyHeader.Width + 2
                    lblToolTypeHeader.Width = intColumnWidth + 20
                    lblToolTypeHeader.Text = "Tool Type"
                    lblToolTypeHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblToolTypeHeader.Top = lblToolNumberHeader.Top
                    lblToolTypeHeader.Parent = pnlRun


                    Dim lblNonPlated As New Label
                    ' This banner's Name is set in the same way as the plated one.
                    lblNonPlated.Name = "lblNonPlatedDrills"
                    ' The non-plated table starts 5 px to the right of the plated banner. With the
                    ' 296 px banner it starts at intContentsLeft + 301, so both tables must fit
                    ' side by side in the panel width.
                    lblNonPlated.Left = intContentsLeft + lblPlated.Width + 5
                    ' Copying the plated banner's width keeps both tables at 296 px.
                    lblNonPlated.Width = lblPlated.Width

                    ' Both banners share Top 5, so the two tables start level.
                    lblNonPlated.Top = 5
                    lblNonPlated.Text = "NonPlated Drills Summary" & vbNewLine & "Number Of Tools = " & strTotalNumberOfTools_NonPlated
                    lblNonPlated.TextAlign = ContentAlignment.MiddleCenter
                    ' The same height keeps the non-plated headers at 87, level with the plated
                    ' ones.
                    lblNonPlated.Height = lblPlated.Height
                    lblNonPlated.BackColor = Color.Crimson
                    lblNonPlated.ForeColor = Color.Yellow
                    lblNonPlated.Parent = pnlRun

                    Dim lblToolNumberHeader_NonPlated As New Label
                    lblToolNumberHeader_NonPlated.BackColor = Color.LightSteelBlue
                    ' The non-plated columns start at intContentsLeft + 301.
                    lblToolNumberHeader_NonPlated.Left = lblNonPlated.Left
                    ' The column widths are copied from the plated headers, so the two tables keep
                    ' matching columns.
                    lblToolNumberHeader_NonPlated.Width = lblToolNumberHeader.Width
                    lblToolNumberHeader_NonPlated.Text = "Tool #"
                    lblToolNumberHeader_NonPlated.TextAlign = ContentAlignment.MiddleCenter
                    ' With the shared banner height this is 87, the same as the plated header.
                    lblToolNumberHeader_NonPlated.Top = lblNonPlated.Top + lblNonPlated.Height + 2
                    lblToolNumberHeader_NonPlated.Parent = pnlRun


                    Dim lblToolDiameterHeader_NonPlated As New Label
                    lblToolDiameterHeader_NonPlated.BackColor = Color.LightSteelBlue
                    ' Non-plated Diameter starts at intContentsLeft + 353.
                    lblToolDiameterHeader_NonPlated.Left = lblToolNumberHeader_NonPlated.Left + lblToolNumberHeader_NonPlated.Width + 2
                    lblToolDiameterHeader_NonPlated.Width = lblToolDiameterHeader.Width
                    lblToolDiameterHeader_NonPlated.Text = "Diameter"
                    lblToolDiameterHeader_NonPlated.TextAlign = ContentAlignment.MiddleCenter
                    lblToolDiameterHeader_NonPlated.Top = lblToolNumberHeader_NonPlated.Top
                    lblToolDiameterHeader_NonPlated.Parent = pnlRun


                    Dim lblHoleQtyHeader_NonPlated As New Label
                    lblHoleQtyHeader_NonPlated.BackColor = Color.LightSteelBlue
                    ' Non-plated Hole Qty starts at intContentsLeft + 435.
                    lblHoleQtyHeader_NonPlated.Left = lblToolDiameterHeader_NonPlated.Left + lblToolDiameterHeader_NonPlated.Width + 2
                    lblHoleQtyHeader_NonPlated.Width = lblHoleQtyHeader.Width
                    lblHoleQtyHeader_NonPlated.Text = "Hole Qty"
                    lblHoleQtyHeader_NonPlated.TextAlign = ContentAlignment.MiddleCenter
                    lblHoleQtyHeader_NonPlated.Top = lblToolNumberHeader_NonPlated.Top
                    lblHoleQtyHeader_NonPlated.Parent = pnlRun


                    Dim lblToolTypeHeader_NonPlated As New Label
                    lblToolTypeHeader_NonPlated.BackColor = Color.LightSteelBlue
                    lblToolTypeHeader_NonPlated.Left = lblHoleQtyHeader_NonPlated.Left + lblHoleQtyHeader_NonPlated.Width + 2
                    ' This width is worked out again rather than copied, but it gives the same 80
                    ' px as the plated Tool Type header.
                    lblToolTypeHeader_NonPlated.Width = intColumnWidth + 20
                    lblToolTypeHeader_NonPlated.Text = "Tool Type"
                    lblToolTypeHeader_NonPlated.TextAlign = ContentAlignment.MiddleCenter
                    lblToolTypeHeader_NonPlated.Top = lblToolNumberHeader_NonPlated.Top
                    lblToolTypeHeader_NonPlated.Parent = pnlRun

                    ' intRowNumber is a class field, not a local variable, so it must be reset
                    ' before each table. Starting at -1 lets the increment at the top of the loop
                    ' give 0 for the first drill. Row 0 then sits directly under the header, and
                    ' the even/odd test gives LightGray for the first row and LightYellow for the
                    ' next.
                    intRowNumber = -1
                    ' Each entry in the plated list becomes one row of four cells. An empty list
                    ' draws no rows, leaving just the banner and header.
                    For Each strDrill As String In cstrDrillDetails_Plated
                        ' Incrementing before drawing turns the -1 start into 0 for the first
                        ' entry.
                        intRowNumber += 1
                        ' Each drill entry must hold at least four "|"-separated fields, in this
                        ' order: tool number, diameter, hole quantity, tool type. Fewer fields
                        ' make the indexing below fail. strToolNumber, strToolDiameter, strHoleQty
                        ' and strToolType are class fields and are overwritten by every entry.
                        Dim x As String() = strDrill.Split("|"c)
                        ' For example, "T1 | 0.3 | 120 | Drill" gives tool T1, diameter 0.3,
                        ' quantity 120 and type Drill, each trimmed.
                        strToolNumber = x(0).Trim
                        strToolDiameter = x(1).Trim
                        strHoleQty = x(2).Trim
                        strToolType = x(3).Trim

                        Dim lblToolNumberValue As New Label
                        ' Each value cell copies its header's Left and Width, so the cells stay in
                        ' line with the headers above them.
                        lblToolNumberValue.Left = lblToolNumberHeader.Left
                        lblToolNumberValue.Width = lblToolNumberHeader.Width
                        ' The rows hang below the header label, spaced by intVerticalDistance. The
                        ' header's Height is never set, so it keeps the default Label height. The
                        ' value labels also keep the default height, so intVerticalDistance should
                        ' be at least that height or the rows overlap.
                        lblToolNumberValue.Top = lblToolNumberHeader.Top + lblToolNumberHeader.Height + intRowNumber * intVerticalDistance
                        ' For example, with header Top 87, header height H and intVerticalDistance
                        ' 22, the third row (intRowNumber 2) starts at 87 + H + 44.
                        lblToolNumberValue.TextAlign = ContentAlignment.MiddleCenter
                        lblToolNumberValue.Text = strToolNumber
                        ' Even rows are LightGray and odd rows LightYellow. The same test is
                        ' repeated for each of the four cells, so a row is one colour across its
                        ' width.
                        If intRowNumber Mod 2 = 0 Then
                            lblToolNumberValue.BackColor = Color.LightGray
                        Else : lblToolNumberValue.BackColor = Color.LightYellow
                        End If
                        ' Each value cell is added to the drill panel as soon as its colour is
                        ' set.
                        lblToolNumberValue.Parent = pnlRun

                        Dim lblToolDiameterValue As New Label
                        ' The diameter cell sits under the Diameter header at intContentsLeft +
                        ' 52.
                        lblToolDiameterValue.Left = lblToolDiameterHeader.Left
                        lblToolDiameterValue.Width = lblToolDiameterHeader.Width
                        ' The same Top formula as the Tool # cell keeps all four cells of a row
                        ' level.
                        lblToolDiameterValue.Top = lblToolNumberHeader.Top + lblToolNumberHeader.Height + intRowNumber * intVerticalDistance
                        lblToolDiameterValue.TextAlign = ContentAlignment.MiddleCenter
                        lblToolDiameterValue.Text = strToolDiameter

                        If intRowNumber Mod 2 = 0 Then
                            lblToolDiameterValue.BackColor = Color.LightGray
                        Else : lblToolDiameterValue.BackColor = Color.LightYellow
                        End If
                        lblToolDiameterValue.Parent = pnlRun

                        Dim lblHoleQtyValue As New Label
                        ' The quantity cell sits under the Hole Qty header at intContentsLeft +
                        ' 134.
                        lblHoleQtyValue.Left = lblHoleQtyHeader.Left
                        lblHoleQtyValue.Width = lblHoleQtyHeader.Width
                        lblHoleQtyValue.Top = lblToolNumberHeader.Top + lblToolNumberHeader.Height + intRowNumber * intVerticalDistance
                        lblHoleQtyValue.TextAlign = ContentAlignment.MiddleCenter
                        ' The hole quantity is shown as parsed from field 2, with no number
                        ' formatting.
                        lblHoleQtyValue.Text = strHoleQty
                        If intRowNumber Mod 2 = 0 Then
                            lblHoleQtyValue.BackColor = Color.LightGray
                        Else : lblHoleQtyValue.BackColor = Color.LightYellow
                        End If
                        lblHoleQtyValue.Parent = pnlRun

                        Dim lblToolTypeValue As New Label
                        ' The tool type cell sits under the Tool Type header at intContentsLeft +
                        ' 216.
                        lblToolTypeValue.Left = lblToolTypeHeader.Left
                        lblToolTypeValue.Width = lblToolTypeHeader.Width
                        lblToolTypeValue.Top = lblToolNumberHeader.Top + lblToolNumberHeader.Height + intRowNumber * intVerticalDistance
                        lblToolTypeValue.TextAlign = ContentAlignment.MiddleCenter
                        ' The tool type is field 3 of the entry, trimmed.
                        lblToolTypeValue.Text = strToolType
                        If intRowNumber Mod 2 = 0 Then
                            lblToolTypeValue.BackColor = Color.LightGray
                        Else : lblToolTypeValue.BackColor = Color.LightYellow
                        End If
                        lblToolTypeValue.Parent = pnlRun
                    Next
                    ' This resets the row counter before the non-plated table. Its rows then start
                    ' under their own header and its stripes restart at LightGray, whatever length
                    ' the plated list had.
                    intRowNumber = -1

                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    'Non-Plated Tool Details
                    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                    For Each strDrill As String In cstrDrillDetails_NonPlated

                        ' As in the plated loop, the increment comes first, so the first
                        ' non-plated row is 0 after the reset.
                        intRowNumber += 1
                        ' Non-plated entries need the same four "|"-separated fields in the same
                        ' order as the plated ones.
                        Dim x As String() = strDrill.Split("|"c)
                        strToolNumber = x(0).Trim
                        strToolDiameter = x(1).Trim
                        strHoleQty = x(2).Trim
                        strToolType = x(3).Trim

                        Dim lblNonPlatedToolNumberValue As New Label
                        ' The non-plated cells follow the non-plated headers, starting at
                        ' intContentsLeft + 301.
                        lblNonPlatedToolNumberValue.Left = lblToolNumberHeader_NonPlated.Left
                        lblNonPlatedToolNumberValue.Width = lblToolNumberHeader_NonPlated.Width
                        ' The rows are measured from the non-plated header, which has the same Top
                        ' as the plated one, so rows with equal index line up across the two
                        ' tables.
                        lblNonPlatedToolNumberValue.Top = lblToolNumberHeader_NonPlated.Top + lblToolNumberHeader_NonPlated.Height + intRowNumber * intVerticalDistance
                        lblNonPlatedToolNumberValue.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolNumberValue.Text = strToolNumber
                        If intRowNumber Mod 2 = 0 Then
                            lblNonPlatedToolNumberValue.BackColor = Color.LightGray
                        Else : lblNonPlatedToolNumberValue.BackColor = Color.LightYellow
                        End If
                        lblNonPlatedToolNumberValue.Parent = pnlRun

                        Dim lblNonPlatedToolDiameterValue As New Label
                        lblNonPlatedToolDiameterValue.Left = lblToolDiameterHeader_NonPlated.Left
                        lblNonPlatedToolDiameterValue.Width = lblToolDiameterHeader_NonPlated.Width
                        lblNonPlatedToolDiameterValue.Top = lblToolNumberHeader_NonPlated.Top + lblToolNumberHeader_NonPlated.Height + intRowNumber * intVerticalDistance
                        lblNonPlatedToolDiameterValue.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolDiameterValue.Text = strToolDiameter

                        If intRowNumber Mod 2 = 0 Then
                            lblNonPlatedToolDiameterValue.BackColor = Color.LightGray
                        Else : lblNonPlatedToolDiameterValue.BackColor = Color.LightYellow
                        End If
                        lblNonPlatedToolDiameterValue.Parent = pnlRun

                        Dim lblNonPlatedHoleQtyValue As New Label
                        lblNonPlatedHoleQtyValue.Left = lblHoleQtyHeader_NonPlated.Left
                        lblNonPlatedHoleQtyValue.Width = lblHoleQtyHeader_NonPlated.Width
                        lblNonPlatedHoleQtyValue.Top = lblToolNumberHeader_NonPlated.Top + lblToolNumberHeader_NonPlated.Height + intRowNumber * intVerticalDistance
                        lblNonPlatedHoleQtyValue.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedHoleQtyValue.Text = strHoleQty

                        If intRowNumber Mod 2 = 0 Then
                            lblNonPlatedHoleQtyValue.BackColor = Color.LightGray
                        Else : lblNonPlatedHoleQtyValue.BackColor = Color.LightYellow
                        End If
                        lblNonPlatedHoleQtyValue.Parent = pnlRun

                        Dim lblNonPlatedToolTypeValue As New Label
                        lblNonPlatedToolTypeValue.Left = lblToolTypeHeader_NonPlated.Left
                        lblNonPlatedToolTypeValue.Width = lblToolTypeHeader_NonPlated.Width
                        lblNonPlatedToolTypeValue.Top = lblToolNumberHeader_NonPlated.Top + lblToolNumberHeader_NonPlated.Height + intRowNumber * intVerticalDistance
                        lblNonPlatedToolTypeValue.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolTypeValue.Text = strToolType

                        If intRowNumber Mod 2 = 0 Then
                            lblNonPlatedToolTypeValue.BackColor = Color.LightGray
                        Else : lblNonPlatedToolTypeValue.BackColor = Color.LightYellow
                        End If

                        lblNonPlatedToolTypeValue.Parent = pnlRun


                    Next
                    ' The panel is sized for the longer of the two tables. The extra line is the
                    ' header row, plus the 80 px banner and 10 px of slack. For example, 5 plated
                    ' tools, 3 non-plated tools and intLabelHeight 20 give (5 + 1) * 22 + 80 + 10
                    ' = 222. With empty lists only the header row is counted, giving 22 + 90 =
                    ' 112.
                    Dim intLineCount As Integer = Math.Max(cstrDrillDetails_Plated.Count, cstrDrillDetails_NonPlated.Count)
                    ' Using lblPlated.Height means a change to the banner height is carried into
                    ' the panel height automatically.
                    pnlRun.Height = (intLineCount + 1) * (intLabelHeight + 2) + lblPlated.Height + 10

                ' Rout Data draws a fixed table of four rows by five value columns under a crimson
                ' "Rout Summary" banner. Every value comes from a class field, and there is no
                ' loop over data.
                Case "Rout Data"

                    ' The panel name must resolve through GetPanel, because its Width is read on
                    ' the next line.
                    pnlRun = GetPanel("pnlRout_Data_Contents")
                    Dim intColumnWidthFull As Integer = pnlRun.Width - intContentsLeft
                    ' 60 px is the base unit. The layer-name column is 60 + 125 = 185 px and each
                    ' value column is 60 + 20 = 80 px.
                    Dim intColumnWidth As Integer = 60

                    Dim strPlatedFeatureSizeBoardOutline As String = ""
                    Dim strPlatedFeatureSizeInternalRouts As String = ""
                    Dim strFeatureSizeTotalAllLayers As String = ""

                    Dim lblSummary As New Label
                    ' As in Drill Data, only the banner is given a Name.
                    lblSummary.Name = "lblRoutSummary"
                    lblSummary.Left = intContentsLeft
                    ' 10 * 60 = 600 px. The columns below take 185 + 5 * 80 + 5 * 2 = 595 px, so
                    ' the banner ends 5 px past the last column.
                    lblSummary.Width = 10 * intColumnWidth
                    ' The banner starts 5 px from the top and is 80 px tall, so the header row
                    ' begins at 87.
                    lblSummary.Top = 5
                    lblSummary.Text = "Rout Summary"
                    lblSummary.TextAlign = ContentAlignment.MiddleCenter
                    ' The panel height below is computed from lblSummary.Height, so changing this
                    ' value also changes the panel.
                    lblSummary.Height = 80
                    lblSummary.BackColor = Color.Crimson
                    lblSummary.ForeColor = Color.Yellow
                    lblSummary.Parent = pnlRun

                    Dim lblLayerNameHeader As New Label
                    lblLayerNameHeader.BackColor = Color.LightSteelBlue
                    lblLayerNameHeader.Left = lblSummary.Left
                    ' The layer-name column is 185 px wide. The four row labels below copy this
                    ' width.
                    lblLayerNameHeader.Width = intColumnWidth + 125
                    ' The header is twice the label height because four of the six header texts
                    ' break onto two lines with vbNewLine. The other headers copy this height so
                    ' the row stays even.
                    lblLayerNameHeader.Height = 2 * intLabelHeight
                    lblLayerNameHeader.Text = "Layer Name"
                    lblLayerNameHeader.TextAlign = ContentAlignment.MiddleCenter
                    ' With the banner at 5 and 80 px tall, the header sits at 87.
                    lblLayerNameHeader.Top = lblSummary.Top + lblSummary.Height + 2
                    lblLayerNameHeader.Parent = pnlRun


                    Dim lblPathCountHeader As New Label
                    lblPathCountHeader.BackColor = Color.LightSteelBlue
                    ' The Path Count column starts at intContentsLeft + 187.
                    lblPathCountHeader.Left = lblLayerNameHeader.Left + lblLayerNameHeader.Width + 2
                    lblPathCountHeader.Width = intColumnWidth + 20
                    ' Every header copies the layer-name header's height, so all six share the
                    ' double height.
                    lblPathCountHeader.Height = lblLayerNameHeader.Height
                    lblPathCountHeader.Text = "Path Count"
                    lblPathCountHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblPathCountHeader.Top = lblLayerNameHeader.Top
                    lblPathCountHeader.Parent = pnlRun

                    Dim lblPathLengthDefaultHeader As New Label
                    lblPathLengthDefaultHeader.BackColor = Color.LightSteelBlue
                    ' The default-size path length column starts at intContentsLeft + 269.
                    lblPathLengthDefaultHeader.Left = lblPathCountHeader.Left + lblPathCountHeader.Width + 2
                    lblPathLengthDefaultHeader.Width = intColumnWidth + 20
                    lblPathLengthDefaultHeader.Height = lblLayerNameHeader.Height
                    lblPathLengthDefaultHeader.Text = "Path Length" & vbNewLine & "Default Size"
                    lblPathLengthDefaultHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblPathLengthDefaultHeader.Top = lblLayerNameHeader.Top
                    lblPathLengthDefaultHeader.Parent = pnlRun

                    Dim lblWarningsDefaultHeader As New Label
                    lblWarningsDefaultHeader.BackColor = Color.LightSteelBlue
                    ' The default-size warnings column starts at intContentsLeft + 351.
                    lblWarningsDefaultHeader.Left = lblPathLengthDefaultHeader.Left + lblPathLengthDefaultHeader.Width + 2
                    lblWarningsDefaultHeader.Width = intColumnWidth + 20
                    lblWarningsDefaultHeader.Height = lblLayerNameHeader.Height
                    lblWarningsDefaultHeader.Text = "Warnings" & vbNewLine & "Default Size"
                    lblWarningsDefaultHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblWarningsDefaultHeader.Top = lblLayerNameHeader.Top
                    lblWarningsDefaultHeader.Parent = pnlRun


                    Dim lblPathLengthSmallestHeader As New Label
                    lblPathLengthSmallestHeader.BackColor = Color.LightSteelBlue
                    ' The smallest-size path length column starts at intContentsLeft + 433.
                    lblPathLengthSmallestHeader.Left = lblWarningsDefaultHeader.Left + lblWarningsDefaultHeader.Width + 2
                    lblPathLengthSmallestHeader.Width = intColumnWidth + 20
                    lblPathLengthSmallestHeader.Height = lblLayerNameHeader.Height
                    lblPathLengthSmallestHeader.Text = "Path Length" & vbNewLine & "Smallest Size"
                    lblPathLengthSmallestHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblPathLengthSmallestHeader.Top = lblLayerNameHeader.Top
                    lblPathLengthSmallestHeader.Parent = pnlRun


                    Dim lblWarningsSmallestHeader As New Label
                    lblWarningsSmallestHeader.BackColor = Color.LightSteelBlue
                    ' The smallest-size warnings column starts at intContentsLeft + 515 and ends
                    ' at + 595.
                    lblWarningsSmallestHeader.Left = lblPathLengthSmallestHeader.Left + lblPathLengthSmallestHeader.Width + 2
                    lblWarningsSmallestHeader.Width = intColumnWidth + 20
                    lblWarningsSmallestHeader.Height = lblLayerNameHeader.Height
                    lblWarningsSmallestHeader.Text = "Warnings" & vbNewLine & "Smallest Size"
                    lblWarningsSmallestHeader.TextAlign = ContentAlignment.MiddleCenter
                    lblWarningsSmallestHeader.Top = lblLayerNameHeader.Top
                    lblWarningsSmallestHeader.Parent = pnlRun


                    ' The four layer-name labels on the left never have their Height set, so they
                    ' keep the default Label height. Each one is placed 2 px below the one above
                    ' it. The value labels created in the loop take their Top from these labels,
                    ' so a row label moved here moves its whole row.
                    Dim lblBoardOutline As New Label
                    ' The row labels alternate LightGray and LightYellow. Each value in a row
                    ' copies its row label's colour in the loop below.
                    lblBoardOutline.BackColor = Color.LightGray
                    lblBoardOutline.Left = lblSummary.Left
                    lblBoardOutline.Width = lblLayerNameHeader.Width
                    lblBoardOutline.Text = "Board Outline"
                    lblBoardOutline.TextAlign = ContentAlignment.MiddleCenter
                    ' For example, with intLabelHeight 20 the header spans 87 to 127, so the Board
                    ' Outline row starts at 129.
                    lblBoardOutline.Top = lblLayerNameHeader.Top + lblLayerNameHeader.Height + 2
                    lblBoardOutline.Parent = pnlRun

                    Dim lblNonPlatedInternalRouts As New Label
                    lblNonPlatedInternalRouts.BackColor = Color.LightYellow
                    lblNonPlatedInternalRouts.Left = lblSummary.Left
                    lblNonPlatedInternalRouts.Width = lblLayerNameHeader.Width
                    lblNonPlatedInternalRouts.Text = "Nonplated Internal Routs"
                    lblNonPlatedInternalRouts.TextAlign = ContentAlignment.MiddleCenter
                    ' The second row is placed from the first row's Top and default height, plus 2
                    ' px.
                    lblNonPlatedInternalRouts.Top = lblBoardOutline.Top + lblBoardOutline.Height + 2
                    lblNonPlatedInternalRouts.Parent = pnlRun

                    Dim lblPlatedInternalRouts As New Label
                    lblPlatedInternalRouts.BackColor = Color.LightGray
                    lblPlatedInternalRouts.Left = lblSummary.Left
                    lblPlatedInternalRouts.Width = lblLayerNameHeader.Width
                    lblPlatedInternalRouts.Text = "Plated Internal Routs"
                    lblPlatedInternalRouts.TextAlign = ContentAlignment.MiddleCenter
                    ' The third row, Plated Internal Routs, returns to LightGray.
                    lblPlatedInternalRouts.Top = lblNonPlatedInternalRouts.Top + lblNonPlatedInternalRouts.Height + 2
                    lblPlatedInternalRouts.Parent = pnlRun

                    Dim lblRoutTotalsHeader As New Label
                    ' The totals row reuses the banner's crimson and yellow, which marks it apart
                    ' from the three layer rows.
                    lblRoutTotalsHeader.BackColor = Color.Crimson
                    lblRoutTotalsHeader.ForeColor = Color.Yellow
                    lblRoutTotalsHeader.Left = lblSummary.Left
                    lblRoutTotalsHeader.Width = lblLayerNameHeader.Width
                    lblRoutTotalsHeader.Text = "Total On All Layers"
                    lblRoutTotalsHeader.TextAlign = ContentAlignment.MiddleCenter
                    ' The totals row is the last one, 2 px below the plated internal routs row.
                    lblRoutTotalsHeader.Top = lblPlatedInternalRouts.Top + lblPlatedInternalRouts.Height + 2
                    lblRoutTotalsHeader.Parent = pnlRun


                    ' intColumn picks the table row and intRow picks the column. intColumn 0 is
                    ' Board Outline, 1 is Nonplated Internal Routs, 2 is Plated Internal Routs and
                    ' 3 is Total On All Layers. intRow 0 is path count, 1 is default-size path
                    ' length, 2 is default-size warnings, 3 is smallest-size path length and 4 is
                    ' smallest-size warnings. The two loops therefore create 4 x 5 = 20 value
                    ' labels. A new layer row needs a new intColumn case and a matching row label
                    ' above. A new column needs a header label and a new intRow case in every one
                    ' of the four blocks.
                    For intColumn As Integer = 0 To 3

                        ' Every pass creates one value label, so this nested loop produces the 20
                        ' value cells of the table.
                        For intRow As Integer = 0 To 4

                            ' A new label is made on each pass. Nothing is reused between cells.
                            Dim lblMore As New Label
                            ' Value cells take intLabelHeight, while the row labels keep the
                            ' default Label height. Both share the same Top, so each value lines
                            ' up with the top of its row label.
                            lblMore.Height = intLabelHeight
                            lblMore.TextAlign = ContentAlignment.MiddleCenter
                            ' Parent is set before the label is positioned. Every label goes onto
                            ' the rout panel even if no case below matches, but with intColumn 0-3
                            ' and intRow 0-4 every label gets a Top, Left, Width and text.
                            lblMore.Parent = pnlRun

                            ' The outer case picks the row's Top and colour source. The inner case
                            ' picks the header column and the field to show.
                            Select Case intColumn
                                ' Board Outline values take the LightGray of the Board Outline
                                ' label.
                                Case 0
                                    Select Case intRow
                                        Case 0
                                            lblMore.Top = lblBoardOutline.Top
                                            lblMore.BackColor = lblBoardOutline.BackColor
                                            lblMore.Left = lblPathCountHeader.Left
                                            lblMore.Width = lblPathCountHeader.Width
                                            ' The count field is shown exactly as stored, with no
                                            ' suffix. The stack-up row for the same layer adds
                                            ' "Path" or "Paths" to it instead.
                                            lblMore.Text = strPathCount_BoardOutline
                                        Case 1
                                            lblMore.Top = lblBoardOutline.Top
                                            lblMore.BackColor = lblBoardOutline.BackColor
                                            lblMore.Left = lblPathLengthDefaultHeader.Left
                                            lblMore.Width = lblPathLengthDefaultHeader.Width
                                            ' This is the same field shown after "PL=" in the
                                            ' stack-up Board Outline row.
                                            lblMore.Text = strPathLength_DefaultSize_BoardOutline

                                        Case 2
                                            lblMore.Top = lblBoardOutline.Top
                                            lblMore.BackColor = lblBoardOutline.BackColor
                                            lblMore.Left = lblWarningsDefaultHeader.Left
                                            lblMore.Width = lblWarningsDefaultHeader.Width
                                            lblMore.Text = strWarnings_DefaultSize_BoardOutline

                                        Case 3
                                            lblMore.Top = lblBoardOutline.Top
                                            lblMore.BackColor = lblBoardOutline.BackColor
                                            lblMore.Left = lblPathLengthSmallestHeader.Left
                                            lblMore.Width = lblPathLengthSmallestHeader.Width
                                            lblMore.Text = strPathLength_SmallestSize_BoardOutline

                                        Case 4
                                            lblMore.Top = lblBoardOutline.Top
                                            lblMore.BackColor = lblBoardOutline.BackColor
                                            lblMore.Left = lblWarningsSmallestHeader.Left
                                            lblMore.Width = lblWarningsSmallestHeader.Width
                                            lblMore.Text = strWarnings_SmallestSize_BoardOutline

                                    End Select
                                ' This case sets Top and BackColor before the inner Select, and
                                ' each inner case sets them again to the same values, so the
                                ' result is unchanged.
                                Case 1
                                    lblMore.Top = lblNonPlatedInternalRouts.Top
                                    lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                    Select Case intRow
                                        Case 0
                                            lblMore.Top = lblNonPlatedInternalRouts.Top
                                            lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathCountHeader.Left
                                            lblMore.Width = lblPathCountHeader.Width
                                            ' The non-plated path count is shown as stored, with
                                            ' no suffix.
                                            lblMore.Text = strPathCount_NonPlatedInternalRouts
                                        Case 1
                                            lblMore.Top = lblNonPlatedInternalRouts.Top
                                            lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathLengthDefaultHeader.Left
                                            lblMore.Width = lblPathLengthDefaultHeader.Width
                                            lblMore.Text = strPathLength_DefaultSize_NonPlatedInternalRouts

                                        Case 2
                                            lblMore.Top = lblNonPlatedInternalRouts.Top
                                            lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                            lblMore.Left = lblWarningsDefaultHeader.Left
                                            lblMore.Width = lblWarningsDefaultHeader.Width
                                            lblMore.Text = strWarnings_DefaultSize_NonPlatedInternalRouts

                                        Case 3
                                            lblMore.Top = lblNonPlatedInternalRouts.Top
                                            lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathLengthSmallestHeader.Left
                                            lblMore.Width = lblPathLengthSmallestHeader.Width
                                            lblMore.Text = strPathLength_SmallestSize_NonPlatedInternalRouts

                                        Case 4
                                            lblMore.Top = lblNonPlatedInternalRouts.Top
                                            lblMore.BackColor = lblNonPlatedInternalRouts.BackColor
                                            lblMore.Left = lblWarningsSmallestHeader.Left
                                            lblMore.Width = lblWarningsSmallestHeader.Width
                                            lblMore.Text = strWarnings_SmallestSize_NonPlatedInternalRouts
                                    End Select
                                ' Plated Internal Routs values take that row label's LightGray.
                                Case 2
                                    lblMore.Top = lblPlatedInternalRouts.Top
                                    lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                    Select Case intRow
                                        Case 0
                                            lblMore.Top = lblPlatedInternalRouts.Top
                                            lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathCountHeader.Left
                                            lblMore.Width = lblPathCountHeader.Width
                                            ' The same plated path count is also drawn in the
                                            ' stack-up section, with a Path/Paths suffix.
                                            lblMore.Text = strPathCount_PlatedInternalRouts
                                        Case 1
                                            lblMore.Top = lblPlatedInternalRouts.Top
                                            lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathLengthDefaultHeader.Left
                                            lblMore.Width = lblPathLengthDefaultHeader.Width
                                            lblMore.Text = strPathLength_DefaultSize_PlatedInternalRouts

                                        Case 2
                                            lblMore.Top = lblPlatedInternalRouts.Top
                                            lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                            lblMore.Left = lblWarningsDefaultHeader.Left
                                            lblMore.Width = lblWarningsDefaultHeader.Width
                                            lblMore.Text = strWarnings_DefaultSize_PlatedInternalRouts

                                        Case 3
                                            lblMore.Top = lblPlatedInternalRouts.Top
                                            lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                            lblMore.Left = lblPathLengthSmallestHeader.Left
                                            lblMore.Width = lblPathLengthSmallestHeader.Width
                                            lblMore.Text = strPathLength_SmallestSize_PlatedInternalRouts

                                        Case 4
                                            lblMore.Top = lblPlatedInternalRouts.Top
                                            lblMore.BackColor = lblPlatedInternalRouts.BackColor
                                            lblMore.Left = lblWarningsSmallestHeader.Left
                                            lblMore.Width = lblWarningsSmallestHeader.Width
                                            lblMore.Text = strWarnings_SmallestSize_PlatedInternalRouts

                                    End Select


                                ' Only the totals row copies the yellow ForeColor, so its values
                                ' match the crimson header label. The other rows keep the default
                                ' text colour.
                                Case 3
                                    ' The totals row takes its Top and colours from the crimson
                                    ' "Total On All Layers" label.
                                    lblMore.Top = lblRoutTotalsHeader.Top
                                    lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                    lblMore.ForeColor = lblRoutTotalsHeader.ForeColor
                                    Select Case intRow
                                        Case 0
                                            lblMore.Top = lblRoutTotalsHeader.Top
                                            lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                            lblMore.Left = lblPathCountHeader.Left
                                            lblMore.Width = lblPathCountHeader.Width
                                            ' The total fields are read as stored. This method
                                            ' does not add up the three layer rows.
                                            lblMore.Text = strPathCount_TotalAllLayers
                                        Case 1
                                            lblMore.Top = lblRoutTotalsHeader.Top
                                            lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                            lblMore.Left = lblPathLengthDefaultHeader.Left
                                            lblMore.Width = lblPathLengthDefaultHeader.Width
                                            lblMore.Text = strPathLength_DefaultSize_TotalAllLayers

                                        Case 2
                                            lblMore.Top = lblRoutTotalsHeader.Top
                                            lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                            lblMore.Left = lblWarningsDefaultHeader.Left
                                            lblMore.Width = lblWarningsDefaultHeader.Width
                                            lblMore.Text = strWarnings_DefaultSize_TotalAllLayers

                                        Case 3
                                            lblMore.Top = lblRoutTotalsHeader.Top
                                            lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                            lblMore.Left = lblPathLengthSmallestHeader.Left
                                            lblMore.Width = lblPathLengthSmallestHeader.Width
                                            lblMore.Text = strPathLength_SmallestSize_TotalAllLayers

                                        Case 4
                                            lblMore.Top = lblRoutTotalsHeader.Top
                                            lblMore.BackColor = lblRoutTotalsHeader.BackColor
                                            lblMore.Left = lblWarningsSmallestHeader.Left
                                            lblMore.Width = lblWarningsSmallestHeader.Width
                                            lblMore.Text = strWarnings_SmallestSize_TotalAllLayers

                                    End Select
                            End Select
                        Next

                    Next
                    ' The height is the banner plus six slots of intVerticalDistance and 15 px of
                    ' margin. Two slots are for the double-height header and four are for the data
                    ' rows. The row count is fixed at four, so adding a layer row needs another
                    ' slot here.
                    pnlRun.Height = lblSummary.Height + 6 * intVerticalDistance + 15


                ' An unrecognised section name only raises a message box. No panel is filled for
                ' it, and the loop goes on with the next name, so the other sections still draw.
                Case Else
                    ' MessageBox.Show is modal, so drawing stops until the message is closed.
                    ' After that the For Each goes on with the next section name.
                    MessageBox.Show("Additional cases need to be handled in " & _
                                         "DFMReportViewerAndPrinter; DrawPanelControls", _
                                         "Alert to programmer!", _
                                         MessageBoxButtons.OK, _
                                         MessageBoxIcon.Error)

            End Select


        Next

    End Sub
#End Region


End Class
