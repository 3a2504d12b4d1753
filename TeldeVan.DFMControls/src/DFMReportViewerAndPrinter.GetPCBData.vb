' Reads PCB and DFM report data from the XML text in m_XMLString into the form's string fields and
' string lists, so the viewer can show and print them. GetPCBData loads that text into Doc and
' then uses strDataSource to decide which node layout to read. "AnalyzeMyDesign" and
' "CMST_GenerateReports" first share a pass over the spec and general board info. Each of the
' three sources ("DFMReportFile", "CMST_GenerateReports", "AnalyzeMyDesign") then reads its own
' layout in a second pass. Per-layer and per-tool data become " | "-joined lines in lists, while
' single values go into fields, many with a unit suffix appended. Every node lookup goes through
' XMLReportFile.GetXMLNode, XMLReportFile.GetDFM_RuleNode or GetDFMNodeFromDFMReportFile, and many
' failures are shown in a MessageBox, some of them ending the method early.
#Region " Imports "

Option Explicit On

Imports System
Imports System.IO
Imports System.Text
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Printing
Imports TeldeVan.PLUtilities

Imports System.Resources.ResourceManager
Imports System.Globalization.CultureInfo

#End Region

Partial Public Class DFMReportViewerAndPrinter
  Inherits System.Windows.Forms.Form

