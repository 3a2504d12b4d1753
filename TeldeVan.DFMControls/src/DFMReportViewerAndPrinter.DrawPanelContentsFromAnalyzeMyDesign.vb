' Turns the analysis report in m_XMLString into on-screen content. The string is parsed once into
' an XmlDocument. Then each name in cstrSectionNames selects a block that fetches that section's
' panel through GetPanel, adds Label and PictureBox controls to it and sets the panel's Height to
' fit. Values come from nodes found with XMLReportFile.GetXMLNode and
' XMLReportFile.GetDFM_RuleNode, and from form-level state that this method only reads:
' BitmapFileNames, cstrDFMRuleSetResults and the blnContains flags. Layout uses the shared fields
' intContentsLeft, intLabelHeight and intVerticalDistance, and each section that uses the shared
' counter intRowNumber resets it first. Several sections add named labels and later scan the
' panel's Controls for those names to place detail labels beside them, so within a section the
' naming step must come before the lookup.
Partial Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds every section in one pass and returns nothing. Its only results are the controls
    ''' parented to the section panels and the heights set on those panels. Nothing here removes
    ''' controls already on a panel, so a second call for the same panels adds a second set of
    ''' controls on top of the first.
    ''' </summary>
    Private Sub DrawPanelContentsFromAnalyzeMyDesign()
        ' Reused by several sections for whichever rule node they are reading. Each use assigns it
        ' fresh before testing it, so no section depends on the value another section left behind.
        Dim xmlDFMRuleNode As System.Xml.XmlNode

        ' The whole report is parsed into this one document. Every lookup below searches it
        ' instead of reading the string again.
        Dim xmlHeaderInfo As System.Xml.XmlDocument = New System.Xml.XmlDocument  'Load an XmlDocument object from the XmlDocument class

        Dim xmlDFM_RuleToExecute As System.Xml.XmlNode
        Dim xmlErrorPaths As System.Xml.XmlNode

        ' Setting XmlResolver to Nothing before LoadXml stops the parser from fetching any
        ' external resource, such as a DTD or external entity, that the report text might name.
        ' Parsing therefore uses only the text of the string.
        Try
            'Load the data from the HeaderInfo xml file into the XmlDocument object
            xmlHeaderInfo.XmlResolver = Nothing
            xmlHeaderInfo.LoadXml(m_XMLString)

        Catch ex As Exception
            ' Malformed report text makes LoadXml throw. The user sees the parser's message and
            ' the method returns before any panel is touched, so every section stays empty.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

        ' Holds the panel of the section being built. Each Case assigns it through GetPanel before
        ' adding controls, so controls for one section never land in the panel of the section
        ' built before it.
        Dim pnlContents As Panel = Nothing

        ' Sections are built in the order of cstrSectionNames, and a name that matches no Case
        ' below is skipped without error. A name listed twice would be built twice into the same
        ' panel, doubling its controls.
        For Each strSectionName As String In cstrSectionNames
            ' Section names are matched exactly, including spaces, against the fixed strings of
            ' the Case clauses.
            Select Case strSectionName
                ' Header Information is a fixed grid of captions and value boxes, filled from the
                ' VersionInfo and PCB_Vendor_Details nodes.
                Case "Header Information"
                    ' The panel is looked up by a fixed control name. Each control below is
                    ' attached by setting Parent, which adds it to pnlContents.Controls in
                    ' creation order.
                    pnlContents = GetPanel("pnlHeader_Information_Contents")

                    'Selected PCB Vendor
                    Dim lblSelectedPCBVendor As Label = New Label
                    ' Header grid with two caption rows, each caption above a value box. Captions
                    ' are 170 wide with a 2-pixel gap, so columns start at intContentsLeft, +172
                    ' and +344. Caption tops are 0 and 2 * intVerticalDistance, and each value box
                    ' sits intVerticalDistance below its caption.
                    lblSelectedPCBVendor.Left = intContentsLeft
                    lblSelectedPCBVendor.Top = 0
                    lblSelectedPCBVendor.Width = 170
                    lblSelectedPCBVendor.Height = intLabelHeight
                    lblSelectedPCBVendor.Text = "Selected PCB Vendor"
                    ' BottomLeft keeps the caption text against the lower edge of the caption,
                    ' right above the value box that follows it.
                    lblSelectedPCBVendor.TextAlign = ContentAlignment.BottomLeft
                    lblSelectedPCBVendor.Parent = pnlContents

                    ' Value boxes start empty. Their Text is filled only if the matching XML child
                    ' is found further down, so a missing node leaves a blank shaded box and
                    ' raises no error.
                    Dim lblSelectedPCBVendorValue As Label = New Label
                    lblSelectedPCBVendorValue.Left = lblSelectedPCBVendor.Left
                    lblSelectedPCBVendorValue.Top = lblSelectedPCBVendor.Top + intVerticalDistance
                    lblSelectedPCBVendorValue.Width = lblSelectedPCBVendor.Width
                    lblSelectedPCBVendorValue.Height = intLabelHeight
                    ' Every value box in this grid uses clrBackColor_OddRow, which sets the values
                    ' apart from the plain captions above them.
                    lblSelectedPCBVendorValue.BackColor = clrBackColor_OddRow
                    lblSelectedPCBVendorValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSelectedPCBVendorValue.Parent = pnlContents

                    Dim lblSelectedDFMRuleSet As Label = New Label
                    ' Second column of the first row: one caption width plus a 2-pixel gap to the
                    ' right of the vendor caption.
                    lblSelectedDFMRuleSet.Left = lblSelectedPCBVendor.Left + lblSelectedPCBVendor.Width + 2
                    lblSelectedDFMRuleSet.Top = lblSelectedPCBVendor.Top
                    lblSelectedDFMRuleSet.Width = lblSelectedPCBVendor.Width
                    lblSelectedDFMRuleSet.Height = intLabelHeight
                    lblSelectedDFMRuleSet.Text = "Selected DFM Rule Set"
                    lblSelectedDFMRuleSet.TextAlign = ContentAlignment.BottomLeft
                    lblSelectedDFMRuleSet.Parent = pnlContents

                    Dim lblSelectedDFMRuleSetValue As Label = New Label
                    lblSelectedDFMRuleSetValue.Left = lblSelectedDFMRuleSet.Left
                    lblSelectedDFMRuleSetValue.Top = lblSelectedDFMRuleSet.Top + intVerticalDistance
                    lblSelectedDFMRuleSetValue.Width = lblSelectedPCBVendor.Width
                    lblSelectedDFMRuleSetValue.Height = intLabelHeight
                    lblSelectedDFMRuleSetValue.BackColor = clrBackColor_OddRow
                    lblSelectedDFMRuleSetValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSelectedDFMRuleSetValue.Parent = pnlContents

                    'Smart DFM Version
                    Dim lblSmartDFMVersion As Label = New Label
                    lblSmartDFMVersion.Left = lblSelectedPCBVendor.Left
                    ' The second caption row starts one intVerticalDistance below the first row's
                    ' values, which puts it at 2 * intVerticalDistance.
                    lblSmartDFMVersion.Top = lblSelectedPCBVendorValue.Top + intVerticalDistance
                    lblSmartDFMVersion.Width = lblSelectedPCBVendor.Width
                    lblSmartDFMVersion.Height = intLabelHeight
                    lblSmartDFMVersion.Text = "Smart DFM Version"
                    lblSmartDFMVersion.TextAlign = ContentAlignment.BottomLeft
                    lblSmartDFMVersion.Parent = pnlContents

                    Dim lblSmartDFMVersionValue As Label = New Label
                    lblSmartDFMVersionValue.Left = lblSmartDFMVersion.Left
                    lblSmartDFMVersionValue.Top = lblSmartDFMVersion.Top + intVerticalDistance
                    lblSmartDFMVersionValue.Width = lblSelectedPCBVendor.Width
                    lblSmartDFMVersionValue.Height = intLabelHeight
                    lblSmartDFMVersionValue.BackColor = clrBackColor_OddRow
                    lblSmartDFMVersionValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSmartDFMVersionValue.Parent = pnlContents

                    'DFMControls.dll version
                    Dim lblVersionDFMControlsDLLNumber As Label = New Label
                    ' Chained off the Smart DFM caption, so the three version columns of this row
                    ' run left to right with 2-pixel gaps between them.
                    lblVersionDFMControlsDLLNumber.Left = lblSmartDFMVersion.Left + lblSmartDFMVersion.Width + 2
                    lblVersionDFMControlsDLLNumber.Top = lblSmartDFMVersion.Top
                    lblVersionDFMControlsDLLNumber.Width = lblSelectedPCBVendor.Width
                    lblVersionDFMControlsDLLNumber.Height = intLabelHeight
                    lblVersionDFMControlsDLLNumber.Text = "DFMControls.dll Version"
                    lblVersionDFMControlsDLLNumber.TextAlign = ContentAlignment.BottomLeft
                    lblVersionDFMControlsDLLNumber.Parent = pnlContents

                    Dim lblVersionDFMControlsDLLNumberValue As Label = New Label
                    lblVersionDFMControlsDLLNumberValue.Left = lblVersionDFMControlsDLLNumber.Left
                    lblVersionDFMControlsDLLNumberValue.Top = lblVersionDFMControlsDLLNumber.Top + intVerticalDistance
                    lblVersionDFMControlsDLLNumberValue.Width = lblSelectedPCBVendor.Width
                    lblVersionDFMControlsDLLNumberValue.Height = intLabelHeight
                    lblVersionDFMControlsDLLNumberValue.BackColor = clrBackColor_OddRow
                    lblVersionDFMControlsDLLNumberValue.TextAlign = ContentAlignment.MiddleCenter
                    lblVersionDFMControlsDLLNumberValue.Parent = pnlContents

                    'Forms.dll version
                    Dim lblVersionFormsDLLNumber As Label = New Label
                    lblVersionFormsDLLNumber.Left = lblVersionDFMControlsDLLNumber.Left + lblVersionDFMControlsDLLNumber.Width + 2
                    lblVersionFormsDLLNumber.Top = lblSmartDFMVersion.Top
                    lblVersionFormsDLLNumber.Width = lblSelectedPCBVendor.Width
                    lblVersionFormsDLLNumber.Height = intLabelHeight
                    lblVersionFormsDLLNumber.Text = "Forms.dll Version"
                    lblVersionFormsDLLNumber.TextAlign = ContentAlignment.BottomLeft
                    lblVersionFormsDLLNumber.Parent = pnlContents

                    Dim lblVersionFormsDLLNumberValue As Label = New Label
                    lblVersionFormsDLLNumberValue.Left = lblVersionFormsDLLNumber.Left
                    lblVersionFormsDLLNumberValue.Top = lblVersionFormsDLLNumber.Top + intVerticalDistance
                    lblVersionFormsDLLNumberValue.Width = lblSelectedPCBVendor.Width
                    lblVersionFormsDLLNumberValue.Height = intLabelHeight
                    lblVersionFormsDLLNumberValue.BackColor = clrBackColor_OddRow
                    lblVersionFormsDLLNumberValue.TextAlign = ContentAlignment.MiddleCenter
                    lblVersionFormsDLLNumberValue.Parent = pnlContents

                    'VersionInfo
                    Dim xmlVersionInfoNode As System.Xml.XmlNode
                    ' A result equal to the document element is taken to mean the named node was
                    ' not found. The test that follows uses that as its not-found signal instead
                    ' of Nothing.
                    xmlVersionInfoNode = XMLReportFile.GetXMLNode(xmlHeaderInfo, "VersionInfo")
                    ' Only direct children of VersionInfo are read, matched by exact element name.
                    ' Unknown children are ignored, and a repeated child overwrites the earlier
                    ' value, so the last one wins.
                    If xmlVersionInfoNode IsNot xmlHeaderInfo.DocumentElement Then
                        For Each xmlVersionInfoChildNode As System.Xml.XmlNode In xmlVersionInfoNode.ChildNodes

                            ' ViewMasterEZ_VersionNumber fills the box under the Smart DFM Version
                            ' caption. The two dll entries fill the boxes under the captions of
                            ' the same names.
                            Select Case xmlVersionInfoChildNode.Name
                                Case "ViewMasterEZ_VersionNumber"
                                    lblSmartDFMVersionValue.Text = xmlVersionInfoChildNode.InnerText

                                Case "TeldeVan.DFMControls.dll_VersionNumber"
                                    lblVersionDFMControlsDLLNumberValue.Text = xmlVersionInfoChildNode.InnerText

                                Case "TeldeVan.Forms.dll_VersionNumber"
                                    lblVersionFormsDLLNumberValue.Text = xmlVersionInfoChildNode.InnerText

                            End Select
                        Next
                    End If

                    'PCB Vendor Details
                    Dim xmlPCBVendorDetailsNode As System.Xml.XmlNode
                    ' Vendor and rule set names come from a node separate from the version
                    ' numbers. Either node can be absent on its own, and then only its own boxes
                    ' stay blank.
                    xmlPCBVendorDetailsNode = XMLReportFile.GetXMLNode(xmlHeaderInfo, "PCB_Vendor_Details")
                    If xmlPCBVendorDetailsNode IsNot xmlHeaderInfo.DocumentElement Then
                        For Each xmlPCBVendorDetail As System.Xml.XmlNode In xmlPCBVendorDetailsNode.ChildNodes

                            Select Case xmlPCBVendorDetail.Name
                                Case "SelectedPCBVendor"
                                    lblSelectedPCBVendorValue.Text = xmlPCBVendorDetail.InnerText
                                Case "SelectedDFMRuleSet"
                                    lblSelectedDFMRuleSetValue.Text = xmlPCBVendorDetail.InnerText

                            End Select
                        Next
                    End If

                    ' Height allows five label rows, each with its 2-pixel gap, plus a 5-pixel
                    ' margin. With an intLabelHeight of 20 this gives 5 * 22 + 5 = 115.
                    pnlContents.Height = (5 * (intLabelHeight + 2)) + 5


                ' General PCB Info is a fixed three-row grid of captions and values. It is filled
                ' from the General_PCB_Info node, the Board Dimensions rule and the Select_Specs
                ' node.
                Case "General PCB Info"
                    pnlContents = GetPanel("pnlGeneral_PCB_Info_Contents")

                    ' The height is fixed, whatever values are present, because this grid always
                    ' has the same three caption and value rows.
                    pnlContents.Height = 160

                    ' First row of five 120-wide columns with 2-pixel gaps. Spec, thickness, outer
                    ' copper, inner copper and finish start at intContentsLeft, +122, +244, +366
                    ' and +488.
                    Dim lblSpec As Label = New Label
                    lblSpec.Left = intContentsLeft
                    lblSpec.Top = 0
                    lblSpec.Width = 120
                    lblSpec.Height = intLabelHeight
                    lblSpec.Text = "Selected Spec"
                    lblSpec.TextAlign = ContentAlignment.BottomLeft
                    lblSpec.Parent = pnlContents

                    Dim lblSpecValue As Label = New Label
                    lblSpecValue.Left = lblSpec.Left
                    lblSpecValue.Top = lblSpec.Top + intVerticalDistance
                    lblSpecValue.Width = lblSpec.Width
                    lblSpecValue.Height = intLabelHeight
                    lblSpecValue.BackColor = clrBackColor_OddRow
                    lblSpecValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSpecValue.Parent = pnlContents

                    Dim lblBoardThickness As Label = New Label
                    lblBoardThickness.Left = lblSpec.Left + lblSpec.Width + 2
                    lblBoardThickness.Top = lblSpec.Top
                    lblBoardThickness.Width = 120
                    lblBoardThickness.Height = intLabelHeight
                    lblBoardThickness.Text = "Board Thickness"
                    lblBoardThickness.TextAlign = ContentAlignment.BottomLeft
                    lblBoardThickness.Parent = pnlContents

                    Dim lblBoardThicknessValue As Label = New Label
                    lblBoardThicknessValue.Left = lblBoardThickness.Left
                    lblBoardThicknessValue.Top = lblBoardThickness.Top + intVerticalDistance
                    lblBoardThicknessValue.Width = lblBoardThickness.Width
                    lblBoardThicknessValue.Height = intLabelHeight
                    lblBoardThicknessValue.BackColor = clrBackColor_OddRow
                    lblBoardThicknessValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardThicknessValue.Parent = pnlContents

                    Dim lblCopperWeightOuter As Label = New Label
                    lblCopperWeightOuter.Left = lblBoardThickness.Left + lblBoardThickness.Width + 2
                    lblCopperWeightOuter.Top = lblBoardThickness.Top
                    lblCopperWeightOuter.Width = 120
                    lblCopperWeightOuter.Height = intLabelHeight
                    lblCopperWeightOuter.Text = "Copper Weight Outer"
                    lblCopperWeightOuter.TextAlign = ContentAlignment.BottomLeft
                    lblCopperWeightOuter.Parent = pnlContents

                    Dim lblCopperWeightOuterValue As Label = New Label
                    lblCopperWeightOuterValue.Left = lblCopperWeightOuter.Left
                    lblCopperWeightOuterValue.Top = lblCopperWeightOuter.Top + intVerticalDistance
                    lblCopperWeightOuterValue.Width = lblCopperWeightOuter.Width
                    lblCopperWeightOuterValue.Height = intLabelHeight
                    lblCopperWeightOuterValue.BackColor = clrBackColor_OddRow
                    lblCopperWeightOuterValue.TextAlign = ContentAlignment.MiddleCenter
                    lblCopperWeightOuterValue.Parent = pnlContents

                    Dim lblCopperWeightInner As Label = New Label
                    lblCopperWeightInner.Left = lblCopperWeightOuter.Left + lblCopperWeightOuter.Width + 2
                    lblCopperWeightInner.Top = lblBoardThickness.Top
                    lblCopperWeightInner.Width = 120
                    lblCopperWeightInner.Height = intLabelHeight
                    lblCopperWeightInner.Text = "Copper Weight Inner"
                    lblCopperWeightInner.TextAlign = ContentAlignment.BottomLeft
                    lblCopperWeightInner.Parent = pnlContents

                    Dim lblCopperWeightInnerValue As Label = New Label
                    lblCopperWeightInnerValue.Left = lblCopperWeightInner.Left
                    lblCopperWeightInnerValue.Top = lblCopperWeightInner.Top + intVerticalDistance
                    lblCopperWeightInnerValue.Width = lblCopperWeightInner.Width
                    lblCopperWeightInnerValue.Height = intLabelHeight
                    lblCopperWeightInnerValue.BackColor = clrBackColor_OddRow
                    lblCopperWeightInnerValue.TextAlign = ContentAlignment.MiddleCenter
                    lblCopperWeightInnerValue.Parent = pnlContents

                    Dim lblSurfaceFinish As Label = New Label
                    lblSurfaceFinish.Left = lblCopperWeightInner.Left + lblCopperWeightInner.Width + 2
                    lblSurfaceFinish.Top = lblBoardThickness.Top
                    lblSurfaceFinish.Width = 120
                    lblSurfaceFinish.Height = intLabelHeight
                    lblSurfaceFinish.Text = "Surface Finish"
                    lblSurfaceFinish.TextAlign = ContentAlignment.BottomLeft
                    lblSurfaceFinish.Parent = pnlContents

                    Dim lblSurfaceFinishValue As Label = New Label
                    lblSurfaceFinishValue.Left = lblSurfaceFinish.Left
                    lblSurfaceFinishValue.Top = lblSurfaceFinish.Top + intVerticalDistance
                    lblSurfaceFinishValue.Width = lblSurfaceFinish.Width
                    lblSurfaceFinishValue.Height = intLabelHeight
                    lblSurfaceFinishValue.BackColor = clrBackColor_OddRow
                    lblSurfaceFinishValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSurfaceFinishValue.Parent = pnlContents

                    ' The second row starts at 2 * intVerticalDistance, directly under the first
                    ' row's value boxes. It holds four columns: layer count, board width, board
                    ' height and board area.
                    Dim lblNumberOfLayers As Label = New Label
                    lblNumberOfLayers.Left = lblSpec.Left
                    lblNumberOfLayers.Top = 2 * intVerticalDistance
                    lblNumberOfLayers.Width = lblSpec.Width
                    lblNumberOfLayers.Height = intLabelHeight
                    lblNumberOfLayers.Text = "Number of Layers"
                    lblNumberOfLayers.TextAlign = ContentAlignment.BottomLeft
                    lblNumberOfLayers.Parent = pnlContents

                    Dim lblNumberOfLayersValue As Label = New Label
                    lblNumberOfLayersValue.Left = lblNumberOfLayers.Left
                    lblNumberOfLayersValue.Top = lblNumberOfLayers.Top + intVerticalDistance
                    lblNumberOfLayersValue.Width = lblNumberOfLayers.Width
                    lblNumberOfLayersValue.Height = intLabelHeight
                    lblNumberOfLayersValue.BackColor = clrBackColor_OddRow
                    lblNumberOfLayersValue.TextAlign = ContentAlignment.MiddleCenter
                    lblNumberOfLayersValue.Parent = pnlContents

                    Dim lblBoardWidth As Label = New Label
                    lblBoardWidth.Left = lblNumberOfLayers.Left + lblNumberOfLayers.Width + 2
                    lblBoardWidth.Top = lblNumberOfLayers.Top
                    lblBoardWidth.Width = lblNumberOfLayers.Width
                    lblBoardWidth.Height = intLabelHeight
                    lblBoardWidth.Text = "Board Width"
                    lblBoardWidth.TextAlign = ContentAlignment.BottomLeft
                    lblBoardWidth.Parent = pnlContents

                    Dim lblBoardWidthValue As Label = New Label
                    lblBoardWidthValue.Left = lblBoardWidth.Left
                    lblBoardWidthValue.Top = lblBoardWidth.Top + intVerticalDistance
                    lblBoardWidthValue.Width = lblBoardWidth.Width
                    lblBoardWidthValue.Height = intLabelHeight
                    lblBoardWidthValue.BackColor = clrBackColor_OddRow
                    lblBoardWidthValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardWidthValue.Parent = pnlContents

                    Dim lblBoardHeight As Label = New Label
                    lblBoardHeight.Left = lblBoardWidth.Left + lblBoardWidth.Width + 2
                    lblBoardHeight.Top = lblNumberOfLayers.Top
                    lblBoardHeight.Width = lblNumberOfLayers.Width
                    lblBoardHeight.Height = intLabelHeight
                    lblBoardHeight.Text = "Board Height"
                    lblBoardHeight.TextAlign = ContentAlignment.BottomLeft
                    lblBoardHeight.Parent = pnlContents

                    Dim lblBoardHeightValue As Label = New Label
                    lblBoardHeightValue.Left = lblBoardHeight.Left
                    lblBoardHeightValue.Top = lblBoardHeight.Top + intVerticalDistance
                    lblBoardHeightValue.Width = lblBoardHeight.Width
                    lblBoardHeightValue.Height = intLabelHeight
                    lblBoardHeightValue.BackColor = clrBackColor_OddRow
                    lblBoardHeightValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardHeightValue.Parent = pnlContents

                    Dim lblBoardArea As Label = New Label
                    lblBoardArea.Left = lblBoardHeight.Left + lblBoardHeight.Width + 2
                    lblBoardArea.Top = lblNumberOfLayers.Top
                    lblBoardArea.Width = lblNumberOfLayers.Width
                    lblBoardArea.Height = intLabelHeight
                    lblBoardArea.Text = "Board Area"
                    lblBoardArea.TextAlign = ContentAlignment.BottomLeft
                    lblBoardArea.Parent = pnlContents

                    Dim lblBoardAreaValue As Label = New Label
                    lblBoardAreaValue.Left = lblBoardArea.Left
                    lblBoardAreaValue.Top = lblBoardArea.Top + intVerticalDistance
                    lblBoardAreaValue.Width = lblBoardArea.Width
                    lblBoardAreaValue.Height = intLabelHeight
                    lblBoardAreaValue.BackColor = clrBackColor_OddRow
                    lblBoardAreaValue.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardAreaValue.Parent = pnlContents

                    ' The third row starts at 4 * intVerticalDistance and holds the silkscreen and
                    ' soldermask colors for both board sides.
                    Dim lblSilkScreenTop As Label = New Label
                    lblSilkScreenTop.Left = intContentsLeft
                    lblSilkScreenTop.Top = 4 * intVerticalDistance
                    lblSilkScreenTop.Width = 120
                    lblSilkScreenTop.Height = intLabelHeight
                    lblSilkScreenTop.Text = "SilkScreen Top"
                    lblSilkScreenTop.TextAlign = ContentAlignment.BottomLeft
                    lblSilkScreenTop.Parent = pnlContents

                    Dim lblSilkScreenTopValue As Label = New Label
                    lblSilkScreenTopValue.Left = lblSilkScreenTop.Left
                    lblSilkScreenTopValue.Top = lblSilkScreenTop.Top + intVerticalDistance
                    lblSilkScreenTopValue.Width = lblSilkScreenTop.Width
                    lblSilkScreenTopValue.Height = intLabelHeight
                    lblSilkScreenTopValue.BackColor = clrBackColor_OddRow
                    lblSilkScreenTopValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSilkScreenTopValue.Parent = pnlContents

                    Dim lblSilkScreenBottom As Label = New Label
                    ' Offset from intContentsLeft instead of from the label before it. This gives
                    ' the same 122-pixel step as the other columns because every caption here is
                    ' 120 wide.
                    lblSilkScreenBottom.Left = intContentsLeft + lblSilkScreenTop.Width + 2
                    lblSilkScreenBottom.Top = lblSilkScreenTop.Top
                    lblSilkScreenBottom.Width = 120
                    lblSilkScreenBottom.Height = intLabelHeight
                    lblSilkScreenBottom.Text = "SilkScreen Bottom"
                    lblSilkScreenBottom.TextAlign = ContentAlignment.BottomLeft
                    lblSilkScreenBottom.Parent = pnlContents

                    Dim lblSilkScreenBottomValue As Label = New Label
                    lblSilkScreenBottomValue.Left = lblSilkScreenBottom.Left
                    lblSilkScreenBottomValue.Top = lblSilkScreenBottom.Top + intVerticalDistance
                    lblSilkScreenBottomValue.Width = lblSilkScreenBottom.Width
                    lblSilkScreenBottomValue.Height = intLabelHeight
                    lblSilkScreenBottomValue.BackColor = clrBackColor_OddRow
                    lblSilkScreenBottomValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSilkScreenBottomValue.Parent = pnlContents

                    Dim lblSolderMaskTop As Label = New Label
                    lblSolderMaskTop.Left = lblSilkScreenBottom.Left + lblSilkScreenBottom.Width + 2
                    lblSolderMaskTop.Top = lblSilkScreenTop.Top
                    lblSolderMaskTop.Width = 120
                    lblSolderMaskTop.Height = intLabelHeight
                    lblSolderMaskTop.Text = "SolderMask Top"
                    lblSolderMaskTop.TextAlign = ContentAlignment.BottomLeft
                    lblSolderMaskTop.Parent = pnlContents

                    Dim lblSolderMaskTopValue As Label = New Label
                    lblSolderMaskTopValue.Left = lblSolderMaskTop.Left
                    lblSolderMaskTopValue.Top = lblSolderMaskTop.Top + intVerticalDistance
                    lblSolderMaskTopValue.Width = lblSolderMaskTop.Width
                    lblSolderMaskTopValue.Height = intLabelHeight
                    lblSolderMaskTopValue.BackColor = clrBackColor_OddRow
                    lblSolderMaskTopValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSolderMaskTopValue.Parent = pnlContents

                    Dim lblSolderMaskBottom As Label = New Label
                    lblSolderMaskBottom.Left = lblSolderMaskTop.Left + lblSolderMaskTop.Width + 2
                    lblSolderMaskBottom.Top = lblSilkScreenTop.Top
                    lblSolderMaskBottom.Width = 120
                    lblSolderMaskBottom.Height = intLabelHeight
                    lblSolderMaskBottom.Text = "SolderMask Bottom"
                    lblSolderMaskBottom.TextAlign = ContentAlignment.BottomLeft
                    lblSolderMaskBottom.Parent = pnlContents

                    Dim lblSolderMaskBottomValue As Label = New Label
                    lblSolderMaskBottomValue.Left = lblSolderMaskBottom.Left
                    lblSolderMaskBottomValue.Top = lblSolderMaskBottom.Top + intVerticalDistance
                    lblSolderMaskBottomValue.Width = lblSolderMaskBottom.Width
                    lblSolderMaskBottomValue.Height = intLabelHeight
                    lblSolderMaskBottomValue.BackColor = clrBackColor_OddRow
                    lblSolderMaskBottomValue.TextAlign = ContentAlignment.MiddleCenter
                    lblSolderMaskBottomValue.Parent = pnlContents


                    'DFM Rules, General_PCB_Info
                    xmlDFMRuleNode = XMLReportFile.GetXMLNode(xmlHeaderInfo, "DFMRules, General_PCB_Info")
                    ' Same not-found test as in the header section. Children are matched by
                    ' element name, and unknown names are ignored.
                    If xmlDFMRuleNode IsNot xmlHeaderInfo.DocumentElement Then
                        For Each xmlDFM_RuleDataItemNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes

                            Select Case xmlDFM_RuleDataItemNode.Name
                                Case "BoardThickness"
                                    lblBoardThicknessValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                ' A single CopperWeight value fills both the outer and the inner
                                ' box. CopperWeight_Outer and CopperWeight_Inner overwrite it only
                                ' if they come after it in the document; if CopperWeight comes
                                ' last, it overwrites both split values.
                                Case "CopperWeight"
                                    lblCopperWeightOuterValue.Text = xmlDFM_RuleDataItemNode.InnerText
                                    lblCopperWeightInnerValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "CopperWeight_Outer"
                                    lblCopperWeightOuterValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "CopperWeight_Inner"
                                    lblCopperWeightInnerValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "NumberOfBoardLayers"
                                    lblNumberOfLayersValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "SurfaceFinish"
                                    lblSurfaceFinishValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "SilkScreenColorTop"
                                    lblSilkScreenTopValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "SilkScreenColorBottom"
                                    lblSilkScreenBottomValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "SolderMaskTop"
                                    lblSolderMaskTopValue.Text = xmlDFM_RuleDataItemNode.InnerText

                                Case "SolderMaskBottom"
                                    lblSolderMaskBottomValue.Text = xmlDFM_RuleDataItemNode.InnerText

                            End Select
                        Next
                    End If

                    'DFM Rules, Board Dimensions
                    xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Board Dimensions")
                    ' GetDFM_RuleNode signals a missing rule with Nothing, unlike GetXMLNode, so
                    ' this block tests for Nothing.
                    If xmlDFMRuleNode IsNot Nothing Then
                        If xmlDFMRuleNode.HasChildNodes Then
                            For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                ' Only DFMValues children carry the board size. Every DFMValues
                                ' child is read, so if there are several, the last Width, Height
                                ' or Area seen is the one shown.
                                If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                    If xmlDFM_RuleChildNode.HasChildNodes Then
                                        For Each xmlChildNode As System.Xml.XmlNode In _
                                            xmlDFM_RuleChildNode.ChildNodes
                                            Select Case xmlChildNode.Name
                                                Case "Width"
                                                    lblBoardWidthValue.Text = xmlChildNode.InnerText
                                                Case "Height"
                                                    lblBoardHeightValue.Text = xmlChildNode.InnerText
                                                Case "Area"
                                                    lblBoardAreaValue.Text = xmlChildNode.InnerText
                                            End Select
                                        Next
                                    End If
                                End If
                            Next
                        End If
                    End If

                    'DFM Rules, Select_Specs
                    xmlDFMRuleNode = XMLReportFile.GetXMLNode(xmlHeaderInfo, "DFMRules, Select_Specs")
                    ' Only the first SelectedSpec child is used. Exit For leaves the child loop as
                    ' soon as that child is handled, so later duplicates are never read.
                    If xmlDFMRuleNode IsNot xmlHeaderInfo.DocumentElement Then
                        For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                            Select Case xmlDFM_RuleChildNode.Name
                                Case "SelectedSpec"
                                    lblSpecValue.Text = xmlDFM_RuleChildNode.InnerText
                                    Exit For

                            End Select
                        Next
                    End If

                ' Graphic Sketch lays out every file in BitmapFileNames as a captioned picture in
                ' a grid and sizes the panel to the rows used.
                Case "Graphic Sketch"
                    pnlContents = GetPanel("pnlGraphic_Sketch_Contents")
                    ' AutoScroll lets the panel show scroll bars when the sketch grid is larger
                    ' than the area the panel shows.
                    pnlContents.AutoScroll = True
                    'Display Graphic Sketches

                    If BitmapFileNames.Count <> 0 Then
                        ' With no bitmap files this block is skipped entirely, and the panel keeps
                        ' whatever height it already had.
                        Dim intNumberOfPictureBoxes As Integer = BitmapFileNames.Count 'Counts the number of Graphic Sketch Bitmaps
                        Dim intMaxPictureBoxesPerRow As Integer = 4
                        ' Usable width after the left margin. The columns below share it.
                        Dim intContentsWidth As Integer = pnlContents.Width - intContentsLeft   'Hold the width of the contents panel
                        Dim intContentsHeight As Integer = pnlContents.Height  'Hold the height of the contents panel
                        Dim strBitmapFileFullPath As String = "" 'Holds path and path file
                        Dim intMaxHeight As Integer = 0
                        Dim intWidth As Integer = 0
                        Dim intHeight As Integer = 0
                        Dim decRatio As Double = 0
                        ' Column index within the current row. It returns to 0 whenever a new row
                        ' starts.
                        Dim intCurrentPicBoxIndex As Integer = 0
                        Dim intCurrentRow As Integer = -1
                        Dim intMaxRows As Integer = 0

                        'Find the maximum number of pictureboxes for in a row
                        Select Case intNumberOfPictureBoxes
                            ' At most two sketches per row. A single file takes the full width,
                            ' and any count of two or more is laid out two across.
                            Case 1
                                intMaxPictureBoxesPerRow = 1
                            Case 2
                                intMaxPictureBoxesPerRow = 2
                            Case Else
                                intMaxPictureBoxesPerRow = 2
                        End Select

                        'Find width of each picturebox and the maximum picturebox height 
                        Dim intPictureBoxWidth As Integer = ((intContentsWidth - ((intMaxPictureBoxesPerRow - 1) * 10)) \ intMaxPictureBoxesPerRow)
                        ' First pass, measuring only. The width of each box, intPictureBoxWidth
                        ' above, removes 10 pixels per gap between columns and splits the rest: a
                        ' usable width of 830 with two per row gives (830 - 10) \ 2 = 410. Each
                        ' image's height, scaled to that width, is compared so that every box can
                        ' share the tallest one.
                        For intFileIndex = 0 To BitmapFileNames.Count - 1
                            strBitmapFileFullPath = BitmapFileNames.Item(intFileIndex)
                            ' Each path must name an existing, readable file, because
                            ' FileMode.Open throws otherwise. No handler in this method catches
                            ' that exception, so the sections after this one would not be built.
                            Dim fsImage As System.IO.FileStream = _
                                New System.IO.FileStream(strBitmapFileFullPath, System.IO.FileMode.Open) 'Dim a FileStream object

                            ' imgImage is a form-level field. In this pass only its Width and
                            ' Height are read, and the next pass replaces it.
                            imgImage = System.Drawing.Image.FromStream(fsImage) 'Copy the stream into imgImage
                            fsImage.Close()
                            'Calculate image ratio from width of picturebox to width of image
                            intWidth = imgImage.Width
                            intHeight = imgImage.Height
                            ' Scale factor that fits the image to the box width; multiplying the
                            ' image height by it gives the shown height. Example: a box of 410 and
                            ' an image of 820 by 600 give 0.5 and a scaled height of 300.
                            ' Assigning the Double to an Integer rounds to the nearest whole
                            ' number.
                            decRatio = intPictureBoxWidth / intWidth
                            Dim intTemp As Integer = decRatio * intHeight

                            ' intMaxHeight ends as the tallest scaled height. All boxes and rows
                            ' share it, which keeps the grid aligned.
                            If intTemp > intMaxHeight Then
                                intMaxHeight = intTemp
                            End If
                        Next

                        'Make the picturebox and load the bitmap file into it.
                        For intFileIndex = 0 To BitmapFileNames.Count - 1
                            ' Second pass over the same files in the same order, now loading each
                            ' one for display.
                            strBitmapFileFullPath = BitmapFileNames.Item(intFileIndex) 'Load the GS Bitmap file path and name

                            'Now copy the Bitmap into the PictureBox
                            Dim fsImage As System.IO.FileStream = _
                                New System.IO.FileStream(strBitmapFileFullPath, System.IO.FileMode.Open) 'This is a FileStream object, defined in System.IO namespace

                            ' The Bitmap constructor copies the pixels into a new image that
                            ' depends on neither the stream nor imgLoaded. The Using block can
                            ' therefore dispose imgLoaded, and the stream can be closed, while the
                            ' PictureBox keeps showing the copy.
                            Using imgLoaded As Image = System.Drawing.Image.FromStream(fsImage)
                                imgImage = New Bitmap(imgLoaded) 'Copy the stream into imgImage
                            End Using
                            fsImage.Close()

                            'Now make the PictureBox
                            Dim pbImage As PictureBox = New PictureBox
                            ' Every box gets the same width and the shared maximum height. Zoom
                            ' then scales each image to fit inside while keeping its proportions,
                            ' so a shorter image gets empty bands instead of being stretched.
                            pbImage.Width = intPictureBoxWidth
                            pbImage.Height = intMaxHeight
                            pbImage.Image = imgImage
                            pbImage.SizeMode = PictureBoxSizeMode.Zoom
                            pbImage.BorderStyle = BorderStyle.None

                            ' intCurrentRow holds the index of the row being filled. Its
                            ' start value of -1 makes the first file open row 0. Example with two
                            ' per row: files 0, 1 and 2 go to row 0 column 0, row 0 column 1 and
                            ' row 1 column 0.
                            Dim intRow As Integer = intFileIndex \ intMaxPictureBoxesPerRow
                            If intRow > intCurrentRow Then
                                'This is a new row so reset picture box index.
                                intCurrentPicBoxIndex = 0
                                intCurrentRow = intRow
                            Else
                                'Still on the same row.
                                intCurrentPicBoxIndex = intCurrentPicBoxIndex + 1
                            End If
                            'Create the Label.
                            Dim lblBitmapName As Label = New Label
                            ' The caption above each sketch is its file name without folder or
                            ' extension.
                            lblBitmapName.Text = System.IO.Path.GetFileNameWithoutExtension(strBitmapFileFullPath)
                            lblBitmapName.TextAlign = ContentAlignment.MiddleCenter
                            lblBitmapName.BackColor = Color.Black
                            lblBitmapName.ForeColor = Color.White
                            ' Columns step by the box width plus a 10-pixel gap. With a width of
                            ' 410, column 0 starts at intContentsLeft and column 1 at
                            ' intContentsLeft + 420.
                            lblBitmapName.Left = intContentsLeft + ((intPictureBoxWidth + 10) * intCurrentPicBoxIndex)
                            lblBitmapName.Width = pbImage.Width
                            lblBitmapName.Height = intLabelHeight
                            ' Each row is as tall as a caption, an image and a 10-pixel gap, and
                            ' the whole grid is moved down 5 pixels. Example: a maximum height of
                            ' 300 and an intLabelHeight of 20 put the caption of row 1 at 1 * 330
                            ' + 5 = 335.
                            lblBitmapName.Top = intCurrentRow * (intMaxHeight + intLabelHeight + 10) + 5
                            lblBitmapName.Parent = pnlContents

                            ' set the location of the picturebox on the contents panel.
                            pbImage.Left = intContentsLeft + ((intPictureBoxWidth + 10) * intCurrentPicBoxIndex)
                            ' The image sits directly under its caption, so caption and picture
                            ' read as one unit.
                            pbImage.Top = lblBitmapName.Top + lblBitmapName.Height
                            pbImage.Parent = pnlContents
                        Next

                        ' intCurrentRow is the last row's index, so adding one gives the row
                        ' count. Three files at two per row fill rows 0 and 1, which with the
                        ' numbers above gives 2 * (300 + 20 + 10) = 660.
                        pnlContents.Height = (intCurrentRow + 1) * (intMaxHeight + intLabelHeight + 10)

                    End If

                ' PCB StackUp Info draws one row per identified layer. It then adds detail labels
                ' beside the outline, drill, rout and signal layer rows, depending on which rules
                ' and flags are present.
                Case "PCB StackUp Info"
                    pnlContents = GetPanel("pnlPCB_StackUp_Info_Contents")

                    'DFM Rules, Identify_Layers
                    Dim strLayerName As String = ""

                    ' Three shared background colors. clrBoardOutline (white) is used for both
                    ' silkscreen rows, clrLabelColor for both copper rows and for any unlisted
                    ' layer, and clrTopCopperAndSilk for both soldermask rows.
                    Dim clrTopCopperAndSilk As System.Drawing.Color = Color.FromArgb(192, 255, 192)
                    Dim clrBoardOutline As System.Drawing.Color = Color.White
                    Dim clrLabelColor As System.Drawing.Color = Color.FromArgb(255, 192, 192)

                    ' Width of each detail label drawn to the right of a layer row.
                    Dim intLayerDetailsLabelWidth As Integer = 110
                    ' Layer name labels are this width minus 20, which is 150. The outline's route
                    ' text label uses the full 170.
                    Dim intLayerSizesLabelWidth As Integer = 170

                    ' intRowNumber is a form-level counter shared with other sections. It is reset
                    ' here so that the first layer row is row 0.
                    intRowNumber = 0

                    ' Each child of the Identify_Layers node describes one layer. Only its
                    ' LayerName children produce rows, and each LayerName produces exactly one
                    ' row, in document order.
                    xmlDFMRuleNode = XMLReportFile.GetXMLNode(xmlHeaderInfo, "DFMRules, Identify_Layers")
                    If xmlDFMRuleNode IsNot xmlHeaderInfo.DocumentElement Then
                        For Each xmlDFMChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                            For Each xmlLayerDataNode As System.Xml.XmlNode In xmlDFMChildNode.ChildNodes
                                Select Case xmlLayerDataNode.Name
                                    Case "LayerName"
                                        strLayerName = xmlLayerDataNode.InnerText

                                        Dim lblLayerName_Layer As New Label
                                        lblLayerName_Layer.TextAlign = ContentAlignment.MiddleCenter
                                        lblLayerName_Layer.Height = intLabelHeight
                                        lblLayerName_Layer.Left = intContentsLeft
                                        lblLayerName_Layer.Width = intLayerSizesLabelWidth - 20
                                        ' Rows are intLabelHeight + 2 apart with a 5-pixel top
                                        ' margin. With an intLabelHeight of 20, row 2 starts at 2
                                        ' * 22 + 5 = 49.
                                        lblLayerName_Layer.Top = (intRowNumber * (intLabelHeight + 2)) + 5

                                        ' Known layer names get a fixed text, color and control
                                        ' Name. An unknown name keeps its own text and is named
                                        ' "lbl" followed by the name. These Names are the keys the
                                        ' detail passes below search for, so changing any of them
                                        ' changes which rows the detail labels attach to.
                                        Select Case strLayerName
                                            Case "PlatedDrills"
                                                lblLayerName_Layer.BackColor = Color.Bisque
                                                lblLayerName_Layer.Name = "lblPlatedDrills"
                                                lblLayerName_Layer.Text = "Plated Drills"
                                            Case "NonPlatedDrills"
                                                lblLayerName_Layer.BackColor = Color.AliceBlue
                                                lblLayerName_Layer.Name = "lblNonPlatedDrills"
                                                lblLayerName_Layer.Text = "NonPlated Drills"
                                            Case "PlatedInternalRouts"
                                                lblLayerName_Layer.BackColor = Color.LightGray
                                                lblLayerName_Layer.Name = "lblPlatedInternalRouts"
                                                lblLayerName_Layer.Text = "Plated Internal Routs"
                                            Case "NonPlatedInternalRouts"
                                                lblLayerName_Layer.BackColor = Color.LightGoldenrodYellow
                                                lblLayerName_Layer.Name = "lblNonPlatedInternalRouts"
                                                lblLayerName_Layer.Text = "NonPlated Internal Routs"
                                            Case "BoardOutline"
                                                lblLayerName_Layer.BackColor = Color.LightSkyBlue
                                                lblLayerName_Layer.Name = "lblBoardOutline"
                                                lblLayerName_Layer.Text = "Board Outline"
                                            Case "TopSilkScreen"
                                                lblLayerName_Layer.BackColor = clrBoardOutline
                                                lblLayerName_Layer.Name = "lblTopSilkScreen"
                                                lblLayerName_Layer.Text = "Top SilkScreen"
                                            Case "BottomSilkScreen"
                                                lblLayerName_Layer.BackColor = clrBoardOutline
                                                lblLayerName_Layer.Name = "lblBottomSilkScreen"
                                                lblLayerName_Layer.Text = "Bottom SilkScreen"
                                            Case "TopCopper"
                                                lblLayerName_Layer.BackColor = clrLabelColor
                                                lblLayerName_Layer.Name = "lblTopCopper"
                                                lblLayerName_Layer.Text = "Top Copper"
                                            Case "BottomCopper"
                                                lblLayerName_Layer.BackColor = clrLabelColor
                                                lblLayerName_Layer.Name = "lblBottomCopper"
                                                lblLayerName_Layer.Text = "Bottom Copper"
                                            Case "TopSolderMask"
                                                lblLayerName_Layer.BackColor = clrTopCopperAndSilk
                                                lblLayerName_Layer.Name = "lblTopSolderMask"
                                                lblLayerName_Layer.Text = "Top SolderMask"
                                            Case "BottomSolderMask"
                                                lblLayerName_Layer.BackColor = clrTopCopperAndSilk
                                                lblLayerName_Layer.Name = "lblBottomSolderMask"
                                                lblLayerName_Layer.Text = "Bottom SolderMask"
                                            Case Else
                                                lblLayerName_Layer.BackColor = clrLabelColor
                                                lblLayerName_Layer.Name = "lbl" & strLayerName
                                                lblLayerName_Layer.Text = strLayerName
                                        End Select

                                        ' Setting Parent adds the label to pnlContents.Controls,
                                        ' where the later scans by Name find it.
                                        lblLayerName_Layer.Parent = pnlContents

                                        ' Incremented only after a row has been added, so it ends
                                        ' equal to the number of LayerName nodes and sets the
                                        ' panel height below.
                                        intRowNumber += 1

                                End Select
                            Next
                        Next

                        ' Height fits every layer row plus a 10-pixel margin. Eight layers with an
                        ' intLabelHeight of 20 give 8 * 22 + 10 = 186.
                        pnlContents.Height = (intRowNumber * (intLabelHeight + 2)) + 10

                        'Now draw the labels with the layer sizes
                        Dim lblLayerSummary As Label = Nothing
                        ' The controls are searched in the order they were added, and only
                        ' controls whose type is exactly Label match. If no label is named
                        ' lblBoardOutline, the outline details get no parent and are not shown.
                        For Each lblLayerName_Layer As Control In pnlContents.Controls
                            If lblLayerName_Layer.GetType.Name = "Label" Then
                                lblLayerSummary = lblLayerName_Layer
                                If lblLayerSummary.Name = "lblBoardOutline" Then Exit For
                            End If
                        Next
                        If lblLayerSummary Is Nothing OrElse lblLayerSummary.Name <> "lblBoardOutline" Then lblLayerSummary = New Label

                        ' The outline details sit in one row beside the outline label. W starts 2
                        ' pixels after it, and H, A and the route text follow with no gap. With
                        ' the 150-wide layer label at intContentsLeft, W starts at +152, H at
                        ' +262, A at +372 and the route text at +482.
                        Dim lblBoardOutline_W As New Label
                        lblBoardOutline_W.TextAlign = ContentAlignment.MiddleLeft
                        lblBoardOutline_W.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                        lblBoardOutline_W.Width = intLayerDetailsLabelWidth
                        lblBoardOutline_W.Top = lblLayerSummary.Top
                        lblBoardOutline_W.Height = intLabelHeight
                        lblBoardOutline_W.BackColor = lblLayerSummary.BackColor
                        ' These labels take the outline label's own Parent instead of pnlContents,
                        ' so whether they appear depends on that label having been found.
                        lblBoardOutline_W.Parent = lblLayerSummary.Parent

                        Dim lblBoardOutline_H As New Label
                        lblBoardOutline_H.TextAlign = ContentAlignment.MiddleLeft
                        lblBoardOutline_H.Left = lblBoardOutline_W.Left + lblBoardOutline_W.Width
                        lblBoardOutline_H.Width = intLayerDetailsLabelWidth
                        lblBoardOutline_H.Top = lblLayerSummary.Top
                        lblBoardOutline_H.Height = intLabelHeight
                        lblBoardOutline_H.BackColor = lblLayerSummary.BackColor
                        lblBoardOutline_H.Parent = lblLayerSummary.Parent

                        Dim lblBoardOutline_A As New Label
                        lblBoardOutline_A.TextAlign = ContentAlignment.MiddleLeft
                        lblBoardOutline_A.Left = lblBoardOutline_H.Left + lblBoardOutline_H.Width
                        lblBoardOutline_A.Width = intLayerDetailsLabelWidth
                        lblBoardOutline_A.Top = lblLayerSummary.Top
                        lblBoardOutline_A.Height = intLabelHeight
                        lblBoardOutline_A.BackColor = lblLayerSummary.BackColor
                        lblBoardOutline_A.Parent = lblLayerSummary.Parent

                        Dim lblBoardOutline_hasRouteData As New Label
                        lblBoardOutline_hasRouteData.TextAlign = ContentAlignment.MiddleLeft
                        lblBoardOutline_hasRouteData.Left = lblBoardOutline_A.Left + lblBoardOutline_A.Width
                        lblBoardOutline_hasRouteData.Width = intLayerSizesLabelWidth
                        lblBoardOutline_hasRouteData.Top = lblLayerSummary.Top
                        lblBoardOutline_hasRouteData.Height = intLabelHeight
                        lblBoardOutline_hasRouteData.BackColor = lblLayerSummary.BackColor
                        lblBoardOutline_hasRouteData.Parent = lblLayerSummary.Parent

                        'Board Dimensions for the Layers
                        xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Board Dimensions")
                        ' Reads the same Board Dimensions rule as the General PCB Info section.
                        ' Every DFMValues child is read, so the last value of each kind wins.
                        If xmlDFMRuleNode IsNot Nothing Then
                            For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                    For Each xmlDFM_RuleChildDataNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                        Select Case xmlDFM_RuleChildDataNode.Name
                                            Case "Width"
                                                ' Each value gets a leading space and a short tag,
                                                ' as in " W=100". A child that is missing leaves its
                                                ' label blank.
                                                lblBoardOutline_W.Text = " W=" & xmlDFM_RuleChildDataNode.InnerText
                                            Case "Height"
                                                lblBoardOutline_H.Text = " H=" & xmlDFM_RuleChildDataNode.InnerText
                                            Case "Area"
                                                lblBoardOutline_A.Text = " A=" & xmlDFM_RuleChildDataNode.InnerText
                                        End Select
                                    Next
                                End If
                            Next
                        End If

                        'Rout information
                        xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Format Rout Data")
                        If xmlDFMRuleNode IsNot Nothing Then

                            ' Collects the outline's route text. A PathLength entry resets it to "
                            ' PL=" plus the length, and NumberOfWarnings appends to it, so within
                            ' a LayerInfo the Name must come first and PathLength before
                            ' NumberOfWarnings. Example: a length of 250.4 with 0 warnings gives "
                            ' PL=250.4; No Warnings".
                            Dim strWarnings As String = ""

                            For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes

                                If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                    For Each xmlDFMValueChildNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                        ' Only the first RoutInfo child is read, because Exit For
                                        ' follows it. Inside it only ToolInfo_DefaultSize is used;
                                        ' the ToolInfo_SmallestSize case is matched but does
                                        ' nothing.
                                        If xmlDFMValueChildNode.Name = "RoutInfo" Then

                                            For Each xmlRoutInfoChildNode As System.Xml.XmlNode In xmlDFMValueChildNode.ChildNodes
                                                Select Case xmlRoutInfoChildNode.Name
                                                    Case "ToolInfo_DefaultSize"
                                                        For Each xmlToolInfoChildNode As System.Xml.XmlNode In xmlRoutInfoChildNode.ChildNodes
                                                            If xmlToolInfoChildNode.Name = "LayerInfo" Then

                                                                For Each xmlLayerInfoChildNode As System.Xml.XmlNode In xmlToolInfoChildNode.ChildNodes
                                                                    Select Case xmlLayerInfoChildNode.Name
                                                                        Case "Name"
                                                                            ' strLayerName is shared across the whole method.
                                                                            ' Here it records which layer the PathLength and
                                                                            ' NumberOfWarnings that follow belong to.
                                                                            strLayerName = xmlLayerInfoChildNode.InnerText
                                                                        Case "PathLength"
                                                                            If strLayerName = "BoardOutline" Then
                                                                                strWarnings = " PL=" & xmlLayerInfoChildNode.InnerText
                                                                            End If

                                                                        Case "NumberOfWarnings"
                                                                            If strLayerName = "BoardOutline" Then
                                                                                Select Case xmlLayerInfoChildNode.InnerText
                                                                                    ' The count is compared as text, so only "0" and "1"
                                                                                    ' get their own wording. Any other text, numeric or
                                                                                    ' not, is shown as given followed by Warnings.
                                                                                    Case "0"
                                                                                        strWarnings &= "; No Warnings"
                                                                                    Case "1"
                                                                                        strWarnings &= "; 1 Warnings"
                                                                                    Case Else
                                                                                        strWarnings &= "; " + xmlLayerInfoChildNode.InnerText & " Warnings"
                                                                                End Select
                                                                            End If

                                                                    End Select
                                                                Next
                                                                ' Rewritten after every LayerInfo, but strWarnings
                                                                ' changes only for BoardOutline entries. The text
                                                                ' shown is therefore the one built from the last
                                                                ' BoardOutline LayerInfo.
                                                                lblBoardOutline_hasRouteData.Text = strWarnings

                                                            End If

                                                        Next
                                                    Case "ToolInfo_SmallestSize"
                                                End Select
                                            Next
                                            Exit For

                                        End If
                                    Next

                                    ' Only the first DFMValues child of the rule is read.
                                    Exit For

                                End If

                            Next

                        End If

                        ' The blnContains flags are form-level and are only read here. When a flag
                        ' is set, the panel is scanned for the named layer label and detail labels
                        ' are placed on that label's row.
                        If blnContainsPlatedThroughHoles = True Then
                            'Find the PlatedDrills label
                            For Each lblLayerSummaryControl As Control In pnlContents.Controls
                                If lblLayerSummaryControl.GetType.Name = "Label" Then
                                    ' Only controls whose type is exactly Label are considered, in
                                    ' the order they were added. Without a match the loop ends
                                    ' with lblLayerSummary on the last Label in the panel, and the
                                    ' detail labels line up with that label.
                                    lblLayerSummary = lblLayerSummaryControl
                                    If lblLayerSummary.Name = "lblPlatedDrills" Then Exit For
                                End If
                            Next

                            ' Two detail labels follow the drills row: the hole count, starting 2
                            ' pixels after the layer label, then the smallest size right after it.
                            ' Both take the row's background color.
                            Dim lblPlatedDrills_QTY As New Label
                            lblPlatedDrills_QTY.TextAlign = ContentAlignment.MiddleLeft
                            lblPlatedDrills_QTY.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                            lblPlatedDrills_QTY.Width = intLayerDetailsLabelWidth
                            lblPlatedDrills_QTY.Top = lblLayerSummary.Top
                            lblPlatedDrills_QTY.Height = intLabelHeight
                            lblPlatedDrills_QTY.BackColor = lblLayerSummary.BackColor
                            lblPlatedDrills_QTY.Parent = pnlContents

                            Dim lblPlatedDrills_Smallest As New Label
                            lblPlatedDrills_Smallest.TextAlign = ContentAlignment.MiddleLeft
                            lblPlatedDrills_Smallest.Left = lblPlatedDrills_QTY.Left + lblPlatedDrills_QTY.Width
                            lblPlatedDrills_Smallest.Width = intLayerDetailsLabelWidth
                            lblPlatedDrills_Smallest.Top = lblLayerSummary.Top
                            lblPlatedDrills_Smallest.Height = intLabelHeight
                            lblPlatedDrills_Smallest.BackColor = lblLayerSummary.BackColor
                            lblPlatedDrills_Smallest.Parent = pnlContents

                            'Plated Through Holes
                            xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Only Drill Tools On Drill Layers")
                            If xmlDFMRuleNode IsNot Nothing Then
                                For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                    If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                        For Each xmlDFM_RuleChildDataNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                            Select Case xmlDFM_RuleChildDataNode.Name
                                                Case "TotalPlatedDrillsHoleCount"
                                                    ' CInt needs numeric text and throws otherwise. A
                                                    ' count of exactly 1 selects the singular wording,
                                                    ' so the label reads " 1 Hole" but " 24 Holes".
                                                    If CInt(xmlDFM_RuleChildDataNode.InnerText) = 1 Then
                                                        lblPlatedDrills_QTY.Text = " " & xmlDFM_RuleChildDataNode.InnerText & " Hole"
                                                    Else
                                                        lblPlatedDrills_QTY.Text = " " & xmlDFM_RuleChildDataNode.InnerText & " Holes"
                                                    End If
                                                Case "SmallestPlatedDrillSize"
                                                    lblPlatedDrills_Smallest.Text = " Smallest=" & xmlDFM_RuleChildDataNode.InnerText
                                            End Select
                                        Next
                                        ' Stops after the first DFMValues child, so only its
                                        ' totals are shown.
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        ' Same pattern as the plated block, reading the NonPlated totals from the
                        ' same Only Drill Tools On Drill Layers rule.
                        If blnContainsNonPlatedThroughHoles = True Then
                            'Find the NonPlatedDrills label
                            For Each lblLayerSummaryControl As Control In pnlContents.Controls
                                If lblLayerSummaryControl.GetType.Name = "Label" Then
                                    lblLayerSummary = lblLayerSummaryControl
                                    If lblLayerSummary.Name = "lblNonPlatedDrills" Then Exit For
                                End If
                            Next

                            Dim lblNonPlatedDrills_QTY As New Label
                            lblNonPlatedDrills_QTY.TextAlign = ContentAlignment.MiddleLeft
                            lblNonPlatedDrills_QTY.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                            lblNonPlatedDrills_QTY.Width = intLayerDetailsLabelWidth
                            lblNonPlatedDrills_QTY.Top = lblLayerSummary.Top
                            lblNonPlatedDrills_QTY.Height = intLabelHeight
                            lblNonPlatedDrills_QTY.BackColor = lblLayerSummary.BackColor
                            lblNonPlatedDrills_QTY.Parent = pnlContents

                            Dim lblNonPlatedDrills_Smallest As New Label
                            lblNonPlatedDrills_Smallest.TextAlign = ContentAlignment.MiddleLeft
                            lblNonPlatedDrills_Smallest.Left = lblNonPlatedDrills_QTY.Left + lblNonPlatedDrills_QTY.Width
                            lblNonPlatedDrills_Smallest.Width = intLayerDetailsLabelWidth
                            lblNonPlatedDrills_Smallest.Top = lblLayerSummary.Top
                            lblNonPlatedDrills_Smallest.Height = intLabelHeight
                            lblNonPlatedDrills_Smallest.BackColor = lblLayerSummary.BackColor
                            lblNonPlatedDrills_Smallest.Parent = pnlContents

                            'NonPlated Through Holes
                            xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Only Drill Tools On Drill Layers")
                            If xmlDFMRuleNode IsNot Nothing Then
                                For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                    If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                        For Each xmlDFM_RuleChildDataNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                            Select Case xmlDFM_RuleChildDataNode.Name
                                                Case "TotalNonPlatedDrillsHoleCount"
                                                    If CInt(xmlDFM_RuleChildDataNode.InnerText) = 1 Then
                                                        lblNonPlatedDrills_QTY.Text = " " & xmlDFM_RuleChildDataNode.InnerText & " Hole"
                                                    Else
                                                        lblNonPlatedDrills_QTY.Text = " " & xmlDFM_RuleChildDataNode.InnerText & " Holes"
                                                    End If
                                                Case "SmallestNonPlatedDrillSize"
                                                    lblNonPlatedDrills_Smallest.Text = " Smallest=" & xmlDFM_RuleChildDataNode.InnerText
                                            End Select
                                        Next

                                        Exit For

                                    End If
                                Next
                            End If
                        End If

                        If blnContainsNonPlatedInternalRouts = True Then
                            'Find the NonPlatedInternalRouts label
                            For Each lblLayerSummaryControl As Control In pnlContents.Controls
                                If lblLayerSummaryControl.GetType.Name = "Label" Then
                                    lblLayerSummary = lblLayerSummaryControl
                                    If lblLayerSummary.Name = "lblNonPlatedInternalRouts" Then Exit For
                                End If
                            Next

                            'Now Draw the NonPlatedInternalRouts Data
                            Dim lblNonPlatedInternalRouts_PathCount As New Label
                            ' Three detail labels for the internal routs row: path count, path
                            ' length and warnings. They run left to right, 110 pixels apart,
                            ' starting 2 pixels after the layer label.
                            lblNonPlatedInternalRouts_PathCount.TextAlign = ContentAlignment.MiddleLeft
                            lblNonPlatedInternalRouts_PathCount.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                            lblNonPlatedInternalRouts_PathCount.Width = intLayerDetailsLabelWidth
                            lblNonPlatedInternalRouts_PathCount.Top = lblLayerSummary.Top
                            lblNonPlatedInternalRouts_PathCount.Height = intLabelHeight
                            lblNonPlatedInternalRouts_PathCount.BackColor = lblLayerSummary.BackColor
                            lblNonPlatedInternalRouts_PathCount.Parent = pnlContents

                            Dim lblNonPlatedInternalRouts_PathLength As New Label
                            lblNonPlatedInternalRouts_PathLength.TextAlign = ContentAlignment.MiddleLeft
                            lblNonPlatedInternalRouts_PathLength.Left = lblNonPlatedInternalRouts_PathCount.Left + lblNonPlatedInternalRouts_PathCount.Width
                            lblNonPlatedInternalRouts_PathLength.Width = intLayerDetailsLabelWidth
                            lblNonPlatedInternalRouts_PathLength.Top = lblLayerSummary.Top
                            lblNonPlatedInternalRouts_PathLength.Height = intLabelHeight
                            lblNonPlatedInternalRouts_PathLength.BackColor = lblLayerSummary.BackColor
                            lblNonPlatedInternalRouts_PathLength.Parent = pnlContents

                            Dim lblNonPlatedInternalRouts_Warnings As New Label
                            lblNonPlatedInternalRouts_Warnings.TextAlign = ContentAlignment.MiddleLeft
                            lblNonPlatedInternalRouts_Warnings.Left = lblNonPlatedInternalRouts_PathLength.Left + lblNonPlatedInternalRouts_PathLength.Width
                            lblNonPlatedInternalRouts_Warnings.Width = intLayerDetailsLabelWidth
                            lblNonPlatedInternalRouts_Warnings.Top = lblLayerSummary.Top
                            lblNonPlatedInternalRouts_Warnings.Height = intLabelHeight
                            lblNonPlatedInternalRouts_Warnings.BackColor = lblLayerSummary.BackColor
                            lblNonPlatedInternalRouts_Warnings.Parent = pnlContents

                            'Get NonPlatedInternalRouts Data
                            xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Format Rout Data")
                            ' Walks Format Rout Data down to the LayerInfo entries under
                            ' ToolInfo_DefaultSize. Labels are filled only while the current Name
                            ' is NonPlatedInternalRouts.
                            If xmlDFMRuleNode IsNot Nothing Then

                                For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                    If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                        For Each xmlDFM_RuleChildDataNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                            If xmlDFM_RuleChildDataNode.Name = "RoutInfo" Then
                                                For Each xmlRoutInfoChildNode As System.Xml.XmlNode In xmlDFM_RuleChildDataNode.ChildNodes
                                                    If xmlRoutInfoChildNode.Name = "ToolInfo_DefaultSize" Then
                                                        For Each xmlToolInfoChildNode As System.Xml.XmlNode In xmlRoutInfoChildNode.ChildNodes
                                                            If xmlToolInfoChildNode.Name = "LayerInfo" Then
                                                                For Each xmlLayerInfoChildNode As System.Xml.XmlNode In xmlToolInfoChildNode.ChildNodes
                                                                    Select Case xmlLayerInfoChildNode.Name
                                                                        Case "Name"
                                                                            strLayerName = xmlLayerInfoChildNode.InnerText
                                                                        Case "NumberOfPaths"
                                                                            If strLayerName = "NonPlatedInternalRouts" Then
                                                                                ' Text comparison: only the exact text "1" gives the
                                                                                ' singular " 1 Path". Any other text is shown as
                                                                                ' given, followed by " Paths".
                                                                                If xmlLayerInfoChildNode.InnerText = "1" Then
                                                                                    lblNonPlatedInternalRouts_PathCount.Text = " 1 Path"
                                                                                Else
                                                                                    lblNonPlatedInternalRouts_PathCount.Text = " " & xmlLayerInfoChildNode.InnerText & " Paths"
                                                                                End If
                                                                            End If
                                                                        Case "PathLength"
                                                                            If strLayerName = "NonPlatedInternalRouts" Then
                                                                                lblNonPlatedInternalRouts_PathLength.Text = " Length=" & xmlLayerInfoChildNode.InnerText
                                                                            End If
                                                                        Case "NumberOfWarnings"
                                                                            If strLayerName = "NonPlatedInternalRouts" Then
                                                                                Select Case xmlLayerInfoChildNode.InnerText
                                                                                    Case "0"
                                                                                        lblNonPlatedInternalRouts_Warnings.Text = " No Warnings"
                                                                                    Case "1"
                                                                                        lblNonPlatedInternalRouts_Warnings.Text = " 1 Warning"
                                                                                    Case Else
                                                                                        lblNonPlatedInternalRouts_Warnings.Text = " " & xmlLayerInfoChildNode.InnerText & " Warnings"
                                                                                End Select
                                                                                ' Warnings are treated as the last value of a
                                                                                ' LayerInfo. Once the target layer's warnings are
                                                                                ' written, the child loop ends, so entries after
                                                                                ' NumberOfWarnings are not read.
                                                                                Exit For
                                                                            End If
                                                                    End Select
                                                                Next

                                                                ' Once the target layer has been read, the remaining
                                                                ' LayerInfo entries are skipped.
                                                                If strLayerName = "NonPlatedInternalRouts" Then Exit For

                                                            End If
                                                        Next
                                                    End If
                                                Next

                                                ' Only the first RoutInfo child is examined.
                                                Exit For
                                            End If
                                        Next

                                        ' Only the first DFMValues child is examined.
                                        Exit For
                                    End If
                                Next

                            End If
                        End If

                        ' Mirrors the NonPlatedInternalRouts block; only the layer name matched
                        ' and the labels filled differ.
                        If blnContainsPlatedInternalRouts = True Then
                            'Find the PlatedInternalRouts label
                            For Each lblLayerSummaryControl As Control In pnlContents.Controls
                                If lblLayerSummaryControl.GetType.Name = "Label" Then
                                    lblLayerSummary = lblLayerSummaryControl
                                    If lblLayerSummary.Name = "lblPlatedInternalRouts" Then Exit For
                                End If
                            Next

                            'Now Draw the PlatedInternalRouts Data
                            Dim lblPlatedInternalRouts_PathCount As New Label
                            lblPlatedInternalRouts_PathCount.TextAlign = ContentAlignment.MiddleLeft
                            lblPlatedInternalRouts_PathCount.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                            lblPlatedInternalRouts_PathCount.Width = intLayerDetailsLabelWidth
                            lblPlatedInternalRouts_PathCount.Top = lblLayerSummary.Top
                            lblPlatedInternalRouts_PathCount.Height = intLabelHeight
                            lblPlatedInternalRouts_PathCount.BackColor = lblLayerSummary.BackColor
                            lblPlatedInternalRouts_PathCount.Parent = pnlContents

                            Dim lblPlatedInternalRouts_PathLength As New Label
                            lblPlatedInternalRouts_PathLength.TextAlign = ContentAlignment.MiddleLeft
                            lblPlatedInternalRouts_PathLength.Left = lblPlatedInternalRouts_PathCount.Left + lblPlatedInternalRouts_PathCount.Width
                            lblPlatedInternalRouts_PathLength.Width = intLayerDetailsLabelWidth
                            lblPlatedInternalRouts_PathLength.Top = lblLayerSummary.Top
                            lblPlatedInternalRouts_PathLength.Height = intLabelHeight
                            lblPlatedInternalRouts_PathLength.BackColor = lblLayerSummary.BackColor
                            lblPlatedInternalRouts_PathLength.Parent = pnlContents

                            Dim lblPlatedInternalRouts_Warnings As New Label
                            lblPlatedInternalRouts_Warnings.TextAlign = ContentAlignment.MiddleLeft
                            lblPlatedInternalRouts_Warnings.Left = lblPlatedInternalRouts_PathLength.Left + lblPlatedInternalRouts_PathLength.Width
                            lblPlatedInternalRouts_Warnings.Width = intLayerDetailsLabelWidth
                            lblPlatedInternalRouts_Warnings.Top = lblLayerSummary.Top
                            lblPlatedInternalRouts_Warnings.Height = intLabelHeight
                            lblPlatedInternalRouts_Warnings.BackColor = lblLayerSummary.BackColor
                            lblPlatedInternalRouts_Warnings.Parent = pnlContents

                            'Get PlatedInternalRouts Data
                            xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Format Rout Data")
                            If xmlDFMRuleNode IsNot Nothing Then

                                For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                    If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                        For Each xmlDFM_RuleChildDataNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                            If xmlDFM_RuleChildDataNode.Name = "RoutInfo" Then
                                                For Each xmlRoutInfoChildNode As System.Xml.XmlNode In xmlDFM_RuleChildDataNode.ChildNodes
                                                    If xmlRoutInfoChildNode.Name = "ToolInfo_DefaultSize" Then
                                                        For Each xmlToolInfoChildNode As System.Xml.XmlNode In xmlRoutInfoChildNode.ChildNodes
                                                            If xmlToolInfoChildNode.Name = "LayerInfo" Then
                                                                For Each xmlLayerInfoChildNode As System.Xml.XmlNode In xmlToolInfoChildNode.ChildNodes
                                                                    Select Case xmlLayerInfoChildNode.Name
                                                                        Case "Name"
                                                                            strLayerName = xmlLayerInfoChildNode.InnerText
                                                                        Case "NumberOfPaths"
                                                                            If strLayerName = "PlatedInternalRouts" Then
                                                                                If xmlLayerInfoChildNode.InnerText = "1" Then
                                                                                    lblPlatedInternalRouts_PathCount.Text = " 1 Path"
                                                                                Else
                                                                                    lblPlatedInternalRouts_PathCount.Text = " " & xmlLayerInfoChildNode.InnerText & " Paths"
                                                                                End If
                                                                            End If
                                                                        Case "PathLength"
                                                                            If strLayerName = "PlatedInternalRouts" Then
                                                                                lblPlatedInternalRouts_PathLength.Text = " Length=" & xmlLayerInfoChildNode.InnerText
                                                                            End If
                                                                        Case "NumberOfWarnings"
                                                                            If strLayerName = "PlatedInternalRouts" Then
                                                                                Select Case xmlLayerInfoChildNode.InnerText
                                                                                    Case "0"
                                                                                        lblPlatedInternalRouts_Warnings.Text = " No Warnings"
                                                                                    Case "1"
                                                                                        lblPlatedInternalRouts_Warnings.Text = " 1 Warning"
                                                                                    Case Else
                                                                                        lblPlatedInternalRouts_Warnings.Text = " " & xmlLayerInfoChildNode.InnerText & " Warnings"
                                                                                End Select
                                                                                Exit For
                                                                            End If
                                                                    End Select
                                                                Next

                                                                If strLayerName = "PlatedInternalRouts" Then Exit For

                                                            End If
                                                        Next
                                                    End If
                                                Next

                                                Exit For
                                            End If
                                        Next

                                        Exit For
                                    End If
                                Next

                            End If
                        End If

                        'Line Sizes
                        Dim lstMTW_Label_Text As New System.Collections.ObjectModel.Collection(Of String)     'To contain LayerName | MTW
                        ' Entries are stored as "Layer | value" text and split again when drawn. A
                        ' layer name or value containing a vertical bar would therefore split into
                        ' the wrong fields.
                        Dim lstMS_Label_Text As New System.Collections.ObjectModel.Collection(Of String)     'To contain LayerName | MS

                        ' Every DFMValues child is read here. Each of its children holds one
                        ' layer's LayerName and MTW.
                        xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Minimum Trace Width")
                        If xmlDFMRuleNode IsNot Nothing Then
                            ' Marks whether the current entry's layer belongs in the width and
                            ' spacing lists.
                            Dim blnDisplay As Boolean = False
                            For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                    For Each xmlDFMValueChildNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                        ' Reset for every layer entry, so a value is collected
                                        ' only when this entry's own LayerName came before it and
                                        ' named a layer that is listed.
                                        blnDisplay = False

                                        For Each xmlDFMValueLayerChildNode As System.Xml.XmlNode In xmlDFMValueChildNode.ChildNodes
                                            Select Case xmlDFMValueLayerChildNode.Name
                                                Case "LayerName"
                                                    strLayerName = xmlDFMValueLayerChildNode.InnerText
                                                    Select Case strLayerName
                                                        ' Outline, drill and rout layers are left out of the
                                                        ' width and spacing lists, and every other layer
                                                        ' name is collected.
                                                        Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "NonPlatedInternalRouts", "PlatedInternalRouts"
                                                            blnDisplay = False
                                                        Case Else
                                                            blnDisplay = True
                                                    End Select

                                                ' MTW is kept only if blnDisplay was set by this
                                                ' entry's LayerName. An MTW placed before LayerName
                                                ' in the entry is dropped.
                                                Case "MTW"
                                                    If blnDisplay Then
                                                        'Collect all the Layers and MTW
                                                        lstMTW_Label_Text.Add(strLayerName & " | " & xmlDFMValueLayerChildNode.InnerText)

                                                    End If
                                            End Select

                                        Next
                                    Next
                                End If
                            Next

                        End If

                        'Get MinSpacing Data
                        xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Minimum Spacing")
                        ' Collects MS values the same way, except that Exit For stops after the
                        ' first DFMValues child.
                        If xmlDFMRuleNode IsNot Nothing Then
                            Dim blnDisplay As Boolean = False
                            For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                                If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                    For Each xmlDFMValueChildNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                        blnDisplay = False

                                        For Each xmlDFMValueLayerChildNode As System.Xml.XmlNode In xmlDFMValueChildNode.ChildNodes
                                            Select Case xmlDFMValueLayerChildNode.Name
                                                Case "LayerName"
                                                    strLayerName = xmlDFMValueLayerChildNode.InnerText
                                                    Select Case strLayerName
                                                        Case "BoardOutline", "PlatedDrills", "NonPlatedDrills", "NonPlatedInternalRouts", "PlatedInternalRouts"
                                                            blnDisplay = False
                                                        Case Else
                                                            blnDisplay = True
                                                    End Select

                                                Case "MS"
                                                    If blnDisplay Then
                                                        'Collect all the Layers and MS
                                                        lstMS_Label_Text.Add(strLayerName & " | " & xmlDFMValueLayerChildNode.InnerText)

                                                    End If
                                            End Select

                                        Next
                                    Next

                                    ' Stops after the first DFMValues child.
                                    Exit For
                                End If
                            Next

                        End If

                        'Now Draw the Data
                        Dim strMinMTW As String = ""
                        Dim strMinMS As String = ""
                        ' Pairs each MTW entry with the first MS entry for the same layer and
                        ' draws both beside that layer's row. A layer without an MS entry gets
                        ' neither label.
                        For Each strMTW_Data As String In lstMTW_Label_Text
                            Dim strTemp As String() = strMTW_Data.Split("|")
                            ' Field 0 is the layer name and field 1 is the MTW value; both are
                            ' trimmed of the spaces around the bar.
                            strLayerName = strTemp(0).Trim
                            ' strMinMTW holds the MTW value and strMinMS the MS value of the
                            ' current layer. They feed the " MTW=" and " MS=" labels below.
                            strMinMTW = strTemp(1).Trim
                            ' Cleared for each layer, so an MS value from the layer before cannot
                            ' be reused.
                            strMinMS = ""

                            For Each strMS_Data As String In lstMS_Label_Text
                                Dim strTemp2 As String() = strMS_Data.Split("|")

                                ' Layer names are compared after trimming, so spacing around the
                                ' bar does not matter.
                                If strTemp2(0).Trim = strLayerName Then strMinMS = strTemp2(1).Trim

                                ' Checked after every MS entry, so drawing happens as soon as the
                                ' first match is found.
                                If strMinMS <> "" Then
                                    'Find the layer copper label of the above found LayerName
                                    For Each lblLayerSummaryControl As Control In pnlContents.Controls
                                        If lblLayerSummaryControl.GetType.Name = "Label" Then
                                            lblLayerSummary = lblLayerSummaryControl
                                            ' Layer labels were named "lbl" followed by the layer
                                            ' key, so TopCopper is found as lblTopCopper. Without
                                            ' a match, lblLayerSummary stays on the last Label in
                                            ' the panel.
                                            If lblLayerSummary.Name = "lbl" & strLayerName Then Exit For
                                        End If
                                    Next

                                    'Now Draw the Data
                                    Dim lblMTW As New Label
                                    lblMTW.TextAlign = ContentAlignment.MiddleLeft
                                    lblMTW.Text = " MTW=" & strMinMTW
                                    ' MTW starts 2 pixels to the right of the layer label, and MS
                                    ' follows directly after it. Both take the layer row's Top and
                                    ' background.
                                    lblMTW.Left = lblLayerSummary.Left + lblLayerSummary.Width + 2
                                    lblMTW.Width = intLayerDetailsLabelWidth
                                    lblMTW.Top = lblLayerSummary.Top
                                    lblMTW.Height = intLabelHeight
                                    lblMTW.BackColor = lblLayerSummary.BackColor
                                    lblMTW.Parent = pnlContents

                                    Dim lblMS As New Label
                                    lblMS.TextAlign = ContentAlignment.MiddleLeft
                                    lblMS.Text = " MS=" & strMinMS
                                    lblMS.Left = lblMTW.Left + lblMTW.Width
                                    lblMS.Width = intLayerDetailsLabelWidth
                                    lblMS.Top = lblLayerSummary.Top
                                    lblMS.Height = intLabelHeight
                                    lblMS.BackColor = lblLayerSummary.BackColor
                                    lblMS.Parent = pnlContents

                                    ' Stops at the first matching MS entry, so any further MS
                                    ' entries for the same layer are ignored.
                                    Exit For
                                End If
                            Next
                        Next
                    End If

                ' Drill Data draws two side-by-side tables, plated and nonplated, each with a
                ' summary header and one row per tool.
                Case "Drill Data"
                    pnlContents = GetPanel("pnlDrill_Data_Contents")
                    Dim intNumberOfPlatedTools As Integer = 0
                    Dim intNumberOfNonPlatedTools As Integer = 0
                    Dim intTotalRows As Integer = 0

                    ' The whole drill table depends on the Only Drill Tools On Drill Layers rule.
                    ' Without it nothing is drawn, and the panel keeps its height.
                    xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Only Drill Tools On Drill Layers")
                    If xmlDFMRuleNode IsNot Nothing Then
                        Dim intPanelWidth As Integer = pnlContents.Width - intContentsLeft
                        Dim intColumnWidth As Integer = 60
                        Dim strSmallestPlatedTool As String = ""
                        Dim strSmallestNonPlatedTool As String = ""
                        Dim strTotalPlatedHoleCount As String = ""
                        Dim strTotalNonPlatedHoleCount As String = ""

                        Dim lblPlatedDrills As New Label
                        ' The Name is the key used at the end to find this header again and append
                        ' its summary.
                        lblPlatedDrills.Name = "lblPlatedDrills"
                        lblPlatedDrills.Left = intContentsLeft
                        ' The summary header spans the four columns beneath it: 50 + 2 + 80 + 2 +
                        ' 80 + 2 + 80 = 296, which equals 4 * 60 + 56.
                        lblPlatedDrills.Width = (4 * intColumnWidth) + 56
                        lblPlatedDrills.Top = 5
                        lblPlatedDrills.Text = "Plated Drills Summary"
                        lblPlatedDrills.TextAlign = ContentAlignment.MiddleCenter
                        ' 80 pixels tall, so the title and the three summary text rows appended at
                        ' the end fit.
                        lblPlatedDrills.Height = 80
                        lblPlatedDrills.BackColor = Color.Crimson
                        lblPlatedDrills.ForeColor = Color.Yellow
                        lblPlatedDrills.Parent = pnlContents

                        Dim lblPlatedToolNumber As New Label
                        lblPlatedToolNumber.BackColor = Color.LightSteelBlue
                        lblPlatedToolNumber.Left = lblPlatedDrills.Left
                        lblPlatedToolNumber.Width = intColumnWidth - 10
                        lblPlatedToolNumber.Text = "Tool #"
                        lblPlatedToolNumber.TextAlign = ContentAlignment.MiddleCenter
                        ' Column headers sit 2 pixels below the summary header and keep the
                        ' default Label height.
                        lblPlatedToolNumber.Top = lblPlatedDrills.Top + lblPlatedDrills.Height + 2
                        lblPlatedToolNumber.Parent = pnlContents

                        Dim lblPlatedToolDiameter As New Label
                        lblPlatedToolDiameter.BackColor = Color.LightSteelBlue
                        lblPlatedToolDiameter.Left = lblPlatedToolNumber.Left + lblPlatedToolNumber.Width + 2
                        lblPlatedToolDiameter.Width = intColumnWidth + 20
                        lblPlatedToolDiameter.Text = "Diameter"
                        lblPlatedToolDiameter.TextAlign = ContentAlignment.MiddleCenter
                        lblPlatedToolDiameter.Top = lblPlatedToolNumber.Top
                        lblPlatedToolDiameter.Parent = pnlContents

                        Dim lblPlatedHoleQty As New Label
                        lblPlatedHoleQty.BackColor = Color.LightSteelBlue
                        lblPlatedHoleQty.Left = lblPlatedToolDiameter.Left + lblPlatedToolDiameter.Width + 2
                        lblPlatedHoleQty.Width = intColumnWidth + 20
                        lblPlatedHoleQty.Text = "Hole Qty"
                        lblPlatedHoleQty.TextAlign = ContentAlignment.MiddleCenter
                        lblPlatedHoleQty.Top = lblPlatedToolNumber.Top
                        lblPlatedHoleQty.Parent = pnlContents

                        Dim lblPlatedToolType As New Label
                        lblPlatedToolType.BackColor = Color.LightSteelBlue
                        lblPlatedToolType.Left = lblPlatedHoleQty.Left + lblPlatedHoleQty.Width + 2
                        lblPlatedToolType.Width = intColumnWidth + 20
                        lblPlatedToolType.Text = "Tool Type"
                        lblPlatedToolType.TextAlign = ContentAlignment.MiddleCenter
                        lblPlatedToolType.Top = lblPlatedToolNumber.Top
                        lblPlatedToolType.Parent = pnlContents

                        Dim lblNonPlatedDrills As New Label
                        lblNonPlatedDrills.Name = "lblNonPlatedDrills"
                        ' The nonplated table sits 5 pixels to the right of the plated one and
                        ' copies its widths, so both tables have the same columns.
                        lblNonPlatedDrills.Left = intContentsLeft + lblPlatedDrills.Width + 5
                        lblNonPlatedDrills.Width = lblPlatedDrills.Width
                        lblNonPlatedDrills.Top = 5
                        lblNonPlatedDrills.Text = "NonPlated Drills Summary"
                        lblNonPlatedDrills.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedDrills.Height = lblPlatedDrills.Height
                        lblNonPlatedDrills.BackColor = Color.Crimson
                        lblNonPlatedDrills.ForeColor = Color.Yellow
                        lblNonPlatedDrills.Parent = pnlContents

                        Dim lblNonPlatedToolNumber As New Label
                        lblNonPlatedToolNumber.BackColor = Color.LightSteelBlue
                        lblNonPlatedToolNumber.Left = lblNonPlatedDrills.Left
                        lblNonPlatedToolNumber.Width = lblPlatedToolNumber.Width
                        lblNonPlatedToolNumber.Text = "Tool #"
                        lblNonPlatedToolNumber.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolNumber.Top = lblNonPlatedDrills.Top + lblNonPlatedDrills.Height + 2
                        lblNonPlatedToolNumber.Parent = pnlContents

                        Dim lblNonPlatedToolDiameter As New Label
                        lblNonPlatedToolDiameter.BackColor = Color.LightSteelBlue
                        lblNonPlatedToolDiameter.Left = lblNonPlatedToolNumber.Left + lblNonPlatedToolNumber.Width + 2
                        lblNonPlatedToolDiameter.Width = lblPlatedToolDiameter.Width
                        lblNonPlatedToolDiameter.Text = "Diameter"
                        lblNonPlatedToolDiameter.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolDiameter.Top = lblNonPlatedToolNumber.Top
                        lblNonPlatedToolDiameter.Parent = pnlContents

                        Dim lblNonPlatedHoleQty As New Label
                        lblNonPlatedHoleQty.BackColor = Color.LightSteelBlue
                        lblNonPlatedHoleQty.Left = lblNonPlatedToolDiameter.Left + lblNonPlatedToolDiameter.Width + 2
                        lblNonPlatedHoleQty.Width = lblPlatedHoleQty.Width
                        lblNonPlatedHoleQty.Text = "Hole Qty"
                        lblNonPlatedHoleQty.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedHoleQty.Top = lblNonPlatedToolNumber.Top
                        lblNonPlatedHoleQty.Parent = pnlContents

                        Dim lblNonPlatedToolType As New Label
                        lblNonPlatedToolType.BackColor = Color.LightSteelBlue
                        lblNonPlatedToolType.Left = lblNonPlatedHoleQty.Left + lblNonPlatedHoleQty.Width + 2
                        lblNonPlatedToolType.Width = intColumnWidth + 20
                        lblNonPlatedToolType.Text = "Tool Type"
                        lblNonPlatedToolType.TextAlign = ContentAlignment.MiddleCenter
                        lblNonPlatedToolType.Top = lblNonPlatedToolNumber.Top
                        lblNonPlatedToolType.Parent = pnlContents

                        'Now get the Only Drill Tools On Drill Layers data
                        Dim lstPlated As New System.Collections.ObjectModel.Collection(Of String)
                        ' Tool entries are collected first and drawn only after all XML is read.
                        ' The row count decides the panel height, and the summary text needs the
                        ' tool counts.
                        Dim lstNonPlated As New System.Collections.ObjectModel.Collection(Of String)
                        Dim strLayerType As String = ""
                        Dim strCodeNumber As String = ""
                        Dim strDiameter As String = ""
                        Dim strHoleCount As String = ""
                        ' These strings are not cleared between ToolCodes entries, so an entry
                        ' that lacks a child shows the value left by the entry before it.
                        Dim strType As String = ""

                        ' DFMValues holds the per-tool list. The totals and smallest sizes are
                        ' direct children of the rule node itself.
                        For Each xmlDFMRuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes

                            Select Case xmlDFMRuleChildNode.Name
                                Case "DFMValues"
                                    For Each xmlDFMValueChildNode As System.Xml.XmlNode In xmlDFMRuleChildNode.ChildNodes
                                        Select Case xmlDFMValueChildNode.Name
                                            Case "ToolCodes"
                                                Dim intRowY As Integer = lblPlatedToolNumber.Top + lblPlatedToolNumber.Height + 2
                                                Dim lblToolEntryCode As Label
                                                For Each xmlDFMToolCodeNode As System.Xml.XmlNode In xmlDFMValueChildNode.ChildNodes
                                                    'make the label
                                                    lblToolEntryCode = New Label
                                                    lblToolEntryCode.Height = intLabelHeight
                                                    lblToolEntryCode.TextAlign = ContentAlignment.MiddleCenter
                                                    lblToolEntryCode.Top = intRowY + (intRowNumber * (intLabelHeight + 2))

                                                    'Collect the lstPlated and lstNonPlated data
                                                    For Each xmlToolCodeChildNode As System.Xml.XmlNode In xmlDFMToolCodeNode.ChildNodes
                                                        Select Case xmlToolCodeChildNode.Name
                                                            Case "LayerType"
                                                                strLayerType = xmlToolCodeChildNode.InnerText
                                                            Case "ToolCodeNumber"
                                                                strCodeNumber = xmlToolCodeChildNode.InnerText
                                                            Case "ToolDiameter"
                                                                strDiameter = xmlToolCodeChildNode.InnerText
                                                            Case "HoleCount"
                                                                strHoleCount = xmlToolCodeChildNode.InnerText
                                                            Case "ToolType"
                                                                strType = xmlToolCodeChildNode.InnerText
                                                        End Select
                                                    Next

                                                    ' Each tool becomes one "code | diameter | count |
                                                    ' type" string, which is split back into four fields
                                                    ' when drawn.
                                                    Dim strDataLine As String = strCodeNumber & " | " & strDiameter & " | " & strHoleCount & " | " & strType

                                                    ' A tool whose LayerType is neither PlatedDrills nor
                                                    ' NonPlatedDrills is dropped.
                                                    Select Case strLayerType
                                                        Case "PlatedDrills"
                                                            lstPlated.Add(strDataLine)
                                                        Case "NonPlatedDrills"
                                                            lstNonPlated.Add(strDataLine)
                                                    End Select

                                                Next

                                                ' Leaves the DFMValues loop after the first
                                                ' ToolCodes node, so later children of that
                                                ' DFMValues node are not read.
                                                Exit For

                                        End Select
                                    Next

                                Case "TotalPlatedDrillsHoleCount"
                                    ' The text gets its prefix now and is appended to the summary
                                    ' header after the tables are drawn.
                                    strTotalPlatedHoleCount = "Total Hole Qty =  " & xmlDFMRuleChildNode.InnerText

                                Case "SmallestPlatedDrillSize"
                                    strSmallestPlatedTool = "Smallest Tool = " & xmlDFMRuleChildNode.InnerText

                                Case "TotalNonPlatedDrillsHoleCount"
                                    ' Reads lstNonPlated as it stands, so this relies on DFMValues
                                    ' coming before this total among the rule's children. With no
                                    ' nonplated tools collected, the total shows 0 and the
                                    ' smallest size stays blank.
                                    If lstNonPlated.Count = 0 Then
                                        strTotalNonPlatedHoleCount = "Total Hole Qty = 0"
                                    Else
                                        strTotalNonPlatedHoleCount = "Total Hole Qty =  " & xmlDFMRuleChildNode.InnerText
                                    End If

                                Case "SmallestNonPlatedDrillSize"
                                    If lstNonPlated.Count = 0 Then
                                        strSmallestNonPlatedTool = ""
                                    Else
                                        strSmallestNonPlatedTool = "Smallest Tool = " & xmlDFMRuleChildNode.InnerText
                                    End If

                            End Select

                        Next

                        'Now Draw the Data
                        'Get the greater of the two collection counts
                        intTotalRows = Math.Max(lstPlated.Count, lstNonPlated.Count)
                        ' Enough rows for the longer list plus the column header, then the
                        ' 80-pixel summary and a 10-pixel margin. Example: 5 plated and 2
                        ' nonplated tools with an intLabelHeight of 20 give 6 * 22 + 80 + 10 =
                        ' 222.
                        pnlContents.Height = ((intTotalRows + 1) * (intLabelHeight + 2)) + lblPlatedDrills.Height + 10
                        ' Starts at -1 because the loop increments before use, so the first tool
                        ' goes in row 0.
                        intRowNumber = -1

                        For Each strDataItem As String In lstPlated
                            intRowNumber += 1
                            ' Split on the bar and trimmed, so the four fields come back in the
                            ' order they were joined.
                            Dim arrStr() As String = strDataItem.Split("|")
                            strCodeNumber = arrStr(0).Trim
                            strDiameter = arrStr(1).Trim
                            strHoleCount = arrStr(2).Trim
                            strType = arrStr(3).Trim

                            Dim lblPlatedToolNumberValue As New Label
                            lblPlatedToolNumberValue.Left = lblPlatedToolNumber.Left
                            lblPlatedToolNumberValue.Width = lblPlatedToolNumber.Width
                            ' Rows stack down from the bottom of the column header,
                            ' intVerticalDistance apart.
                            lblPlatedToolNumberValue.Top = lblPlatedToolNumber.Top + lblPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblPlatedToolNumberValue.TextAlign = ContentAlignment.MiddleCenter
                            lblPlatedToolNumberValue.Text = strCodeNumber
                            ' Even rows are light gray and odd rows light yellow, so row 0 is
                            ' gray.
                            If intRowNumber Mod 2 = 0 Then
                                lblPlatedToolNumberValue.BackColor = Color.LightGray
                            Else
                                lblPlatedToolNumberValue.BackColor = Color.LightYellow
                            End If
                            lblPlatedToolNumberValue.Parent = pnlContents

                            Dim lblPlatedToolDiameterValue As New Label
                            lblPlatedToolDiameterValue.Left = lblPlatedToolDiameter.Left
                            lblPlatedToolDiameterValue.Width = lblPlatedToolDiameter.Width
                            lblPlatedToolDiameterValue.Top = lblPlatedToolNumber.Top + lblPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblPlatedToolDiameterValue.TextAlign = ContentAlignment.MiddleCenter
                            lblPlatedToolDiameterValue.Text = strDiameter
                            If intRowNumber Mod 2 = 0 Then
                                lblPlatedToolDiameterValue.BackColor = Color.LightGray
                            Else
                                lblPlatedToolDiameterValue.BackColor = Color.LightYellow
                            End If
                            lblPlatedToolDiameterValue.Parent = pnlContents

                            Dim lblPlatedHoleQtyValue As New Label
                            lblPlatedHoleQtyValue.Left = lblPlatedHoleQty.Left
                            lblPlatedHoleQtyValue.Width = lblPlatedHoleQty.Width
                            lblPlatedHoleQtyValue.Top = lblPlatedToolNumber.Top + lblPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblPlatedHoleQtyValue.TextAlign = ContentAlignment.MiddleCenter
                            lblPlatedHoleQtyValue.Text = strHoleCount
                            If intRowNumber Mod 2 = 0 Then
                                lblPlatedHoleQtyValue.BackColor = Color.LightGray
                            Else
                                lblPlatedHoleQtyValue.BackColor = Color.LightYellow
                            End If
                            lblPlatedHoleQtyValue.Parent = pnlContents

                            Dim lblPlatedToolTypeValue As New Label
                            lblPlatedToolTypeValue.Left = lblPlatedToolType.Left
                            lblPlatedToolTypeValue.Width = lblPlatedToolType.Width
                            lblPlatedToolTypeValue.Top = lblPlatedToolNumber.Top + lblPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblPlatedToolTypeValue.TextAlign = ContentAlignment.MiddleCenter
                            lblPlatedToolTypeValue.Text = strType
                            If intRowNumber Mod 2 = 0 Then
                                lblPlatedToolTypeValue.BackColor = Color.LightGray
                            Else
                                lblPlatedToolTypeValue.BackColor = Color.LightYellow
                            End If
                            lblPlatedToolTypeValue.Parent = pnlContents

                        Next

                        ' Reset so the nonplated list also starts at row 0 in its own table.
                        intRowNumber = -1

                        For Each strDataItem As String In lstNonPlated
                            intRowNumber += 1
                            Dim arrStr() As String = strDataItem.Split("|")
                            strCodeNumber = arrStr(0).Trim
                            strDiameter = arrStr(1).Trim
                            strHoleCount = arrStr(2).Trim
                            strType = arrStr(3).Trim

                            Dim lblNonPlatedToolNumberValue As New Label
                            lblNonPlatedToolNumberValue.Left = lblNonPlatedToolNumber.Left
                            lblNonPlatedToolNumberValue.Width = lblNonPlatedToolNumber.Width
                            lblNonPlatedToolNumberValue.Top = lblNonPlatedToolNumber.Top + lblNonPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblNonPlatedToolNumberValue.TextAlign = ContentAlignment.MiddleCenter
                            lblNonPlatedToolNumberValue.Text = strCodeNumber
                            If intRowNumber Mod 2 = 0 Then
                                lblNonPlatedToolNumberValue.BackColor = Color.LightGray
                            Else
                                lblNonPlatedToolNumberValue.BackColor = Color.LightYellow
                            End If
                            lblNonPlatedToolNumberValue.Parent = pnlContents

                            Dim lblNonPlatedToolDiameterValue As New Label
                            lblNonPlatedToolDiameterValue.Left = lblNonPlatedToolDiameter.Left
                            lblNonPlatedToolDiameterValue.Width = lblNonPlatedToolDiameter.Width
                            lblNonPlatedToolDiameterValue.Top = lblNonPlatedToolNumber.Top + lblNonPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblNonPlatedToolDiameterValue.TextAlign = ContentAlignment.MiddleCenter
                            lblNonPlatedToolDiameterValue.Text = strDiameter
                            If intRowNumber Mod 2 = 0 Then
                                lblNonPlatedToolDiameterValue.BackColor = Color.LightGray
                            Else
                                lblNonPlatedToolDiameterValue.BackColor = Color.LightYellow
                            End If
                            lblNonPlatedToolDiameterValue.Parent = pnlContents

                            Dim lblNonPlatedHoleQtyValue As New Label
                            lblNonPlatedHoleQtyValue.Left = lblNonPlatedHoleQty.Left
                            lblNonPlatedHoleQtyValue.Width = lblNonPlatedHoleQty.Width
                            lblNonPlatedHoleQtyValue.Top = lblNonPlatedToolNumber.Top + lblNonPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblNonPlatedHoleQtyValue.TextAlign = ContentAlignment.MiddleCenter
                            lblNonPlatedHoleQtyValue.Text = strHoleCount
                            If intRowNumber Mod 2 = 0 Then
                                lblNonPlatedHoleQtyValue.BackColor = Color.LightGray
                            Else
                                lblNonPlatedHoleQtyValue.BackColor = Color.LightYellow
                            End If
                            lblNonPlatedHoleQtyValue.Parent = pnlContents

                            Dim lblNonPlatedToolTypeValue As New Label
                            lblNonPlatedToolTypeValue.Left = lblNonPlatedToolType.Left
                            lblNonPlatedToolTypeValue.Width = lblNonPlatedToolType.Width
                            lblNonPlatedToolTypeValue.Top = lblNonPlatedToolNumber.Top + lblNonPlatedToolNumber.Height + (intRowNumber * intVerticalDistance)
                            lblNonPlatedToolTypeValue.TextAlign = ContentAlignment.MiddleCenter
                            lblNonPlatedToolTypeValue.Text = strType
                            If intRowNumber Mod 2 = 0 Then
                                lblNonPlatedToolTypeValue.BackColor = Color.LightGray
                            Else
                                lblNonPlatedToolTypeValue.BackColor = Color.LightYellow
                            End If
                            lblNonPlatedToolTypeValue.Parent = pnlContents

                        Next

                        ' The summary header is found again by Name and gets three text rows
                        ' appended: tool count, total hole count and smallest size, such as
                        ' "Number Of Tools = 5".
                        Dim lblPlatedDrillsValue As Label = Nothing
                        For Each ctlPlatedDrills As Control In pnlContents.Controls
                            If ctlPlatedDrills.GetType.Name = "Label" Then
                                lblPlatedDrillsValue = ctlPlatedDrills
                                If lblPlatedDrillsValue.Name = "lblPlatedDrills" Then
                                    lblPlatedDrillsValue.Text = lblPlatedDrillsValue.Text & vbCrLf & _
                                        "Number Of Tools = " & lstPlated.Count.ToString & vbCrLf & _
                                        strTotalPlatedHoleCount & vbCrLf & strSmallestPlatedTool
                                    Exit For
                                End If
                            End If
                        Next

                        ' The same variable is reused for the nonplated header; the appended text
                        ' uses the nonplated count and totals.
                        For Each ctlNonPlatedDrills As Control In pnlContents.Controls
                            If ctlNonPlatedDrills.GetType.Name = "Label" Then
                                lblPlatedDrillsValue = ctlNonPlatedDrills
                                If lblPlatedDrillsValue.Name = "lblNonPlatedDrills" Then
                                    lblPlatedDrillsValue.Text = lblPlatedDrillsValue.Text & vbCrLf & _
                                        "Number Of Tools = " & lstNonPlated.Count.ToString & vbCrLf & _
                                        strTotalNonPlatedHoleCount & vbCrLf & strSmallestNonPlatedTool
                                    Exit For
                                End If
                            End If
                        Next

                    End If

                ' Rout Data draws a fixed table with rows for the board outline, the two internal
                ' rout layers and the totals. Separate columns hold the default and the smallest
                ' tool size.
                Case "Rout Data"
                    pnlContents = GetPanel("pnlRout_Data_Contents")

                    Dim intContentWidth As Integer = pnlContents.Width - intContentsLeft
                    Dim intColumnWidth As Integer = 60
                    Dim strSelectDefaultvsSmallest As String = ""
                    Dim strDefaultToolSize As String = ""
                    Dim strSmallestToolSize As String = ""


                    ' Named so it can be found again at the end, when the tool diameters are
                    ' appended to it.
                    Dim lblRoutSummary As New Label
                    lblRoutSummary.Name = "lblRoutSummary"
                    lblRoutSummary.Left = intContentsLeft
                    ' 600 pixels wide. It covers the 185-wide layer name column and five 80-wide
                    ' columns with 2-pixel gaps, which end at 185 + 5 * 82 = 595.
                    lblRoutSummary.Width = 10 * intColumnWidth
                    lblRoutSummary.Top = 5
                    lblRoutSummary.Text = "Rout Summary"
                    lblRoutSummary.TextAlign = ContentAlignment.MiddleCenter
                    lblRoutSummary.Height = 80
                    lblRoutSummary.BackColor = Color.Crimson
                    lblRoutSummary.ForeColor = Color.Yellow
                    lblRoutSummary.Parent = pnlContents

                    Dim lblRouteLayerName As New Label
                    lblRouteLayerName.BackColor = Color.LightSteelBlue
                    lblRouteLayerName.Left = lblRoutSummary.Left
                    lblRouteLayerName.Width = intColumnWidth + 125
                    ' Column headers are two label heights tall because their captions have two
                    ' text rows.
                    lblRouteLayerName.Height = 2 * intLabelHeight
                    lblRouteLayerName.Text = "Layer Name"
                    lblRouteLayerName.TextAlign = ContentAlignment.MiddleCenter
                    lblRouteLayerName.Top = lblRoutSummary.Top + lblRoutSummary.Height + 2
                    lblRouteLayerName.Parent = pnlContents

                    Dim lblRoutePathCount As New Label
                    lblRoutePathCount.BackColor = Color.LightSteelBlue
                    lblRoutePathCount.Left = lblRouteLayerName.Left + lblRouteLayerName.Width + 2
                    lblRoutePathCount.Width = intColumnWidth + 20
                    lblRoutePathCount.Height = lblRouteLayerName.Height
                    lblRoutePathCount.Text = "Path Count"
                    lblRoutePathCount.TextAlign = ContentAlignment.MiddleCenter
                    lblRoutePathCount.Top = lblRouteLayerName.Top
                    lblRoutePathCount.Parent = pnlContents

                    Dim lblRoutePathDefault As New Label
                    lblRoutePathDefault.BackColor = Color.LightSteelBlue
                    lblRoutePathDefault.Left = lblRoutePathCount.Left + lblRoutePathCount.Width + 2
                    lblRoutePathDefault.Width = intColumnWidth + 20
                    lblRoutePathDefault.Height = lblRouteLayerName.Height
                    lblRoutePathDefault.Text = "Path Length" & vbCrLf & "Default Size"
                    lblRoutePathDefault.TextAlign = ContentAlignment.MiddleCenter
                    lblRoutePathDefault.Top = lblRouteLayerName.Top
                    lblRoutePathDefault.Parent = pnlContents

                    Dim lblRouteWarningsDefault As New Label
                    lblRouteWarningsDefault.BackColor = Color.LightSteelBlue
                    lblRouteWarningsDefault.Left = lblRoutePathDefault.Left + lblRoutePathDefault.Width + 2
                    lblRouteWarningsDefault.Width = intColumnWidth + 20
                    lblRouteWarningsDefault.Height = lblRouteLayerName.Height
                    lblRouteWarningsDefault.Text = "Warnings" & vbCrLf & "Default Size"
                    lblRouteWarningsDefault.TextAlign = ContentAlignment.MiddleCenter
                    lblRouteWarningsDefault.Top = lblRouteLayerName.Top
                    lblRouteWarningsDefault.Parent = pnlContents

                    Dim lblRoutePathSmallest As New Label
                    lblRoutePathSmallest.BackColor = Color.LightSteelBlue
                    lblRoutePathSmallest.Left = lblRouteWarningsDefault.Left + lblRouteWarningsDefault.Width + 2
                    lblRoutePathSmallest.Width = intColumnWidth + 20
                    lblRoutePathSmallest.Height = lblRouteLayerName.Height
                    lblRoutePathSmallest.Text = "Path Length" & vbCrLf & "Smallest Size"
                    lblRoutePathSmallest.TextAlign = ContentAlignment.MiddleCenter
                    lblRoutePathSmallest.Top = lblRouteLayerName.Top
                    lblRoutePathSmallest.Parent = pnlContents

                    Dim lblRouteWarningsSmallest As New Label
                    lblRouteWarningsSmallest.BackColor = Color.LightSteelBlue
                    lblRouteWarningsSmallest.Left = lblRoutePathSmallest.Left + lblRoutePathSmallest.Width + 2
                    lblRouteWarningsSmallest.Width = intColumnWidth + 20
                    lblRouteWarningsSmallest.Height = lblRouteLayerName.Height
                    lblRouteWarningsSmallest.Text = "Warnings" & vbCrLf & "Smallest Size"
                    lblRouteWarningsSmallest.TextAlign = ContentAlignment.MiddleCenter
                    lblRouteWarningsSmallest.Top = lblRouteLayerName.Top
                    lblRouteWarningsSmallest.Parent = pnlContents

                    ' Fixed row captions for the three rout layers and the total row. The data
                    ' labels drawn later copy their Top to land in the right row. These captions
                    ' keep the default Label height, and each sits 2 pixels below the one above.
                    Dim lblBoardOutline As New Label
                    lblBoardOutline.BackColor = Color.LightGray
                    lblBoardOutline.Left = lblRoutSummary.Left
                    lblBoardOutline.Width = lblRouteLayerName.Width
                    lblBoardOutline.Text = "Board Outline"
                    lblBoardOutline.TextAlign = ContentAlignment.MiddleCenter
                    lblBoardOutline.Top = lblRouteLayerName.Top + lblRouteLayerName.Height + 2
                    lblBoardOutline.Parent = pnlContents

                    Dim lblNonPlatedInternalRouts As New Label
                    lblNonPlatedInternalRouts.BackColor = Color.LightYellow
                    lblNonPlatedInternalRouts.Left = lblRoutSummary.Left
                    lblNonPlatedInternalRouts.Width = lblRouteLayerName.Width
                    lblNonPlatedInternalRouts.Text = "Nonplated Internal Routs"
                    lblNonPlatedInternalRouts.TextAlign = ContentAlignment.MiddleCenter
                    lblNonPlatedInternalRouts.Top = lblBoardOutline.Top + lblBoardOutline.Height + 2
                    lblNonPlatedInternalRouts.Parent = pnlContents

                    Dim lblPlatedInternalRouts As New Label
                    lblPlatedInternalRouts.BackColor = Color.LightGray
                    lblPlatedInternalRouts.Left = lblRoutSummary.Left
                    lblPlatedInternalRouts.Width = lblRouteLayerName.Width
                    lblPlatedInternalRouts.Text = "Plated Internal Routs"
                    lblPlatedInternalRouts.TextAlign = ContentAlignment.MiddleCenter
                    lblPlatedInternalRouts.Top = lblNonPlatedInternalRouts.Top + lblNonPlatedInternalRouts.Height + 2
                    lblPlatedInternalRouts.Parent = pnlContents

                    Dim lblRouteTotalLayers As New Label
                    lblRouteTotalLayers.BackColor = Color.Crimson
                    lblRouteTotalLayers.ForeColor = Color.Yellow
                    lblRouteTotalLayers.Left = lblRoutSummary.Left
                    lblRouteTotalLayers.Width = lblRouteLayerName.Width
                    lblRouteTotalLayers.Text = "Total On All Layers"
                    lblRouteTotalLayers.TextAlign = ContentAlignment.MiddleCenter
                    lblRouteTotalLayers.Top = lblPlatedInternalRouts.Top + lblPlatedInternalRouts.Height + 2
                    lblRouteTotalLayers.Parent = pnlContents

                    ' Height allows the 80-pixel summary, six intVerticalDistance steps below it
                    ' and a 15-pixel margin.
                    pnlContents.Height = lblRoutSummary.Height + (6 * intVerticalDistance) + 15

                    'Now get the Rout data
                    '   Format Rout Data
                    Dim strLayerName As String = ""
                    Dim strLayerPathCount As String = ""
                    Dim strPathLength As String = ""
                    Dim strWarnings As String = ""
                    Dim strTotalNumberOfBoardOutlinePaths As String = ""
                    Dim strTotalNumberOfNonPlatedInternalRoutsPaths As String = ""
                    Dim strTotalNumberOfPlatedInternalRoutsPaths As String = ""
                    Dim strTotalBoardOutlinePathLength As String = ""
                    Dim strTotalNonPlatedInternalRoutsPathLength As String = ""
                    Dim strTotalPlatedInternalRoutsPathLength As String = ""

                    Dim strTotalNumberOfBoardOutlineWarnings As String = ""
                    Dim strTotalNumberOfNonPlatedInternalRoutsWarnings As String = ""
                    Dim strTotalNumberOfPlatedInternalRoutsWarnings As String = ""

                    ' Walks Format Rout Data once and fills both the Default and the Smallest
                    ' columns. Which column a value goes to depends on the RoutInfo child being
                    ' read.
                    xmlDFMRuleNode = XMLReportFile.GetDFM_RuleNode(xmlHeaderInfo, "Format Rout Data")
                    If xmlDFMRuleNode IsNot Nothing Then 'Now look for Format Rout Data Misc Info (Default Tool Size)

                        For Each xmlDFM_RuleChildNode As System.Xml.XmlNode In xmlDFMRuleNode.ChildNodes
                            If xmlDFM_RuleChildNode.Name = "DFMValues" Then
                                For Each xmlDFM_RuleValueChildNode As System.Xml.XmlNode In xmlDFM_RuleChildNode.ChildNodes
                                    If xmlDFM_RuleValueChildNode.Name = "RoutInfo" Then
                                        For Each xmlRoutInfoChildNode As System.Xml.XmlNode In xmlDFM_RuleValueChildNode.ChildNodes
                                            Select Case xmlRoutInfoChildNode.Name
                                                Case "ToolInfo_DefaultSize"
                                                    ' Remembered for the children read below. A RoutInfo
                                                    ' child with any other name keeps the earlier
                                                    ' choice.
                                                    strSelectDefaultvsSmallest = "Default"

                                                Case "ToolInfo_SmallestSize"
                                                    strSelectDefaultvsSmallest = "Smallest"

                                            End Select

                                            'Now find the ToolSize node
                                            If xmlRoutInfoChildNode IsNot Nothing Then
                                                For Each xmlToolInfoChildNode As System.Xml.XmlNode In xmlRoutInfoChildNode.ChildNodes
                                                    Select Case xmlToolInfoChildNode.Name
                                                        ' ToolSize feeds the summary header: the default
                                                        ' size comes from ToolInfo_DefaultSize and the
                                                        ' smallest size from ToolInfo_SmallestSize.
                                                        Case "ToolSize"
                                                            Select Case strSelectDefaultvsSmallest
                                                                Case "Default"
                                                                    strDefaultToolSize = xmlToolInfoChildNode.InnerText
                                                                Case "Smallest"
                                                                    strSmallestToolSize = xmlToolInfoChildNode.InnerText
                                                            End Select

                                                        ' Each LayerInfo is drawn as soon as it is read. Its
                                                        ' four values are not cleared first, so a missing
                                                        ' child reuses the value from the LayerInfo before
                                                        ' it.
                                                        Case "LayerInfo"
                                                            'Get all the child node values
                                                            For Each xmlLayerInfoChildNode As System.Xml.XmlNode In xmlToolInfoChildNode.ChildNodes

                                                                Select Case xmlLayerInfoChildNode.Name
                                                                    Case "Name"
                                                                        strLayerName = xmlLayerInfoChildNode.InnerText
                                                                    Case "NumberOfPaths"
                                                                        strLayerPathCount = xmlLayerInfoChildNode.InnerText
                                                                    Case "PathLength"
                                                                        strPathLength = xmlLayerInfoChildNode.InnerText
                                                                    Case "NumberOfWarnings"
                                                                        strWarnings = xmlLayerInfoChildNode.InnerText
                                                                End Select
                                                            Next

                                                            'Now Draw the data for this layer
                                                            For intX As Integer = 0 To 2
                                                                ' Three labels for each layer and tool size: path
                                                                ' count, path length and warnings, each placed in
                                                                ' the row of the layer's caption.
                                                                Dim lblRoute As New Label
                                                                lblRoute.Height = intLabelHeight 'Use the default height
                                                                lblRoute.TextAlign = ContentAlignment.MiddleCenter
                                                                lblRoute.Parent = pnlContents
                                                                ' The layer name picks the row. BoardOutline,
                                                                ' NonPlatedInternalRouts and PlatedInternalRouts
                                                                ' each copy the Top and color of their caption.
                                                                Select Case strLayerName
                                                                    Case "BoardOutline"
                                                                        lblRoute.Top = lblBoardOutline.Top
                                                                        lblRoute.BackColor = lblBoardOutline.BackColor
                                                                    Case "NonPlatedInternalRouts"
                                                                        lblRoute.Top = lblNonPlatedInternalRouts.Top
                                                                        lblRoute.BackColor = lblNonPlatedInternalRouts.BackColor
                                                                    Case "PlatedInternalRouts"
                                                                        lblRoute.Top = lblPlatedInternalRouts.Top
                                                                        lblRoute.BackColor = lblPlatedInternalRouts.BackColor
                                                                End Select

                                                                ' Path count has a single column, so the Default and
                                                                ' Smallest passes each draw a count label at the
                                                                ' same place.
                                                                If intX = 0 Then
                                                                    lblRoute.Left = lblRoutePathCount.Left
                                                                    lblRoute.Width = lblRoutePathCount.Width
                                                                    lblRoute.Text = strLayerPathCount
                                                                End If

                                                                ' The path length goes in the Default or Smallest
                                                                ' column, right-aligned.
                                                                If intX = 1 Then
                                                                    lblRoute.Text = strPathLength
                                                                    Select Case strSelectDefaultvsSmallest
                                                                        Case "Default"
                                                                            lblRoute.Left = lblRoutePathDefault.Left
                                                                            lblRoute.Width = lblRoutePathDefault.Width
                                                                            lblRoute.TextAlign = ContentAlignment.MiddleRight
                                                                        Case "Smallest"
                                                                            lblRoute.Left = lblRoutePathSmallest.Left
                                                                            lblRoute.Width = lblRoutePathSmallest.Width
                                                                            lblRoute.TextAlign = ContentAlignment.MiddleRight
                                                                    End Select
                                                                End If

                                                                ' Warnings go in the Default or Smallest warnings
                                                                ' column, centered.
                                                                If intX = 2 Then
                                                                    lblRoute.Text = strWarnings
                                                                    Select Case strSelectDefaultvsSmallest
                                                                        Case "Default"
                                                                            lblRoute.Left = lblRouteWarningsDefault.Left
                                                                            lblRoute.Width = lblRouteWarningsDefault.Width
                                                                        Case "Smallest"
                                                                            lblRoute.Left = lblRouteWarningsSmallest.Left
                                                                            lblRoute.Width = lblRouteWarningsSmallest.Width
                                                                    End Select
                                                                End If

                                                            Next

                                                        ' Totals are kept by tool size, not by layer.
                                                        ' Default-size totals go into the strTotal strings
                                                        ' named for BoardOutline, and Smallest-size totals
                                                        ' into those named for NonPlatedInternalRouts. The
                                                        ' total row then draws them under the Default and
                                                        ' Smallest columns.
                                                        Case "TotalNumberOfPaths"
                                                            Select Case strSelectDefaultvsSmallest
                                                                Case "Default"
                                                                    strTotalNumberOfBoardOutlinePaths = xmlToolInfoChildNode.InnerText
                                                                Case "Smallest"
                                                                    strTotalNumberOfNonPlatedInternalRoutsPaths = xmlToolInfoChildNode.InnerText
                                                            End Select

                                                        Case "TotalPathLength"
                                                            Select Case strSelectDefaultvsSmallest
                                                                Case "Default"
                                                                    strTotalBoardOutlinePathLength = xmlToolInfoChildNode.InnerText
                                                                Case "Smallest"
                                                                    strTotalNonPlatedInternalRoutsPathLength = xmlToolInfoChildNode.InnerText
                                                            End Select

                                                        Case "TotalNumberOfWarnings"
                                                            Select Case strSelectDefaultvsSmallest
                                                                Case "Default"
                                                                    strTotalNumberOfBoardOutlineWarnings = xmlToolInfoChildNode.InnerText
                                                                Case "Smallest"
                                                                    strTotalNumberOfNonPlatedInternalRoutsWarnings = xmlToolInfoChildNode.InnerText
                                                            End Select
                                                    End Select
                                                Next

                                            End If
                                        Next
                                    End If
                                Next

                                'Now draw the total data
                                Dim lblRouteTotalNumberOfBoardOutlinePaths As New Label
                                ' The total row is drawn once per DFMValues child, after all its
                                ' RoutInfo entries are read, in the crimson row beside the Total
                                ' On All Layers caption.
                                lblRouteTotalNumberOfBoardOutlinePaths.Left = lblRoutePathCount.Left
                                lblRouteTotalNumberOfBoardOutlinePaths.Width = lblRoutePathCount.Width
                                lblRouteTotalNumberOfBoardOutlinePaths.Top = lblRouteTotalLayers.Top
                                lblRouteTotalNumberOfBoardOutlinePaths.Height = intLabelHeight 'Use the default height
                                lblRouteTotalNumberOfBoardOutlinePaths.BackColor = lblRouteTotalLayers.BackColor
                                lblRouteTotalNumberOfBoardOutlinePaths.ForeColor = lblRouteTotalLayers.ForeColor
                                ' CInt needs the default-size total path count to be numeric text.
                                ' If no such total was read, the conversion throws, and nothing in
                                ' this method catches it.
                                lblRouteTotalNumberOfBoardOutlinePaths.Text = CInt(strTotalNumberOfBoardOutlinePaths).ToString
                                lblRouteTotalNumberOfBoardOutlinePaths.TextAlign = ContentAlignment.MiddleCenter
                                lblRouteTotalNumberOfBoardOutlinePaths.Parent = pnlContents

                                Dim lblRouteTotalBoardOutlinePathLength As New Label
                                lblRouteTotalBoardOutlinePathLength.Left = lblRoutePathDefault.Left
                                lblRouteTotalBoardOutlinePathLength.Width = lblRoutePathDefault.Width
                                lblRouteTotalBoardOutlinePathLength.Top = lblRouteTotalLayers.Top
                                lblRouteTotalBoardOutlinePathLength.Height = intLabelHeight
                                lblRouteTotalBoardOutlinePathLength.BackColor = lblRouteTotalLayers.BackColor
                                lblRouteTotalBoardOutlinePathLength.ForeColor = lblRouteTotalLayers.ForeColor
                                lblRouteTotalBoardOutlinePathLength.Text = strTotalBoardOutlinePathLength
                                lblRouteTotalBoardOutlinePathLength.TextAlign = ContentAlignment.MiddleRight
                                lblRouteTotalBoardOutlinePathLength.Parent = pnlContents

                                Dim lblRouteTotalNumberOfBoardOutlineWarnings As New Label
                                lblRouteTotalNumberOfBoardOutlineWarnings.Left = lblRouteWarningsDefault.Left
                                lblRouteTotalNumberOfBoardOutlineWarnings.Width = lblRouteWarningsDefault.Width
                                lblRouteTotalNumberOfBoardOutlineWarnings.Top = lblRouteTotalLayers.Top
                                lblRouteTotalNumberOfBoardOutlineWarnings.Height = intLabelHeight
                                lblRouteTotalNumberOfBoardOutlineWarnings.BackColor = lblRouteTotalLayers.BackColor
                                lblRouteTotalNumberOfBoardOutlineWarnings.ForeColor = lblRouteTotalLayers.ForeColor
                                lblRouteTotalNumberOfBoardOutlineWarnings.Text = strTotalNumberOfBoardOutlineWarnings
                                lblRouteTotalNumberOfBoardOutlineWarnings.TextAlign = ContentAlignment.MiddleCenter
                                lblRouteTotalNumberOfBoardOutlineWarnings.Parent = pnlContents

                                Dim lblRouteTotalNonPlatedInternalRoutsPathLength As New Label
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Left = lblRoutePathSmallest.Left
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Width = lblRoutePathSmallest.Width
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Top = lblRouteTotalLayers.Top
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Height = intLabelHeight
                                lblRouteTotalNonPlatedInternalRoutsPathLength.BackColor = lblRouteTotalLayers.BackColor
                                lblRouteTotalNonPlatedInternalRoutsPathLength.ForeColor = lblRouteTotalLayers.ForeColor
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Text = strTotalNonPlatedInternalRoutsPathLength
                                lblRouteTotalNonPlatedInternalRoutsPathLength.TextAlign = ContentAlignment.MiddleRight
                                lblRouteTotalNonPlatedInternalRoutsPathLength.Parent = pnlContents

                                Dim lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings As New Label
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Left = lblRouteWarningsSmallest.Left
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Width = lblRouteWarningsSmallest.Width
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Top = lblRouteTotalLayers.Top
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Height = intLabelHeight
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.BackColor = lblRouteTotalLayers.BackColor
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.ForeColor = lblRouteTotalLayers.ForeColor
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Text = strTotalNumberOfNonPlatedInternalRoutsWarnings
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.TextAlign = ContentAlignment.MiddleCenter
                                lblRouteTotalNumberOfNonPlatedInternalRoutsWarnings.Parent = pnlContents

                                Dim lblLayerTotalSummary As Label = Nothing

                                ' The summary header is found by Name and gets two text rows
                                ' appended, with the default and the smallest tool diameter.
                                For Each ctlLayerTotalSummary As Control In pnlContents.Controls
                                    If ctlLayerTotalSummary.GetType.Name = "Label" Then
                                        lblLayerTotalSummary = ctlLayerTotalSummary
                                        If lblLayerTotalSummary.Name = "lblRoutSummary" Then
                                            lblLayerTotalSummary.Text = lblLayerTotalSummary.Text & vbCrLf & _
                                                "Default Tool Diameter = " & strDefaultToolSize & vbCrLf & _
                                                "Smallest Tool Diameter = " & strSmallestToolSize
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                        Next
                    End If

                ' DFM Results draws one column per rule set, each listing its items with a colored
                ' result box.
                Case "DFM Results"
                    pnlContents = GetPanel("pnlDFM_Results_Contents")

                    Dim intContentsWidth As Integer = pnlContents.Width - intContentsLeft   'Hold the width of the contents panel
                    ' Default column width, replaced below when at least one rule set exists.
                    Dim intColumnWidth As Integer = 150
                    Dim intResultIndex As Integer = 0
                    Dim intTotalColumns As Integer = 0
                    intRowNumber = 0
                    ' Largest number of rows in any rule set column. The panel height is set from
                    ' it at the end as 40 + intMaxRowNumber * (intLabelHeight + 2).
                    Dim intMaxRowNumber As Integer = 0
                    Dim strDFMRuleSetName As String = ""
                    Dim strPrevDFM_RuleSetName As String = ""
                    Dim strDFM_RuleSetResult As String = ""
                    ' Parallel lists in the same order: strRuleSetNames holds each column's rule
                    ' set name and intRowsPerRuleSet how many results belong to it.
                    Dim intRowsPerRuleSet As New System.Collections.ObjectModel.Collection(Of Integer)
                    Dim strRuleSetNames As New System.Collections.ObjectModel.Collection(Of String)

                    ' The first pass groups cstrDFMRuleSetResults, whose entries read "rule set |
                    ' item | result", into columns of consecutive entries that share a rule set.
                    ' Example: Std, Std, Adv gives names Std and Adv with 2 and 1 rows and an
                    ' intMaxRowNumber of 2. Grouping is by runs, so a rule set that reappears
                    ' after another one becomes a second column.
                    For intResultIndex = 0 To cstrDFMRuleSetResults.Count - 1
                        Dim strData() As String = cstrDFMRuleSetResults.Item(intResultIndex).Split("|")
                        strDFMRuleSetName = strData(0).Trim
                        If strDFMRuleSetName <> strPrevDFM_RuleSetName Then
                            'This is a new ruleset name
                            If intResultIndex <> 0 Then
                                ' A new name closes the previous run by storing its row count. The
                                ' first entry has no earlier run to close.
                                intRowsPerRuleSet.Add(intRowNumber)
                            End If
                            strPrevDFM_RuleSetName = strDFMRuleSetName
                            strRuleSetNames.Add(strPrevDFM_RuleSetName)
                            intRowNumber = 1
                        Else
                            intRowNumber += 1
                        End If
                        If intRowNumber > intMaxRowNumber Then intMaxRowNumber = intRowNumber

                        ' The last entry closes the final run. With a single entry, that entry
                        ' both opens and closes the run, storing 1.
                        If intResultIndex = cstrDFMRuleSetResults.Count - 1 Then
                            intRowsPerRuleSet.Add(intRowNumber)
                        End If
                    Next

                    intTotalColumns = strRuleSetNames.Count
                    ' The usable width is split between the columns, then two pixels per column
                    ' are taken off. Example: panel width 900, intContentsLeft 10, three rule
                    ' sets. 890 \ 3 = 296, minus 6 gives 290, so the columns start 292 apart. An
                    ' empty cstrDFMRuleSetResults (no analysis run yet) leaves intTotalColumns at 0:
                    ' no column is drawn and the panel is 40 high.
                    If intTotalColumns <> 0 Then intColumnWidth = (((pnlContents.Width - intContentsLeft) \ intTotalColumns)) - (intTotalColumns * 2)

                    Dim intY As Integer = 0

                    ' One purple heading per column, each 30 high at a Top of 5. After the loop
                    ' intY is 5 + 30 + 2 = 37, where the result rows begin.
                    For intColumnNumber = 0 To intTotalColumns - 1
                        'Draw the DFM Ruleset name
                        strPrevDFM_RuleSetName = strRuleSetNames.Item(intColumnNumber)
                        Dim lblDFMRuleSetName As New Label
                        lblDFMRuleSetName.Name = "lblDFMRuleSetNameHeader_" & intColumnNumber.ToString
                        ' Columns step by intColumnWidth + 2.
                        lblDFMRuleSetName.Left = intContentsLeft + ((intColumnWidth + 2) * intColumnNumber)
                        lblDFMRuleSetName.Width = intColumnWidth
                        lblDFMRuleSetName.Top = 5
                        lblDFMRuleSetName.Text = strPrevDFM_RuleSetName & " Rule Set"
                        lblDFMRuleSetName.TextAlign = ContentAlignment.MiddleCenter
                        lblDFMRuleSetName.Height = 30
                        lblDFMRuleSetName.BackColor = Color.Purple
                        lblDFMRuleSetName.ForeColor = Color.Yellow
                        lblDFMRuleSetName.Parent = pnlContents

                        intY = lblDFMRuleSetName.Top + lblDFMRuleSetName.Height + 2

                    Next

                    ' The second pass walks cstrDFMRuleSetResults again from the start and takes
                    ' intRowsPerRuleSet(column) entries for each column. It depends on the same
                    ' order that the first pass grouped.
                    intResultIndex = 0
                    Dim intRowsInRuleSet As Integer = 0
                    Dim intYStart As Integer = intY
                    For intColumnNumber = 0 To intTotalColumns - 1
                        intY = intYStart
                        intRowsInRuleSet = intRowsPerRuleSet.Item(intColumnNumber)
                        For intRowNumber = 1 To intRowsInRuleSet
                            'Now get the Layer Name
                            Dim strData() As String = cstrDFMRuleSetResults(intResultIndex).Split("|")
                            ' Field 1 is the item name shown at the left of the row;
                            ' strPrevDFM_RuleSetName is reused to hold it.
                            strPrevDFM_RuleSetName = strData(1).Trim
                            strDFM_RuleSetResult = strData(2).Trim

                            Dim lblDFMRuleSetName As New Label
                            lblDFMRuleSetName.Name = "lblDFMRuleSetName_" & intColumnNumber.ToString
                            lblDFMRuleSetName.Left = intContentsLeft + ((intColumnWidth + 2) * intColumnNumber)
                            ' Each row splits the column: the name takes intColumnWidth - 60, then
                            ' comes a 2-pixel gap and the 56-wide result box. With a 290 column
                            ' that is 230 + 2 + 56 = 288.
                            lblDFMRuleSetName.Width = intColumnWidth - 60
                            lblDFMRuleSetName.Top = intY
                            lblDFMRuleSetName.Text = strPrevDFM_RuleSetName
                            lblDFMRuleSetName.TextAlign = ContentAlignment.MiddleRight
                            lblDFMRuleSetName.Height = intLabelHeight
                            lblDFMRuleSetName.BackColor = Color.LightSteelBlue
                            lblDFMRuleSetName.ForeColor = Color.Black
                            lblDFMRuleSetName.Parent = pnlContents

                            Dim lblDFMRuleSetResultValue As New Label
                            lblDFMRuleSetResultValue.Name = "lblDFMRuleSetName Result_" & intColumnNumber.ToString
                            lblDFMRuleSetResultValue.Left = lblDFMRuleSetName.Left + lblDFMRuleSetName.Width + 2
                            lblDFMRuleSetResultValue.Width = 56
                            lblDFMRuleSetResultValue.Top = intY
                            lblDFMRuleSetResultValue.Height = intLabelHeight
                            lblDFMRuleSetResultValue.Text = strDFM_RuleSetResult
                            lblDFMRuleSetResultValue.TextAlign = ContentAlignment.MiddleCenter

                            ' OK, Error and Warning get green, red and yellow. Any other result
                            ' text keeps the default Label colors.
                            Select Case strDFM_RuleSetResult
                                Case "OK"
                                    lblDFMRuleSetResultValue.BackColor = Color.DarkGreen
                                    lblDFMRuleSetResultValue.ForeColor = Color.Yellow
                                Case "Error"
                                    lblDFMRuleSetResultValue.BackColor = Color.Red
                                    lblDFMRuleSetResultValue.ForeColor = Color.White
                                Case "Warning"
                                    lblDFMRuleSetResultValue.BackColor = Color.Yellow
                                    lblDFMRuleSetResultValue.ForeColor = Color.Black
                            End Select
                            lblDFMRuleSetResultValue.Parent = pnlContents

                            ' Rows step by intLabelHeight + 2, and intResultIndex moves on to the
                            ' next entry.
                            intY = intY + intLabelHeight + 2
                            intResultIndex += 1
                        Next
                    Next

                    'Now set the size of the panel
                    pnlContents.Height = 40 + (intMaxRowNumber * (intLabelHeight + 2))

            End Select
        Next
    End Sub


End Class
