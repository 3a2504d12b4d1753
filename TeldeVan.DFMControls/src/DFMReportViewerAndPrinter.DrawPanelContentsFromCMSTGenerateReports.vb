' Builds the body of a report viewer form from one XML report string. The string is parsed once,
' then each name in cstrSectionNames picks a branch that gets that section's panel through
' GetPanel, creates title and value labels or picture boxes on it, fills them from nodes found
' with XMLReportFile.GetXMLNode, and resizes the panel to fit. The branches share the parsed
' document, the pnlContents variable and the class fields intRowNumber and imgImage. Layout is
' arithmetic on intContentsLeft, intLabelHeight and intVerticalDistance. Many labels take their
' position from labels created earlier, so the order of creation inside a branch matters.
Imports System.IO
Imports System.Xml

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

#Region "CMST"
    ''' <summary>
    ''' Runs the section loop once per call, in the order of cstrSectionNames. A name that matches
    ''' no Case shows an error box but does not stop the loop. The method reads m_XMLString,
    ''' BitmapFileNames, ciDFMRuleSetCulture and the layout fields, and it writes the fields
    ''' intRowNumber and imgImage as well as the panels' Controls collections.
    ''' </summary>
    Private Sub DrawPanelContentsFromCMSTGenerateReports()
        Dim objXMLDoc = New XmlDocument()
        ' Clearing the resolver stops LoadXml from fetching any external DTD or entity that the
        ' report string points to, so everything drawn below comes from the string itself.
        objXMLDoc.XmlResolver = Nothing
        Try
            ' A parse failure is only shown in a message box. The method does not return here, and
            ' every section below still runs its lookups against this same document object.
            objXMLDoc.LoadXml(m_XMLString)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
        ' Every branch shares this variable and assigns it from GetPanel before adding controls,
        ' so each section draws into its own panel and not into the one used by the previous
        ' section.
        Dim pnlContents As Panel = Nothing
        '----- Populate panels pnlMainList
        For Each sstrSectionName As String In cstrSectionNames

            ' Section names are compared exactly and with case. A name added to cstrSectionNames
            ' needs its own Case here, or it falls through to the alert at the end of the Select.
            Select Case sstrSectionName

                ' The header lays out two rows of title/value pairs, each 170 px wide with 2 px
                ' gutters. Titles sit at Top 0 and 2 × intVerticalDistance, and each value sits
                ' one intVerticalDistance below its title. The first row holds vendor and rule
                ' set, the second the three version values. With intContentsLeft = 10, the columns
                ' start at x = 10, 182 and 354.
                Case "Header Information"
                    '------------------------- Start of Header Information-----------------------
                    pnlContents = GetPanel("pnlHeader_Information_Contents")
                    ' ----------- SelectedPCBVendor
                    Dim lblSelectedPCBVendorTitle = New Label
                    ' This first title is the anchor for the whole header grid. Every other header
                    ' label copies or steps from its Left, Top or Width, so changing its width of
                    ' 170 moves and resizes the whole section.
                    With lblSelectedPCBVendorTitle
                        .Left = intContentsLeft
                        .Top = 0
                        .Width = 170
                        .Height = intLabelHeight
                        .Text = "Selected PCB Vendor"
                        .TextAlign = ContentAlignment.BottomLeft
                        ' Setting Parent is what attaches the label to the panel and puts it in
                        ' the panel's Controls collection. A label without a parent is created but
                        ' never shown.
                        .Parent = pnlContents
                    End With
                    Dim lblSelectedPCBVendor = New Label
                    With lblSelectedPCBVendor
                        .Left = lblSelectedPCBVendorTitle.Left
                        ' Value labels stay blank until the XML lookups further down fill them. A
                        ' missing node leaves an empty shaded box in place rather than removing
                        ' the field from the layout.
                        .Top = lblSelectedPCBVendorTitle.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- DFM Rules Set
                    Dim lblSelectedDFMRuleSetTitle = New Label
                    With lblSelectedDFMRuleSetTitle
                        ' Title width plus 2 places this column 172 px to the right of the first,
                        ' leaving a 2 px gutter. Each later column in this section repeats that
                        ' same step from its left neighbour.
                        .Left = lblSelectedPCBVendorTitle.Left + lblSelectedPCBVendorTitle.Width + 2
                        .Top = lblSelectedPCBVendorTitle.Top
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .Text = "Selected DFM Rule Set"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSelectedDFMRuleSet = New Label
                    With lblSelectedDFMRuleSet
                        .Left = lblSelectedDFMRuleSetTitle.Left
                        .Top = lblSelectedDFMRuleSetTitle.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- SmartDFMversion
                    Dim lblSmartDMFVersionTitle = New Label
                    With lblSmartDMFVersionTitle
                        .Left = lblSelectedPCBVendorTitle.Left
                        ' Anchoring to the rule-set value label puts this second title row at 2 ×
                        ' intVerticalDistance. The whole row follows automatically if the first
                        ' row's spacing changes.
                        .Top = lblSelectedDFMRuleSet.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .Text = "Smart DFM Version"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSmartDMFVersion = New Label
                    With lblSmartDMFVersion
                        .Left = lblSmartDMFVersionTitle.Left
                        .Top = lblSmartDMFVersionTitle.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- ControlDLLVersion
                    Dim lblDFMControlsDLLVersionTitle = New Label
                    With lblDFMControlsDLLVersionTitle
                        ' The DLL version column steps 172 px right of the Smart DFM Version title
                        ' and copies that title's Top, so the three second-row titles line up.
                        .Left = lblSmartDMFVersionTitle.Left + lblSmartDMFVersionTitle.Width + 2
                        .Top = lblSmartDMFVersionTitle.Top
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .Text = "DFMControls.dll Version"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblDFMControlsDLLVersion = New Label
                    With lblDFMControlsDLLVersion
                        .Left = lblDFMControlsDLLVersionTitle.Left
                        .Top = lblDFMControlsDLLVersionTitle.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- FormsDLLVersion
                    Dim lblFormsDLLVersionTitle = New Label
                    With lblFormsDLLVersionTitle
                        ' The third column steps from the second column's title and lands at
                        ' intContentsLeft + 344. Its Top also comes from the Smart DFM Version
                        ' title, so all three titles share one baseline.
                        .Left = lblDFMControlsDLLVersionTitle.Left + lblDFMControlsDLLVersionTitle.Width + 2
                        .Top = lblSmartDMFVersionTitle.Top
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .Text = "Forms.dll Version"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblFormsDLLVersion = New Label
                    With lblFormsDLLVersion
                        .Left = lblFormsDLLVersionTitle.Left
                        .Top = lblFormsDLLVersionTitle.Top + intVerticalDistance
                        .Width = lblSelectedPCBVendorTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    '  -----   Get version info from the report files
                    Dim xmlnodeVersionInfo As XmlNode
                    ' Each lookup passes a node name to GetXMLNode. The check below treats a
                    ' returned DocumentElement as "not found", so only a node other than the root
                    ' is read. When the check fails, the labels keep their empty text.
                    xmlnodeVersionInfo = XMLReportFile.GetXMLNode(objXMLDoc, "VersionInfo")
                    If Not xmlnodeVersionInfo Is objXMLDoc.DocumentElement Then
                        ' A VersionInfo node with no children leaves all three version boxes
                        ' blank, and nothing else happens.
                        If xmlnodeVersionInfo.HasChildNodes Then
                            For Each xmlnodeVersionChild As XmlNode In xmlnodeVersionInfo.ChildNodes
                                ' Child element names are compared exactly, and names not listed
                                ' are skipped. If a name appears more than once, the text of the
                                ' last occurrence is what the label ends up showing.
                                Select Case xmlnodeVersionChild.Name
                                    Case "ViewMasterEZ_VersionNumber"
                                        ' InnerText joins the text of all descendants, so a child
                                        ' that carries nested markup shows its combined text in
                                        ' the box.
                                        lblSmartDMFVersion.Text = xmlnodeVersionChild.InnerText
                                    Case "TeldeVan.DFMControls.dll_VersionNumber"
                                        lblDFMControlsDLLVersion.Text = xmlnodeVersionChild.InnerText
                                    Case "TeldeVan.Forms.dll_VersionNumber"
                                        lblFormsDLLVersion.Text = xmlnodeVersionChild.InnerText
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    Dim xmlnodePCBVendorDetails As XmlNode
                    ' Vendor and rule set come from a separate node from the version data. Either
                    ' node can be missing without affecting the labels the other one fills.
                    xmlnodePCBVendorDetails = XMLReportFile.GetXMLNode(objXMLDoc, "PCB_Vendor_Details")
                    If Not xmlnodePCBVendorDetails Is objXMLDoc.DocumentElement Then
                        If xmlnodePCBVendorDetails.HasChildNodes Then
                            For Each xmlnodePCBVendorDetailsChild As XmlNode In xmlnodePCBVendorDetails.ChildNodes
                                Select Case xmlnodePCBVendorDetailsChild.Name
                                    Case "SelectedPCBVendor"
                                        lblSelectedPCBVendor.Text = xmlnodePCBVendorDetailsChild.InnerText
                                    Case "SelectedDFMRuleSet"
                                        lblSelectedDFMRuleSet.Text = xmlnodePCBVendorDetailsChild.InnerText
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    ' The height covers four label rows with 2 px between them plus a 5 px margin.
                    ' With intLabelHeight = 20 that is 4 × 22 + 5 = 93 px. It is set after all
                    ' header labels have been created and does not use intVerticalDistance.
                    pnlContents.Height = 4 * (intLabelHeight + 2) + 5


                    '------------------------- End of Header Information-----------------------

                Case "General PCB Info"
                    '------------------------- Start of General_PCB_Info-----------------------
                    pnlContents = GetPanel("pnlGeneral_PCB_Info_Contents")
                    ' This section uses a fixed height of 160 px, set before any label exists. The
                    ' other sections size their panels after drawing. All three title/value row
                    ' pairs, at 0, 2 and 4 × intVerticalDistance, are laid out inside this fixed
                    ' height.
                    pnlContents.Height = 160

                    ' ----------- Selected Spec
                    Dim lblSelectedSpecTitle = New Label
                    ' The layout is four 120 px columns with 2 px gutters, at intContentsLeft + 0,
                    ' 122, 244 and 366. The first row holds spec, thickness, copper weight and
                    ' surface finish. The second holds layers, width, height and area. The third
                    ' holds the silk screen and solder mask values for each side, using the first
                    ' four columns.
                    With lblSelectedSpecTitle
                        .Left = intContentsLeft
                        .Top = 0
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "Selected Spec"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSelectedSpec = New Label
                    With lblSelectedSpec
                        .Left = lblSelectedSpecTitle.Left
                        .Top = lblSelectedSpecTitle.Top + intVerticalDistance
                        .Width = lblSelectedSpecTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Board Thickness
                    Dim lblBoardThicknessTitle = New Label
                    With lblBoardThicknessTitle
                        ' This left is computed from intContentsLeft and the spec title's width
                        ' rather than the spec title's Left. The result is the same because the
                        ' spec title sits at intContentsLeft.
                        .Left = intContentsLeft + lblSelectedSpecTitle.Width + 2
                        .Top = 0
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "Board Thickness"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblBoardThickness = New Label
                    With lblBoardThickness
                        .Left = lblBoardThicknessTitle.Left
                        .Top = lblBoardThicknessTitle.Top + intVerticalDistance
                        .Width = lblBoardThicknessTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Copper Weight
                    Dim lblCopperWeightTitle = New Label
                    With lblCopperWeightTitle
                        .Left = lblBoardThicknessTitle.Left + lblBoardThicknessTitle.Width + 2
                        .Top = 0
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "Copper Weight"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblCopperWeight = New Label
                    With lblCopperWeight
                        .Left = lblCopperWeightTitle.Left
                        .Top = lblCopperWeightTitle.Top + intVerticalDistance
                        .Width = lblCopperWeightTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Surface Finish
                    Dim lblSurfaceFinishTitle = New Label
                    With lblSurfaceFinishTitle
                        ' Stepping from the copper weight value instead of its title gives the
                        ' same x, 366 px past intContentsLeft, because a value label copies its
                        ' title's Left and Width.
                        .Left = lblCopperWeight.Left + lblCopperWeight.Width + 2
                        .Top = 0
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "Surface Finish"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSurfaceFinish = New Label
                    With lblSurfaceFinish
                        .Left = lblSurfaceFinishTitle.Left
                        .Top = lblSurfaceFinishTitle.Top + intVerticalDistance
                        .Width = lblSurfaceFinishTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Number of Board Layers
                    Dim lblNumberOfBoardLayersTitle = New Label
                    With lblNumberOfBoardLayersTitle
                        .Left = lblSelectedSpecTitle.Left
                        ' The second title row sits two intVerticalDistance steps below the first,
                        ' so each title/value pair takes up two steps.
                        .Top = 2 * intVerticalDistance
                        .Width = lblSelectedSpecTitle.Width
                        .Height = intLabelHeight
                        .Text = "Number of Layers"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblNumberOfBoardLayers = New Label
                    With lblNumberOfBoardLayers
                        .Left = lblNumberOfBoardLayersTitle.Left
                        .Top = lblNumberOfBoardLayersTitle.Top + intVerticalDistance
                        .Width = lblNumberOfBoardLayersTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Board Width
                    Dim lblBoardWidthTitle = New Label
                    With lblBoardWidthTitle
                        ' Board width, height and area each step 122 px from their left neighbour
                        ' and copy the layers title's Top and Width, so the second row mirrors the
                        ' first row's column positions.
                        .Left = lblNumberOfBoardLayersTitle.Left + lblNumberOfBoardLayersTitle.Width + 2
                        .Top = lblNumberOfBoardLayersTitle.Top
                        .Width = lblNumberOfBoardLayersTitle.Width
                        .Height = intLabelHeight
                        .Text = "Board Width"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblBoardWidth = New Label
                    With lblBoardWidth
                        .Left = lblBoardWidthTitle.Left
                        .Top = lblBoardWidthTitle.Top + intVerticalDistance
                        .Width = lblBoardWidthTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Board Height
                    Dim lblBoardHeightTitle = New Label
                    With lblBoardHeightTitle
                        .Left = lblBoardWidthTitle.Left + lblBoardWidthTitle.Width + 2
                        .Top = lblNumberOfBoardLayersTitle.Top
                        .Width = lblNumberOfBoardLayersTitle.Width
                        .Height = intLabelHeight
                        .Text = "Board Height"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblBoardHeight = New Label
                    With lblBoardHeight
                        .Left = lblBoardHeightTitle.Left
                        .Top = lblBoardHeightTitle.Top + intVerticalDistance
                        .Width = lblBoardHeightTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- Board Area
                    Dim lblBoardAreaTitle = New Label
                    With lblBoardAreaTitle
                        .Left = lblBoardHeightTitle.Left + lblBoardHeightTitle.Width + 2
                        .Top = lblNumberOfBoardLayersTitle.Top
                        .Width = lblNumberOfBoardLayersTitle.Width
                        .Height = intLabelHeight
                        .Text = "Board Area"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblBoardArea = New Label
                    With lblBoardArea
                        .Left = lblBoardAreaTitle.Left
                        .Top = lblBoardAreaTitle.Top + intVerticalDistance
                        .Width = lblBoardAreaTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- SilkScreenTop
                    Dim lblSilkScreenTopTitle = New Label
                    With lblSilkScreenTopTitle
                        .Left = intContentsLeft
                        ' The third title row is at 4 × intVerticalDistance, and its values land
                        ' at 5 × intVerticalDistance.
                        .Top = 4 * intVerticalDistance
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "SilkScreen Top"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSilkScreenTop = New Label
                    With lblSilkScreenTop
                        .Left = lblSilkScreenTopTitle.Left
                        .Top = lblSilkScreenTopTitle.Top + intVerticalDistance
                        .Width = lblSilkScreenTopTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    ' ----------- SilkScreenBottom
                    Dim lblSilkScreenBottomTitle = New Label
                    With lblSilkScreenBottomTitle
                        ' Silk screen bottom and the two solder mask titles take the same 122 px
                        ' steps, so the third row reuses the first three columns plus the fourth.
                        .Left = intContentsLeft + lblSilkScreenTopTitle.Width + 2
                        .Top = lblSilkScreenTopTitle.Top
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "SilkScreen Bottom"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSilkScreenBottom = New Label
                    With lblSilkScreenBottom
                        .Left = lblSilkScreenBottomTitle.Left
                        .Top = lblSilkScreenBottomTitle.Top + intVerticalDistance
                        .Width = lblSilkScreenBottomTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With
                    ' ----------- SolderMaskTop
                    Dim lblSolderMaskTopTitle = New Label
                    With lblSolderMaskTopTitle
                        .Left = lblSilkScreenBottomTitle.Left + lblSilkScreenBottomTitle.Width + 2
                        .Top = lblSilkScreenTopTitle.Top
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "SolderMask Top"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSolderMaskTop = New Label
                    With lblSolderMaskTop
                        .Left = lblSolderMaskTopTitle.Left
                        .Top = lblSolderMaskTopTitle.Top + intVerticalDistance
                        .Width = lblSolderMaskTopTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With
                    ' ----------- SolderMaskBottom
                    Dim lblSolderMaskBottomTitle = New Label
                    With lblSolderMaskBottomTitle
                        .Left = lblSolderMaskTopTitle.Left + lblSolderMaskTopTitle.Width + 2
                        .Top = lblSilkScreenTopTitle.Top
                        .Width = 120
                        .Height = intLabelHeight
                        .Text = "SolderMask Bottom"
                        .TextAlign = ContentAlignment.BottomLeft
                        .Parent = pnlContents
                    End With
                    Dim lblSolderMaskBottom = New Label
                    With lblSolderMaskBottom
                        .Left = lblSolderMaskBottomTitle.Left
                        .Top = lblSolderMaskBottomTitle.Top + intVerticalDistance
                        .Width = lblSolderMaskBottomTitle.Width
                        .Height = intLabelHeight
                        .BackColor = clrBackColor_OddRow
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Parent = pnlContents
                    End With

                    '  -----   Get DFMrules, Select Specs rule from the report
                    Dim xmlnodeSelectSpecs As XmlNode
                    ' The selected spec is read from its own rule node. The path string names the
                    ' DFMRules parent and the rule, separated by a comma, which is the form every
                    ' rule lookup in this method passes to GetXMLNode.
                    xmlnodeSelectSpecs = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Select_Specs")
                    If Not xmlnodeSelectSpecs Is objXMLDoc.DocumentElement Then
                        If xmlnodeSelectSpecs.HasChildNodes Then
                            For Each xmlnodeSelectSpecChild As XmlNode In xmlnodeSelectSpecs.ChildNodes
                                Select Case xmlnodeSelectSpecChild.Name
                                    Case "SelectedSpec"
                                        lblSelectedSpec.Text = xmlnodeSelectSpecChild.InnerText
                                        ' Exit For stops at the first SelectedSpec child, so a
                                        ' duplicate later in the node is ignored. In the other
                                        ' lookups of this method, the last duplicate wins instead.
                                        Exit For
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    '  -----   Get DFMrules, General_PCB_Info rule from the report
                    Dim xmlnodeGeneral_PCB_Info As XmlNode
                    ' Eight of the twelve value labels in this section are filled from this one
                    ' rule node. Each child name maps to exactly one label, and unknown children
                    ' are ignored.
                    xmlnodeGeneral_PCB_Info = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, General_PCB_Info")
                    If Not xmlnodeGeneral_PCB_Info Is objXMLDoc.DocumentElement Then
                        If xmlnodeGeneral_PCB_Info.HasChildNodes Then
                            For Each xmlnodeGeneral_PCB_InfoChild As XmlNode In xmlnodeGeneral_PCB_Info.ChildNodes
                                Select Case xmlnodeGeneral_PCB_InfoChild.Name
                                    Case "BoardThickness"
                                        lblBoardThickness.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    ' Pages that give inner and outer copper apart are shown by the outer weight.
                                    Case "CopperWeight", "CopperWeight_Outer"
                                        lblCopperWeight.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "NumberOfBoardLayers"
                                        lblNumberOfBoardLayers.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "SurfaceFinish"
                                        lblSurfaceFinish.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "SilkScreenColorTop"
                                        lblSilkScreenTop.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "SilkScreenColorBottom"
                                        lblSilkScreenBottom.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "SolderMaskTop"
                                        lblSolderMaskTop.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                    Case "SolderMaskBottom"
                                        lblSolderMaskBottom.Text = xmlnodeGeneral_PCB_InfoChild.InnerText
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    '  -----   Get DFMrules, Board_Dimensions rule from the report
                    Dim xmlnodeBoardDimensions As XmlNode
                    ' Width, height and area are read from Board_Dimensions. The stack-up branch
                    ' reads the same node again for its W, H and A boxes, so that node feeds two
                    ' sections.
                    xmlnodeBoardDimensions = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Board_Dimensions")
                    If Not xmlnodeBoardDimensions Is objXMLDoc.DocumentElement Then
                        If xmlnodeBoardDimensions.HasChildNodes Then
                            For Each xmlnodeBoardDimensionsChild As XmlNode In xmlnodeBoardDimensions.ChildNodes
                                Select Case xmlnodeBoardDimensionsChild.Name
                                    Case "BoardWidth"
                                        lblBoardWidth.Text = xmlnodeBoardDimensionsChild.InnerText
                                    Case "BoardHeight"
                                        lblBoardHeight.Text = xmlnodeBoardDimensionsChild.InnerText
                                    Case "BoardArea"
                                        lblBoardArea.Text = xmlnodeBoardDimensionsChild.InnerText
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If


                    '------------------------- End of General_PCB_Info-----------------------

                Case "Graphic Sketch"
                    '------------------------- Start of Graphic_Sketch-----------------------
                    pnlContents = GetPanel("pnlGraphic_Sketch_Contents")
                    ' AutoScroll lets the panel show scroll bars when the picture boxes reach past
                    ' its visible area.
                    pnlContents.AutoScroll = True
                    '  -----  The working width is the width of the panel less
                    '  -----  the left column space. Next, determine the number 
                    '  -----  of bitmaps to place in the panel.
                    If BitmapFileNames.Count <> 0 Then
                        ' With no bitmap files this whole block is skipped. The panel is then left
                        ' empty and keeps whatever height it already had.
                        Dim MaxBitmaps As Integer = BitmapFileNames.Count
                        '  -----  Divide the image into two columns with enough 
                        '  -----  vertical space to view detail comfortably.
                        Dim NumberOfColumns As Integer = 4
                        ' Only the width drives the layout. Image heights follow from each image's
                        ' aspect ratio once it is scaled to the column width.
                        Dim WorkingWidth As Integer = pnlContents.Width - intContentsLeft
                        Dim WorkingHeight As Integer = pnlContents.Height


                        Dim BitmapFileName As String = ""
                        Dim BitmapOriginalWidth As Integer = 0
                        Dim BitmapOriginalHeight As Integer = 0
                        Dim BitmapNewWidth As Integer = 0
                        Dim ScaleFactor As Double = 0.0
                        Dim ColNumber As Integer = 0
                        ' LastRow starts at -1 so that the first image always counts as a new row
                        ' and is placed in column 0.
                        Dim LastRow As Integer = -1
                        Dim RowNumber As Integer = 0
                        Dim BitmapNewPixelHeight As Integer

                        ' ----- Determine NumberOfColumns
                        Select Case MaxBitmaps
                            ' One image gets the full working width, while two or more share two
                            ' columns. The initial NumberOfColumns value of 4 is therefore always
                            ' replaced before use.
                            Case 1
                                NumberOfColumns = 1
                            Case 2
                                NumberOfColumns = 2
                            Case Else
                                NumberOfColumns = 2
                        End Select

                        '  -----  Determine width and height after scaling by stretching
                        '  -----  larger images down to width pnlContents.Width
                        '  -----  A 10 pixel buffer is allowed between columns
                        Dim ScaledWidth As Integer = (WorkingWidth - (NumberOfColumns - 1) * 10) \ NumberOfColumns

                        ' ScaledWidth, computed just above, takes a 10 px gutter per gap between
                        ' columns and divides what remains. For example, a 780 px working width
                        ' with two columns gives (780 − 10) \ 2 = 385 px per image.
                        Dim imgFileStream As Stream
                        ' The first pass opens every file only to measure it. It keeps the
                        ' greatest height any image reaches when scaled to ScaledWidth, so every
                        ' cell in the grid can be given that same height.
                        For iBitmap As Integer = 0 To BitmapFileNames.Count - 1
                            BitmapFileName = BitmapFileNames.Item(iBitmap)
                            ' FileMode.Open needs each listed file to exist. An exception from
                            ' opening or decoding a file is not caught in this method and leaves
                            ' it.
                            imgFileStream = New FileStream(BitmapFileName, FileMode.Open)
                            ' imgImage is a class field rather than a local, so each image read
                            ' here replaces whatever that field held before.
                            imgImage = Image.FromStream(imgFileStream)
                            imgFileStream.Close()
                            BitmapOriginalWidth = imgImage.Width
                            BitmapOriginalHeight = imgImage.Height
                            '            '  ----- Scale image to fit in the box
                            ScaleFactor = CType(ScaledWidth, Double) / CType(BitmapOriginalWidth, Double)
                            BitmapNewPixelHeight = CInt(ScaleFactor * CType(BitmapOriginalHeight, Double))
                            ' BitmapNewWidth holds the largest scaled height seen so far, whatever
                            ' its name suggests. It starts at 0, so the first image always sets
                            ' it.
                            If BitmapNewPixelHeight > BitmapNewWidth Then
                                BitmapNewWidth = BitmapNewPixelHeight
                            End If
                        Next iBitmap

                        ' The second pass loads each image again and places it in the grid, now
                        ' that the shared cell height is known.
                        For iBitmap As Integer = 0 To BitmapFileNames.Count - 1
                            BitmapFileName = BitmapFileNames.Item(iBitmap)
                            '            '  ----- Load current image
                            imgFileStream = New FileStream(BitmapFileName, FileMode.Open)
                            Using imgLoaded As Image = Image.FromStream(imgFileStream)
                                ' An Image made by FromStream needs its stream open for as long as
                                ' the image lives. Copying it into a new Bitmap separates the
                                ' picture from the stream, so the stream can be closed on the next
                                ' line while the picture box keeps showing the copy.
                                imgImage = New Bitmap(imgLoaded)
                            End Using
                            imgFileStream.Close()
                            Dim MyPicture As New PictureBox
                            '            '  ----- With the picture control, you set the width and let
                            '            '  ----- the entry dimension for height help resize
                            With MyPicture
                                .Width = ScaledWidth
                                ' Every picture box is ScaledWidth wide and as tall as the tallest
                                ' scaled image. Zoom keeps each image's aspect ratio inside that
                                ' box, so a shorter image is drawn centred with empty space above
                                ' and below.
                                .Height = BitmapNewWidth
                                .Image = imgImage
                                .SizeMode = PictureBoxSizeMode.Zoom
                                .BorderStyle = BorderStyle.None
                            End With

                            '            '  ----- Determine placement in row/column
                            RowNumber = iBitmap \ NumberOfColumns
                            If RowNumber > LastRow Then
                                ColNumber = 0
                                LastRow = RowNumber
                            Else
                                ' The column only grows while the row stays the same. Since the
                                ' row advances every NumberOfColumns images, the column never goes
                                ' past NumberOfColumns − 1.
                                ColNumber = ColNumber + 1
                            End If

                            Dim lblBitmap As New Label
                            ' The caption is the file name without folder or extension, shown as a
                            ' black bar with white text above its picture.
                            lblBitmap.Text = Path.GetFileNameWithoutExtension(BitmapFileName)
                            lblBitmap.TextAlign = ContentAlignment.MiddleCenter
                            lblBitmap.BackColor = Color.Black
                            lblBitmap.ForeColor = Color.White
                            ' The column offset is intContentsLeft plus one cell width and one 10
                            ' px gutter per column. For example, column 1 with 385 px cells starts
                            ' at intContentsLeft + 395.
                            lblBitmap.Left = intContentsLeft + (ScaledWidth + 10) * ColNumber
                            lblBitmap.Width = MyPicture.Width
                            lblBitmap.Height = intLabelHeight
                            '            '  -----  Because of the left part of the box is a label, the box is positioned 10 below the top
                            lblBitmap.Top = LastRow * (BitmapNewWidth + intLabelHeight + 10) + 5
                            lblBitmap.Parent = pnlContents

                            '            '  -----  Because of the left part of the box is a label, the box is positioned 10 below the top
                            MyPicture.Left = intContentsLeft + (ScaledWidth + 10) * ColNumber
                            ' The picture sits directly under its caption with no gap, at the same
                            ' x, so the pair reads as one framed tile.
                            MyPicture.Top = lblBitmap.Top + lblBitmap.Height
                            MyPicture.Parent = pnlContents
                        Next iBitmap

                        ' The height is one row pitch times the number of rows. Three images in
                        ' two columns give LastRow = 1, so with the sizes above the height is 2 ×
                        ' 230 = 460 px.
                        pnlContents.Height = (LastRow + 1) * (BitmapNewWidth + intLabelHeight + 10)
                    End If
                    '------------------------- End of Graphic_Sketch-----------------------

                Case "PCB StackUp Info"
                    '------------------------- Start of PCB_StackUp_Info-----------------------
                    pnlContents = GetPanel("pnlPCB_StackUp_Info_Contents")
                    ' LayerType is shared by the layer rows and by both rule lookups further down,
                    ' so at any point it holds the layer name read most recently.
                    Dim LayerType As String = ""
                    Dim LabelWidth As Integer = 200
                    ' Solder mask rows share one fixed colour, copper rows another, and silk
                    ' screen rows are white. Layer names not listed in the Select below take the
                    ' copper colour.
                    Dim clrBackColorSolderMask As Color = Color.FromArgb(192, 255, 192)
                    Dim clrBackColorSilkScreen As Color = Color.White
                    Dim clrBackColorCopper As Color = Color.FromArgb(255, 192, 192)

                    '  -----   Get the layer names from the report
                    Dim xmlnodeIdentifyLayers As XmlNode
                    ' Identify_Layers drives the whole stack-up, with one row per LayerName found,
                    ' in document order. The trace-width and spacing boxes added later attach to
                    ' these rows by matching their text.
                    xmlnodeIdentifyLayers = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Identify_Layers")
                    If Not xmlnodeIdentifyLayers Is objXMLDoc.DocumentElement Then
                        If xmlnodeIdentifyLayers.HasChildNodes Then
                            ' intRowNumber is a class field that the drill branch also uses, so it
                            ' is reset here before stack-up rows are counted.
                            intRowNumber = 0
                            For Each xmlnodeIdentifyLayersChild As XmlNode In xmlnodeIdentifyLayers.ChildNodes
                                ' A layer entry without child elements produces no row and does
                                ' not advance the row counter.
                                If xmlnodeIdentifyLayersChild.HasChildNodes Then

                                    For Each xmlnodeIdentifyLayerItem As XmlNode In xmlnodeIdentifyLayersChild.ChildNodes
                                        Select Case xmlnodeIdentifyLayerItem.Name
                                            Case "LayerName"
                                                LayerType = xmlnodeIdentifyLayerItem.InnerText
                                                Dim lblLayerType = New Label
                                                With lblLayerType
                                                    .TextAlign = ContentAlignment.MiddleCenter
                                                    .Height = intLabelHeight
                                                    .Left = intContentsLeft
                                                    .Width = 200
                                                    ' Rows stack at a pitch of intLabelHeight + 2 px
                                                    ' from a 5 px top margin. For example, row 3 with 20
                                                    ' px labels sits at 3 × 22 + 5 = 71.
                                                    .Top = intRowNumber * (intLabelHeight + 2) + 5

                                                    ' Each known report name gets a display text with
                                                    ' spaces added. With the spaces removed, that text
                                                    ' equals the report name again, and the MTW and MS
                                                    ' lookups rely on this to find a row from a
                                                    ' LayerName.
                                                    Select Case LayerType
                                                        Case "PlatedDrills"
                                                            .BackColor = Color.Bisque
                                                            .Text = "Plated Drills"
                                                        Case "NonPlatedDrills"
                                                            .BackColor = Color.AliceBlue
                                                            .Text = "NonPlated Drills"
                                                        Case "PlatedInternalRouts"
                                                            .BackColor = Color.LightGray
                                                            .Text = "Plated Internal Routs"
                                                        Case "NonPlatedInternalRouts"
                                                            .BackColor = Color.LightGoldenrodYellow
                                                            .Text = "NonPlated Internal Routs"
                                                        Case "BoardOutline"
                                                            .BackColor = Color.LightSkyBlue
                                                            ' Only the board outline row gets a Name. The search
                                                            ' below uses that Name to find the row and hang the
                                                            ' W, H and A boxes beside it.
                                                            .Name = "lblBoardOutline"
                                                            .Text = "Board Outline"
                                                        Case "TopSilkScreen"
                                                            .BackColor = clrBackColorSilkScreen
                                                            .Text = "Top SilkScreen"
                                                        Case "BottomSilkScreen"
                                                            .BackColor = clrBackColorSilkScreen
                                                            .Text = "Bottom SilkScreen"
                                                        Case "TopCopper"
                                                            .BackColor = clrBackColorCopper
                                                            .Text = "Top Copper"
                                                        Case "BottomCopper"
                                                            .BackColor = clrBackColorCopper
                                                            .Text = "Bottom Copper"
                                                        Case "TopSolderMask"
                                                            .BackColor = clrBackColorSolderMask
                                                            .Text = "Top SolderMask"
                                                        Case "BottomSolderMask"
                                                            .BackColor = clrBackColorSolderMask
                                                            .Text = "Bottom SolderMask"
                                                        Case Else
                                                            .BackColor = clrBackColorCopper
                                                            ' A name not listed above is shown exactly as given
                                                            ' and coloured like copper. For such a row, the
                                                            ' text-based lookups further down compare against
                                                            ' that raw name.
                                                            .Text = LayerType
                                                    End Select
                                                    .Parent = pnlContents
                                                End With
                                                ' The counter advances once per LayerName, so it
                                                ' ends equal to the number of rows drawn and feeds
                                                ' the panel height below.
                                                intRowNumber += 1

                                        End Select
                                    Next
                                Else
                                    '  ????   No Children
                                End If
                            Next
                            ' The height fits every row plus margins. For example, 6 rows with 20
                            ' px labels give 6 × 22 + 10 = 142 px. If Identify_Layers is absent or
                            ' empty, the panel keeps its previous height.
                            pnlContents.Height = intRowNumber * (intLabelHeight + 2) + 10
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    Dim BoardOutlineLabel As Label = Nothing
                    ' The loop looks for a control whose runtime type name is exactly Label and
                    ' whose Name is lblBoardOutline. After the loop, the variable holds either
                    ' that row or just the last Label examined, which is why the line below tests
                    ' the Name again.
                    For Each iControl As Control In pnlContents.Controls
                        If iControl.GetType().Name = "Label" Then
                            BoardOutlineLabel = CType(iControl, Label)
                            If BoardOutlineLabel.Name = "lblBoardOutline" Then
                                Exit For
                            End If
                        End If
                    Next iControl
                    ' Without a Board Outline row the W, H and A labels get no parent and are not shown.
                    If BoardOutlineLabel Is Nothing OrElse BoardOutlineLabel.Name <> "lblBoardOutline" Then BoardOutlineLabel = New Label

                    Dim lblBoardOutlineWidth = New Label
                    With lblBoardOutlineWidth
                        .TextAlign = ContentAlignment.MiddleLeft
                        ' The width, height and area boxes form a strip to the right of the board
                        ' outline row. The first starts 2 px after the row, and each next box
                        ' abuts the one before it, 110 px each, all sharing the row's Top.
                        .Left = BoardOutlineLabel.Left + BoardOutlineLabel.Width + 2
                        .Width = 110
                        .Top = BoardOutlineLabel.Top
                        .Height = intLabelHeight
                        .BackColor = Color.Bisque
                        .Parent = BoardOutlineLabel.Parent
                    End With


                    Dim lblBoardOutlineHeight = New Label
                    With lblBoardOutlineHeight
                        .TextAlign = ContentAlignment.MiddleLeft
                        .Left = lblBoardOutlineWidth.Left + lblBoardOutlineWidth.Width
                        .Width = 110
                        .Top = BoardOutlineLabel.Top
                        .Height = intLabelHeight
                        .BackColor = Color.Bisque
                        .Parent = BoardOutlineLabel.Parent
                    End With

                    Dim lblBoardOutlineArea = New Label
                    With lblBoardOutlineArea
                        .TextAlign = ContentAlignment.MiddleLeft
                        .Left = lblBoardOutlineHeight.Left + lblBoardOutlineHeight.Width
                        .Width = 110
                        .Top = BoardOutlineLabel.Top
                        .Height = intLabelHeight
                        .BackColor = Color.Bisque
                        .Parent = BoardOutlineLabel.Parent
                    End With

                    '  -----   Get board dimensions from drill report and add to layout
                    Dim xmlnodeBoardDimensions As XmlNode
                    ' The report text is prefixed with W, H or A so the three otherwise untitled
                    ' boxes can be told apart. A missing child leaves its box blank.
                    xmlnodeBoardDimensions = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Board_Dimensions")
                    If Not xmlnodeBoardDimensions Is objXMLDoc.DocumentElement Then
                        If xmlnodeBoardDimensions.HasChildNodes Then
                            For Each xmlnodeBoardDimensionsChild As XmlNode In xmlnodeBoardDimensions.ChildNodes
                                Select Case xmlnodeBoardDimensionsChild.Name
                                    Case "BoardWidth"
                                        lblBoardOutlineWidth.Text = "  W = " & xmlnodeBoardDimensionsChild.InnerText
                                    Case "BoardHeight"
                                        lblBoardOutlineHeight.Text = "  H = " & xmlnodeBoardDimensionsChild.InnerText
                                    Case "BoardArea"
                                        lblBoardOutlineArea.Text = "  A = " & xmlnodeBoardDimensionsChild.InnerText
                                End Select
                            Next
                        Else
                            '  ????   No child nodes
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    '-------------------------MinimumTraceWidth-----------------------
                    '  -----   Get trace width
                    Dim strMinimumTraceWidthFromReport As String = ""
                    ' Minimum trace width is nested three levels deep: Minimum_Trace_Width, then
                    ' MinimumTraceWidthByLayer, then one MTWByLayer per layer carrying a LayerName
                    ' and a MinimumTraceWidth.
                    Dim xmlnodeMinimumTraceWidth As XmlNode = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Minimum_Trace_Width")
                    If Not xmlnodeMinimumTraceWidth Is objXMLDoc.DocumentElement Then
                        If xmlnodeMinimumTraceWidth.HasChildNodes Then
                            For Each xmlnodeMinimumTraceWidthChild As XmlNode In xmlnodeMinimumTraceWidth.ChildNodes
                                Select Case xmlnodeMinimumTraceWidthChild.Name
                                    Case "MinimumTraceWidthByLayer"
                                        If xmlnodeMinimumTraceWidthChild.HasChildNodes Then
                                            For Each xmlnodeMinimumTraceWidthItem As XmlNode In xmlnodeMinimumTraceWidthChild.ChildNodes
                                                Select Case xmlnodeMinimumTraceWidthItem.Name
                                                    Case "MTWByLayer"
                                                        If xmlnodeMinimumTraceWidthItem.HasChildNodes Then
                                                            For Each xmlnodeMinimumTraceWidthByLayerChild As XmlNode In xmlnodeMinimumTraceWidthItem.ChildNodes
                                                                Select Case xmlnodeMinimumTraceWidthByLayerChild.Name
                                                                    Case "LayerName"
                                                                        ' LayerName and the width value carry over between
                                                                        ' MTWByLayer entries, so an entry missing either one
                                                                        ' reuses the value from the previous entry.
                                                                        LayerType = xmlnodeMinimumTraceWidthByLayerChild.InnerText
                                                                    Case "MinimumTraceWidth"
                                                                        strMinimumTraceWidthFromReport = xmlnodeMinimumTraceWidthByLayerChild.InnerText
                                                                End Select
                                                            Next

                                                            Dim CopperLayerLabel As Label = Nothing
                                                            For Each iControl As Control In pnlContents.Controls
                                                                If iControl.GetType().Name = "Label" Then
                                                                    CopperLayerLabel = CType(iControl, Label)
                                                                    ' The match is made on the display text with spaces
                                                                    ' removed. For example, LayerName TopCopper finds
                                                                    ' the row that reads "Top Copper". Any label on the
                                                                    ' panel can match, not only stack-up rows.
                                                                    If CopperLayerLabel.Text.Replace(" ", "") = LayerType Then
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next iControl

                                                            Dim lblMinimumTraceWidth = New Label
                                                            With lblMinimumTraceWidth
                                                                .Text = "  MTW = " & strMinimumTraceWidthFromReport
                                                                .TextAlign = ContentAlignment.MiddleLeft
                                                                ' The MTW box starts 2 px to the right of the
                                                                ' matched layer row and shares its Top, forming a
                                                                ' second column beside the stack-up.
                                                                .Left = CopperLayerLabel.Left + CopperLayerLabel.Width + 2
                                                                .Width = 110
                                                                .Top = CopperLayerLabel.Top
                                                                .Height = intLabelHeight
                                                                .BackColor = Color.Bisque
                                                                .Parent = pnlContents
                                                            End With
                                                        End If
                                                End Select
                                            Next
                                        End If
                                End Select
                            Next
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    '-------------------------MinimumSpacing-----------------------
                    '  -----   Get spacing
                    Dim strMinimumSpacingFromReport As String = ""
                    ' Spacing uses the same three-level layout as trace width, with
                    ' MinimumSpacingByLayer and MSByLayer entries, and it looks up layer rows the
                    ' same way.
                    Dim xmlnodeMinimumSpacing As XmlNode = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Minimum_Spacing")
                    If Not xmlnodeMinimumSpacing Is objXMLDoc.DocumentElement Then
                        If xmlnodeMinimumSpacing.HasChildNodes Then
                            For Each xmlnodeMinimumSpacingChild As XmlNode In xmlnodeMinimumSpacing.ChildNodes
                                Select Case xmlnodeMinimumSpacingChild.Name
                                    Case "MinimumSpacingByLayer"
                                        If xmlnodeMinimumSpacingChild.HasChildNodes Then
                                            For Each xmlnodeMinimumSpacingItem As XmlNode In xmlnodeMinimumSpacingChild.ChildNodes
                                                Select Case xmlnodeMinimumSpacingItem.Name
                                                    Case "MSByLayer"
                                                        If xmlnodeMinimumSpacingItem.HasChildNodes Then
                                                            For Each xmlnodeMinimumSpacingByLayerChild As XmlNode In xmlnodeMinimumSpacingItem.ChildNodes
                                                                Select Case xmlnodeMinimumSpacingByLayerChild.Name
                                                                    Case "LayerName"
                                                                        LayerType = xmlnodeMinimumSpacingByLayerChild.InnerText
                                                                    Case "MinimumSpacing"
                                                                        strMinimumSpacingFromReport = xmlnodeMinimumSpacingByLayerChild.InnerText
                                                                End Select
                                                            Next

                                                            Dim CopperLayerLabel As Label = Nothing
                                                            For Each iControl As Control In pnlContents.Controls
                                                                If iControl.GetType().Name = "Label" Then
                                                                    CopperLayerLabel = CType(iControl, Label)
                                                                    If CopperLayerLabel.Text.Replace(" ", "") = LayerType Then
                                                                        Exit For
                                                                    End If
                                                                End If
                                                            Next iControl

                                                            Dim lblMinimumSpacing = New Label
                                                            With lblMinimumSpacing
                                                                .Text = "  MS = " & strMinimumSpacingFromReport
                                                                .TextAlign = ContentAlignment.MiddleLeft
                                                                .Width = 110
                                                                ' Width is assigned first so that this line reads
                                                                ' 110 rather than the default width. For a 200 px
                                                                ' layer row at intContentsLeft = 10, the MS box
                                                                ' starts at x = 320, next to the MTW box that starts
                                                                ' at x = 212.
                                                                .Left = CopperLayerLabel.Left + CopperLayerLabel.Width + lblMinimumSpacing.Width
                                                                .Top = CopperLayerLabel.Top
                                                                .Height = intLabelHeight
                                                                .BackColor = Color.Bisque
                                                                .Parent = pnlContents
                                                            End With
                                                        End If
                                                End Select
                                            Next
                                        End If
                                End Select
                            Next
                        End If

                    Else
                        '  ****   Report node neither found nor created
                    End If

                    '------------------------- End of PCB_StackUp_Info-----------------------

                Case "Original Drill Data", "Final Drill Data"
                    '------------------------- Start Original Drill_Data-----------------------
                    Dim xmlnodeOnlyDrillToolsDrillLayers As XmlNode = Nothing
                    ' Original and final drill data share one layout, and only the panel and rule
                    ' node differ: Only_Drill_Tools_On_Drill_Layers feeds the original data and
                    ' Only_Preset_Sizes feeds the final data.
                    If sstrSectionName = "Original Drill Data" Then
                        pnlContents = GetPanel("pnlOriginal_Drill_Data_Contents")
                        pnlContents.AutoScroll = True
                        xmlnodeOnlyDrillToolsDrillLayers = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Only_Drill_Tools_On_Drill_Layers")
                    Else
                        pnlContents = GetPanel("pnlFinal_Drill_Data_Contents")
                        pnlContents.AutoScroll = True
                        xmlnodeOnlyDrillToolsDrillLayers = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Only_Preset_Sizes")
                    End If

                    ' These hold the number of tool rows in each list. The larger of the two sets
                    ' the panel height.
                    Dim MaxHoleLayerItems As Integer = 0
                    Dim PlatedHoleLayerItems As Integer = 0
                    Dim NonPlatedHoleLayerItems As Integer = 0
                    ' When the rule node is missing or has no children, nothing is drawn, not even
                    ' the headers, and the panel height is left unchanged.
                    If Not xmlnodeOnlyDrillToolsDrillLayers Is objXMLDoc.DocumentElement Then
                        If xmlnodeOnlyDrillToolsDrillLayers.HasChildNodes Then
                            Dim ColumnWidth As Integer = pnlContents.Width - intContentsLeft
                            ' ColumnHeight, 60, is the base unit for the column widths below: Tool
                            ' # is 50 px, and Diameter and Hole Qty are 80 px each.
                            Dim ColumnHeight As Integer = 60 ' In pixels
                            Dim strSmallestDrillPlated As String = ""
                            Dim strSmallestDrillNonPlated As String = ""
                            Dim strTotalHoleCountPlated As String = ""
                            Dim strTotalHoleCountNonPlated As String = ""

                            '  -----   Print header for Plated Drills
                            Dim lblPlatedDrillsHeader As New Label
                            With lblPlatedDrillsHeader
                                ' The Name lets the summary step after the lists find this label
                                ' and append the tool count, total and smallest size to it.
                                .Name = "lblPlatedDrills"
                                .Left = intContentsLeft
                                ' The header width equals the three column heads plus two 2 px
                                ' gaps: 3 × 60 + 34 = 214 = 50 + 2 + 80 + 2 + 80.
                                .Width = 3 * ColumnHeight + 34
                                .Top = 5
                                .Text = "Plated Drills Summary"
                                .TextAlign = ContentAlignment.MiddleCenter
                                ' The 80 px height leaves room for the title plus the three
                                ' summary lines appended once the lists have been read.
                                .Height = 80
                                .BackColor = Color.Crimson
                                .ForeColor = Color.Yellow
                                .Parent = pnlContents
                            End With

                            Dim ColHead1 As New Label
                            With ColHead1
                                .BackColor = Color.LightSteelBlue
                                .Left = lblPlatedDrillsHeader.Left
                                .Width = ColumnHeight - 10
                                .Text = "Tool #"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblPlatedDrillsHeader.Top + lblPlatedDrillsHeader.Height + 2
                                .Parent = pnlContents
                            End With
                            Dim ColHead2 As New Label
                            With ColHead2
                                .BackColor = Color.LightSteelBlue
                                .Left = ColHead1.Left + ColHead1.Width + 2
                                .Width = ColumnHeight + 20
                                .Text = "Diameter"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = ColHead1.Top
                                .Parent = pnlContents
                            End With
                            Dim ColHead3 As New Label
                            With ColHead3
                                .BackColor = Color.LightSteelBlue
                                .Left = ColHead2.Left + ColHead2.Width + 2
                                .Width = ColumnHeight + 20
                                .Text = "Hole Qty"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = ColHead1.Top
                                .Parent = pnlContents
                            End With

                            '  -----   Print header for NonPlated Drills
                            Dim lblNonPlatedDrillsHeader As New Label
                            With lblNonPlatedDrillsHeader
                                .Name = "lblNonPlatedDrills"
                                ' The non-plated table starts 5 px to the right of the plated
                                ' table's 214 px header, and its three heads copy the plated
                                ' heads' widths.
                                .Left = intContentsLeft + lblPlatedDrillsHeader.Width + 5
                                .Width = lblPlatedDrillsHeader.Width
                                .Top = 5
                                .Text = "NonPlated Drills Summary"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Height = lblPlatedDrillsHeader.Height
                                .BackColor = Color.Crimson
                                .ForeColor = Color.Yellow
                                .Parent = pnlContents
                            End With
                            Dim ColHead4 As New Label
                            With ColHead4
                                .BackColor = Color.LightSteelBlue
                                .Left = lblNonPlatedDrillsHeader.Left
                                .Width = ColHead1.Width
                                .Text = "Tool #"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblNonPlatedDrillsHeader.Top + lblNonPlatedDrillsHeader.Height + 2
                                .Parent = pnlContents
                            End With
                            Dim ColHead5 As New Label
                            With ColHead5
                                .BackColor = Color.LightSteelBlue
                                .Left = ColHead4.Left + ColHead4.Width + 2
                                .Width = ColHead2.Width
                                .Text = "Diameter"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = ColHead4.Top
                                .Parent = pnlContents
                            End With
                            Dim ColHead6 As New Label
                            With ColHead6
                                .BackColor = Color.LightSteelBlue
                                .Left = ColHead5.Left + ColHead5.Width + 2
                                .Width = ColHead3.Width
                                .Text = "Hole Qty"
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = ColHead4.Top
                                .Parent = pnlContents
                            End With

                            ' Children are handled by name, and any other child of the rule node
                            ' is ignored. Because intRowNumber is shared, each list sets its own
                            ' row count just before leaving its Case.
                            For Each xmlnodeOnlyDrillToolsDrillLayersChild As XmlNode In xmlnodeOnlyDrillToolsDrillLayers.ChildNodes
                                Select Case xmlnodeOnlyDrillToolsDrillLayersChild.Name
                                    Case "PlatedDrills"
                                        For Each xmlnodePlatedDrillChild As XmlNode In xmlnodeOnlyDrillToolsDrillLayersChild.ChildNodes
                                            Select Case xmlnodePlatedDrillChild.Name

                                                Case "ToolList"
                                                    ' The row counter restarts for each ToolList, so the
                                                    ' plated and non-plated rows each begin directly
                                                    ' under their own column heads.
                                                    intRowNumber = 0
                                                    Dim TopMostOfListItems As Integer = ColHead1.Top + ColHead1.Height + 2
                                                    For Each xmlnodeToolList As XmlNode In xmlnodePlatedDrillChild.ChildNodes
                                                        ' Each ToolList child is one tool. Its
                                                        ' ToolCodeNumber, Diameter and HoleCount children
                                                        ' become three cells on the same row, and the row
                                                        ' counter advances once per tool rather than once
                                                        ' per cell.
                                                        For Each xmlnodeToolItem As XmlNode In xmlnodeToolList.ChildNodes
                                                            Dim lblToolItem = New Label
                                                            With lblToolItem
                                                                .Height = intLabelHeight
                                                                .TextAlign = ContentAlignment.MiddleCenter
                                                                ' Rows are intLabelHeight + 2 px apart, starting 2
                                                                ' px under the column heads. For example, tool 2
                                                                ' with 20 px labels sits 44 px below
                                                                ' TopMostOfListItems.
                                                                .Top = TopMostOfListItems + (intRowNumber * (intLabelHeight + 2))

                                                                Select Case xmlnodeToolItem.Name
                                                                    Case "ToolCodeNumber"
                                                                        ' Each cell is inset 2 px on each side of its column
                                                                        ' head, so adjacent cells in a row keep a visible
                                                                        ' gap.
                                                                        .Left = ColHead1.Left + 2
                                                                        .Width = ColHead1.Width - 4
                                                                    Case "Diameter"
                                                                        .Left = ColHead2.Left + 2
                                                                        .Width = ColHead2.Width - 4
                                                                    Case "HoleCount"
                                                                        .Left = ColHead3.Left + 2
                                                                        .Width = ColHead3.Width - 4
                                                                End Select

                                                                ' The cell shows the report text unchanged, with no
                                                                ' unit or number formatting added.
                                                                .Text = xmlnodeToolItem.InnerText
                                                                '                                '  -----  Assign alternating color to each row
                                                                If intRowNumber Mod 2 = 0 Then
                                                                    .BackColor = Color.LightGray
                                                                Else
                                                                    .BackColor = Color.LightYellow
                                                                End If
                                                                .Parent = pnlContents
                                                            End With

                                                        Next
                                                        intRowNumber += 1
                                                    Next

                                                Case "SmallestDrillSize"
                                                    strSmallestDrillPlated = xmlnodePlatedDrillChild.InnerText
                                                    ' An empty SmallestDrillSize means no plated drills,
                                                    ' and the summary line then says so in words instead
                                                    ' of showing a blank size.
                                                    If strSmallestDrillPlated = "" Then
                                                        strSmallestDrillPlated = "No Plated Drills"
                                                    Else
                                                        strSmallestDrillPlated = "Smallest Tool = " & xmlnodePlatedDrillChild.InnerText
                                                    End If

                                                Case "TotalHoleCount"
                                                    strTotalHoleCountPlated = xmlnodePlatedDrillChild.InnerText
                                                    ' An empty total is shown as "Total Hole Qty = 0"
                                                    ' rather than with nothing after the equals sign.
                                                    If strTotalHoleCountPlated = "" Then
                                                        strTotalHoleCountPlated = "Total Hole Qty = 0"
                                                    Else
                                                        strTotalHoleCountPlated = "Total Hole Qty = " & strTotalHoleCountPlated
                                                    End If
                                            End Select
                                        Next
                                        ' This is the number of plated tool rows drawn. It also
                                        ' sets the starting maximum that the non-plated list may
                                        ' raise.
                                        PlatedHoleLayerItems = intRowNumber
                                        MaxHoleLayerItems = intRowNumber
                                    Case "NonPlatedDrills"
                                        For Each xmlnodeNonPlatedDrillChild As XmlNode In xmlnodeOnlyDrillToolsDrillLayersChild.ChildNodes
                                            Select Case xmlnodeNonPlatedDrillChild.Name

                                                Case "ToolList"
                                                    intRowNumber = 0
                                                    ' The non-plated rows start under ColHead4, the
                                                    ' first head of the right-hand table, and follow the
                                                    ' same row pitch and colouring as the plated list.
                                                    Dim TopMostOfListItems As Integer = ColHead4.Top + ColHead4.Height + 2
                                                    For Each xmlnodeToolList As XmlNode In xmlnodeNonPlatedDrillChild.ChildNodes
                                                        For Each xmlnodeToolItem As XmlNode In xmlnodeToolList.ChildNodes
                                                            Dim lblToolItem = New Label
                                                            With lblToolItem
                                                                .Height = intLabelHeight
                                                                .TextAlign = ContentAlignment.MiddleCenter
                                                                .Top = TopMostOfListItems + (intRowNumber * (intLabelHeight + 2))

                                                                Select Case xmlnodeToolItem.Name
                                                                    Case "ToolCodeNumber"
                                                                        .Left = ColHead4.Left + 2
                                                                        .Width = ColHead4.Width - 4
                                                                    Case "Diameter"
                                                                        .Left = ColHead5.Left + 2
                                                                        .Width = ColHead5.Width - 4
                                                                    Case "HoleCount"
                                                                        .Left = ColHead6.Left + 2
                                                                        .Width = ColHead6.Width - 4
                                                                End Select

                                                                .Text = xmlnodeToolItem.InnerText
                                                                '                                '  -----  Assign alternating color to each row
                                                                If intRowNumber Mod 2 = 0 Then
                                                                    .BackColor = Color.LightGray
                                                                Else
                                                                    .BackColor = Color.LightYellow
                                                                End If
                                                                .Parent = pnlContents
                                                            End With
                                                        Next
                                                        intRowNumber += 1
                                                    Next
                                                Case "SmallestDrillSize"
                                                    strSmallestDrillNonPlated = xmlnodeNonPlatedDrillChild.InnerText
                                                    If strSmallestDrillNonPlated = "" Then
                                                        strSmallestDrillNonPlated = "No NonPlated Drills"
                                                    Else
                                                        strSmallestDrillNonPlated = "Smallest Tool = " & xmlnodeNonPlatedDrillChild.InnerText
                                                    End If
                                                Case "TotalHoleCount"
                                                    strTotalHoleCountNonPlated = xmlnodeNonPlatedDrillChild.InnerText
                                                    If strTotalHoleCountNonPlated = "" Then
                                                        strTotalHoleCountNonPlated = "Total Hole Qty = 0"
                                                    Else
                                                        strTotalHoleCountNonPlated = "Total Hole Qty = " & strTotalHoleCountNonPlated
                                                    End If
                                            End Select
                                        Next
                                        NonPlatedHoleLayerItems = intRowNumber
                                        ' The longer of the two lists is kept so that the panel
                                        ' fits both tables.
                                        If intRowNumber > MaxHoleLayerItems Then
                                            MaxHoleLayerItems = intRowNumber
                                        End If
                                End Select
                            Next
                            ' One extra row covers the column heads, then come the 80 px header
                            ' and a 10 px margin. For example, 5 tools with 20 px labels give 6 ×
                            ' 22 + 80 + 10 = 222 px.
                            pnlContents.Height = (MaxHoleLayerItems + 1) * (intLabelHeight + 2) + lblPlatedDrillsHeader.Height + 10

                            '  -----  Modify the header strings
                            Dim lblHeader As Label = Nothing
                            For Each CtrlMe As Control In pnlContents.Controls
                                If CtrlMe.GetType.Name = "Label" Then
                                    lblHeader = CType(CtrlMe, Label)
                                    If lblHeader.Name = "lblPlatedDrills" Then
                                        ' Three lines are appended under the title. For example, 5
                                        ' tools and a total of 340 add "Number Of Tools = 5" and
                                        ' "Total Hole Qty = 340", followed by the smallest-tool
                                        ' line built while reading the list.
                                        lblHeader.Text &= vbCrLf & _
                                        "Number Of Tools = " & PlatedHoleLayerItems.ToString & vbCrLf & _
                                        strTotalHoleCountPlated & vbCrLf & _
                                        strSmallestDrillPlated
                                        Exit For
                                    End If
                                End If
                            Next

                            '  -----  Modify the header strings
                            For Each CtrlMe As Control In pnlContents.Controls
                                If CtrlMe.GetType.Name = "Label" Then
                                    lblHeader = CType(CtrlMe, Label)
                                    If lblHeader.Name = "lblNonPlatedDrills" Then
                                        ' The non-plated header gets the same three summary lines,
                                        ' built from its own counters and strings.
                                        lblHeader.Text &= vbCrLf & _
                                        "Number Of Tools = " & NonPlatedHoleLayerItems.ToString & vbCrLf & _
                                        strTotalHoleCountNonPlated & vbCrLf & _
                                        strSmallestDrillNonPlated
                                        Exit For
                                    End If
                                End If

                            Next

                        End If
                    End If

                ' Rout Data draws its title, column heads and three row names before reading any
                ' XML, so they appear even when the rule node is missing. The count and length
                ' cells are added only when the node is present and has children.
                Case "Rout Data"
                    '------------------------- Start of Rout_Data-----------------------
                    pnlContents = GetPanel("pnlRout_Data_Contents")

                    Dim ColumnWidth As Integer = pnlContents.Width - intContentsLeft
                    Dim ColumnHeight As Integer = 60 ' In pixels
                    Dim strSmallestRoutToolCode As String = ""
                    Dim strSmallestToolDiameter As String = ""
                    Dim strTotalPathCountBoardOutline As String = ""
                    ' The non-plated and plated totals default to "0", so a missing section shows
                    ' 0 and is skipped in the sums below. The board outline totals start out empty
                    ' instead.
                    Dim strTotalPathCountNonPlated As String = "0"
                    Dim strTotalPathCountPlated As String = "0"
                    Dim strTotalPathLengthBoardOutline As String = ""
                    Dim strTotalPathLengthNonPlated As String = "0"
                    Dim strTotalPathLengthPlated As String = "0"
                    Dim strTotalPathCount As String = ""
                    Dim strTotalPathLength As String = ""

                    ' Print header for Routs
                    Dim lblRoutsHeader = New Label
                    With lblRoutsHeader
                        .Name = "lblRoutSummary"
                        .Left = intContentsLeft
                        ' The width is 3 × 60 + 184 = 364 px, the span of Rout Type (200), Path
                        ' Count (80) and Path Length (80) with two 2 px gaps.
                        .Width = 3 * ColumnHeight + 184
                        .Top = 5
                        .Text = "Rout Summary"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Height = 80
                        .BackColor = Color.Crimson
                        .ForeColor = Color.Yellow
                        .Parent = pnlContents
                    End With

                    Dim ColHead7 = New Label
                    With ColHead7
                        .BackColor = Color.LightSteelBlue
                        .Left = lblRoutsHeader.Left
                        .Width = ColumnHeight + 140
                        .Text = "Rout Type"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = lblRoutsHeader.Top + lblRoutsHeader.Height + 2
                        .Parent = pnlContents
                    End With
                    Dim ColHead8 = New Label
                    With ColHead8
                        .BackColor = Color.LightSteelBlue
                        .Left = ColHead7.Left + ColHead7.Width + 2
                        .Width = ColumnHeight + 20
                        .Text = "Path Count"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = ColHead7.Top
                        .Parent = pnlContents
                    End With
                    Dim ColHead9 = New Label
                    With ColHead9
                        .BackColor = Color.LightSteelBlue
                        .Left = ColHead8.Left + ColHead8.Width + 2
                        .Width = ColumnHeight + 20
                        .Text = "Path Length"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = ColHead7.Top
                        .Parent = pnlContents
                    End With

                    ' The row names are fixed labels in a set order: board outline, non-plated,
                    ' plated. Each sits one default label height plus 2 px below the one before,
                    ' with colours alternating grey, yellow, grey.
                    Dim lblBoardOutline = New Label
                    With lblBoardOutline
                        .BackColor = Color.LightGray
                        .Left = lblRoutsHeader.Left
                        .Width = ColHead7.Width
                        .Text = "Board Outline"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = ColHead7.Top + ColHead7.Height + 2
                        .Parent = pnlContents
                    End With

                    Dim lblNonplatedInternalRouts = New Label
                    With lblNonplatedInternalRouts
                        .BackColor = Color.LightYellow
                        .Left = lblRoutsHeader.Left
                        .Width = ColHead7.Width
                        .Text = "Nonplated Internal Routs"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = lblBoardOutline.Top + lblBoardOutline.Height + 2
                        .Parent = pnlContents
                    End With

                    Dim lblPlatedInternalRouts = New Label
                    With lblPlatedInternalRouts
                        .BackColor = Color.LightGray
                        .Left = lblRoutsHeader.Left
                        .Width = ColHead7.Width
                        .Text = "Plated Internal Routs"
                        .TextAlign = ContentAlignment.MiddleCenter
                        .Top = lblNonplatedInternalRouts.Top + lblNonplatedInternalRouts.Height + 2
                        .Parent = pnlContents
                    End With

                    Dim xmlnodeFormatRouts As XmlNode
                    xmlnodeFormatRouts = XMLReportFile.GetXMLNode(objXMLDoc, "DFMRules, Format_Rout_Data")
                    If Not xmlnodeFormatRouts Is objXMLDoc.DocumentElement Then
                        If xmlnodeFormatRouts.HasChildNodes Then
                            For Each xmlnodeFormatRoutsChild As XmlNode In xmlnodeFormatRouts.ChildNodes
                                Select Case xmlnodeFormatRoutsChild.Name

                                    ' Of the tool details, only the board outline's ToolCodeNumber
                                    ' and Diameter are kept. Each tool overwrites them, so the
                                    ' header reports the last tool listed.
                                    Case "BoardOutlineRouts"
                                        If xmlnodeFormatRoutsChild.HasChildNodes Then
                                            For Each xmlnodeToolList As XmlNode In xmlnodeFormatRoutsChild.ChildNodes
                                                Select Case xmlnodeToolList.Name
                                                    Case "ToolList"
                                                        If xmlnodeToolList.HasChildNodes Then
                                                            For Each xmlnodeToolItem As XmlNode In xmlnodeToolList.ChildNodes
                                                                If xmlnodeToolItem.HasChildNodes Then
                                                                    For Each xmlnodeToolCodeNumber As XmlNode In xmlnodeToolItem.ChildNodes
                                                                        Select Case xmlnodeToolCodeNumber.Name
                                                                            Case "ToolCodeNumber"
                                                                                strSmallestRoutToolCode = xmlnodeToolCodeNumber.InnerText
                                                                            Case "Diameter"
                                                                                strSmallestToolDiameter = xmlnodeToolCodeNumber.InnerText
                                                                            Case "ToolPathLength"
                                                                            Case "ToolPathCount"
                                                                        End Select
                                                                    Next
                                                                End If
                                                            Next

                                                        End If
                                                    ' Names with empty Case bodies are recognised and
                                                    ' passed over without effect, the same as names that
                                                    ' are not listed at all.
                                                    Case "SmallestRoutSize"
                                                    Case "TotalPathCount"
                                                        strTotalPathCountBoardOutline = xmlnodeToolList.InnerText
                                                    Case "TotalPathLength"
                                                        strTotalPathLengthBoardOutline = xmlnodeToolList.InnerText
                                                End Select
                                            Next
                                        End If


                                    Case "NonPlatedInternalRouts"
                                        If xmlnodeFormatRoutsChild.HasChildNodes Then
                                            For Each xmlnodeToolList As XmlNode In xmlnodeFormatRoutsChild.ChildNodes
                                                Select Case xmlnodeToolList.Name
                                                    Case "ToolList"
                                                        If xmlnodeToolList.HasChildNodes Then
                                                            For Each xmlnodeToolItem As XmlNode In xmlnodeToolList.ChildNodes
                                                                If xmlnodeToolItem.HasChildNodes Then
                                                                    For Each xmlnodeToolCodeNumber As XmlNode In xmlnodeToolItem.ChildNodes
                                                                        Select Case xmlnodeToolCodeNumber.Name
                                                                            Case "ToolCodeNumber"
                                                                            Case "Diameter"
                                                                            Case "ToolPathLength"
                                                                            Case "ToolPathCount"
                                                                        End Select
                                                                    Next
                                                                End If
                                                            Next

                                                        End If
                                                    Case "SmallestRoutSize"
                                                    Case "TotalPathCount"
                                                        ' A non-plated total read here replaces its "0"
                                                        ' default, so the sums below include it.
                                                        strTotalPathCountNonPlated = xmlnodeToolList.InnerText
                                                    Case "TotalPathLength"
                                                        strTotalPathLengthNonPlated = xmlnodeToolList.InnerText
                                                End Select
                                            Next
                                        End If

                                    Case "PlatedInternalRouts"
                                        If xmlnodeFormatRoutsChild.HasChildNodes Then
                                            For Each xmlnodeToolList As XmlNode In xmlnodeFormatRoutsChild.ChildNodes
                                                Select Case xmlnodeToolList.Name
                                                    Case "ToolList"
                                                        If xmlnodeToolList.HasChildNodes Then
                                                            For Each xmlnodeToolItem As XmlNode In xmlnodeToolList.ChildNodes
                                                                If xmlnodeToolItem.HasChildNodes Then
                                                                    For Each xmlnodeToolCodeNumber As XmlNode In xmlnodeToolItem.ChildNodes
                                                                        Select Case xmlnodeToolCodeNumber.Name
                                                                            Case "ToolCodeNumber"
                                                                            Case "Diameter"
                                                                            Case "ToolPathLength"
                                                                            Case "ToolPathCount"
                                                                        End Select
                                                                    Next
                                                                End If
                                                            Next

                                                        End If
                                                    Case "SmallestRoutSize"
                                                    Case "TotalPathCount"
                                                        strTotalPathCountPlated = xmlnodeToolList.InnerText
                                                    Case "TotalPathLength"
                                                        strTotalPathLengthPlated = xmlnodeToolList.InnerText
                                                End Select
                                            Next
                                        End If
                                    ' Any other child name under Format_Rout_Data raises this
                                    ' error box once for each such child, and then drawing
                                    ' continues.
                                    Case Else
                                        MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter" _
                                        & "; DrawPanelContents", "Alert to programmer!", buttons:=MessageBoxButtons.OK, _
                                        icon:=MessageBoxIcon.Error)
                                End Select
                            Next

                            '  -----  Get the sum of all PathLength fields and format the result
                            Dim sngSumOfLength As Double = 0.0
                            Dim sngSumOfCount As Double = 0.0
                            Dim intPresent As Integer = 0
                            Dim strItemLength As String = ""
                            Dim intPathCount As Integer = 0
                            Dim sngItemCount As Double = 0.0
                            Dim strUnits As String = ""
                            ' Lengths arrive as a number, a space, then a unit, for example "12.5
                            ' in". The text before the first space is the number, and the rest,
                            ' trimmed, is the unit. Only the board outline string supplies the
                            ' unit used for the total.
                            strItemLength = strTotalPathLengthBoardOutline
                            intPresent = strItemLength.IndexOf(" "c)
                            strItemLength = strItemLength.Substring(0, intPresent)
                            strUnits = strTotalPathLengthBoardOutline.Substring(intPresent + 1).Trim
                            ' The number text is converted with UC.c2dbl using
                            ' ciDFMRuleSetCulture, the same culture later used to format the
                            ' totals.
                            sngSumOfLength = UC.c2dbl(strItemLength, ciDFMRuleSetCulture)

                            strItemLength = strTotalPathLengthNonPlated
                            ' Non-plated and plated lengths still at their "0" default are
                            ' skipped, and otherwise their numeric part is added. For example,
                            ' "12.5 in" plus "3.0 in" gives 15.5.
                            If strItemLength <> "0" Then
                                intPresent = strItemLength.IndexOf(" "c)
                                strItemLength = strItemLength.Substring(0, intPresent)
                                sngItemCount = UC.c2dbl(strItemLength, ciDFMRuleSetCulture)
                                sngSumOfLength = sngSumOfLength + sngItemCount
                            End If
                            strItemLength = strTotalPathLengthPlated
                            If strItemLength <> "0" Then
                                intPresent = strItemLength.IndexOf(" "c)
                                strItemLength = strItemLength.Substring(0, intPresent)
                                sngItemCount = UC.c2dbl(strItemLength, ciDFMRuleSetCulture)
                                sngSumOfLength = sngSumOfLength + sngItemCount
                            End If
                            ' The format ###,##0.0 always shows one decimal and at least one
                            ' integer digit, with grouping, in ciDFMRuleSetCulture. For example,
                            ' 15.5 with unit "in" gives "15.5 in", and 1234.5 gives "1,234.5 in"
                            ' in a culture that groups with commas.
                            strTotalPathLength = sngSumOfLength.ToString("###,##0.0", ciDFMRuleSetCulture) & " " & strUnits

                            '  -----  Get the sum of all PathCount fields and format the result
                            Dim strItemCount As String = ""
                            Dim sngPathCount As Double = 0.0
                            strItemCount = strTotalPathCountBoardOutline
                            ' Counts are summed the same way as lengths, skipping strings equal to
                            ' "0". For example, "4", "0" and "2" give 6.
                            If strItemCount <> "0" Then
                                sngPathCount = UC.c2dbl(strItemCount, ciDFMRuleSetCulture)
                                sngSumOfCount = sngSumOfCount + sngPathCount
                            End If

                            strItemCount = strTotalPathCountNonPlated
                            If strItemCount <> "0" Then
                                sngPathCount = UC.c2dbl(strItemCount, ciDFMRuleSetCulture)
                                sngSumOfCount = sngSumOfCount + sngPathCount
                            End If

                            strItemCount = strTotalPathCountPlated
                            If strItemCount <> "0" Then
                                sngPathCount = UC.c2dbl(strItemCount, ciDFMRuleSetCulture)
                                sngSumOfCount = sngSumOfCount + sngPathCount
                            End If
                            ' This is a whole-number format with grouping, so for example 1234
                            ' becomes "1,234" in a culture that groups with commas.
                            strTotalPathCount = sngSumOfCount.ToString("###,##0", ciDFMRuleSetCulture)

                            '        '  -----  BOARD OUTLINE
                            Dim lblBoardOutlineCount = New Label
                            With lblBoardOutlineCount
                                .BackColor = Color.LightGray
                                .Left = ColHead8.Left
                                .Width = ColHead8.Width
                                ' The per-row cells show the report's text unchanged, unit
                                ' included. Only the header shows the summed totals.
                                .Text = strTotalPathCountBoardOutline
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblBoardOutline.Top
                                .Parent = pnlContents
                            End With
                            Dim lblBoardOutlineLength = New Label
                            With lblBoardOutlineLength
                                .BackColor = Color.LightGray
                                .Left = ColHead9.Left
                                .Width = ColHead9.Width
                                .Text = strTotalPathLengthBoardOutline
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblBoardOutline.Top
                                .Parent = pnlContents
                            End With

                            '        '  -----  NONPLATED INTERNAL ROUTS
                            Dim lblNonplatedInternalRoutsCount = New Label
                            With lblNonplatedInternalRoutsCount
                                .BackColor = Color.LightYellow
                                .Left = ColHead8.Left
                                .Width = ColHead8.Width
                                .Text = strTotalPathCountNonPlated
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblNonplatedInternalRouts.Top
                                .Parent = pnlContents
                            End With
                            Dim lblNonplatedInternalRoutsLength = New Label
                            With lblNonplatedInternalRoutsLength
                                .BackColor = Color.LightYellow
                                .Left = ColHead9.Left
                                .Width = ColHead9.Width
                                .Text = strTotalPathLengthNonPlated
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblNonplatedInternalRouts.Top
                                .Parent = pnlContents
                            End With

                            '        '  -----   PLATED INTERNAL ROUTS
                            Dim lblPlatedInternalRoutsCount = New Label
                            With lblPlatedInternalRoutsCount
                                .BackColor = Color.LightGray
                                .Left = ColHead8.Left
                                .Width = ColHead8.Width
                                .Text = strTotalPathCountPlated
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblPlatedInternalRouts.Top
                                .Parent = pnlContents
                            End With
                            Dim lblPlatedInternalRoutsLength = New Label
                            With lblPlatedInternalRoutsLength
                                .BackColor = Color.LightGray
                                .Left = ColHead9.Left
                                .Width = ColHead9.Width
                                .Text = strTotalPathLengthPlated
                                .TextAlign = ContentAlignment.MiddleCenter
                                .Top = lblPlatedInternalRouts.Top
                                .Parent = pnlContents
                            End With


                            '  -----  Modify the header strings
                            Dim lblHeader As Label = Nothing
                            ' The rout header is found by its Name, and four lines are appended to
                            ' it: tool code, tool diameter, and the two summed totals.
                            For Each CtrlMe As Control In pnlContents.Controls
                                If CtrlMe.GetType.Name = "Label" Then
                                    lblHeader = CType(CtrlMe, Label)
                                    If lblHeader.Name = "lblRoutSummary" Then
                                        lblHeader.Text &= vbCrLf & _
                                        "Tool Code = " & strSmallestRoutToolCode & vbCrLf & _
                                        "Tool Diameter = " & strSmallestToolDiameter & vbCrLf & _
                                        "Total Path Count = " & strTotalPathCount & vbCrLf & _
                                        "Total Path Length = " & strTotalPathLength
                                        Exit For
                                    End If
                                End If
                            Next

                            ' The height is the 80 px header, plus four intVerticalDistance steps,
                            ' plus a 15 px margin. For example, with intVerticalDistance = 22 that
                            ' is 80 + 88 + 15 = 183 px. It is set only when the rule node was
                            ' found.
                            pnlContents.Height = lblRoutsHeader.Height + 4 * intVerticalDistance + 15
                        End If
                    End If
                    '------------------------- End Rout_Data-----------------------

                Case "DFM Test Results"
                ' "DFM Test Results" matches the empty Case above and draws nothing. Any other
                ' unmatched name shows this error box, and the loop moves on to the next section.
                Case Else
                    MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter" _
                                    & "; DrawPanelControls", "Alert to programmer!", buttons:=MessageBoxButtons.OK, _
                                    icon:=MessageBoxIcon.Error)
            End Select
        Next

    End Sub

#End Region
End Class