#Region " Private Functions "

  ''' <summary>
  ''' Fills the report fields from m_XMLString according to strDataSource. The tool, layer and path
  ''' locals below live for the whole call. A value read for one tool, layer or rule therefore stays
  ''' in them and is reused by the next entry that lacks that child element. Any strDataSource other
  ''' than the three names handled below only reloads Doc and reads nothing.
  ''' </summary>
  Private Sub GetPCBData(ByVal strDataSource As String)

    Dim strLayerName As String = ""
    Dim strTempName As String = ""
    Dim strToolCodeNumber As String = ""
    Dim strToolDiameter As String = ""
    Dim strHoleCount As String = ""
    Dim strToolType As String = ""
    ' Tool counters shared by every branch that lists drills. Each increment goes with exactly one
    ' line added to the matching drill list, so within a call the count matches the number of
    ' lines this call added.
    Dim iPlatedDrillsToolCount As Integer = 0
    Dim iNonPlatedDrillsToolCount As Integer = 0
    Dim iPathCount As Integer = 0
    ' Running sum of rout path lengths. In the DFMReportFile branch it first sums the default-size
    ' lengths, is then reset, and then sums the smallest-size lengths. The CMST_GenerateReports
    ' branch resets it and sums total path lengths into it.
    Dim dPathLength_Default As Double = 0
    Dim iWarningCount As Integer = 0

    Doc = New Xml.XmlDocument
    ' With no resolver, loading does not fetch external resources such as DTDs or external
    ' entities named in the text.
    Doc.XmlResolver = Nothing

    Try
      ' If the text is not well-formed XML, the parser's message is shown and the method returns
      ' before any field or list is touched, so they keep their values from the previous call.
      Doc.LoadXml(m_XMLString)
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      Exit Sub
    End Try


    ' First pass: only the two generated-report sources read the spec and general board info here.
    ' DFMReportFile falls through the empty Case Else and gets these values from its own nodes in
    ' the second Select. Both Select blocks run in turn, so AnalyzeMyDesign and
    ' CMST_GenerateReports are each read by both.
    Select Case strDataSource

      Case "AnalyzeMyDesign", "CMST_GenerateReports"

        ' A result equal to Doc.DocumentElement is handled as no match. The block is skipped
        ' rather than reading the root's own children, which is why the test compares against the
        ' root instead of Nothing.
        Dim DFMRulesNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Select_Specs")

        If DFMRulesNode IsNot Doc.DocumentElement Then
          If DFMRulesNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In DFMRulesNode.ChildNodes
              Select Case XMLNode.Name
                Case "SelectedSpec"
                  ' Only SelectedSpec children are read here. If several are present, each
                  ' overwrites the last, so the final one wins.
                  strSelectedSpec = XMLNode.InnerText
              End Select
            Next

          End If
        End If

        ' Values from this node are stored as given, with no unit suffix, unlike the DFMReportFile
        ' branch, which joins units on after reading.
        Dim GeneralPCBInfoNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, General_PCB_Info")

        If GeneralPCBInfoNode IsNot Doc.DocumentElement Then
          If GeneralPCBInfoNode.HasChildNodes = True Then
            For Each XMLNode As Xml.XmlNode In GeneralPCBInfoNode.ChildNodes
              Select Case XMLNode.Name
                Case "NumberOfBoardLayers"
                  strNumberOfLayers = XMLNode.InnerText
                Case "BoardThickness"
                  strBoardThickness = XMLNode.InnerText
                ' CopperWeight fills both the outer and inner fields. Children are read in
                ' document order, so a CopperWeight_Outer or CopperWeight_Inner that comes after
                ' it overrides that side, while one that comes before it is overwritten.
                Case "CopperWeight"
                  strCopperWeight_Outer = XMLNode.InnerText
                  strCopperWeight_Inner = XMLNode.InnerText
                Case "CopperWeight_Outer"
                  strCopperWeight_Outer = XMLNode.InnerText
                Case "CopperWeight_Inner"
                  strCopperWeight_Inner = XMLNode.InnerText
                Case "SurfaceFinish"
                  strSurfaceFinish = XMLNode.InnerText
                Case "SilkScreenColorTop"
                  strSilkScreenTop = XMLNode.InnerText
                Case "SilkScreenColorBottom"
                  strSilkScreenBottom = XMLNode.InnerText
                Case "SolderMaskTop"
                  strSolderMaskTop = XMLNode.InnerText
                Case "SolderMaskBottom"
                  strSolderMaskBottom = XMLNode.InnerText
                Case Else
                  ' Any child name not listed above stops the whole method at once. Fields already
                  ' set keep their values, and the second Select never runs, so board dimensions,
                  ' trace width, spacing, drills and rout data stay unread for this call.
                  MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; GetPCBData", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                  Exit Sub
              End Select
            Next
          End If
        End If

      Case Else

    End Select

    ' Second pass, one branch per source. Each branch reads its own element names and nesting, so
    ' the same field, for example strBoardWidth, is filled from different nodes depending on the
    ' source.
    Select Case strDataSource

      Case "DFMReportFile"

        ' Lookups in this branch are checked against Nothing. A missing node leaves its fields and
        ' lists as they were, apart from the lists that are cleared before their lookup.
        Dim VersionInfoNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("VersionInfo")

        If VersionInfoNode IsNot Nothing Then

          If VersionInfoNode.HasChildNodes Then

            ' Only the three version entries are kept. Other children are skipped without a
            ' message, unlike GeneralPCBInfo below.
            For Each XMLNode As Xml.XmlNode In VersionInfoNode.ChildNodes
              Select Case XMLNode.Name
                Case "ViewMasterEZ_VersionNumber"
                  strViewMasterEZVersion = XMLNode.InnerText
                Case "TeldeVan.DFMControls.dll_VersionNumber"
                  strDFMControlsVersion = XMLNode.InnerText
                Case "TeldeVan.Forms.dll_VersionNumber"
                  strFormsVersion = XMLNode.InnerText
              End Select
            Next

          End If

        End If

        Dim SelectedSpecNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("SelectedSpec")
        If SelectedSpecNode IsNot Nothing Then strSelectedSpec = SelectedSpecNode.InnerText

        Dim PCBVendorNameNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("PCBVendorName")
        ' Single-value nodes: each field changes only when its node is found, so a report without
        ' one keeps whatever value the field held before this call.
        If PCBVendorNameNode IsNot Nothing Then strSelecetedPCBVendor = PCBVendorNameNode.InnerText

        Dim DFMRuleSetNameNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("DFMRuleSetName")
        If DFMRuleSetNameNode IsNot Nothing Then strSelectedDFMRuleSet = DFMRuleSetNameNode.InnerText

        Dim GeneralPCBInfoNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("GeneralPCBInfo")

        If GeneralPCBInfoNode IsNot Nothing Then

          If GeneralPCBInfoNode.HasChildNodes Then

            ' Every child must be one of the names below. Values are stored bare, and units are
            ' joined on only after the loop, so a units element may come before or after the value
            ' it describes.
            For Each XMLNode As Xml.XmlNode In GeneralPCBInfoNode.ChildNodes

              With XMLNode

                Select Case .Name
                  Case "NumberOfBoardLayers"
                    strNumberOfLayers = .InnerText
                  Case "BoardWidth"
                    strBoardWidth = .InnerText
                  Case "BoardHeight"
                    strBoardHeight = .InnerText
                  Case "BoardArea"
                    strBoardArea = .InnerText
                  Case "BoardSize_Units"
                    strBoardSize_Units = .InnerText
                  Case "SurfaceFinish"
                    strSurfaceFinish = .InnerText
                  Case "BoardThickness"
                    strBoardThickness = .InnerText
                  Case "BoardThickness_Units"
                    strBoardThickness_Units = .InnerText
                  Case "CopperThicknessOuter"
                    strCopperWeight_Outer = .InnerText
                  Case "CopperThicknessInner"
                    strCopperWeight_Inner = .InnerText
                  Case "CopperThickness_Units"
                    strCopperWeight_Units = .InnerText
                  Case "SilkScreenColorTop"
                    strSilkScreenTop = .InnerText
                  Case "SilkScreenColorBottom"
                    strSilkScreenBottom = .InnerText
                  Case "SolderMaskTop"
                    strSolderMaskTop = .InnerText
                  Case "SolderMaskBottom"
                    strSolderMaskBottom = .InnerText
                  Case Else
                    ' An unknown child ends the method here. The unit suffixes after this loop are
                    ' then not appended, and none of the later sections are read.
                    MessageBox.Show("Additional cases need to be handled in DFMReportViewerAndPrinter; GetPCBData", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Select

              End With

            Next

            ' Units are appended after the loop, for example BoardThickness "1.6" with
            ' BoardThickness_Units "mm" gives "1.6 mm". These three suffixes are added whether or
            ' not the value or unit was present, so a missing one leaves a trailing space or a
            ' lone unit.
            strBoardThickness &= " " & strBoardThickness_Units

            strBoardWidth &= " " & strBoardSize_Units
            strBoardHeight &= " " & strBoardSize_Units
            ' Area gets " sq " between number and unit, so BoardArea "12.5" with BoardSize_Units
            ' "in" gives "12.5 sq in".
            strBoardArea &= " sq " & strBoardSize_Units

            ' Copper values get their unit only when non-empty, so a board with no inner copper
            ' value keeps an empty inner field instead of a lone unit.
            If strCopperWeight_Outer <> "" Then
              strCopperWeight_Outer &= " " & strCopperWeight_Units
            End If
            If strCopperWeight_Inner <> "" Then
              strCopperWeight_Inner &= " " & strCopperWeight_Units
            End If

          End If

        End If


        'MinimumTraceWidth
        If cstrMTW.Count <> 0 Then cstrMTW.Clear()

        ' Each NewLayer child gives a LayerName and its MTW. Each MTW adds one "layer | value"
        ' line using the latest LayerName seen. That name carries over from the previous NewLayer
        ' when an entry has no LayerName, or has it after its MTW.
        Dim MinimumTraceWidthNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("MinimumTraceWidth")

        If MinimumTraceWidthNode IsNot Nothing AndAlso MinimumTraceWidthNode.HasChildNodes Then

          For Each XMLNode As Xml.XmlNode In MinimumTraceWidthNode.ChildNodes

            Select Case XMLNode.Name

              Case "NewLayer"

                If XMLNode.HasChildNodes Then

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    Select Case ChildNode.Name
                      Case "LayerName"
                        strLayerName = ChildNode.InnerText
                      Case "MTW"
                        cstrMTW.Add(strLayerName & " | " & ChildNode.InnerText)
                    End Select

                  Next

                End If

              ' MTW_Units may sit anywhere among the children, because the unit is appended to
              ' every line only after the loop has finished.
              Case "MTW_Units"
                strMTW_Units = XMLNode.InnerText

            End Select
          Next

          Dim iCount As Integer
          ' Appends the one shared unit to every line, so "Top | 0.127" with MTW_Units "mm"
          ' becomes "Top | 0.127 mm". If there is no MTW_Units child, strMTW_Units keeps the value
          ' it held before this call.
          For iCount = 0 To cstrMTW.Count - 1
            cstrMTW(iCount) &= " " & strMTW_Units
          Next

        End If

        'MinimumSpacing
        If cstrMS.Count <> 0 Then cstrMS.Clear()

        ' Same layout and rules as the trace-width block above, using MS entries and MS_Units to
        ' build cstrMS.
        Dim MinimumSpacingNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("MinimumSpacing")

        If MinimumSpacingNode IsNot Nothing AndAlso MinimumSpacingNode.HasChildNodes Then

          For Each XMLNode As Xml.XmlNode In MinimumSpacingNode.ChildNodes

            Select Case XMLNode.Name

              Case "NewLayer"

                If XMLNode.HasChildNodes Then

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    Select Case ChildNode.Name
                      Case "LayerName"
                        strLayerName = ChildNode.InnerText
                      Case "MS"
                        cstrMS.Add(strLayerName & " | " & ChildNode.InnerText)
                    End Select

                  Next

                End If

              Case "MS_Units"
                strMS_Units = XMLNode.InnerText

            End Select
          Next

          Dim iCount As Integer
          For iCount = 0 To cstrMS.Count - 1
            cstrMS(iCount) &= " " & strMS_Units
          Next

        End If

        ' Cleared as the layer lists are, so a report opened again lists only its own drills.
        If cstrDrillDetails_Plated.Count <> 0 Then cstrDrillDetails_Plated.Clear()
        If cstrDrillDetails_NonPlated.Count <> 0 Then cstrDrillDetails_NonPlated.Clear()
        ' Each ToolList child that has children becomes one "code | diameter+units | holes | type"
        ' line. The unit is joined with no space, for example "T01 | 0.3mm | 120 | Plated". Unlike
        ' the layer lists, the unit is read at the moment each line is built. PlatedDrills_Units
        ' must therefore come before ToolList and SmallestPlatedDrillSize for those values to
        ' carry it.
        Dim PlatedDrillsNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("PlatedDrills")

        If PlatedDrillsNode IsNot Nothing Then
          If PlatedDrillsNode.HasChildNodes Then
            For Each XMLNode As Xml.XmlNode In PlatedDrillsNode.ChildNodes
              Select Case XMLNode.Name

                Case "PlatedDrills_Units"
                  strPlatedDrills_Units = XMLNode.InnerText

                Case "ToolList"
                  ' Each child of ToolList is one tool. A child without children is skipped and
                  ' not counted.
                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    If ChildNode.HasChildNodes Then
                      ' A tool missing one of these children reuses the value from the previous
                      ' tool, plated or non-plated, because these locals are shared and never
                      ' reset between tools.
                      For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                        Select Case LowChildNode.Name
                          Case "ToolCodeNumber"
                            strToolCodeNumber = LowChildNode.InnerText
                          Case "ToolDiameter"
                            strToolDiameter = LowChildNode.InnerText
                          Case "HoleCount"
                            strHoleCount = LowChildNode.InnerText
                          Case "ToolType"
                            strToolType = LowChildNode.InnerText
                        End Select
                      Next

                      ' The count comes from the number of tool elements with children, not from
                      ' any count stored in the file. It becomes strTotalNumberOfTools_Plated
                      ' after both drill blocks.
                      iPlatedDrillsToolCount += 1
                      cstrDrillDetails_Plated.Add(strToolCodeNumber & " | " & strToolDiameter & strPlatedDrills_Units & " | " & strHoleCount & " | " & strToolType)

                    End If

                  Next

                Case "TotalPlatedDrillsHoleCount"
                  strTotalNumberOfHoles_Plated = XMLNode.InnerText

                Case "SmallestPlatedDrillSize"
                  ' The smallest size is joined to its unit with a space, for example "0.2 mm",
                  ' while the tool lines above join them without one.
                  strSmallestDrillSize_Plated = XMLNode.InnerText & " " & strPlatedDrills_Units
              End Select

            Next

          End If

        End If

        ' Mirrors the plated block with the NonPlatedDrills names and NonPlatedDrills_Units,
        ' filling cstrDrillDetails_NonPlated under the same ordering rule for the units element.
        Dim NonPlatedDrillsNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("NonPlatedDrills")

        If NonPlatedDrillsNode IsNot Nothing Then
          If NonPlatedDrillsNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In NonPlatedDrillsNode.ChildNodes

              Select Case XMLNode.Name

                Case "NonPlatedDrills_Units"
                  strNonPlatedDrills_Units = XMLNode.InnerText

                Case "ToolList"

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    If ChildNode.HasChildNodes Then
                      For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                        Select Case LowChildNode.Name
                          Case "ToolCodeNumber"
                            strToolCodeNumber = LowChildNode.InnerText
                          Case "ToolDiameter"
                            strToolDiameter = LowChildNode.InnerText
                          Case "HoleCount"
                            strHoleCount = LowChildNode.InnerText
                          Case "ToolType"
                            strToolType = LowChildNode.InnerText
                        End Select
                      Next

                      iNonPlatedDrillsToolCount += 1
                      cstrDrillDetails_NonPlated.Add(strToolCodeNumber & " | " & strToolDiameter & strNonPlatedDrills_Units & " | " & strHoleCount & " | " & strToolType)

                    End If
                  Next

                Case "TotalNonPlatedDrillsHoleCount"
                  strTotalNumberOfHoles_NonPlated = XMLNode.InnerText

                Case "SmallestNonPlatedDrillSize"
                  strSmallestDrillSize_NonPlated = XMLNode.InnerText & " " & strNonPlatedDrills_Units
              End Select

            Next

          End If

        End If

        ' Counts become text with the format "#######0": at least one digit and no group
        ' separators. Zero tools shows "0" and 1234 shows "1234".
        strTotalNumberOfTools_Plated = iPlatedDrillsToolCount.ToString("#######0", ciCurrentCulture)
        strTotalNumberOfTools_NonPlated = iNonPlatedDrillsToolCount.ToString("#######0", ciCurrentCulture)

        ' RoutInformation holds a default-size and a smallest-size section. Each has a tool size,
        ' units and one LayerInfo per rout layer. Per-layer values go to fields chosen by layer
        ' name, and the all-layer totals are derived here rather than read.
        Dim RoutInformationNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("RoutInformation")

        If RoutInformationNode IsNot Nothing Then

          If RoutInformationNode.HasChildNodes Then
            For Each XMLNode As Xml.XmlNode In RoutInformationNode.ChildNodes
              Select Case XMLNode.Name

                Case "ToolInfo_DefaultSize"
                  If XMLNode.HasChildNodes Then
                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                      Select Case ChildNode.Name
                        Case "ToolSize"
                          strRoutToolSize_Default = ChildNode.InnerText
                        Case "ToolSize_Units"
                          ' ToolSize_Units is used while each LayerInfo is read, so it must come
                          ' before the LayerInfo elements for their path-length text to carry the
                          ' unit.
                          strRoutToolSizeUnits_Default = ChildNode.InnerText

                        Case "LayerInfo"

                          ' Reset for each LayerInfo, so a layer missing a child gets an empty
                          ' string rather than the previous layer's value. strLayerName, by
                          ' contrast, is not reset and carries over.
                          Dim strPathCount As String = ""
                          Dim strPathLength_Default As String = ""
                          Dim strWarnings_Default As String = ""

                          If ChildNode.HasChildNodes Then
                            For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                              Select Case LowChildNode.Name
                                Case "Name"
                                  strLayerName = LowChildNode.InnerText
                                Case "NumberOfPaths"
                                  strPathCount = LowChildNode.InnerText
                                Case "PathLength"
                                  Try
                                    ' The value UC.c2dbl returns for this text and
                                    ' ciDFMRuleSetCulture is added to the running sum, while
                                    ' output below is formatted in the current culture. If the
                                    ' call throws, a message is shown, this layer adds nothing,
                                    ' and its text is still stored on the next line.
                                    dPathLength_Default += UC.c2dbl(LowChildNode.InnerText, ciDFMRuleSetCulture)
                                  Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                  End Try
                                  ' The per-layer text keeps the file's own number and adds the
                                  ' default units, for example "120.5 mm", even when the sum above
                                  ' could not use it.
                                  strPathLength_Default = LowChildNode.InnerText & " " & strRoutToolSizeUnits_Default
                                Case "NumberOfWarnings"
                                  strWarnings_Default = LowChildNode.InnerText
                              End Select
                            Next

                            ' Only these three layer names are kept. A LayerInfo with any other
                            ' Name is read and then dropped, although its length has already been
                            ' added to the sum above.
                            Select Case strLayerName
                              Case "BoardOutline"
                                strPathCount_BoardOutline = strPathCount
                                strPathLength_DefaultSize_BoardOutline = strPathLength_Default
                                strWarnings_DefaultSize_BoardOutline = strWarnings_Default
                              Case "NonPlatedInternalRouts"
                                strPathCount_NonPlatedInternalRouts = strPathCount
                                strPathLength_DefaultSize_NonPlatedInternalRouts = strPathLength_Default
                                strWarnings_DefaultSize_NonPlatedInternalRouts = strWarnings_Default
                              Case "PlatedInternalRouts"
                                strPathCount_PlatedInternalRouts = strPathCount
                                strPathLength_DefaultSize_PlatedInternalRouts = strPathLength_Default
                                strWarnings_DefaultSize_PlatedInternalRouts = strWarnings_Default
                            End Select
                          End If
                      End Select
                    Next
                  End If

                  Try
                    ' Totals the three layer path counts; the first line converts the string
                    ' implicitly. If any count is empty or not a number, the conversion throws,
                    ' the message is shown, and neither the path-count total nor the default
                    ' length total is set. For example, counts "1", "4" and "2" give "7".
                    iPathCount = strPathCount_BoardOutline
                    iPathCount += CInt(strPathCount_NonPlatedInternalRouts)
                    iPathCount += CInt(strPathCount_PlatedInternalRouts)

                    strPathCount_TotalAllLayers = iPathCount.ToString("#######0", ciCurrentCulture)

                    ' Formatted with two decimals and the default units, using the current
                    ' culture's decimal mark. Lengths 12.5 and 3.25 give "15.75 mm".
                    strPathLength_DefaultSize_TotalAllLayers = dPathLength_Default.ToString("#######0.00", ciCurrentCulture) & " " & strRoutToolSizeUnits_Default

                  Catch ex As Exception
                    MessageBox.Show(ex.Message)
                  End Try

                Case "ToolInfo_SmallestSize"
                  ' The same accumulator is reset so the smallest-size total does not include the
                  ' default-size lengths already reported. This holds only when
                  ' ToolInfo_DefaultSize comes before ToolInfo_SmallestSize; in the other order
                  ' the two sums mix.
                  dPathLength_Default = 0
                  If XMLNode.HasChildNodes Then
                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                      Select Case ChildNode.Name
                        Case "ToolSize"
                          strRoutToolSize_Smallest = ChildNode.InnerText
                        Case "ToolSize_Units"
                          strRoutToolSizeUnits_Smallest = ChildNode.InnerText

                        Case "LayerInfo"

                          Dim strPathCount As String = ""
                          Dim strPathLength_Smallest As String = ""
                          Dim strWarnings_Smallest As String = ""

                          If ChildNode.HasChildNodes Then
                            For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                              Select Case LowChildNode.Name
                                Case "Name"
                                  strLayerName = LowChildNode.InnerText
                                Case "NumberOfPaths"
                                  strPathCount = LowChildNode.InnerText
                                Case "PathLength"
                                  Try
                                    ' Adds into the reset accumulator, which from here on counts
                                    ' smallest-size lengths only. A failed conversion shows a
                                    ' message and adds nothing.
                                    dPathLength_Default += UC.c2dbl(LowChildNode.InnerText, ciDFMRuleSetCulture)
                                  Catch ex As Exception
                                    MessageBox.Show(ex.Message)
                                  End Try
                                  strPathLength_Smallest = LowChildNode.InnerText & " " & strRoutToolSizeUnits_Smallest
                                Case "NumberOfWarnings"
                                  strWarnings_Smallest = LowChildNode.InnerText
                              End Select
                            Next

                            ' Writes the smallest-size lengths and warnings. It also overwrites
                            ' the per-layer path counts set by the default section, because both
                            ' sections share the strPathCount_ fields.
                            Select Case strLayerName
                              Case "BoardOutline"
                                strPathCount_BoardOutline = strPathCount
                                strPathLength_SmallestSize_BoardOutline = strPathLength_Smallest
                                strWarnings_SmallestSize_BoardOutline = strWarnings_Smallest
                              Case "NonPlatedInternalRouts"
                                strPathCount_NonPlatedInternalRouts = strPathCount
                                strPathLength_SmallestSize_NonPlatedInternalRouts = strPathLength_Smallest
                                strWarnings_SmallestSize_NonPlatedInternalRouts = strWarnings_Smallest
                              Case "PlatedInternalRouts"
                                strPathCount_PlatedInternalRouts = strPathCount
                                strPathLength_SmallestSize_PlatedInternalRouts = strPathLength_Smallest
                                strWarnings_SmallestSize_PlatedInternalRouts = strWarnings_Smallest
                            End Select

                          End If
                      End Select
                    Next

                  End If


              End Select

            Next

            ' Units are joined to both tool sizes after the loop, for example ToolSize "2.0" with
            ' units "mm" gives "2.0 mm".
            strRoutToolSize_Default &= " " & strRoutToolSizeUnits_Default
            strRoutToolSize_Smallest &= " " & strRoutToolSizeUnits_Smallest

            ' Unlike the default total, this one is built after the loop, from whatever the
            ' accumulator holds once every RoutInformation child has been read.
            strPathLength_SmallestSize_TotalAllLayers = dPathLength_Default.ToString("#######0.00", ciCurrentCulture) & " " & strRoutToolSizeUnits_Smallest

            ' Warnings are summed per tool size in separate Try blocks, so a bad value on one side
            ' still lets the other side's total be set. Any empty or non-numeric layer count skips
            ' only its own side's total.
            iWarningCount = 0

            Try

              iWarningCount += CInt(strWarnings_DefaultSize_BoardOutline)
              iWarningCount += CInt(strWarnings_DefaultSize_NonPlatedInternalRouts)
              iWarningCount += CInt(strWarnings_DefaultSize_PlatedInternalRouts)

              strWarnings_DefaultSize_TotalAllLayers = iWarningCount.ToString("#######0", ciCurrentCulture)

            Catch ex As Exception
              MessageBox.Show(ex.Message)
            End Try

            iWarningCount = 0

            Try

              iWarningCount += CInt(strWarnings_SmallestSize_BoardOutline)
              iWarningCount += CInt(strWarnings_SmallestSize_NonPlatedInternalRouts)
              iWarningCount += CInt(strWarnings_SmallestSize_PlatedInternalRouts)

              strWarnings_SmallestSize_TotalAllLayers = iWarningCount.ToString("#######0", ciCurrentCulture)

            Catch ex As Exception
              MessageBox.Show(ex.Message)
            End Try

          End If

        End If

        ' The image arrives as an XML document held in the node's text. It is parsed, written to a
        ' temporary file, read back as a serialized byte array, and turned into a bitmap. Any
        ' failure shows the message and ends the method, and this is the last step of the branch
        ' anyway.
        Dim TopCopperImageNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("TopCopperImage")

        If TopCopperImageNode IsNot Nothing Then

          Try
            Dim strSourceXML As String = TopCopperImageNode.InnerText
            Dim strTargetFile As String = TempDirectory & "\TempXML.xml"
            Dim xmlDocument As New Xml.XmlDocument
            ' As with Doc, no external resources are resolved while the embedded XML is parsed.
            xmlDocument.XmlResolver = Nothing

            Try
              xmlDocument.LoadXml(strSourceXML)

              ' Written as UTF-8 to a fixed name in TempDirectory, so each run replaces the
              ' previous file. The writer is closed in Finally so the file is released before it
              ' is opened again below.
              Dim xmlTextWriter As New Xml.XmlTextWriter(strTargetFile, Encoding.UTF8)

              Try
                xmlDocument.WriteTo(xmlTextWriter)
              Finally
                xmlTextWriter.Close()
              End Try

            Catch ex As Exception

              MessageBox.Show(ex.Message)
              Exit Sub

            End Try

            Dim objFileStream As New System.IO.FileStream(strTargetFile, System.IO.FileMode.Open)

            Dim byteArray As Byte() = Nothing
            ' XmlSerializer for Byte() reads a root element whose content is the bytes as base64,
            ' the form in which XmlSerializer writes byte arrays.
            Dim objects As New System.Xml.Serialization.XmlSerializer(GetType(Byte()))

            Try
              byteArray = DirectCast(objects.Deserialize(objFileStream), Byte())
            Finally
              objFileStream.Close()
            End Try

            Dim mem As New System.IO.MemoryStream(byteArray)

            ' GDI+ needs the source stream to stay open for the life of a Bitmap built from it.
            ' The image is therefore copied into a new Bitmap, so imgImage stays valid after the
            ' stream is closed.
            Using bmpSource As New Bitmap(mem)
              imgImage = New Bitmap(bmpSource)
            End Using

            mem.Close()

            ' The temporary file is removed once the bytes are held in memory.
            If System.IO.File.Exists(strTargetFile) Then
              System.IO.File.Delete(strTargetFile)
            End If

          Catch ex As Exception
            MessageBox.Show(ex.Message)
            Exit Sub
          End Try
        End If

      ' CMST_GenerateReports reads the DFMRules section through GetXMLNode, with the same
      ' root-means-not-found check as the first pass. Here many values carry their unit inside the
      ' text, for example "0.127 mm", instead of in a separate units element.
      Case "CMST_GenerateReports"

        Dim BoardDimensionsNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Board_Dimensions")

        If BoardDimensionsNode IsNot Doc.DocumentElement Then
          If BoardDimensionsNode.HasChildNodes Then
            ' Only width, height and area are read. Unlike the DFMReportFile branch, no unit is
            ' appended, so the text is shown as stored.
            For Each XMLNode As Xml.XmlNode In BoardDimensionsNode.ChildNodes
              Select Case XMLNode.Name

                Case "BoardWidth"
                  strBoardWidth = XMLNode.InnerText
                Case "BoardHeight"
                  strBoardHeight = XMLNode.InnerText
                Case "BoardArea"
                  strBoardArea = XMLNode.InnerText

              End Select
            Next

          End If
        End If

        'MinimumTraceWidth
        If cstrMTW.Count <> 0 Then cstrMTW.Clear()

        ' Each per-layer entry under MinimumTraceWidthByLayer holds a LayerName and a
        ' MinimumTraceWidth text made of value, space, unit.
        Dim MinimumTraceWidthNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Minimum_Trace_Width")

        If MinimumTraceWidthNode IsNot Doc.DocumentElement Then

          If MinimumTraceWidthNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In MinimumTraceWidthNode.ChildNodes
              Select Case XMLNode.Name

                Case "MinimumTraceWidthByLayer"

                  If XMLNode.HasChildNodes Then

                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                      If ChildNode.HasChildNodes Then

                        For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                          Select Case LowChildNode.Name
                            Case "LayerName"
                              strLayerName = LowChildNode.InnerText
                            Case "MinimumTraceWidth"
                              ' Splits on the space, so "0.127 mm" gives the number "0.127" and
                              ' the unit "mm". The text must contain a space, or aTemp(1) is out
                              ' of range. The unit field is overwritten by each entry, so the last
                              ' entry's unit is the one appended to every line below.
                              Dim aTemp As String() = LowChildNode.InnerText.Split(" "c)
                              strMTW_Units = aTemp(1).Trim
                              cstrMTW.Add(strLayerName & " | " & aTemp(0).Trim)
                          End Select
                        Next

                      End If
                    Next

                  End If
              End Select
            Next

            Dim iCount As Integer
            For iCount = 0 To cstrMTW.Count - 1
              cstrMTW(iCount) &= " " & strMTW_Units
            Next

          End If

        End If

        'MinimumSpacing
        If cstrMS.Count <> 0 Then cstrMS.Clear()

        ' Same layout and rules as trace width, using MinimumSpacingByLayer and MinimumSpacing to
        ' build cstrMS.
        Dim MinimumSpacingNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Minimum_Spacing")

        If MinimumSpacingNode IsNot Doc.DocumentElement Then

          If MinimumSpacingNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In MinimumSpacingNode.ChildNodes
              Select Case XMLNode.Name

                Case "MinimumSpacingByLayer"

                  If XMLNode.HasChildNodes Then

                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                      If ChildNode.HasChildNodes Then

                        For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                          Select Case LowChildNode.Name
                            Case "LayerName"
                              strLayerName = LowChildNode.InnerText
                            Case "MinimumSpacing"
                              Dim aTemp As String() = LowChildNode.InnerText.Split(" "c)
                              strMS_Units = aTemp(1).Trim
                              cstrMS.Add(strLayerName & " | " & aTemp(0).Trim)
                          End Select
                        Next

                      End If
                    Next

                  End If
              End Select
            Next

            Dim iCount As Integer
            For iCount = 0 To cstrMS.Count - 1
              cstrMS(iCount) &= " " & strMS_Units
            Next

          End If

        End If

        'FormatRoutData
        iPathCount = 0
        ' The rout sums start from zero so that only this source's path lengths and counts are
        ' added.
        dPathLength_Default = 0
        Dim dPathLength As Double = 0

        Dim FormatRoutDataNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Format_Rout_Data")

        If FormatRoutDataNode IsNot Doc.DocumentElement Then

          If FormatRoutDataNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In FormatRoutDataNode.ChildNodes

              Select Case XMLNode.Name

                ' Only BoardOutlineRouts is read. Each tool's ToolPathLength and ToolPathCount
                ' overwrite the board-outline fields, so the last tool's values stand until a
                ' later TotalPathCount or TotalPathLength replaces them.
                Case "BoardOutlineRouts"

                  If XMLNode.HasChildNodes Then

                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                      Select Case ChildNode.Name

                        Case "ToolList"

                          If ChildNode.HasChildNodes Then

                            For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                              If LowChildNode.HasChildNodes Then

                                For Each HighChildNode As Xml.XmlNode In LowChildNode.ChildNodes
                                  Select Case HighChildNode.Name
                                    Case "ToolCodeNumber"
                                      strRoutToolNumber = HighChildNode.InnerText
                                    Case "Diameter"
                                    Case "ToolPathLength"
                                      strPathLength_SmallestSize_BoardOutline = HighChildNode.InnerText
                                    Case "ToolPathCount"
                                      strPathCount_BoardOutline = HighChildNode.InnerText
                                  End Select
                                Next

                              End If
                            Next

                          End If

                        Case "SmallestRoutSize"
                          strRoutToolSize_Smallest = ChildNode.InnerText
                        Case "TotalPathCount"
                          strPathCount_BoardOutline = ChildNode.InnerText
                          iPathCount += CInt(strPathCount_BoardOutline)
                        Case "TotalPathLength"
                          strPathLength_SmallestSize_BoardOutline = ChildNode.InnerText

                          ' TotalPathLength is value, space, unit. For "250.4 mm", the unit "mm"
                          ' goes to the smallest-size units field, and aTemp(0) goes to UC.c2dbl
                          ' with the rule-set culture, with the result added to the sum.
                          Dim aTemp As String() = strPathLength_SmallestSize_BoardOutline.Split(" "c)

                          strRoutToolSizeUnits_Smallest = aTemp(1).Trim

                          Try
                            dPathLength = UC.c2dbl(aTemp(0).Trim, ciDFMRuleSetCulture)
                            dPathLength_Default += dPathLength
                          Catch ex As Exception
                            MessageBox.Show(ex.Message)
                          End Try

                      End Select
                    Next

                  End If

              End Select
            Next

          End If

        End If

        ' Only_Preset_Sizes holds a PlatedDrills child whose ToolList lists the tools. Each tool
        ' that has children is typed "Plated" and added to the plated list.
        Dim OnlyPresetSizeNode As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "DFMRules, Only_Preset_Sizes")

        If OnlyPresetSizeNode IsNot Doc.DocumentElement Then

          If OnlyPresetSizeNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In OnlyPresetSizeNode.ChildNodes
              Select Case XMLNode.Name

                Case "PlatedDrills"

                  ' Setting strTempName to "PlatedDrills" for this child sends every tool below to
                  ' the plated side of the test that follows.
                  strToolType = "Plated"
                  strTempName = "PlatedDrills"
                  If XMLNode.HasChildNodes Then

                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                      Select Case ChildNode.Name
                        Case "ToolList"

                          If ChildNode.HasChildNodes Then

                            For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                              If LowChildNode.HasChildNodes Then

                                For Each HighChildNode As Xml.XmlNode In LowChildNode.ChildNodes
                                  Select Case HighChildNode.Name
                                    Case "ToolCodeNumber"
                                      strToolCodeNumber = HighChildNode.InnerText
                                    Case "Diameter"
                                      strToolDiameter = HighChildNode.InnerText
                                    Case "HoleCount"
                                      strHoleCount = HighChildNode.InnerText
                                  End Select

                                Next

                                If strTempName = "PlatedDrills" Then
                                  iPlatedDrillsToolCount += 1
                                  ' No unit is appended to the diameter here, unlike the
                                  ' DFMReportFile branch, so lines look like "T02 | 0.35 | 48 |
                                  ' Plated".
                                  cstrDrillDetails_Plated.Add(strToolCodeNumber & " | " & strToolDiameter & " | " & strHoleCount & " | " & strToolType)
                                ElseIf strTempName = "NonPlatedDrills" Then
                                  iNonPlatedDrillsToolCount += 1
                                  cstrDrillDetails_NonPlated.Add(strToolCodeNumber & " | " & strToolDiameter & " | " & strHoleCount & " | " & strToolType)
                                End If

                                ' Both counts are rewritten after each tool with plain ToString,
                                ' which uses the current culture's default integer format.
                                strTotalNumberOfTools_Plated = iPlatedDrillsToolCount.ToString
                                strTotalNumberOfTools_NonPlated = iNonPlatedDrillsToolCount.ToString

                              End If
                            Next

                          End If

                        ' The smallest size and hole total are taken from the file as written and
                        ' are not checked against the tool lines.
                        Case "SmallestDrillSize"
                          strSmallestDrillSize_Plated = ChildNode.InnerText
                        Case "TotalHoleCount"
                          strTotalNumberOfHoles_Plated = ChildNode.InnerText

                      End Select
                    Next

                  End If

              End Select
            Next

          End If
        End If

      ' AnalyzeMyDesign looks up rules by name through GetDFM_RuleNode, checks each result against
      ' Nothing, and reads values from the rule's DFMValues child.
      Case "AnalyzeMyDesign"


        Dim BoardDimensionsNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Board Dimensions")

        If BoardDimensionsNode IsNot Nothing Then
          If BoardDimensionsNode.HasChildNodes Then
            For Each XMLNode As Xml.XmlNode In BoardDimensionsNode.ChildNodes
              ' Width, height and area are stored as given, with no units appended.
              If XMLNode.Name = "DFMValues" Then

                If XMLNode.HasChildNodes Then
                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                    Select Case ChildNode.Name
                      Case "Width"
                        strBoardWidth = ChildNode.InnerText
                      Case "Height"
                        strBoardHeight = ChildNode.InnerText
                      Case "Area"
                        strBoardArea = ChildNode.InnerText
                    End Select
                  Next

                End If

              End If
            Next

          End If

        End If

        'MinimumTraceWidth
        If cstrMTW.Count <> 0 Then cstrMTW.Clear()

        Dim MinimumTraceWidthNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")

        ' below block changed to only do 1 node once ( instead or 3 times if 3 layers ) TFS 1915
        If MinimumTraceWidthNode IsNot Nothing Then
          If MinimumTraceWidthNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In MinimumTraceWidthNode.ChildNodes

              If XMLNode.Name = "DFMValues" Then

                If XMLNode.HasChildNodes Then

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    If ChildNode.HasChildNodes Then

                      ' Each layer entry adds one "layer | MTW" line with no unit appended in this
                      ' branch. LayerName must come before MTW within an entry, or the previous
                      ' layer's name is used.
                      For Each LowChild As Xml.XmlNode In ChildNode.ChildNodes
                        Select Case LowChild.Name
                          Case "LayerName"
                            strLayerName = LowChild.InnerText
                          Case "MTW"
                            cstrMTW.Add(strLayerName & " | " & LowChild.InnerText)
                        End Select
                      Next

                    End If
                  Next

                End If
                Exit For
              End If
            Next

          End If
        End If

        'MinimumSpacing
        If cstrMS.Count <> 0 Then cstrMS.Clear()

        ' Same as trace width: only the first DFMValues child is read before the loop stops, and
        ' each entry adds "layer | MS".
        Dim MinimumSpacingNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")

        If MinimumSpacingNode IsNot Nothing Then

          If MinimumSpacingNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In MinimumSpacingNode.ChildNodes
              If XMLNode.Name = "DFMValues" Then

                If XMLNode.HasChildNodes Then

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                    If ChildNode.HasChildNodes Then

                      For Each LowChild As Xml.XmlNode In ChildNode.ChildNodes
                        Select Case LowChild.Name
                          Case "LayerName"
                            strLayerName = LowChild.InnerText
                          Case "MS"
                            cstrMS.Add(strLayerName & " | " & LowChild.InnerText)
                        End Select
                      Next

                    End If
                  Next

                End If
                Exit For
              End If
            Next

          End If

        End If

        ' Drill tools come from this rule's ToolCodes list, and each tool's LayerType decides
        ' which list it joins.
        Dim OnlyDrillToolsOnDrillLayersNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")

        If OnlyDrillToolsOnDrillLayersNode IsNot Nothing Then
          If OnlyDrillToolsOnDrillLayersNode.HasChildNodes Then

            For Each XMLNode As Xml.XmlNode In OnlyDrillToolsOnDrillLayersNode.ChildNodes
              If XMLNode.Name = "DFMValues" Then

                If XMLNode.HasChildNodes Then

                  For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes
                    Select Case ChildNode.Name
                      Case "ToolCodes"

                        If ChildNode.HasChildNodes Then

                          For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes
                            If LowChildNode.HasChildNodes Then

                              For Each HighChildNode As Xml.XmlNode In LowChildNode.ChildNodes
                                Select Case HighChildNode.Name
                                  Case "LayerType"
                                    strTempName = HighChildNode.InnerText
                                  Case "ToolCodeNumber"
                                    strToolCodeNumber = HighChildNode.InnerText
                                  Case "ToolDiameter"
                                    strToolDiameter = HighChildNode.InnerText
                                  Case "HoleCount"
                                    strHoleCount = HighChildNode.InnerText
                                  Case "ToolType"
                                    strToolType = HighChildNode.InnerText
                                End Select
                              Next

                              ' A tool whose LayerType is neither "PlatedDrills" nor
                              ' "NonPlatedDrills" is read but neither listed nor counted. A tool
                              ' with no LayerType takes the previous tool's, since strTempName is
                              ' not reset between tools.
                              If strTempName = "PlatedDrills" Then
                                iPlatedDrillsToolCount += 1
                                cstrDrillDetails_Plated.Add(strToolCodeNumber & " | " & strToolDiameter & " | " & strHoleCount & " | " & strToolType)

                              ElseIf strTempName = "NonPlatedDrills" Then

                                iNonPlatedDrillsToolCount += 1
                                cstrDrillDetails_NonPlated.Add(strToolCodeNumber & " | " & strToolDiameter & " | " & strHoleCount & " | " & strToolType)
                              End If
                            End If
                          Next

                          ' Set once all tools are read. If ToolCodes has no children, these lines
                          ' are skipped and the totals keep their earlier values.
                          strTotalNumberOfTools_Plated = iPlatedDrillsToolCount.ToString
                          strTotalNumberOfTools_NonPlated = iNonPlatedDrillsToolCount.ToString

                        End If

                      ' Hole totals and smallest sizes come straight from the file, with no units
                      ' appended.
                      Case "TotalPlatedDrillsHoleCount"
                        strTotalNumberOfHoles_Plated = ChildNode.InnerText
                      Case "SmallestPlatedDrillSize"
                        strSmallestDrillSize_Plated = ChildNode.InnerText
                      Case "TotalNonPlatedDrillsHoleCount"
                        strTotalNumberOfHoles_NonPlated = ChildNode.InnerText
                      Case "SmallestNonPlatedDrillSize"
                        strSmallestDrillSize_NonPlated = ChildNode.InnerText
                    End Select
                  Next

                End If
                Exit For
              End If
            Next

          End If

        End If

        'FormatRoutData
        Dim FormatRoutDataNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Format Rout Data")

        ' Path totals in this branch are read from the file rather than computed. Per-layer values
        ' go to fields by layer name, as in the DFMReportFile branch. An empty ChildNodes list
        ' simply runs the loop zero times, so no HasChildNodes check is needed.
        If FormatRoutDataNode IsNot Nothing Then

          For Each XMLNode As Xml.XmlNode In FormatRoutDataNode.ChildNodes

            If XMLNode.Name = "DFMValues" Then

              If XMLNode.HasChildNodes Then

                For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                  If ChildNode.Name = "RoutInfo" Then

                    If ChildNode.HasChildNodes Then

                      For Each LowChildNode As Xml.XmlNode In ChildNode.ChildNodes

                        Select Case LowChildNode.Name

                          Case "ToolInfo_DefaultSize"

                            If LowChildNode.HasChildNodes Then

                              For Each HighChildNode As Xml.XmlNode In LowChildNode.ChildNodes

                                Select Case HighChildNode.Name

                                  Case "ToolSize"
                                    strRoutToolSize_Default = HighChildNode.InnerText

                                  Case "LayerInfo"

                                    ' Reset for each LayerInfo, so a missing child leaves that
                                    ' layer's field empty instead of copying the previous layer's
                                    ' value.
                                    Dim strPathCount As String = ""
                                    Dim strPathLength_Default As String = ""
                                    Dim strWarnings_Default As String = ""

                                    If HighChildNode.HasChildNodes Then

                                      For Each OtherChildNode As Xml.XmlNode In HighChildNode.ChildNodes
                                        Select Case OtherChildNode.Name
                                          Case "Name"
                                            strLayerName = OtherChildNode.InnerText
                                          Case "NumberOfPaths"
                                            strPathCount = OtherChildNode.InnerText
                                          Case "PathLength"
                                            strPathLength_Default = OtherChildNode.InnerText
                                          Case "NumberOfWarnings"
                                            strWarnings_Default = OtherChildNode.InnerText
                                        End Select
                                      Next

                                      Select Case strLayerName
                                        Case "BoardOutline"
                                          strPathCount_BoardOutline = strPathCount
                                          strPathLength_DefaultSize_BoardOutline = strPathLength_Default
                                          strWarnings_DefaultSize_BoardOutline = strWarnings_Default
                                        Case "NonPlatedInternalRouts"
                                          strPathCount_NonPlatedInternalRouts = strPathCount
                                          strPathLength_DefaultSize_NonPlatedInternalRouts = strPathLength_Default
                                          strWarnings_DefaultSize_NonPlatedInternalRouts = strWarnings_Default
                                        Case "PlatedInternalRouts"
                                          strPathCount_PlatedInternalRouts = strPathCount
                                          strPathLength_DefaultSize_PlatedInternalRouts = strPathLength_Default
                                          strWarnings_DefaultSize_PlatedInternalRouts = strWarnings_Default
                                      End Select

                                    End If

                                  Case "TotalNumberOfPaths"
                                    strTotalPathCount_Default = HighChildNode.InnerText
                                  Case "TotalPathLength"
                                    strTotalPathLength_Default = HighChildNode.InnerText
                                  Case "TotalNumberOfWarnings"
                                    strTotalWarnings_Default = HighChildNode.InnerText

                                End Select
                              Next

                            End If

                          Case "ToolInfo_SmallestSize"


                            If LowChildNode.HasChildNodes Then

                              For Each HighChildNode As Xml.XmlNode In LowChildNode.ChildNodes

                                Select Case HighChildNode.Name
                                  Case "ToolSize"
                                    strRoutToolSize_Smallest = HighChildNode.InnerText

                                  Case "LayerInfo"

                                    Dim strPathCount As String = ""
                                    Dim strPathLength_Smallest As String = ""
                                    Dim strWarnings_Smallest As String = ""

                                    If HighChildNode.HasChildNodes Then

                                      For Each OtherChildNode As Xml.XmlNode In HighChildNode.ChildNodes

                                        Select Case OtherChildNode.Name
                                          Case "Name"
                                            strLayerName = OtherChildNode.InnerText
                                          Case "NumberOfPaths"
                                            strPathCount = OtherChildNode.InnerText
                                          Case "PathLength"
                                            strPathLength_Smallest = OtherChildNode.InnerText
                                          Case "NumberOfWarnings"
                                            strWarnings_Smallest = OtherChildNode.InnerText
                                        End Select

                                      Next

                                      ' The smallest section also writes the strPathCount_ fields,
                                      ' so when it follows the default section, its counts are the
                                      ' ones kept.
                                      Select Case strLayerName
                                        Case "BoardOutline"
                                          strPathCount_BoardOutline = strPathCount
                                          strPathLength_SmallestSize_BoardOutline = strPathLength_Smallest
                                          strWarnings_SmallestSize_BoardOutline = strWarnings_Smallest
                                        Case "NonPlatedInternalRouts"
                                          strPathCount_NonPlatedInternalRouts = strPathCount
                                          strPathLength_SmallestSize_NonPlatedInternalRouts = strPathLength_Smallest
                                          strWarnings_SmallestSize_NonPlatedInternalRouts = strWarnings_Smallest
                                        Case "PlatedInternalRouts"
                                          strPathCount_PlatedInternalRouts = strPathCount
                                          strPathLength_SmallestSize_PlatedInternalRouts = strPathLength_Smallest
                                          strWarnings_SmallestSize_PlatedInternalRouts = strWarnings_Smallest
                                      End Select


                                    End If

                                  Case "TotalNumberOfPaths"
                                    strTotalPathCount_Smallest = HighChildNode.InnerText
                                  Case "TotalPathLength"
                                    strTotalPathLength_Smallest = HighChildNode.InnerText
                                  Case "TotalNumberOfWarnings"
                                    strTotalWarnings_Smallest = HighChildNode.InnerText
                                End Select
                              Next

                            End If

                          ' All-layer totals are taken straight from the file; nothing here
                          ' re-adds the per-layer values.
                          Case "TotalNumberOfPaths_AllLayers"
                            strPathCount_TotalAllLayers = LowChildNode.InnerText
                          Case "TotalPathLength_AllLayers_Default"
                            strPathLength_DefaultSize_TotalAllLayers = LowChildNode.InnerText
                          Case "TotalNumberOfWarnings_AllLayers_Default"
                            strWarnings_DefaultSize_TotalAllLayers = LowChildNode.InnerText
                          Case "TotalPathLength_AllLayers_Smallest"
                            strPathLength_SmallestSize_TotalAllLayers = LowChildNode.InnerText
                          Case "TotalNumberOfWarnings_AllLayers_Smallest"
                            strWarnings_SmallestSize_TotalAllLayers = LowChildNode.InnerText
                        End Select
                      Next

                    End If
                  End If

                Next

              End If
              ' Stops after the first DFMValues child, as in the other rule lookups of this
              ' branch.
              Exit For
            End If

          Next

        End If


        ' Reads the DFM_Rule entries of the AnalyzeMyDesign node into cstrDFMErrorsAndWarnings as
        ' "rule | errors | warnings" lines, for example "Minimum Spacing | 2 | 0".
        Dim TopCopperImageNode As Xml.XmlNode = GetDFMNodeFromDFMReportFile("AnalyzeMyDesign")

        If TopCopperImageNode IsNot Nothing Then
          If TopCopperImageNode.HasChildNodes Then

            Dim strName As String = ""
            Dim strErrorQty As String = ""
            Dim strWarningQty As String = ""

            ' Cleared before refilling, so a report opened again lists only its own rules. If the
            ' node is missing or empty, the list keeps its earlier lines.
            If cstrDFMErrorsAndWarnings.Count <> 0 Then cstrDFMErrorsAndWarnings.Clear()

            For Each XMLNode As Xml.XmlNode In TopCopperImageNode.ChildNodes

              Select Case XMLNode.Name
                Case "DFM_Rule"

                  If XMLNode.HasChildNodes Then

                    For Each ChildNode As Xml.XmlNode In XMLNode.ChildNodes

                      Select Case ChildNode.Name
                        Case "Name"
                          strName = ChildNode.InnerText
                        Case "ErrorQty"
                          strErrorQty = ChildNode.InnerText
                        Case "WarningQty"
                          strWarningQty = ChildNode.InnerText
                          ' A line is added when WarningQty is read, so Name and ErrorQty must
                          ' come before it. A rule lacking either reuses the previous rule's
                          ' value, and a rule lacking WarningQty adds no line.
                          cstrDFMErrorsAndWarnings.Add(strName & " | " & strErrorQty & " | " & strWarningQty)
                      End Select
                    Next

                  End If

              End Select

            Next

          End If

        End If


        ' The results are the children of AnalyzeMyDesign, DFMResults, which holds no DFM_Rule Name.
        ' Each child holds a layer Name followed by its DFMRule entries. Each entry gives one line
        ' in the form "layer | rule | status", for example "Top | Minimum Spacing | Pass".
        Dim TopCopperImageNode2 As Xml.XmlNode = XMLReportFile.GetXMLNode(Doc, "AnalyzeMyDesign, DFMResults")

        ' Same root-means-not-found check as the other GetXMLNode lookups. Without it, the loop
        ' would walk the children of the whole document.
        If TopCopperImageNode2 IsNot Doc.DocumentElement Then
          If TopCopperImageNode2.HasChildNodes Then

            Dim strResultLayerName As String = ""
            Dim strName As String = ""
            Dim strStatus As String = ""

            ' Cleared only when DFMResults is found with children; otherwise the earlier results
            ' remain.
            If cstrDFMRuleSetResults.Count <> 0 Then cstrDFMRuleSetResults.Clear()

            For Each XMLNode As Xml.XmlNode In TopCopperImageNode2.ChildNodes

              If XMLNode.HasChildNodes Then

                ' The layer Name must come before its DFMRule entries, because each Status adds a
                ' line with whatever layer name is current at that point. A DFMRule without a
                ' Status adds nothing, and one without a Name reuses the previous rule's name.
                For Each HighChildNode As Xml.XmlNode In XMLNode.ChildNodes
                  Select Case HighChildNode.Name
                    Case "Name"
                      strResultLayerName = HighChildNode.InnerText
                    Case "DFMRule"

                      If HighChildNode.HasChildNodes Then

                        For Each ChildNode As Xml.XmlNode In HighChildNode.ChildNodes

                          Select Case ChildNode.Name
                            Case "Name"
                              strName = ChildNode.InnerText
                            Case "Status"
                              strStatus = ChildNode.InnerText

                              cstrDFMRuleSetResults.Add(strResultLayerName & " | " & strName & " | " & strStatus)

                          End Select
                        Next

                      End If

                  End Select
                Next
              End If
            Next
          End If
        End If

    End Select

  End Sub

#End Region

End Class
