' Loads a design-for-manufacturing rule set from a decrypted XMZ file into the form's fields and
' copies those values to UC. It also reads the board layer count from the rules document Doc, and
' drives layer polarity and rule analysis through WF_DFMResults command strings and the tvDFM
' tree. UC receives values only at the end of AssignDFMParameters, and only when the file was
' parsed. RestoreLayerPolarities sends the reverse command for the list SetLayerPolarities built
' in strLayerNumbersThatNeedToBeSetNegative, so it belongs after it. CollectDFMInfo requests layer
' names, then steps the tree selection through one node per rule, gated by blnDFMRuleFinished.
Partial Public Class AnalyzeMyDesign
    Inherits Form

    Private Sub AssignDFMParameters(ByVal strXMZFileName As String)

        Dim oXMLDocument As New Xml.XmlDocument
        ' Staying empty until decryption returns text is what lets the check further down skip
        ' parsing when no file name was given.
        Dim strDecrypted As String = ""

        ' With an empty file name nothing is read, no field changes and UC is not updated.
        If strXMZFileName <> "" Then
            Try
                strDecrypted = DecryptXMZFile(strXMZFileName)
                oXMLDocument.LoadXml(strDecrypted)
            Catch Exc As Xml.XmlException
                ' Only malformed XML is caught here; any other exception from decryption or
                ' loading propagates to the caller.
                MessageBox.Show(Exc.Message)
            End Try
        End If

        ' If LoadXml failed, strDecrypted is filled but the document has no DFMRuleSet root, so
        ' Item returns Nothing and the whole block is skipped, leaving all fields and UC
        ' untouched.
        If strDecrypted <> "" AndAlso oXMLDocument.Item("DFMRuleSet") IsNot Nothing Then

            Dim Xml_FirstLevelNode As Xml.XmlNode = Nothing
            Dim Xml_SecondLevelNode As Xml.XmlNode = Nothing
            ' Each direct child of the DFMRuleSet root is dispatched by element name; unknown
            ' names raise the alert at the bottom but do not stop the loop.
            For Each Xml_FirstLevelNode In oXMLDocument.Item("DFMRuleSet").ChildNodes
                Select Case Xml_FirstLevelNode.Name

                    Case "DFMHeader"
                        ' Only DFMRuleSetCultureName is taken from the header; any other header
                        ' element is ignored without an alert.
                        If Xml_FirstLevelNode.HasChildNodes Then
                            For Each Xml_SecondLevelNode In Xml_FirstLevelNode.ChildNodes
                                Select Case Xml_SecondLevelNode.Name

                                    Case "DFMRuleSetCultureName"
                                        DFMRuleSetCultureName = Xml_SecondLevelNode.InnerText

                                End Select
                            Next
                        End If

                    ' DFMRules is accepted here without action so that it does not trigger the
                    ' unknown-element alert.
                    Case "DFMRules"

                    Case "DFMParameters"
                        If Xml_FirstLevelNode.HasChildNodes Then
                            ' ReDim to -1 gives an empty array whose upper bound is -1, so the
                            ' appends below start at index 0 and lists from an earlier rule set
                            ' are discarded. This happens only when DFMParameters has children.
                            ReDim m_MinimumTraceWidths(-1)
                            ReDim m_MinimumSpacings(-1)
                            ReDim m_SilkScreenProcesses(-1)
                            ReDim m_SolderMaskProcesses(-1)
                            ReDim m_AllowedDrillSizes(-1)
                            ReDim m_AllowedRoutSizes(-1)
                            For Each Xml_SecondLevelNode In Xml_FirstLevelNode.ChildNodes
                                Select Case Xml_SecondLevelNode.Name

                                    Case "MinimumPCBSizeXAxis"
                                        m_MinimumPCBSizeXAxis = Xml_SecondLevelNode.InnerText
                                        ' The size units come from the second space-separated
                                        ' token, for example "100 mm" splits into "100" and "mm"
                                        ' and DFMRuleSetUnits_Size becomes "mm". A value without a
                                        ' space leaves the units as they were. astrNextParts is a
                                        ' shared field reused by each units lookup.
                                        astrNextParts = m_MinimumPCBSizeXAxis.Split(" ") : If astrNextParts.GetUpperBound(0) >= 1 Then DFMRuleSetUnits_Size = astrNextParts(1).Trim

                                    Case "MaximumPCBSizeXAxis"
                                        m_MaximumPCBSizeXAxis = Xml_SecondLevelNode.InnerText

                                    Case "MinimumPCBSizeYAxis"
                                        m_MinimumPCBSizeYAxis = Xml_SecondLevelNode.InnerText

                                    Case "MaximumPCBSizeYAxis"
                                        m_MaximumPCBSizeYAxis = Xml_SecondLevelNode.InnerText

                                    Case "MinimumPCBArea"
                                        m_MinimumPCBArea = Xml_SecondLevelNode.InnerText

                                    Case "MaximumPCBArea"
                                        m_MaximumPCBArea = Xml_SecondLevelNode.InnerText

                                    Case "MaximumHoleDensity"
                                        m_MaximumHoleDensity = Xml_SecondLevelNode.InnerText

                                    Case "HoleDensitySurcharge"
                                        m_HoleDensitySurcharge = Xml_SecondLevelNode.InnerText

                                    Case "MinimumTraceWidth"
                                        ' Repeated MinimumTraceWidth elements accumulate in
                                        ' document order: growing by one and writing at the new
                                        ' upper bound puts the first at index 0, the second at
                                        ' index 1, and so on.
                                        ReDim Preserve m_MinimumTraceWidths(m_MinimumTraceWidths.GetUpperBound(0) + 1)
                                        m_MinimumTraceWidths(m_MinimumTraceWidths.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText

                                    Case "MinimumSpacing"
                                        ReDim Preserve m_MinimumSpacings(m_MinimumSpacings.GetUpperBound(0) + 1)
                                        m_MinimumSpacings(m_MinimumSpacings.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText

                                    Case "MinimumEdgeClearance_Outer"
                                        m_MinimumEdgeClearance_Outer = Xml_SecondLevelNode.InnerText
                                        ' The geometry units are taken only from the outer edge
                                        ' clearance value, using the same second-token rule as the
                                        ' size units.
                                        astrNextParts = m_MinimumEdgeClearance_Outer.Split(" ") : If astrNextParts.GetUpperBound(0) >= 1 Then DFMRuleSetUnits_Geometry = astrNextParts(1).Trim

                                    Case "MinimumDrillClearance_Outer"
                                        m_MinimumDrillClearance_Outer = Xml_SecondLevelNode.InnerText

                                    Case "MinimumDrillPad_Outer"
                                        m_MinimumDrillPad_Outer = Xml_SecondLevelNode.InnerText

                                    Case "MinimumEdgeClearance_Inner"
                                        m_MinimumEdgeClearance_Inner = Xml_SecondLevelNode.InnerText

                                    Case "MinimumDrillClearance_Inner"
                                        m_MinimumDrillClearance_Inner = Xml_SecondLevelNode.InnerText

                                    Case "MinimumDrillPad_Inner"
                                        m_MinimumDrillPad_Inner = Xml_SecondLevelNode.InnerText

                                    Case "MinimumCharacterThickness_Error"
                                        m_MinimumCharacterThickness_Error = Xml_SecondLevelNode.InnerText

                                    Case "MinimumCharacterThickness_Warning"
                                        m_MinimumCharacterThickness_Warning = Xml_SecondLevelNode.InnerText

                                    Case "MinimumCharacterSpacing_Error"
                                        m_MinimumCharacterSpacing_Error = Xml_SecondLevelNode.InnerText

                                    Case "MinimumCharacterSpacing_Warning"
                                        m_MinimumCharacterSpacing_Warning = Xml_SecondLevelNode.InnerText

                                    Case "MinimumWebStraights_Warning"
                                        m_MinimumWebStraights_Warning = Xml_SecondLevelNode.InnerText

                                    Case "MinimumWebRounds_Warning"
                                        m_MinimumWebRounds_Warning = Xml_SecondLevelNode.InnerText

                                    Case "StopOnSilkScreenWarnings"
                                        m_StopOnSilkScreenWarnings = Xml_SecondLevelNode.InnerText

                                    Case "StopOnSolderMaskWarnings"
                                        m_StopOnSolderMaskWarnings = Xml_SecondLevelNode.InnerText

                                    Case "SilkScreenProcess"
                                        ' Silk screen processes are collected as a list, like the
                                        ' trace widths, one entry per element in document order.
                                        ReDim Preserve m_SilkScreenProcesses(m_SilkScreenProcesses.GetUpperBound(0) + 1)
                                        m_SilkScreenProcesses(m_SilkScreenProcesses.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText

                                    Case "SolderMaskProcess"
                                        ReDim Preserve m_SolderMaskProcesses(m_SolderMaskProcesses.GetUpperBound(0) + 1)
                                        m_SolderMaskProcesses(m_SolderMaskProcesses.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText

                                    Case "AllowedDrillSize"
                                        ReDim Preserve m_AllowedDrillSizes(m_AllowedDrillSizes.GetUpperBound(0) + 1)
                                        ' Each drill size is appended first, so the array already
                                        ' holds at least one element when the units are read
                                        ' below.
                                        m_AllowedDrillSizes(m_AllowedDrillSizes.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText
                                        If m_AllowedDrillSizes.GetUpperBound(0) > -1 Then
                                            astrNextParts = m_AllowedDrillSizes(0).Split(" ")
                                            ' The drill units are the last space-separated token
                                            ' of the first listed drill size, for example "0.30
                                            ' mm" gives "mm". They are recomputed on every append
                                            ' but always from element 0, so later drill sizes
                                            ' never change them.
                                            If astrNextParts.GetUpperBound(0) >= 1 Then DFMRuleSetUnits_Drill = astrNextParts(astrNextParts.GetUpperBound(0)).Trim
                                        End If

                                    Case "AllowedRoutSize"
                                        ReDim Preserve m_AllowedRoutSizes(m_AllowedRoutSizes.GetUpperBound(0) + 1)
                                        m_AllowedRoutSizes(m_AllowedRoutSizes.GetUpperBound(0)) = Xml_SecondLevelNode.InnerText

                                    Case "DefaultRoutSize"
                                        ' The text is expected as key=value, for example
                                        ' "PlatedRoutDefaultSize = 2.0 mm" yields the key
                                        ' "PlatedRoutDefaultSize" and the value "2.0 mm" after
                                        ' trimming. Any other key is ignored.
                                        Dim astrParts() As String = Xml_SecondLevelNode.InnerText.Split("=")
                                        Select Case astrParts(0).Trim
                                            Case "PlatedRoutDefaultSize"
                                                m_PlatedRoutDefaultSize = astrParts(1).Trim

                                            Case "NonPlatedRoutDefaultSize"
                                                m_NonPlatedRoutDefaultSize = astrParts(1).Trim
                                        End Select

                                    Case "HoleRangeLow"
                                        m_HoleRangeLow = Xml_SecondLevelNode.InnerText

                                    Case "MinimumHoleSpacing_Low_Warning"
                                        m_MinimumHoleSpacing_Low_Warning = Xml_SecondLevelNode.InnerText

                                    Case "MinimumHoleSpacing_Low_Error"
                                        m_MinimumHoleSpacing_Low_Error = Xml_SecondLevelNode.InnerText

                                    Case "HoleRangeHigh"
                                        m_HoleRangeHigh = Xml_SecondLevelNode.InnerText

                                    Case "MinimumHoleSpacing_High_Warning"
                                        m_MinimumHoleSpacing_High_Warning = Xml_SecondLevelNode.InnerText

                                    Case "MinimumHoleSpacing_High_Error"
                                        m_MinimumHoleSpacing_High_Error = Xml_SecondLevelNode.InnerText

                                    ' These parameter names are known and deliberately produce no
                                    ' field and no alert.
                                    Case "CoreMaterial",
                                        "SurfaceFinish",
                                        "LayerCount",
                                        "BoardThickness",
                                        "CopperWeight",
                                        "MARandMDCHoleRanges"

                                        '---For all other DFMRuleSet names inside DFMParameters, nothing else needs to be done here.

                                    Case Else
                                        ' One alert is shown per unrecognised parameter element,
                                        ' and the loop then continues with the next element.
                                        MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; AssignDFMParameters;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                                End Select
                            Next
                        End If

                    Case Else
                        ' An unrecognised top-level element shows the same alert, and parsing
                        ' continues with the next sibling.
                        MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; AssignDFMParameters;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                End Select
            Next

            '---Pass to UserControls any values that are needed to complete the ValidParameter tests for F1_ValidDesign.
            UC.DFMRuleSetCultureName = DFMRuleSetCultureName
            ' Fields missing from this file keep their previous values and are still passed on.
            ' The array fields are handed over as references to the arrays built above.
            UC.MinimumPCBSizeXAxis = m_MinimumPCBSizeXAxis
            UC.MaximumPCBSizeXAxis = m_MaximumPCBSizeXAxis
            UC.MinimumPCBSizeYAxis = m_MinimumPCBSizeYAxis
            UC.MaximumPCBSizeYAxis = m_MaximumPCBSizeYAxis
            UC.MinimumPCBArea = m_MinimumPCBArea
            UC.MaximumPCBArea = m_MaximumPCBArea
            UC.MaximumHoleDensity = m_MaximumHoleDensity
            UC.HoleDensitySurcharge = m_HoleDensitySurcharge
            UC.MinimumTraceWidths = m_MinimumTraceWidths
            UC.MinimumSpacings = m_MinimumSpacings
            UC.MinimumEdgeClearance_Outer = m_MinimumEdgeClearance_Outer
            UC.MinimumDrillClearance_Outer = m_MinimumDrillClearance_Outer
            UC.MinimumDrillPad_Outer = m_MinimumDrillPad_Outer
            UC.MinimumEdgeClearance_Inner = m_MinimumEdgeClearance_Inner
            UC.MinimumDrillClearance_Inner = m_MinimumDrillClearance_Inner
            UC.MinimumDrillPad_Inner = m_MinimumDrillPad_Inner
            UC.MinimumCharacterThickness_Error = m_MinimumCharacterThickness_Error
            UC.MinimumCharacterThickness_Warning = m_MinimumCharacterThickness_Warning
            UC.MinimumCharacterSpacing_Error = m_MinimumCharacterSpacing_Error
            UC.MinimumCharacterSpacing_Warning = m_MinimumCharacterSpacing_Warning
            UC.MinimumWebStraights_Warning = m_MinimumWebStraights_Warning
            UC.MinimumWebRounds_Warning = m_MinimumWebRounds_Warning
            UC.StopOnSilkScreenWarnings = m_StopOnSilkScreenWarnings
            UC.StopOnSolderMaskWarnings = m_StopOnSolderMaskWarnings
            UC.SilkScreenProcesses = m_SilkScreenProcesses
            UC.SolderMaskProcesses = m_SolderMaskProcesses
            UC.AllowedDrillSizes = m_AllowedDrillSizes
            UC.AllowedRoutSizes = m_AllowedRoutSizes
            UC.PlatedRoutDefaultSize = m_PlatedRoutDefaultSize
            UC.NonPlatedRoutDefaultSize = m_NonPlatedRoutDefaultSize
            UC.HoleRangeLow = m_HoleRangeLow
            UC.MinimumHoleSpacing_Low_Error = m_MinimumHoleSpacing_Low_Error
            UC.MinimumHoleSpacing_Low_Warning = m_MinimumHoleSpacing_Low_Warning
            UC.HoleRangeHigh = m_HoleRangeHigh
            UC.MinimumHoleSpacing_High_Error = m_MinimumHoleSpacing_High_Error
            UC.MinimumHoleSpacing_High_Warning = m_MinimumHoleSpacing_High_Warning

        End If

    End Sub

    Private Function GetNumberOfBoardLayers() As Integer

        ' The path names the General_PCB_Info element under DFMRules in Doc; getting back the
        ' document element instead is treated as not found.
        Dim xml_GeneralPCBInfoNode As Xml.XmlNode = GetXMLNode(Doc, "DFMRules, General_PCB_Info")
        ' When the node was not found, the method returns whatever intNumberOfBoardLayers already
        ' held.
        If xml_GeneralPCBInfoNode IsNot Doc.DocumentElement Then
            If xml_GeneralPCBInfoNode IsNot Doc.DocumentElement Then
                If xml_GeneralPCBInfoNode.HasChildNodes Then
                    Dim xml_ChildNode As Xml.XmlNode
                    For Each xml_ChildNode In xml_GeneralPCBInfoNode.ChildNodes
                        ' The first NumberOfBoardLayers child that converts to an integer wins and
                        ' ends the search.
                        If xml_ChildNode.Name = "NumberOfBoardLayers" Then
                            Try
                                intNumberOfBoardLayers = CInt(xml_ChildNode.InnerText)
                                Exit For
                            Catch Exc As Exception
                                ' A value that CInt cannot convert shows its message, and the loop
                                ' goes on to later children.
                                MessageBox.Show(Exc.Message)
                            End Try
                        End If
                    Next
                End If
            Else
                '---This is the Root Element of the loaded structure, do nothing.
            End If
        Else
            '---This is the Root Element of the loaded structure, do nothing.
        End If

        ' The result is also kept in the field intNumberOfBoardLayers, so other code can read it
        ' without calling this method.
        Return intNumberOfBoardLayers
    End Function

    Private Sub SetLayerPolarities()

        Dim strLayerName As String = "", strF10LayerNumbers As String = "", strLayerPolarity As String = ""
        ' Each Layer child under Identify_Layers is examined; only the solder-mask layers can
        ' contribute to the negative list.
        Dim xml_IdentifyLayersNode As Xml.XmlNode = GetXMLNode(Doc, "DFMRules, Identify_Layers")
        Dim xml_LayerNode As Xml.XmlNode
        For Each xml_LayerNode In xml_IdentifyLayersNode.ChildNodes
            If xml_LayerNode.Name = "Layer" Then
                For Each xml_ChildNode In xml_LayerNode.ChildNodes
                    Select Case xml_ChildNode.Name

                        Case "LayerName"
                            strLayerName = xml_ChildNode.InnerText
                            ' For any layer other than the two solder masks, the polarity is
                            ' cleared and the rest of that layer's children are skipped, so the
                            ' check below adds nothing for it.
                            If strLayerName <> "TopSolderMask" AndAlso strLayerName <> "BottomSolderMask" Then
                                strLayerPolarity = ""
                                Exit For
                            End If

                        Case "F10LayerNumber"
                            strF10LayerNumbers = xml_ChildNode.InnerText

                        Case "LayerPolarity"
                            strLayerPolarity = xml_ChildNode.InnerText

                    End Select
                Next
            End If

            ' A solder-mask layer marked Negative appends its F10 layer number text. For example,
            ' layers "3" and then "7" give the list "3, 7".
            If strLayerPolarity = "Negative" Then
                ' The separator is added only between entries, so the list never starts with a
                ' comma.
                If strLayerNumbersThatNeedToBeSetNegative = "" Then
                    strLayerNumbersThatNeedToBeSetNegative = strF10LayerNumbers
                Else
                    strLayerNumbersThatNeedToBeSetNegative &= ", " & strF10LayerNumbers
                End If
            End If
        Next

        '---Next line sets inner layers to correct polarity.
        If strLayerNumbersThatNeedToBeSetNegative <> "" Then WF_DFMResults("", "SetLayerNegative, Off, " & strLayerNumbersThatNeedToBeSetNegative)

    End Sub

    Private Sub RestoreLayerPolarities()
        ' The same list that SetLayerPolarities sent with Off is sent again with On. Nothing is
        ' sent when that list is empty.
        If strLayerNumbersThatNeedToBeSetNegative <> "" Then WF_DFMResults("", "SetLayerNegative, On, " & strLayerNumbersThatNeedToBeSetNegative)
    End Sub

    Private Sub CollectDFMInfo()
        ' Layer names are requested before any rule node is selected.
        WF_DFMResults("", "GetF10LayerNames")

        '---Remove focus from previously selected parent node
        tvDFM.SelectedNode = Nothing

        ' Rule i is mapped to top-level tree node i, so tvDFM must hold at least as many top-level
        ' nodes as DFMRulesToAnalyze has entries.
        For intDFMRule As Integer = 0 To DFMRulesToAnalyze.Count - 1
            ' A node is selected only while the flag is set. Clearing it first means the next
            ' index is selected only after the flag has been set again before that iteration;
            ' otherwise that index is skipped.
            If blnDFMRuleFinished Then
                blnDFMRuleFinished = False
                tvDFM.SelectedNode = tvDFM.Nodes(intDFMRule)
            End If
        Next
    End Sub

End Class
