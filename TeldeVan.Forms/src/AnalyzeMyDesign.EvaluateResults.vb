' Grades one DFM rule per call by reading measurements already stored in the report XML document
' Doc and comparing them with the limits of the selected DFM rule set. It returns 0 for a pass, 2
' for a warning-level finding and 3 for a failure. A Select Case on the rule name picks the check;
' most branches fetch the rule's node with XMLReportFile.GetDFM_RuleNode, walk its DFMValues
' children, convert measured and limit strings through GetMyValueFromString and
' GetDoublesFromStringArray, and compare them. Several branches also rebuild the rule's
' Status_Message element from the shared cstrStatusMessageLines list and pass the whole serialized
' document to SetEZPCBQuoteProperty. Results are also left in the shared fields intStatus,
' intWorstCaseStatus and blnDFMRuleFinished, so Doc must hold the rule's measured values before
' the call.
Imports System.Collections.ObjectModel
Imports TeldeVan.DFMControls

Partial Public Class AnalyzeMyDesign
    Inherits Form

    ''' <summary>
    ''' Every path either assigns EvaluateResults before Exit Function or leaves it unassigned, and
    ''' an unassigned result is the Integer default 0. Several paths return that 0: Board Dimensions
    ''' on a pass, Convert Rout To Drill, Case Else, the polarity-error exits, and several XML
    ''' branches whose expected element is absent. The return value alone therefore does not tell a
    ''' graded pass from a branch that found nothing to grade.
    ''' </summary>
    Private Function EvaluateResults(ByVal strDFMRuleName As String) As Integer
        'This subroutine finishes the analysis of a DFM rule.  It reads the values computed and stored by 
        ' the GERBTOOL program and analyzes them to see if they pass the limits.
        Dim strIs As String
        Dim strXs As String
        ' In every comparison, slot 0 of astrIs is converted into dblIs and slot 1 into dblXs. The
        ' value under test goes in slot 0 and the value it is held against goes in slot 1, so a
        ' test such as dblIs > dblXs reads as "measured above limit".
        Dim dblIs As Double
        Dim dblXs As Double
        Dim astrIs() As String
        Dim adblXs() As Double

        'Initialize
        strIs = ""
        strXs = ""
        dblIs = 0.0#
        dblXs = 0.0#
        ' ReDim with upper bound 1 gives the two-element array that each GetDoublesFromStringArray
        ' call converts. Most comparisons overwrite both slots. Some keep slot 0 from the previous
        ' comparison, as the maximum-area check and the second preset-size check do.
        ReDim astrIs(1)
        ReDim adblXs(1)
        ' intStatus and intWorstCaseStatus are shared fields, not locals, so they are zeroed on
        ' entry. Without this, a status left by the previously evaluated rule would carry into
        ' branches that only raise the status, such as Board Dimensions, or Format Rout Data when
        ' it has no WarningQty child.
        intStatus = 0
        intWorstCaseStatus = 0

        ' The branch is chosen by matching the whole rule name text. A name that matches no Case
        ' reaches Case Else at the end, which only shows a message box.
        Select Case strDFMRuleName

            'Look up the measured values for this particular DFM rule name.
            Case "Board Dimensions"
                ' The two axis strings record which axis, X or Y, carries the longer side. They
                ' let the board be compared with the maximum size whichever way round the board is
                ' oriented.
                Dim strFabLength As String = ""
                Dim dblFabLength As Double = 0.0#
                Dim strFabWidth As String = ""
                Dim dblFabWidth As Double = 0.0#
                Dim strFabLengthAxis As String = ""
                Dim strFabWidthAxis As String = ""

                'Get the length and width of the raw material
                strFabLength = GetMyValueFromString(my_PCBSizeXAxis, m_DFMRuleSetCulture)
                strFabWidth = GetMyValueFromString(my_PCBSizeYAxis, m_DFMRuleSetCulture)
                astrIs(0) = strFabLength
                astrIs(1) = strFabWidth
                adblXs = GetDoublesFromStringArray(astrIs)
                dblFabLength = adblXs(0)
                dblFabWidth = adblXs(1)

                'Determine the axis to which the length is aligned (X or Y)
                If dblFabLength >= dblFabWidth Then
                    strFabLengthAxis = "X"
                Else : strFabLengthAxis = "Y"
                End If

                'Get the maximum allowable length and width
                strFabLength = GetMyValueFromString(UC.MaximumPCBSizeXAxis, m_DFMRuleSetCulture)
                strFabWidth = GetMyValueFromString(UC.MaximumPCBSizeYAxis, m_DFMRuleSetCulture)
                astrIs(0) = strFabLength
                astrIs(1) = strFabWidth
                adblXs = GetDoublesFromStringArray(astrIs)
                dblFabLength = adblXs(0)
                dblFabWidth = adblXs(1)

                'Determine the axis to which the length is aligned (X or Y)
                If dblFabLength >= dblFabWidth Then
                    strFabWidthAxis = "X"
                Else : strFabWidthAxis = "Y"
                End If

                'Determine the maximum allowable fab length
                If strFabWidthAxis = "X" Then
                    strIs = GetMyValueFromString(UC.MaximumPCBSizeXAxis, m_DFMRuleSetCulture)
                ElseIf strFabWidthAxis = "Y" Then
                    strIs = GetMyValueFromString(UC.MaximumPCBSizeYAxis, m_DFMRuleSetCulture)
                End If

                'Test whether the length is greater than the maximum allowable fab length
                If strFabLengthAxis = "X" Then
                    strXs = GetMyValueFromString(my_PCBSizeXAxis, m_DFMRuleSetCulture)
                ElseIf strFabLengthAxis = "Y" Then
                    strXs = GetMyValueFromString(my_PCBSizeYAxis, m_DFMRuleSetCulture)
                End If
                ' The order here matters: the board side goes into slot 0 and the limit into slot
                ' 1, so dblIs is the board's long side and dblXs the long limit. In the example, 6
                ' > 24 is false, so the shorter-side test runs next.
                astrIs(0) = strXs
                astrIs(1) = strIs
                adblXs = GetDoublesFromStringArray(astrIs)
                dblIs = adblXs(0)
                dblXs = adblXs(1)
                ' A long side above the long limit fails the rule at once with status 3, and the
                ' remaining side and area tests are skipped.
                If dblIs > dblXs Then
                    intStatus = 3
                    blnDFMRuleFinished = True
                    EvaluateResults = intStatus
                    Exit Function
                Else
                    'Test whether the width is greater than the maximum allowable fab width
                    If strFabLengthAxis = "X" Then
                        strXs = GetMyValueFromString(my_PCBSizeYAxis, m_DFMRuleSetCulture)
                    ElseIf strFabLengthAxis = "Y" Then
                        strXs = GetMyValueFromString(my_PCBSizeXAxis, m_DFMRuleSetCulture)
                    End If

                    'Determine the maximum allowable fab width
                    If strFabWidthAxis = "X" Then
                        strIs = GetMyValueFromString(UC.MaximumPCBSizeYAxis, m_DFMRuleSetCulture)
                    ElseIf strFabWidthAxis = "Y" Then
                        strIs = GetMyValueFromString(UC.MaximumPCBSizeXAxis, m_DFMRuleSetCulture)
                    End If
                    astrIs(0) = strXs
                    astrIs(1) = strIs
                    adblXs = GetDoublesFromStringArray(astrIs)
                    dblIs = adblXs(0)
                    dblXs = adblXs(1)
                    ' Failing the shorter-side test also returns status 3 at once, before either
                    ' area test runs.
                    If dblIs > dblXs Then
                        intStatus = 3
                        blnDFMRuleFinished = True
                        EvaluateResults = intStatus
                        Exit Function
                    Else
                        'Evaluate whether the raw material is large enough
                        strXs = GetMyValueFromString(my_PCBArea, m_DFMRuleSetCulture)
                        strIs = GetMyValueFromString(UC.MinimumPCBArea, m_DFMRuleSetCulture)
                        astrIs(0) = strXs
                        astrIs(1) = strIs
                        adblXs = GetDoublesFromStringArray(astrIs)
                        dblIs = adblXs(0)
                        dblXs = adblXs(1)
                        If dblIs < dblXs Then
                            intStatus = 3
                            blnDFMRuleFinished = True
                            EvaluateResults = intStatus
                            Exit Function
                        End If

                        'Evaluate whether the raw material is too large
                        strXs = GetMyValueFromString(UC.MaximumPCBArea, m_DFMRuleSetCulture)
                        astrIs(1) = strXs
                        adblXs = GetDoublesFromStringArray(astrIs)
                        dblIs = adblXs(0)
                        dblXs = adblXs(1)
                        ' On a pass, blnDFMRuleFinished is set but EvaluateResults is not assigned
                        ' and there is no Exit Function. Control leaves the Select Case and the
                        ' function returns the Integer default 0, which matches intStatus because
                        ' nothing in this branch raised it on that path.
                        If dblIs > dblXs Then
                            intStatus = 3
                            blnDFMRuleFinished = True
                            EvaluateResults = intStatus
                            Exit Function
                        Else
                            'If all of the tests are passed, then pass this DFM rule
                            blnDFMRuleFinished = True
                        End If
                    End If
                End If

                'Outline Is Unbroken Path
            Case "Outline Is Unbroken Path"
                'Update the report XML section for this test
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Outline Is Unbroken Path")
                Dim xml_ChildNode_ErrorQty As Xml.XmlNode
                Dim xml_QtyErrorsInnerText As String

                ' This rule is graded only on the ErrorQty child of the rule's node. Text that is
                ' exactly "0" passes; anything else, such as "00" or an empty element, gives
                ' status 3. If the node is missing, has no children, or has no ErrorQty child,
                ' nothing is found, blnDFMRuleFinished is left as it was, and the function falls
                ' out of the Select Case returning 0.
                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode_ErrorQty In xml_ChildNode_QtyErrors.ChildNodes
                            ' Only the first ErrorQty child counts, because the branch exits the
                            ' function as soon as it has graded one.
                            If xml_ChildNode_ErrorQty.Name = "ErrorQty" Then
                                xml_QtyErrorsInnerText = xml_ChildNode_ErrorQty.InnerText
                                If xml_QtyErrorsInnerText = "0" Then
                                    intStatus = 0
                                Else : intStatus = 3
                                End If

                                'Set the flag to true for this DFM rule
                                blnDFMRuleFinished = True

                                'Set the status to its current value.
                                'This value will be read in the progress subroutine
                                'and displayed to the user.
                                EvaluateResults = intStatus
                                Exit Function
                            End If
                        Next
                    End If
                End If

                'Only Drill Tools On Drill Layers
            Case "Only Drill Tools On Drill Layers"
                'Update the report XML section for this test
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                Dim xml_ChildNode_ErrorQty As Xml.XmlNode
                Dim xml_QtyErrorsInnerText As String

                ' This is the same ErrorQty test applied to this rule's own node. Exact text "0"
                ' gives 0 and any other text gives 3. Without an ErrorQty child, the function
                ' returns 0 by falling out of the Select Case and the flag is not touched.
                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode_ErrorQty In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode_ErrorQty.Name = "ErrorQty" Then
                                xml_QtyErrorsInnerText = xml_ChildNode_ErrorQty.InnerText
                                If xml_QtyErrorsInnerText = "0" Then
                                    intStatus = 0
                                Else : intStatus = 3
                                End If

                                'Set the flag to true for this DFM rule
                                blnDFMRuleFinished = True

                                'Set the status to its current value.
                                'This value will be read in the progress subroutine
                                'and displayed to the user.
                                EvaluateResults = intStatus
                                Exit Function
                            End If
                        Next
                    End If
                End If

                'This is where the "Drill Data Is Correct Size" is "evaluated"
                'in reality.  This is where a vendors allowed size limits are
                'confirmed to be acceptable using the PCB fab's setting.
            Case "Drill Data Is Correct Size"
                ' Checks the drill data's extents, stored as Width, Height and Area under
                ' DFMValues, against the board's my_PCBSizeXAxis, my_PCBSizeYAxis and my_PCBArea.
                ' Unlike Board Dimensions there is no rotation: Width is always paired with X and
                ' Height with Y.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Data Is Correct Size")
                Dim xml_ChildNode_QtyErrors_DFMValue As Xml.XmlNode
                Dim xml_DFMValueName As String

                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        ' The DFMValues children are examined in document order. The first value
                        ' that exceeds its board counterpart ends the function with status 3, so
                        ' later values are not checked.
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValue In xml_ChildNode.ChildNodes
                                        xml_DFMValueName = xml_ChildNode_QtyErrors_DFMValue.Name
                                        Select Case xml_DFMValueName
                                            ' Example: a Width of 5.2 against my_PCBSizeXAxis 5.0
                                            ' gives dblIs 5.2 > dblXs 5.0 and status 3. A Width
                                            ' equal to the board size passes because the test is
                                            ' strictly greater.
                                            Case "Width"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBSizeXAxis, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                            ' Height is held against the board's Y size in the
                                            ' same way, so drill data that exactly reaches the
                                            ' board size still passes.
                                            Case "Height"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBSizeYAxis, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                            ' Area is compared with my_PCBArea. Children with any
                                            ' other name match no Case and are ignored.
                                            Case "Area"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBArea, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'If this test is passed, then the raw material is sufficient
                blnDFMRuleFinished = True
                ' This point is reached when no value exceeded its limit, or when the node, its
                ' children or its DFMValues element are absent. Both count as a pass, with
                ' intStatus still at the 0 set on entry.
                EvaluateResults = intStatus
                Exit Function

                'Only Preset Sizes
            Case "Only Preset Sizes"
                ' astrAllDrillSizes holds the halves of one allowed-size entry after it is split
                ' on the pipe character.
                Dim astrAllDrillSizes() As String
                Dim strToolType As String = ""
                Dim strToolTypeName As String = ""
                ' Despite its prefix, intToolCodeNumber is a String. It holds the ToolCodeNumber
                ' text and is only joined with " = " and the diameter to build report lines.
                Dim intToolCodeNumber As String = ""
                Dim strToolDiameter As String = ""
                Dim strNewDrill_PlatedMaxInch As String = ""
                Dim strNewDrill_PlatedMinInch As String = ""
                Dim strNewDrill_NonPlatedMaxInch As String = ""
                Dim strNewDrill_NonPlatedMinInch As String = ""
                ' The first two lists hold the allowed plated and non-plated sizes, in the order
                ' they appear in UC.AllowedDrillSizes. The six lists after them collect offending
                ' tools as "number = diameter" strings; their counts drive both the report
                ' messages and intErrorQty.
                Dim strPlatedDrills As New Collection(Of String)
                Dim strNonPlatedDrills As New Collection(Of String)
                Dim strUndersizedPlatedDrills As New Collection(Of String)
                Dim strOversizedPlatedDrills As New Collection(Of String)
                Dim strInvalidPlatedDrills As New Collection(Of String)
                Dim strUndersizedNonPlatedDrills As New Collection(Of String)
                Dim strOversizedNonPlatedDrills As New Collection(Of String)
                Dim strInvalidNonPlatedDrills As New Collection(Of String)
                Dim strDFMValueName As String = ""
                Dim strDFMValueName_Plated As String = ""
                Dim strDFMValueName_NonPlated As String = ""
                Dim strCurrentDrill As String = ""

                'Determine the smallest plated size and largest plated size
                For Each strCurrentDrill In UC.AllowedDrillSizes
                    astrAllDrillSizes = strCurrentDrill.Split(CChar("|"))
                    Select Case astrAllDrillSizes(0).Trim
                        Case "PlatedDrill"
                            strPlatedDrills.Add(astrAllDrillSizes(1).Trim)
                        Case "NonPlatedDrill"
                            strNonPlatedDrills.Add(astrAllDrillSizes(1).Trim)
                        ' Any other type prefix shows a message box, and that entry is added to
                        ' neither list.
                        Case Else
                            MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; EvaluateResults", _
                                            "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Select
                Next
                ' The first and last elements of each list are taken as the range ends. The Count
                ' = 2 checks below flag diameters below the first entry (named Max) as undersized
                ' and above the last entry (named Min) as oversized, so in practice the first
                ' entry is the lower limit and the last is the upper one. Each list needs at least
                ' one entry here, or the Collection indexer throws ArgumentOutOfRangeException.
                strNewDrill_PlatedMaxInch = strPlatedDrills(0)
                strNewDrill_PlatedMinInch = strPlatedDrills(strPlatedDrills.Count - 1)
                strNewDrill_NonPlatedMaxInch = strNonPlatedDrills(0)
                strNewDrill_NonPlatedMinInch = strNonPlatedDrills(strNonPlatedDrills.Count - 1)

                ' Tool data is read from the node of the "Only Drill Tools On Drill Layers" rule,
                ' not the "Only Preset Sizes" node, so that rule's ToolCodes must already be in
                ' Doc. The results are written to the "Only Preset Sizes" node further down.
                Dim xml_ChildNode_OnlyPresetSizes As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")
                Dim xml_ChildNode_ToolCodes As Xml.XmlNode
                Dim xml_ChildNode_NewToolCodes As Xml.XmlNode
                Dim xml_NewToolCodeChilNode As Xml.XmlNode
                Dim bFoundMaxMatch As Boolean
                Dim bFoundMinMatch As Boolean

                ' GetUpperBound(0) > 0 means the XML walk runs only when UC.AllowedDrillSizes has
                ' at least two elements.
                If UC.AllowedDrillSizes.GetUpperBound(0) > 0 Then
                    If Not xml_ChildNode_OnlyPresetSizes Is Nothing Then
                        If xml_ChildNode_OnlyPresetSizes.HasChildNodes Then
                            For Each xml_ChildNode In xml_ChildNode_OnlyPresetSizes.ChildNodes
                                If xml_ChildNode.Name = "DFMValues" Then
                                    'This is where the DFM values are assigned and made ready for analysis.
                                    If xml_ChildNode.HasChildNodes Then
                                        For Each xml_ChildNode_ToolCodes In xml_ChildNode.ChildNodes
                                            If xml_ChildNode_ToolCodes.Name = "ToolCodes" Then
                                                If xml_ChildNode_ToolCodes.HasChildNodes Then
                                                    For Each xml_ChildNode_NewToolCodes In xml_ChildNode_ToolCodes.ChildNodes
                                                        If xml_ChildNode_NewToolCodes.Name = "NewToolCode" Then
                                                            If xml_ChildNode_NewToolCodes.HasChildNodes Then
                                                                ' The four values are gathered from the
                                                                ' NewToolCode's children before the type test runs.
                                                                ' They are declared outside the loops and never
                                                                ' reset, so a NewToolCode that lacks a child, for
                                                                ' example ToolType, is judged with the previous
                                                                ' tool's value for it.
                                                                For Each xml_NewToolCodeChilNode In xml_ChildNode_NewToolCodes.ChildNodes
                                                                    strDFMValueName = xml_NewToolCodeChilNode.Name
                                                                    Select Case strDFMValueName
                                                                        Case "LayerType"
                                                                            strToolTypeName = xml_NewToolCodeChilNode.InnerText
                                                                        Case "ToolCodeNumber"
                                                                            intToolCodeNumber = xml_NewToolCodeChilNode.InnerText
                                                                        Case "ToolDiameter"
                                                                            strToolDiameter = xml_NewToolCodeChilNode.InnerText
                                                                        Case "ToolType"
                                                                            strToolType = xml_NewToolCodeChilNode.InnerText
                                                                    End Select
                                                                Next xml_NewToolCodeChilNode
                                                                ' Only the exact texts "Plated" and "Non-plated" are
                                                                ' graded. The hyphenated spelling differs from the
                                                                ' NonPlatedDrill prefix used in the allowed-size
                                                                ' entries.
                                                                Select Case strToolType
                                                                    Case "Plated"
                                                                        ' With exactly two allowed plated sizes, the pair is
                                                                        ' treated as a range; any other count, one or three
                                                                        ' or more, switches to exact matching against the
                                                                        ' list. Example: with allowed sizes 0.0100 and
                                                                        ' 0.2500, a tool diameter of 0.0080 goes into the
                                                                        ' undersized list, 0.3000 into the oversized list,
                                                                        ' and 0.0500 into neither.
                                                                        If strPlatedDrills.Count = 2 Then
                                                                            strIs = GetMyValueFromString(strToolDiameter, m_DFMRuleSetCulture)
                                                                            strXs = GetMyValueFromString(strNewDrill_PlatedMaxInch, m_DFMRuleSetCulture)
                                                                            astrIs(0) = strIs
                                                                            astrIs(1) = strXs
                                                                            adblXs = GetDoublesFromStringArray(astrIs)
                                                                            dblIs = adblXs(0)
                                                                            dblXs = adblXs(1)
                                                                            ' A diameter below the first entry is recorded only
                                                                            ' when UC.ValuesAreCloseEnough returns False for
                                                                            ' strAllowableErrorPercentage, the limit and the
                                                                            ' diameter. When that call returns True, the
                                                                            ' shortfall is excused.
                                                                            If dblIs < dblXs Then
                                                                                If Not UC.ValuesAreCloseEnough _
                                                                                (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                                    strUndersizedPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                                End If
                                                                            End If
                                                                            strXs = GetMyValueFromString(strNewDrill_PlatedMinInch, m_DFMRuleSetCulture)
                                                                            astrIs(1) = strXs
                                                                            adblXs = GetDoublesFromStringArray(astrIs)
                                                                            dblIs = adblXs(0)
                                                                            dblXs = adblXs(1)
                                                                            ' Only slot 1 changes here. Slot 0 still holds the
                                                                            ' tool diameter, which is now compared with the last
                                                                            ' allowed entry to catch an oversized hole; again,
                                                                            ' UC.ValuesAreCloseEnough returning True excuses it.
                                                                            If dblIs > dblXs Then
                                                                                If Not UC.ValuesAreCloseEnough _
                                                                                (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                                    strOversizedPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                                End If
                                                                            End If
                                                                        Else 'Test each value
                                                                            ' In exact-match mode, the diameter stays in slot 0
                                                                            ' while each allowed plated size is loaded into slot
                                                                            ' 1 in turn, and the first equal value ends the
                                                                            ' search. Example: with allowed sizes 0.0200, 0.0350
                                                                            ' and 0.0400, a diameter of 0.0350 matches the
                                                                            ' second entry, while 0.0360 matches none and the
                                                                            ' tool is listed as invalid.
                                                                            bFoundMaxMatch = False
                                                                            strIs = GetMyValueFromString(strToolDiameter, m_DFMRuleSetCulture)
                                                                            astrIs(0) = strIs
                                                                            For intLoop As Integer = 0 To strPlatedDrills.Count - 1
                                                                                strXs = GetMyValueFromString(strPlatedDrills(intLoop), m_DFMRuleSetCulture)
                                                                                astrIs(1) = strXs
                                                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                                                dblIs = adblXs(0)
                                                                                dblXs = adblXs(1)
                                                                                ' This is plain Double equality with no tolerance,
                                                                                ' unlike the range mode, so both strings must
                                                                                ' convert to exactly the same Double.
                                                                                If dblIs = dblXs Then
                                                                                    bFoundMaxMatch = True
                                                                                    Exit For
                                                                                End If
                                                                            Next
                                                                            If Not bFoundMaxMatch Then
                                                                                strInvalidPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                            End If
                                                                        End If
                                                                    ' Non-plated tools go through the same two modes
                                                                    ' against strNonPlatedDrills and fill the non-plated
                                                                    ' undersized, oversized and invalid lists.
                                                                    Case "Non-plated"
                                                                        If strNonPlatedDrills.Count = 2 Then
                                                                            strIs = GetMyValueFromString(strToolDiameter, m_DFMRuleSetCulture)
                                                                            strXs = GetMyValueFromString(strNewDrill_NonPlatedMaxInch, m_DFMRuleSetCulture)
                                                                            astrIs(0) = strIs
                                                                            astrIs(1) = strXs
                                                                            adblXs = GetDoublesFromStringArray(astrIs)
                                                                            dblIs = adblXs(0)
                                                                            dblXs = adblXs(1)
                                                                            If dblIs < dblXs Then
                                                                                If Not UC.ValuesAreCloseEnough _
                                                                                (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                                    strUndersizedNonPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                                End If
                                                                            End If
                                                                            strXs = GetMyValueFromString(strNewDrill_NonPlatedMinInch, m_DFMRuleSetCulture)
                                                                            astrIs(1) = strXs
                                                                            adblXs = GetDoublesFromStringArray(astrIs)
                                                                            dblIs = adblXs(0)
                                                                            dblXs = adblXs(1)
                                                                            If dblIs > dblXs Then
                                                                                If Not UC.ValuesAreCloseEnough _
                                                                                (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                                    strOversizedNonPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                                End If
                                                                            End If
                                                                        Else 'Test each value
                                                                            ' bFoundMinMatch does for non-plated tools what
                                                                            ' bFoundMaxMatch does for plated ones. It is reset
                                                                            ' before each tool so that one tool's match cannot
                                                                            ' carry over to the next.
                                                                            bFoundMinMatch = False
                                                                            strIs = GetMyValueFromString(strToolDiameter, m_DFMRuleSetCulture)
                                                                            astrIs(0) = strIs
                                                                            For intLoop As Integer = 0 To strNonPlatedDrills.Count - 1
                                                                                strXs = GetMyValueFromString(strNonPlatedDrills(intLoop), m_DFMRuleSetCulture)
                                                                                astrIs(1) = strXs
                                                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                                                dblIs = adblXs(0)
                                                                                dblXs = adblXs(1)
                                                                                If dblIs = dblXs Then
                                                                                    bFoundMinMatch = True
                                                                                    Exit For
                                                                                End If
                                                                            Next
                                                                            If Not bFoundMinMatch Then
                                                                                strInvalidNonPlatedDrills.Add(intToolCodeNumber & " = " & strToolDiameter)
                                                                            End If
                                                                        End If
                                                                    ' Tools of any other type, or with an empty
                                                                    ' ToolType, are added to no list and add nothing to
                                                                    ' intErrorQty.
                                                                    Case Else
                                                                End Select
                                                            End If
                                                        End If
                                                    Next xml_ChildNode_NewToolCodes
                                                End If
                                            End If
                                        Next xml_ChildNode_ToolCodes
                                    End If
                                End If
                            Next xml_ChildNode
                        End If
                    End If
                End If

                'Compare the "ToolCodes" against the new PCB fab shop's ToolCode specifications.
                'Raise warning if there are drill holes defined in the Gerber file that the vendor does not
                'have drills for...
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                ' cstrStatusMessageLines is shared with other branches and was just cleared, so
                ' earlier rules' messages do not appear in this report. intWorstCaseStatus starts
                ' at 0 and is raised to 3 by any non-empty offender list.
                intWorstCaseStatus = 0
                ' For each drill class, range mode fills only the undersized and oversized lists
                ' and exact mode fills only the invalid list, so the sum counts each flagged tool
                ' once per list it is in. Example: two undersized plated tools and one invalid
                ' non-plated tool give intErrorQty = 3.
                intErrorQty = strUndersizedPlatedDrills.Count + strOversizedPlatedDrills.Count + strInvalidPlatedDrills.Count + _
                              strUndersizedNonPlatedDrills.Count + strOversizedNonPlatedDrills.Count + strInvalidNonPlatedDrills.Count
                'MESSAGE BOXES FOR PLATED HOLES
                If strPlatedDrills.Count = 2 Then
                    If strUndersizedPlatedDrills.Count <> 0 Then
                        cstrStatusMessageLines.Add("The following ""Plated"" drill sizes")
                        cstrStatusMessageLines.Add("are smaller than " & strNewDrill_PlatedMaxInch & ":")
                        For Each strNext In strUndersizedPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    End If

                    If strOversizedPlatedDrills.Count <> 0 Then
                        ' A blank line separates the oversized block from an undersized block
                        ' written just before it. The check prevents a leading blank line when
                        ' there was no undersized block.
                        If cstrStatusMessageLines.Count > 0 Then cstrStatusMessageLines.Add("")
                        cstrStatusMessageLines.Add("The following ""Plated"" drill sizes")
                        cstrStatusMessageLines.Add("are larger than " & strNewDrill_PlatedMinInch & ":")
                        For Each strNext In strOversizedPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    End If

                    ' The plated section is written first into a cleared list, so an empty list
                    ' here means no plated range violation. The pass message then quotes both ends
                    ' of the range.
                    If cstrStatusMessageLines.Count = 0 Then
                        cstrStatusMessageLines.Add("All drill sizes are")
                        cstrStatusMessageLines.Add("larger than " & strNewDrill_PlatedMaxInch)
                        cstrStatusMessageLines.Add("and smaller than " & strNewDrill_PlatedMinInch)
                    End If
                Else 'Test each value
                    ' In exact-match mode, each plated tool whose diameter equals no allowed size
                    ' is listed; if there are none, a single all-valid line is added instead.
                    If strInvalidPlatedDrills.Count <> 0 Then
                        cstrStatusMessageLines.Add("The following ""Plated"" drill sizes are")
                        cstrStatusMessageLines.Add("not available finished hole sizes:")
                        For Each strNext In strInvalidPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    Else : cstrStatusMessageLines.Add("All drill sizes are valid.")

                    End If
                End If
                'MESSAGE BOXES FOR NONPLATED HOLES
                If strNonPlatedDrills.Count = 2 Then
                    ' The non-plated section appends to whatever the plated section already wrote,
                    ' so both reports share one message list.
                    If strUndersizedNonPlatedDrills.Count <> 0 Then
                        cstrStatusMessageLines.Add("The following ""NonPlated"" drill sizes")
                        cstrStatusMessageLines.Add("are smaller than " & strNewDrill_NonPlatedMaxInch & ":")
                        For Each strNext In strUndersizedNonPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    End If

                    If strOversizedNonPlatedDrills.Count <> 0 Then
                        ' Here the blank-line check also fires when only plated lines come before,
                        ' so the oversized non-plated block is separated from them too.
                        If cstrStatusMessageLines.Count > 0 Then cstrStatusMessageLines.Add("")
                        cstrStatusMessageLines.Add("The following ""NonPlated"" drill sizes")
                        cstrStatusMessageLines.Add("are larger than " & strNewDrill_NonPlatedMinInch & ":")
                        For Each strNext In strOversizedNonPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    End If

                    ' Count = 0 on the shared list cannot be used here because it may already hold
                    ' plated lines. The non-plated pass message is decided by the two non-plated
                    ' lists alone.
                    If strUndersizedNonPlatedDrills.Count = 0 AndAlso strOversizedNonPlatedDrills.Count = 0 Then
                        cstrStatusMessageLines.Add("All drill sizes are")
                        cstrStatusMessageLines.Add("larger than " & strNewDrill_NonPlatedMaxInch)
                        cstrStatusMessageLines.Add("and smaller than " & strNewDrill_NonPlatedMinInch)
                    End If
                Else 'Test each value
                    ' Exact-match reporting for non-plated sizes mirrors the plated one and also
                    ' raises intWorstCaseStatus to 3 when a tool's size is not available.
                    If strInvalidNonPlatedDrills.Count <> 0 Then
                        cstrStatusMessageLines.Add("The following ""NonPlated"" drill sizes are")
                        cstrStatusMessageLines.Add("not available finished hole sizes:")
                        For Each strNext In strInvalidNonPlatedDrills
                            cstrStatusMessageLines.Add(strNext)
                        Next
                        intWorstCaseStatus = 3
                    Else : cstrStatusMessageLines.Add("All drill sizes are valid.")

                    End If
                End If

                'Write the list of error messages to the XML file for later display to the user.
                Dim xml_ChildNode_PresetSizes As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Only Preset Sizes")
                Dim xml_ChildNode_StatusLine As Xml.XmlElement
                ' The message lines and intErrorQty are written into the "Only Preset Sizes" rule
                ' node. If that node is missing or empty, the results are not stored in Doc,
                ' although Doc is still passed on below.
                If Not xml_ChildNode_PresetSizes Is Nothing Then
                    If xml_ChildNode_PresetSizes.HasChildNodes Then
                        ' For Each over an XmlNode enumerates its child nodes. Only Status_Message
                        ' and ErrorQty children are touched, and they are updated in place, so a
                        ' node lacking them receives nothing.
                        For Each xml_ChildNode In xml_ChildNode_PresetSizes
                            If xml_ChildNode.Name = "Status_Message" Then
                                ' Setting InnerXml to an empty string removes the old StatusLine
                                ' children, so repeated evaluations do not pile up lines.
                                xml_ChildNode.InnerXml = ""
                                For Each strNext In cstrStatusMessageLines
                                    xml_ChildNode_StatusLine = Doc.CreateElement("StatusLine")
                                    xml_ChildNode_StatusLine.InnerText = strNext
                                    xml_ChildNode.AppendChild(xml_ChildNode_StatusLine)
                                Next
                            End If
                            ' ErrorQty receives the combined count from all six offender lists,
                            ' covering both plated and non-plated tools.
                            If xml_ChildNode.Name = "ErrorQty" Then
                                xml_ChildNode.InnerText = intErrorQty.ToString
                            End If
                        Next
                    End If
                End If
                ' The property value is XMZFormName and the complete serialized document joined by
                ' a pipe, so the updated report is passed on as a single string.
                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)

                'Set the flag to true for this DFM rule
                intStatus = intWorstCaseStatus
                ' The worst status from the message section becomes intStatus, so this rule
                ' returns 3 if any offender list is non-empty and 0 otherwise; this branch never
                ' yields 2.
                blnDFMRuleFinished = True


                'Set the status to its current value.
                'This value will be read in the progress subroutine
                'and displayed to the user.
                EvaluateResults = intStatus
                Exit Function

                'Intersecting Holes
            Case "Intersecting Holes"
                'Update the report XML section for this test
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Intersecting Holes")
                Dim xml_QtyErrorsInnerText As String

                ' Graded like the other ErrorQty-only rules: exact text "0" passes, anything else
                ' fails with 3, and the function returns on the first ErrorQty child. With no such
                ' child, the function returns 0 without setting blnDFMRuleFinished.
                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "ErrorQty" Then
                                xml_QtyErrorsInnerText = xml_ChildNode.InnerText
                                If xml_QtyErrorsInnerText = "0" Then
                                    intStatus = 0
                                Else : intStatus = 3
                                End If

                                'Set the flag to true for this DFM rule
                                blnDFMRuleFinished = True

                                'Set the status to its current value.
                                'This value will be read in the progress subroutine
                                'and displayed to the user.
                                EvaluateResults = intStatus
                                Exit Function
                            End If
                        Next
                    End If
                End If

                'Hole Spacing
            Case "Hole Spacing"
                'Update the report XML section for this test
                intStatus = 0
                ' The counters and status are shared fields, so they are zeroed here. The rule's
                ' ErrorQty and WarningQty elements are rewritten from these counters further down.
                intErrorQty = 0
                intWarningQty = 0
                Dim dblHoleSpacing As Double = 0.0#
                Dim strHoleSpacing As String = ""
                Dim strLayerType As String = ""
                Dim strHoleDiameter_1 As String = ""
                Dim dblHoleDiameter_1 As Double = 0.0#
                Dim strHoleDiameter_2 As String = ""
                Dim dblHoleDiameter_2 As Double = 0.0#
                Dim HoleRangeLow As String = UC.HoleRangeLow
                Dim HoleRangeHigh As String = UC.HoleRangeHigh
                Dim strMinimumHoleSpacingForLayer_Low As String = ""
                Dim dblMinimumHoleSpacingForLayer_Low As Double = 0.0#
                Dim strMinimumHoleSpacingForLayer_High As String = ""
                Dim dblMinimumHoleSpacingForLayer_High As Double = 0.0#
                Dim strMinimumHoleSpacingForLayer As String = ""
                Dim dblMinimumHoleSpacingForLayer As Double = 0.0#
                Dim strHoleDiameterErrors As New Collection(Of String)
                Dim strHoleDiameterWarnings As New Collection(Of String)
                strMinimumHoleSpacingForLayer_High = UC.MinimumHoleSpacing_High_Error
                ' Hole pairs are stored as HS elements under DFMValues, each carrying the spacing,
                ' the layer type and two diameters. Whether a pair is an error or a warning is
                ' decided by HighOrLowHoleSpacingErrorOrWarning.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Hole Spacing")
                Dim xml_ChildNode_QtyErrors_DFMValues As Xml.XmlNode
                Dim xml_ChildNode_QtyErrors_DFMValues_LayerType As Xml.XmlNode
                Dim xml_ChildNode_Name As String
                Dim strDFMValueName As String

                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValues In xml_ChildNode.ChildNodes
                                        xml_ChildNode_Name = xml_ChildNode_QtyErrors_DFMValues.Name
                                        If xml_ChildNode_Name = "HS" Then
                                            If xml_ChildNode_QtyErrors_DFMValues.HasChildNodes Then
                                                ' The four strings are not cleared between HS
                                                ' elements, so an HS element missing one of them is
                                                ' judged with the previous element's value.
                                                For Each xml_ChildNode_QtyErrors_DFMValues_LayerType In xml_ChildNode_QtyErrors_DFMValues.ChildNodes
                                                    strDFMValueName = xml_ChildNode_QtyErrors_DFMValues_LayerType.Name
                                                    Select Case strDFMValueName
                                                        Case "LayerType"
                                                            strLayerType = xml_ChildNode_QtyErrors_DFMValues_LayerType.InnerText
                                                        Case "HoleSpacing"
                                                            strHoleSpacing = xml_ChildNode_QtyErrors_DFMValues_LayerType.InnerText
                                                        Case "HoleDiameter_1"
                                                            strHoleDiameter_1 = xml_ChildNode_QtyErrors_DFMValues_LayerType.InnerText
                                                        Case "HoleDiameter_2"
                                                            strHoleDiameter_2 = xml_ChildNode_QtyErrors_DFMValues_LayerType.InnerText
                                                    End Select
                                                Next
                                                ' The classifier is asked about errors first. Only
                                                ' when it does not answer "Error" is it asked about
                                                ' warnings, so a pair counts as an error or a
                                                ' warning, never both.
                                                If HighOrLowHoleSpacingErrorOrWarning _
                                                (strHoleSpacing, strHoleDiameter_1, strHoleDiameter_2, "Error") = "Error" Then
                                                    intErrorQty += 1
                                                Else
                                                    If HighOrLowHoleSpacingErrorOrWarning _
                                                    (strHoleSpacing, strHoleDiameter_1, strHoleDiameter_2, "Warning") = "Warning" Then
                                                        intWarningQty += 1
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                    ' The status follows the worst category: any error gives 3,
                                    ' otherwise any warning gives 2, otherwise 0. Example: three
                                    ' HS elements classified as Error, Warning and neither give
                                    ' intErrorQty 1, intWarningQty 1 and status 3.
                                    If intErrorQty > 0 Then
                                        intStatus = 3
                                    Else
                                        If intWarningQty > 0 Then
                                            intStatus = 2
                                        Else
                                            intStatus = 0
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' A second pass over the same children writes the new counts into the
                        ' ErrorQty and WarningQty elements. If those elements are absent, the
                        ' counts are not recorded in the report.
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            xml_ChildNode_Name = xml_ChildNode.Name
                            Select Case xml_ChildNode_Name
                                Case "ErrorQty"
                                    xml_ChildNode.InnerText = intErrorQty.ToString
                                Case "WarningQty"
                                    xml_ChildNode.InnerText = intWarningQty.ToString
                            End Select
                        Next
                        ' The branch returns only from inside the HasChildNodes test. If the rule
                        ' node is missing or has no children, control falls out of the Select Case
                        ' and the function returns 0 without setting blnDFMRuleFinished.
                        blnDFMRuleFinished = True
                        'Set the status to its current value.
                        'This value will be read in the progress subroutine
                        'and displayed to the user.
                        EvaluateResults = intStatus
                        Exit Function
                    End If

                End If

                'Hole Density
            Case "Hole Density"
                ' Hole density is graded only at warning level: exceeding the rule set's maximum
                ' yields 2, never 3.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Hole Density")
                Dim xml_ChildNode_QtyErrors_DFMValues As Xml.XmlNode

                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValues In xml_ChildNode.ChildNodes
                                        ' Only the first HoleDensity element is graded, because
                                        ' the function exits right after it. Without one, the
                                        ' function falls out of the Select Case and returns 0.
                                        If xml_ChildNode_QtyErrors_DFMValues.Name = "HoleDensity" Then
                                            'Clean up and grab only the numbers.
                                            'Hole density format is this:  " pads/square inch"
                                            'String initially is this:        X pads per square inch
                                            'Extract these values:               0       3
                                            astrNextParts = _
                                            xml_ChildNode_QtyErrors_DFMValues.InnerText.Split(CChar(" "))
                                            ' The text is split on single spaces, and tokens 0, 3
                                            ' and 4 are joined again. Example: "12 pads per square
                                            ' inch" splits into 12, pads, per, square and inch, so
                                            ' "12 square inch" is passed to GetMyValueFromString.
                                            ' Text with fewer than five tokens makes
                                            ' astrNextParts(3) or (4) throw
                                            ' IndexOutOfRangeException, and a doubled space
                                            ' produces an empty token that shifts the positions.
                                            strIs = GetMyValueFromString(astrNextParts(0).Trim & " " _
                                                                         & astrNextParts(3).Trim _
                                                                         & " " & astrNextParts(4).Trim, _
                                                                         m_DFMRuleSetCulture)
                                            astrIs(0) = strIs
                                            ' UC.MaximumHoleDensity is reduced using the same
                                            ' token positions, so it must follow the same
                                            ' five-word layout as the measured text.
                                            astrNextParts = UC.MaximumHoleDensity.Split(CChar(" "))
                                            strXs = GetMyValueFromString(astrNextParts(0).Trim & " " & _
                                                                         astrNextParts(3).Trim _
                                                                         & " " & astrNextParts(4).Trim, _
                                                                         m_DFMRuleSetCulture)
                                            astrIs(1) = strXs
                                            adblXs = GetDoublesFromStringArray(astrIs)
                                            dblIs = adblXs(0)
                                            dblXs = adblXs(1)
                                            ' Only a strictly greater density triggers the
                                            ' warning; a density equal to the maximum passes with
                                            ' 0.
                                            If dblIs > dblXs Then
                                                intStatus = 2
                                            Else : intStatus = 0
                                            End If

                                            'Set the flag to true for this DFM rule
                                            blnDFMRuleFinished = True

                                            'Set the status to its current value.
                                            'This value will be read in the progress subroutine
                                            'and displayed to the user.
                                            EvaluateResults = intStatus
                                            Exit Function
                                        End If
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'Drill Data To Board Outline
            Case "Drill Data To Board Outline"
                ' Each NewLayer element carries four margins between the drill data and the board
                ' outline. A negative margin fails the rule with 3 at once.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Data To Board Outline")
                Dim xml_ChildNode_QtyErrors_DFMValues As Xml.XmlNode
                Dim xml_ChildNode_QtyErrors_DFMValues_NewLayer As Xml.XmlNode
                Dim strDFMValueName As String
                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValues In xml_ChildNode.ChildNodes
                                        Select Case xml_ChildNode_QtyErrors_DFMValues.Name
                                            Case "NewLayer"
                                                If xml_ChildNode_QtyErrors_DFMValues.HasChildNodes Then
                                                    For Each xml_ChildNode_QtyErrors_DFMValues_NewLayer In xml_ChildNode_QtyErrors_DFMValues.ChildNodes
                                                        strDFMValueName = xml_ChildNode_QtyErrors_DFMValues_NewLayer.Name
                                                        Select Case strDFMValueName
                                                            Case "LeftMargin", "RightMargin", "TopMargin", "BottomMargin"
                                                                'Clean up and grab only the numbers.
                                                                astrNextParts = _
                                                                xml_ChildNode_QtyErrors_DFMValues_NewLayer.InnerText.Split(CChar(" "))
                                                                ' Only the first space-separated token is converted,
                                                                ' so any unit suffix is dropped: "-0.012 in" becomes
                                                                ' "-0.012", and a converted value below zero fails
                                                                ' the rule.
                                                                strIs = astrNextParts(0).Trim()
                                                                dblIs = 0.0#
                                                                Try
                                                                    ' A conversion exception is only shown in a message
                                                                    ' box, and the loop moves on to the next margin, so
                                                                    ' an unreadable margin does not fail the rule.
                                                                    dblIs = UC.c2dbl(strIs, m_DFMRuleSetCulture)
                                                                    If dblIs < 0.0# Then
                                                                        intStatus = 3

                                                                        'Set the flag to true for this DFM rule
                                                                        blnDFMRuleFinished = True
                                                                        'Exit the subroutine
                                                                        EvaluateResults = intStatus
                                                                        Exit Function
                                                                    End If
                                                                Catch ex As Exception
                                                                    MessageBox.Show(ex.Message)
                                                                End Try
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                                ' Exit For stops after the first DFMValues element, so later
                                ' DFMValues siblings in the rule node are not examined.
                                Exit For
                            End If
                        Next
                    End If
                End If

                ' No negative margin, or no data at all, is treated as a pass, with intStatus
                ' still at the 0 set on entry.
                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function

                'Align Copper Layers
            Case "Align Copper Layers"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerName = ""
                ' The margins for all layers are stored under the "Align Copper Layers" node. This
                ' branch grades only copper layers; Align Remaining Layers grades the other layers
                ' from the same data.
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                ' A layer element's children are processed in
                                                ' document order, so LayerName must come before the
                                                ' margins it labels. Margins placed before it are
                                                ' reported under the previous layer's name.
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName = xml_LayerNameChildNode.InnerText
                                                        ' For a layer that IsACopperLayer rejects, Exit For
                                                        ' leaves the loop over that layer's children and
                                                        ' skips its margins. The empty Then part lets copper
                                                        ' layers continue.
                                                        If (IsACopperLayer(strLayerName)) Then
                                                        Else
                                                            Exit For
                                                        End If
                                                    ' Each negative margin adds one report line of the
                                                    ' form "layer, MarginName = text". Unlike the
                                                    ' outline rules, this branch keeps going so that all
                                                    ' offending margins are listed.
                                                    Case "LeftMargin", "RightMargin", "TopMargin", "BottomMargin"
                                                        'Clean up and grab only the numbers.
                                                        astrNextParts = xml_LayerNameChildNode.InnerText.Split(CChar(" "))
                                                        strIs = astrNextParts(0).Trim()
                                                        dblIs = 0.0#
                                                        Try
                                                            dblIs = UC.c2dbl(strIs, m_DFMRuleSetCulture)
                                                            If dblIs < 0.0# Then
                                                                ' The four-line heading, which includes a blank
                                                                ' spacer, is written only before the first offending
                                                                ' margin; later ones add just their own line.
                                                                If cstrStatusMessageLines.Count = 0 Then
                                                                    cstrStatusMessageLines.Add("One or more copper layers have")
                                                                    cstrStatusMessageLines.Add("elements that are located outside")
                                                                    cstrStatusMessageLines.Add("of the board outline.")
                                                                    cstrStatusMessageLines.Add("")
                                                                    cstrStatusMessageLines.Add(strLayerName & ", " & xml_LayerNameChildNode.Name & " = " & xml_LayerNameChildNode.InnerText)
                                                                Else
                                                                    cstrStatusMessageLines.Add(strLayerName & ", " & xml_LayerNameChildNode.Name & " = " & xml_LayerNameChildNode.InnerText)
                                                                End If
                                                            End If
                                                        Catch ex As Exception
                                                            MessageBox.Show(ex.Message)
                                                        End Try
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        ' A new Status_Message element is built from the collected lines, or holds
                        ' a single "OK" line when nothing was found. The status is then 3 or 0
                        ' depending on whether any line exists.
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                            intStatus = 3
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            intStatus = 0
                        End If

                        ' The new element replaces any Status_Message child of the rule node.
                        ' ReplaceChild leaves the child count unchanged, so the indexed loop stays
                        ' valid. If no Status_Message child exists, this branch adds none.
                        For intLoop = 0 To xml_ChildNode_DFMValues.ChildNodes.Count - 1
                            xml_ChildNode = xml_ChildNode_DFMValues.ChildNodes.Item(intLoop)
                            If xml_ChildNode.Name = "Status_Message" Then
                                xml_ChildNode_DFMValues.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                            End If
                        Next

                        ' Doc is passed on only when the rule node exists and has children;
                        ' otherwise the status is still returned but nothing is stored.
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function

            ' Nothing is measured for Convert Rout To Drill, so it passes.
            Case "Convert Rout To Drill"
                ' The flag is set and control falls out of the Select Case, so the function
                ' returns 0 and intStatus stays at its entry value of 0.
                blnDFMRuleFinished = True

                'Align Remaining Layers
            Case "Align Remaining Layers"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerNameNonCopper As String = ""
                ' The data comes from the "Align Copper Layers" node, the same margins the copper
                ' rule reads. Only the four mask and silkscreen layers named below are graded, and
                ' the result is written to the "Align Remaining Layers" node.
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Copper Layers")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    ' intWorstCaseStatus is reset once a DFMValues element with
                                    ' children is found. It is then compared with intStatus after
                                    ' each child handled, so it keeps the highest status seen.
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        ' Only TopSilkScreen, TopSolderMask,
                                                        ' BottomSolderMask and BottomSilkScreen are graded.
                                                        ' Any other layer name, copper layers included, ends
                                                        ' the loop over that layer's children, so its
                                                        ' margins are skipped.
                                                        Select Case xml_LayerNameChildNode.InnerText
                                                            Case "TopSilkScreen", "TopSolderMask", _
                                                                 "BottomSolderMask", "BottomSilkScreen"
                                                                strLayerNameNonCopper = xml_LayerNameChildNode.InnerText
                                                            Case Else
                                                                Exit For
                                                        End Select
                                                    Case "LeftMargin", "RightMargin", "TopMargin", "BottomMargin"
                                                        'Clean up and grab only the numbers.
                                                        astrNextParts = xml_LayerNameChildNode.InnerText.Split(CChar(" "))
                                                        strIs = astrNextParts(0).Trim()
                                                        dblIs = 0.0#
                                                        Try
                                                            dblIs = UC.c2dbl(strIs, m_DFMRuleSetCulture)
                                                            If dblIs < 0.0# Then
                                                                If cstrStatusMessageLines.Count = 0 Then
                                                                    cstrStatusMessageLines.Add("One or more non copper layers have")
                                                                    cstrStatusMessageLines.Add("elements that are located outside of")
                                                                    cstrStatusMessageLines.Add("the board outline.")
                                                                    cstrStatusMessageLines.Add("")
                                                                    cstrStatusMessageLines.Add(strLayerNameNonCopper & ", " & xml_LayerNameChildNode.Name & " = " & xml_LayerNameChildNode.InnerText)
                                                                Else
                                                                    cstrStatusMessageLines.Add(strLayerNameNonCopper & ", " & xml_LayerNameChildNode.Name & " = " & xml_LayerNameChildNode.InnerText)
                                                                End If
                                                                ' Severity depends on the layer family and a
                                                                ' rule-set switch. A silkscreen violation gives 3
                                                                ' when UC.StopOnSilkScreenWarnings is exactly "Yes"
                                                                ' and 2 otherwise; solder mask uses
                                                                ' UC.StopOnSolderMaskWarnings the same way.
                                                                Select Case strLayerNameNonCopper
                                                                    Case "TopSilkScreen", "BottomSilkScreen"
                                                                        If UC.StopOnSilkScreenWarnings = "Yes" Then
                                                                            intStatus = 3
                                                                        Else
                                                                            intStatus = 2
                                                                        End If
                                                                    Case "TopSolderMask", "BottomSolderMask"
                                                                        If UC.StopOnSolderMaskWarnings = "Yes" Then
                                                                            intStatus = 3
                                                                        Else
                                                                            intStatus = 2
                                                                        End If
                                                                End Select
                                                            End If
                                                        Catch ex As Exception
                                                            MessageBox.Show(ex.Message)
                                                        End Try
                                                End Select
                                                ' intStatus holds only the latest violation's
                                                ' severity, so the maximum is kept in
                                                ' intWorstCaseStatus. Example: a silkscreen margin
                                                ' with its switch off gives 2, then a solder-mask
                                                ' margin with its switch "Yes" gives 3, and
                                                ' intWorstCaseStatus ends at 3.
                                                If intStatus > intWorstCaseStatus Then
                                                    intWorstCaseStatus = intStatus
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                            ' intStatus becomes 3 whenever lines exist, but this branch returns
                            ' intWorstCaseStatus, so a silkscreen-only violation with its switch
                            ' off still returns 2.
                            intStatus = 3
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            intStatus = 0
                        End If
                        ' The new Status_Message replaces an existing one in the "Align Remaining
                        ' Layers" node, or is appended if there is none. Doc is passed on only
                        ' when that node exists and has children.
                        Dim xml_CopperNode As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Align Remaining Layers")
                        If Not xml_CopperNode Is Nothing Then
                            If xml_CopperNode.HasChildNodes Then
                                Dim bFoundMessageBox As Boolean
                                bFoundMessageBox = False
                                For intLoop = 0 To xml_CopperNode.ChildNodes.Count - 1
                                    xml_ChildNode = xml_CopperNode.ChildNodes.Item(intLoop)
                                    If xml_ChildNode.Name = "Status_Message" Then
                                        xml_CopperNode.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                        bFoundMessageBox = True
                                    End If
                                Next
                                If bFoundMessageBox = False Then
                                    xml_CopperNode.AppendChild(xml_ChildNode_StatusMessage)
                                End If
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If
                    End If
                End If

                blnDFMRuleFinished = True
                ' The returned value is the worst severity seen, which can be 2, rather than the
                ' intStatus just assigned.
                EvaluateResults = intWorstCaseStatus
                Exit Function

                'This DFM rule test, "Minimum Trace Width" uses the selected copper weight to gather
                'the corresponding requirements for different layers and compare it to the values read in
                'from the gerber file.
            Case "Minimum Trace Width"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                ' The counters are zeroed here; by the end, intErrorQty holds the number of MTW
                ' violations found in this call.
                intErrorQty = 0
                intWarningQty = 0
                Dim strLayerName As String = ""
                Dim strLayer_Cu_Number As String = ""
                Dim strLayer_Polarity As String
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName = xml_LayerNameChildNode.InnerText
                                                        ' The requirement lookup runs again for every
                                                        ' LayerName because the weight can differ between
                                                        ' outer and inner layers. The MTW case then reads
                                                        ' blnCopperWeightFound and
                                                        ' strMTW_Requirement_HighestCost as they stand after
                                                        ' this call, so LayerName must come before MTW in
                                                        ' each layer element.
                                                        If strSelectedCopperWeight.Contains("|") = True Then
                                                            'Asymmetric stackups determine different values for trace width, spacing, and annular ring for outer and inner layers.
                                                            Select Case strLayerName
                                                                Case "TopCopper", "BottomCopper"
                                                                    Call GetMinimumTraceWidthRequirements(strSelectedCopperWeight_Outer)
                                                                Case Else
                                                                    Call GetMinimumTraceWidthRequirements(strSelectedCopperWeight_Inner)
                                                            End Select
                                                        Else
                                                            Call GetMinimumTraceWidthRequirements(strSelectedCopperWeight)
                                                        End If
                                                    Case "MTW"
                                                        ' If blnCopperWeightFound is False after the lookup,
                                                        ' the layer is not measured; the Else part fails the
                                                        ' rule with 3 and reports the unsupported weight.
                                                        If blnCopperWeightFound = True Then
                                                            If IsACopperLayer(strLayerName) Then
                                                                ' The layer's number is looked up by name in
                                                                ' cstrLayerNames, and its polarity by that number.
                                                                ' An empty polarity stops the whole evaluation with
                                                                ' a message box.
                                                                strLayer_Cu_Number = GetLayerNumberOf(strLayerName, cstrLayerNames)
                                                                strLayer_Polarity = GetLayerPolarityOf(strLayer_Cu_Number, cstrLayerNames)
                                                                If strLayer_Polarity <> "" Then
                                                                    strIs = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                                    strXs = GetMyValueFromString(strMTW_Requirement_HighestCost, m_DFMRuleSetCulture)
                                                                    astrIs(0) = strIs
                                                                    astrIs(1) = strXs
                                                                    adblXs = GetDoublesFromStringArray(astrIs)
                                                                    dblIs = adblXs(0)
                                                                    dblXs = adblXs(1)
                                                                    ' Example: a measured 0.0035 against a requirement
                                                                    ' of 0.0040 gives dblIs < dblXs. Unless
                                                                    ' UC.ValuesAreCloseEnough returns True, one error is
                                                                    ' counted and a line such as "TopCopper, MTW =
                                                                    ' 0.0035" is reported. A width equal to the
                                                                    ' requirement passes.
                                                                    If dblIs < dblXs Then
                                                                        'First, check two values with these two cases to see how close they are.  If the difference
                                                                        'is small (99.9999% equal), then pass it and move on.
                                                                        If Not UC.ValuesAreCloseEnough _
                                                                        (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                            'Track total number of errors and warnings
                                                                            intErrorQty += 1
                                                                            ' Positive and Negative polarity lead to the same
                                                                            ' status, 3. Any other polarity text leaves
                                                                            ' intStatus unchanged, although the error is still
                                                                            ' counted.
                                                                            Select Case strLayer_Polarity
                                                                                Case "Positive"
                                                                                    intStatus = 3
                                                                                Case "Negative"
                                                                                    intStatus = 3
                                                                            End Select
                                                                            If intStatus > intWorstCaseStatus Then
                                                                                intWorstCaseStatus = intStatus
                                                                            End If
                                                                            'Add error messages
                                                                            If cstrStatusMessageLines.Count = 0 Then
                                                                                ' The three heading lines, the last a blank spacer,
                                                                                ' are written only before the first violation. Outer
                                                                                ' layers are reported by name; other copper layers
                                                                                ' get an "Inner Layer" prefix.
                                                                                cstrStatusMessageLines.Add("One or more Minimum Trace Width")
                                                                                cstrStatusMessageLines.Add("violations were found.")
                                                                                cstrStatusMessageLines.Add("")
                                                                                Select Case strLayerName
                                                                                    Case "TopCopper", "BottomCopper"
                                                                                        cstrStatusMessageLines.Add(strLayerName & ", MTW = " & xml_LayerNameChildNode.InnerText)
                                                                                    Case Else
                                                                                        cstrStatusMessageLines.Add("Inner Layer " & strLayerName & ", MTW = " & xml_LayerNameChildNode.InnerText)
                                                                                End Select
                                                                            Else
                                                                                Select Case strLayerName
                                                                                    Case "TopCopper", "BottomCopper"
                                                                                        cstrStatusMessageLines.Add(strLayerName & ", MTW = " & xml_LayerNameChildNode.InnerText)
                                                                                    Case Else
                                                                                        cstrStatusMessageLines.Add("Inner Layer " & strLayerName & ", MTW = " & xml_LayerNameChildNode.InnerText)
                                                                                End Select
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' The function exits here without assigning
                                                                    ' EvaluateResults or setting blnDFMRuleFinished, so
                                                                    ' it returns 0 and no Status_Message is written in
                                                                    ' this call.
                                                                    MessageBox.Show("Could not determine layer polarity of " & strLayerName, _
                                                                                    "Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                                    Exit Function
                                                                End If
                                                            Else
                                                                ' A non-copper LayerName leaves the loop over that
                                                                ' layer's children, so its MTW value is ignored
                                                                ' here. Silkscreen MTW values from the same node are
                                                                ' graded by Minimum Character Thickness.
                                                                Exit For
                                                            End If
                                                        Else
                                                            ' The unsupported-weight message is added only while
                                                            ' the list is still empty, so it does not follow
                                                            ' violation lines already collected. Exit For then
                                                            ' skips the rest of this layer's children.
                                                            intStatus = 3
                                                            If intStatus > intWorstCaseStatus Then
                                                                intWorstCaseStatus = intStatus
                                                            End If
                                                            If cstrStatusMessageLines.Count = 0 Then
                                                                cstrStatusMessageLines.Add("The " & strDFMRuleSetNameToCheck & " DFM Rule Set")
                                                                cstrStatusMessageLines.Add("does not support a copper weight of")
                                                                cstrStatusMessageLines.Add(strSelectedCopperWeight)
                                                            End If
                                                            Exit For
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        ' Status_Message is rebuilt from the collected lines, or from a single
                        ' "OK" line. The lines only affect the report; the return value comes from
                        ' intWorstCaseStatus.
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        ' An existing Status_Message child is replaced, and one is appended when
                        ' the node lacks it, so the report gets the new status block whether or
                        ' not it had one.
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        For intLoop = 0 To xml_ChildNode_DFMValues.ChildNodes.Count - 1
                            xml_ChildNode = xml_ChildNode_DFMValues.ChildNodes.Item(intLoop)
                            If xml_ChildNode.Name = "Status_Message" Then
                                xml_ChildNode_DFMValues.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                bFoundMessageBox = True
                            End If
                        Next
                        If bFoundMessageBox = False Then
                            xml_ChildNode_DFMValues.AppendChild(xml_ChildNode_StatusMessage)
                        End If
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
                ' Returns the worst status seen across the layers: 3 after any violation or
                ' unsupported weight, 0 otherwise.
                EvaluateResults = intWorstCaseStatus
                Exit Function

                'Minimum Spacing
            Case "Minimum Spacing"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                ' This rule has the same structure as Minimum Trace Width, using MS values and the
                ' spacing requirement. Both counters are reset, but only intErrorQty is
                ' incremented.
                intErrorQty = 0
                intWarningQty = 0
                Dim strLayerName As String = ""
                Dim strLayer_Cu_Number As String = ""
                Dim strLayer_Polarity As String
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName = xml_LayerNameChildNode.InnerText
                                                        ' As with trace width, the spacing requirement is
                                                        ' looked up for each LayerName. The MS case reads
                                                        ' blnCopperWeightFound and
                                                        ' strMS_Requirement_HighestCost as this call leaves
                                                        ' them, so LayerName must come before MS.
                                                        If strSelectedCopperWeight.Contains("|") = True Then
                                                            'Asymmetric stackups determine different values for trace width, spacing, and annular ring for outer and inner layers.
                                                            Select Case strLayerName
                                                                Case "TopCopper", "BottomCopper"
                                                                    Call GetMinimumSpacingRequirements(strSelectedCopperWeight_Outer)
                                                                Case Else
                                                                    Call GetMinimumSpacingRequirements(strSelectedCopperWeight_Inner)
                                                            End Select
                                                        Else
                                                            Call GetMinimumSpacingRequirements(strSelectedCopperWeight)
                                                        End If
                                                    Case "MS"
                                                        If blnCopperWeightFound = True Then
                                                            If IsACopperLayer(strLayerName) Then
                                                                strLayer_Cu_Number = GetLayerNumberOf(strLayerName, cstrLayerNames)
                                                                strLayer_Polarity = GetLayerPolarityOf(strLayer_Cu_Number, cstrLayerNames)
                                                                If strLayer_Polarity <> "" Then
                                                                    strIs = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                                    ' strMS_Requirement_HighestCost is the limit in slot
                                                                    ' 1. Example: a measured 0.0045 against a required
                                                                    ' 0.0050 is reported as "TopCopper, MS = 0.0045"
                                                                    ' unless UC.ValuesAreCloseEnough returns True.
                                                                    strXs = GetMyValueFromString(strMS_Requirement_HighestCost, m_DFMRuleSetCulture)
                                                                    astrIs(0) = strIs
                                                                    astrIs(1) = strXs
                                                                    adblXs = GetDoublesFromStringArray(astrIs)
                                                                    dblIs = adblXs(0)
                                                                    dblXs = adblXs(1)
                                                                    If dblIs < dblXs Then
                                                                        'First, check two values with these two cases to see how close they are.  If the difference
                                                                        'is small (99.9999% equal), then pass it and move on.
                                                                        If Not UC.ValuesAreCloseEnough _
                                                                        (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                            'Track total number of errors and warnings
                                                                            intErrorQty += 1
                                                                            Select Case strLayer_Polarity
                                                                                Case "Positive"
                                                                                    intStatus = 3
                                                                                Case "Negative"
                                                                                    intStatus = 3
                                                                            End Select
                                                                            If intStatus > intWorstCaseStatus Then
                                                                                intWorstCaseStatus = intStatus
                                                                            End If
                                                                            'Add error messages
                                                                            If cstrStatusMessageLines.Count = 0 Then
                                                                                cstrStatusMessageLines.Add("One or more Minimum Spacing")
                                                                                cstrStatusMessageLines.Add("violations were found.")
                                                                                cstrStatusMessageLines.Add("")
                                                                                Select Case strLayerName
                                                                                    Case "TopCopper", "BottomCopper"
                                                                                        cstrStatusMessageLines.Add(strLayerName & ", MS = " & xml_LayerNameChildNode.InnerText)
                                                                                    Case Else
                                                                                        cstrStatusMessageLines.Add("Inner Layer " & strLayerName & ", MS = " & xml_LayerNameChildNode.InnerText)
                                                                                End Select
                                                                            Else
                                                                                Select Case strLayerName
                                                                                    Case "TopCopper", "BottomCopper"
                                                                                        cstrStatusMessageLines.Add(strLayerName & ", MS = " & xml_LayerNameChildNode.InnerText)
                                                                                    Case Else
                                                                                        cstrStatusMessageLines.Add("Inner Layer " & strLayerName & ", MS = " & xml_LayerNameChildNode.InnerText)
                                                                                End Select
                                                                            End If
                                                                        End If
                                                                    End If
                                                                Else
                                                                    ' As in the trace-width rule, an unknown polarity
                                                                    ' ends the evaluation with a return of 0, leaving
                                                                    ' blnDFMRuleFinished as it was.
                                                                    MessageBox.Show("Could not determine layer polarity of " & strLayerName, _
                                                                                    "Program Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                                    Exit Function
                                                                End If
                                                            Else
                                                                Exit For
                                                            End If
                                                        Else
                                                            ' An unsupported copper weight fails the rule with
                                                            ' 3. The message naming strDFMRuleSetNameToCheck is
                                                            ' written only if no line is already present.
                                                            intStatus = 3
                                                            If intStatus > intWorstCaseStatus Then
                                                                intWorstCaseStatus = intStatus
                                                            End If
                                                            If cstrStatusMessageLines.Count = 0 Then
                                                                cstrStatusMessageLines.Add("The " & strDFMRuleSetNameToCheck & " DFM Rule Set")
                                                                cstrStatusMessageLines.Add("does not support a copper weight of")
                                                                cstrStatusMessageLines.Add(strSelectedCopperWeight)
                                                            End If
                                                            Exit For
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        ' The Status_Message block is rebuilt exactly as for trace width and
                        ' either replaces the existing block or is appended.
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        For intLoop = 0 To xml_ChildNode_DFMValues.ChildNodes.Count - 1
                            xml_ChildNode = xml_ChildNode_DFMValues.ChildNodes.Item(intLoop)
                            If xml_ChildNode.Name = "Status_Message" Then
                                xml_ChildNode_DFMValues.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                bFoundMessageBox = True
                            End If
                        Next
                        If bFoundMessageBox = False Then
                            xml_ChildNode_DFMValues.AppendChild(xml_ChildNode_StatusMessage)
                        End If
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
                ' This branch returns intStatus rather than intWorstCaseStatus. The only value
                ' assigned to intStatus here is 3, and intWorstCaseStatus follows it, so the two
                ' agree.
                EvaluateResults = intStatus
                Exit Function

                'Drill Voids
            Case "Drill Voids"
                'Update the report XML section for this test
                Dim xml_ChildNode_DFMValues_DrillVoids As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Voids")
                Dim xml_ChildNode_DFMValues_Value As Xml.XmlNode

                ' Fails on the first DrillVoidsFound element whose text is exactly "True"; "true",
                ' "False" or any other text leaves the status at 0.
                If Not xml_ChildNode_DFMValues_DrillVoids Is Nothing Then
                    If xml_ChildNode_DFMValues_DrillVoids.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues_DrillVoids.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_DFMValues_Value In xml_ChildNode.ChildNodes
                                        Select Case xml_ChildNode_DFMValues_Value.Name
                                            Case "DrillVoidsFound"
                                                If xml_ChildNode_DFMValues_Value.InnerText = "True" Then
                                                    intStatus = 3
                                                    'Set the flag to true for this DFM rule
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                ' Reached when no DrillVoidsFound element reads "True" or the data is absent; both
                ' count as a pass.
                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function

                'Minimum Drill Clearance
            Case "Minimum Drill Clearance"
                ' Each NewDrillClearance element supplies a layer number and a clearance. The
                ' layer's copper name decides whether the inner or the outer minimum applies.
                Dim strLayerType As String = ""
                Dim strLayerNumber As String = ""
                Dim strLayerName_Cu As String = ""
                Dim strInnerOrOuter As String = ""
                Dim strCurrentDrillClearance As String = ""
                Dim strCompareDrillClearance As String = ""
                Dim xml_ChildNode_DFMValues_DrillClearance As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Drill Clearance")
                Dim xml_ChildNode_DFMValues_NewDrillClearance As Xml.XmlNode
                Dim xml_ChildNode_DFMValues_DrillClearance_ValueType As Xml.XmlNode

                If Not xml_ChildNode_DFMValues_DrillClearance Is Nothing Then
                    If xml_ChildNode_DFMValues_DrillClearance.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues_DrillClearance.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_DFMValues_NewDrillClearance In xml_ChildNode.ChildNodes
                                        Select Case xml_ChildNode_DFMValues_NewDrillClearance.Name
                                            Case "NewDrillClearance"
                                                If xml_ChildNode_DFMValues_NewDrillClearance.HasChildNodes Then
                                                    For Each xml_ChildNode_DFMValues_DrillClearance_ValueType In xml_ChildNode_DFMValues_NewDrillClearance.ChildNodes
                                                        Select Case xml_ChildNode_DFMValues_DrillClearance_ValueType.Name
                                                            Case "LayerType"
                                                                strLayerType = xml_ChildNode_DFMValues_DrillClearance_ValueType.InnerText
                                                            Case "LayerNumber"
                                                                strLayerNumber = xml_ChildNode_DFMValues_DrillClearance_ValueType.InnerText
                                                                ' The number is mapped to a name through
                                                                ' cstrLayerNames. Only a copper name updates
                                                                ' strInnerOrOuter, so a non-copper layer keeps the
                                                                ' previous element's classification, or the empty
                                                                ' string if none came before.
                                                                strLayerName_Cu = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                                                                If IsACopperLayer(strLayerName_Cu) Then
                                                                    Select Case strLayerName_Cu
                                                                        Case "TopCopper", "BottomCopper"
                                                                            strInnerOrOuter = "Outer"
                                                                        Case Else
                                                                            strInnerOrOuter = "Inner"
                                                                    End Select
                                                                End If
                                                            ' The children can come in any order within the
                                                            ' element, because the comparison runs only after
                                                            ' all of them have been read.
                                                            Case "MinimumDrillClearance"
                                                                strCurrentDrillClearance = xml_ChildNode_DFMValues_DrillClearance_ValueType.InnerText
                                                        End Select
                                                    Next
                                                    'Prepare to compare the values read in from the Gerber to the values recommended for the left-ender process.
                                                    'Read in from the gerber file
                                                    astrIs(0) = GetMyValueFromString(strCurrentDrillClearance, m_DFMRuleSetCulture)
                                                    'Prepare the values recommended for the left-ender process.
                                                    Select Case strInnerOrOuter
                                                        ' Example: a clearance on an inner copper layer is
                                                        ' compared with m_MinimumDrillClearance_Inner, and
                                                        ' one on TopCopper or BottomCopper with
                                                        ' m_MinimumDrillClearance_Outer.
                                                        Case "Inner"
                                                            strCompareDrillClearance = m_MinimumDrillClearance_Inner
                                                        Case "Outer"
                                                            strCompareDrillClearance = m_MinimumDrillClearance_Outer
                                                        ' If no copper layer has been seen yet, a message
                                                        ' box reports the empty classification.
                                                        ' strCompareDrillClearance keeps its previous value,
                                                        ' the empty string for the first element, and that
                                                        ' value is converted as the limit.
                                                        Case Else
                                                            MessageBox.Show("An unexpected value of ""strInnerOrOuter"" was found." & vbCrLf & vbCrLf & _
                                                            "Expected:" & vbCrLf & "   Inner or Outer" & _
                                                            "Actual Value:" & vbCrLf & "   " & strInnerOrOuter, _
                                                            "Unexecpected Variable", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    End Select
                                                    astrIs(1) = GetMyValueFromString(strCompareDrillClearance, m_DFMRuleSetCulture)
                                                    adblXs = GetDoublesFromStringArray(astrIs)
                                                    dblIs = adblXs(0)
                                                    dblXs = adblXs(1)
                                                    ' The first clearance below its minimum that
                                                    ' UC.ValuesAreCloseEnough does not excuse ends the
                                                    ' evaluation with 3, and later elements are not
                                                    ' checked. Example: 0.007 against an inner minimum
                                                    ' of 0.008 fails unless that call returns True.
                                                    If dblIs < dblXs Then
                                                        'First, check two values with these two cases to see how close they are.  If the difference
                                                        'is small (99.9999% equal), then pass it and move on.
                                                        If Not UC.ValuesAreCloseEnough(strAllowableErrorPercentage, dblXs, dblIs) Then
                                                            intStatus = 3
                                                            'Set the flag to True for this DFM rule
                                                            blnDFMRuleFinished = True
                                                            EvaluateResults = intStatus
                                                            Exit Function
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'If this test is passed, then all of the values read in from the GerbTool program are within tolerances.
                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function

                'Minimum Annular Ring
            Case "Minimum Annular Ring"
                ' Mirrors Minimum Drill Clearance for NewAnnularRing elements, comparing
                ' MinimumAnnularRing with m_MinimumDrillPad_Inner or m_MinimumDrillPad_Outer.
                Dim strLayerType As String = ""
                Dim strLayerNumber As String = ""
                Dim strLayerName_Cu As String = ""
                Dim strInnerOrOuter As String = ""
                Dim strCurrentDrillAnnularRing As String = ""
                Dim strCompareDrillAnnularRing As String = ""
                Dim xml_ChildNode_DFMValues_DrillAnnularRing As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Annular Ring")
                Dim xml_ChildNode_DFMValues_NewDrillAnnularRing As Xml.XmlNode
                Dim xml_ChildNode_DFMValues_DrillAnnularRing_ValueType As Xml.XmlNode

                If Not xml_ChildNode_DFMValues_DrillAnnularRing Is Nothing Then
                    If xml_ChildNode_DFMValues_DrillAnnularRing.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues_DrillAnnularRing.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_DFMValues_NewDrillAnnularRing In xml_ChildNode.ChildNodes
                                        Select Case xml_ChildNode_DFMValues_NewDrillAnnularRing.Name
                                            Case "NewAnnularRing"
                                                If xml_ChildNode_DFMValues_NewDrillAnnularRing.HasChildNodes Then
                                                    For Each xml_ChildNode_DFMValues_DrillAnnularRing_ValueType In xml_ChildNode_DFMValues_NewDrillAnnularRing.ChildNodes
                                                        Select Case xml_ChildNode_DFMValues_DrillAnnularRing_ValueType.Name
                                                            Case "LayerType"
                                                                strLayerType = xml_ChildNode_DFMValues_DrillAnnularRing_ValueType.InnerText
                                                            Case "LayerNumber"
                                                                strLayerNumber = xml_ChildNode_DFMValues_DrillAnnularRing_ValueType.InnerText
                                                                ' The layer is classified as for drill clearance:
                                                                ' copper names set Inner or Outer, and other names
                                                                ' keep the previous classification.
                                                                strLayerName_Cu = GetLayerNameOf(strLayerNumber, cstrLayerNames)
                                                                If IsACopperLayer(strLayerName_Cu) Then
                                                                    Select Case strLayerName_Cu
                                                                        Case "TopCopper", "BottomCopper"
                                                                            strInnerOrOuter = "Outer"
                                                                        Case Else
                                                                            strInnerOrOuter = "Inner"
                                                                    End Select
                                                                End If
                                                            Case "MinimumAnnularRing"
                                                                strCurrentDrillAnnularRing = xml_ChildNode_DFMValues_DrillAnnularRing_ValueType.InnerText
                                                        End Select
                                                    Next
                                                    'Prepare to compare the values read in from the Gerber to the values recommended for the left-ender process.
                                                    'Read in from the gerber file
                                                    astrIs(0) = GetMyValueFromString(strCurrentDrillAnnularRing, m_DFMRuleSetCulture)
                                                    'Prepare the values recommended for the left-ender process.
                                                    Select Case strInnerOrOuter
                                                        Case "Inner"
                                                            strCompareDrillAnnularRing = m_MinimumDrillPad_Inner
                                                        Case "Outer"
                                                            strCompareDrillAnnularRing = m_MinimumDrillPad_Outer
                                                        ' With no classification, a message box is shown and
                                                        ' the previous comparison value, empty for the first
                                                        ' element, is used as the limit.
                                                        Case Else
                                                            MessageBox.Show("An unexpected value of ""strInnerOrOuter"" was found." & vbCrLf & vbCrLf & _
                                                            "Expected:" & vbCrLf & "   Inner or Outer" & _
                                                            "Actual Value:" & vbCrLf & "   " & strInnerOrOuter, _
                                                            "Unexecpected Variable", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                    End Select
                                                    astrIs(1) = GetMyValueFromString(strCompareDrillAnnularRing, m_DFMRuleSetCulture)
                                                    adblXs = GetDoublesFromStringArray(astrIs)
                                                    dblIs = adblXs(0)
                                                    dblXs = adblXs(1)
                                                    ' The first annular ring below its minimum and not
                                                    ' excused by UC.ValuesAreCloseEnough ends the
                                                    ' evaluation with 3. Example: 0.004 against an outer
                                                    ' minimum of 0.005 fails, while an equal value
                                                    ' passes because the test is strictly less.
                                                    If dblIs < dblXs Then
                                                        'First, check two values with these two cases to see how close they are.  If the difference
                                                        'is small (99.9999% equal), then pass it and move on.
                                                        If Not UC.ValuesAreCloseEnough _
                                                        (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                            intStatus = 3
                                                            'Set the flag to True for this DFM rule
                                                            blnDFMRuleFinished = True
                                                            EvaluateResults = intStatus
                                                            Exit Function
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'If this test is passed, then all of the values read in from the GerbTool program are within tolerances.
                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function


                'Minimum Edge Clearance
            Case "Minimum Edge Clearance"
                ' This rule collects every violating layer into the report instead of stopping at
                ' the first, and returns the worst status.
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerName As String = ""
                Dim strInnerOrOuter As String = ""
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Edge Clearance")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName = xml_LayerNameChildNode.InnerText
                                                        ' A non-copper LayerName only triggers a message box
                                                        ' and leaves strInnerOrOuter unchanged.
                                                        If IsACopperLayer(strLayerName) Then
                                                            Select Case strLayerName
                                                                Case "TopCopper", "BottomCopper"
                                                                    strInnerOrOuter = "Outer"
                                                                Case Else
                                                                    strInnerOrOuter = "Inner"
                                                            End Select
                                                        Else
                                                            MessageBox.Show("Expected a copper layer.  Instead, this is the " & strLayerName & " layer.", "Wrong Layer", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        End If
                                                    Case "MEC"
                                                        ' The measured clearance goes into slot 0, and slot
                                                        ' 1 takes UC.MinimumEdgeClearance_Inner or
                                                        ' UC.MinimumEdgeClearance_Outer according to
                                                        ' strInnerOrOuter. When strInnerOrOuter is empty,
                                                        ' slot 1 is not assigned and holds whatever an
                                                        ' earlier comparison in this call left there.
                                                        astrIs(0) = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                        Select Case strInnerOrOuter
                                                            Case "Inner"
                                                                astrIs(1) = GetMyValueFromString(UC.MinimumEdgeClearance_Inner, m_DFMRuleSetCulture)
                                                            Case "Outer"
                                                                astrIs(1) = GetMyValueFromString(UC.MinimumEdgeClearance_Outer, m_DFMRuleSetCulture)
                                                        End Select
                                                        adblXs = GetDoublesFromStringArray(astrIs)
                                                        dblIs = adblXs(0)
                                                        dblXs = adblXs(1)
                                                        ' Example: an MEC of 0.008 against an outer minimum
                                                        ' of 0.010 is a violation unless
                                                        ' UC.ValuesAreCloseEnough returns True. It sets
                                                        ' intStatus and intWorstCaseStatus to 3 and adds a
                                                        ' report line.
                                                        If dblIs < dblXs Then
                                                            'First, check two values with these two cases to see how close they are.  If the difference
                                                            'is small (99.9999% equal), then pass it and move on.
                                                            If Not UC.ValuesAreCloseEnough _
                                                            (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                intStatus = 3
                                                                If intStatus > intWorstCaseStatus Then
                                                                    intWorstCaseStatus = intStatus
                                                                End If
                                                                ' The first violation writes a heading, a blank line
                                                                ' and two lines naming the layer and the value;
                                                                ' later violations add a shorter "layer, value"
                                                                ' line.
                                                                If cstrStatusMessageLines.Count = 0 Then
                                                                    cstrStatusMessageLines.Add("One or more Minimum Edge")
                                                                    cstrStatusMessageLines.Add("Clearance violations were found.")
                                                                    cstrStatusMessageLines.Add("")
                                                                    cstrStatusMessageLines.Add("On the layer named """ & strLayerName & """")
                                                                    cstrStatusMessageLines.Add("The minimum edge clearance is " & xml_LayerNameChildNode.InnerText)
                                                                Else
                                                                    cstrStatusMessageLines.Add(strLayerName & ", " & xml_LayerNameChildNode.InnerText)
                                                                End If
                                                            End If
                                                        End If
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        ' Status_Message is rebuilt from the lines, or from an "OK" line. It then
                        ' replaces the existing block or is appended to the rule's node before Doc
                        ' is passed on.
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        For intLoop = 0 To xml_ChildNode_DFMValues.ChildNodes.Count - 1
                            xml_ChildNode = xml_ChildNode_DFMValues.ChildNodes.Item(intLoop)
                            If xml_ChildNode.Name = "Status_Message" Then
                                xml_ChildNode_DFMValues.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                bFoundMessageBox = True
                            End If
                        Next
                        If bFoundMessageBox = False Then
                            xml_ChildNode_DFMValues.AppendChild(xml_ChildNode_StatusMessage)
                        End If

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
                ' Returns 3 if any edge clearance violation was found and 0 otherwise, taken from
                ' intWorstCaseStatus.
                EvaluateResults = intWorstCaseStatus
                Exit Function

                'Minimum Web
            Case "Minimum Web"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerName_sm As String = ""
                ' Reads the "Minimum Spacing" node, whose per-layer MS values include the solder
                ' mask layers. Only TopSolderMask and BottomSolderMask are graded, against
                ' m_MinimumWebStraights_Warning.
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName_sm = xml_LayerNameChildNode.InnerText
                                                    Case "MS"
                                                        ' The layer filter is applied at the MS child, not
                                                        ' at LayerName. For any other layer, the loop over
                                                        ' that layer's children ends when its MS value is
                                                        ' reached.
                                                        Select Case strLayerName_sm
                                                            Case "TopSolderMask", "BottomSolderMask"
                                                                astrIs(0) = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                                astrIs(1) = GetMyValueFromString(m_MinimumWebStraights_Warning, m_DFMRuleSetCulture)
                                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                                dblIs = adblXs(0)
                                                                dblXs = adblXs(1)
                                                                If dblIs < dblXs Then
                                                                    'First, check two values with these two cases to see how close they are.  If the difference
                                                                    'is small (99.9999% equal), then pass it and move on.
                                                                    If Not UC.ValuesAreCloseEnough _
                                                                    (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                        ' A solder mask web below the minimum gives 3 when
                                                                        ' UC.StopOnSolderMaskWarnings is exactly "Yes" and 2
                                                                        ' otherwise. Example: with the switch at "No", a web
                                                                        ' of 0.003 against 0.004 yields 2 unless
                                                                        ' UC.ValuesAreCloseEnough excuses it.
                                                                        If UC.StopOnSolderMaskWarnings = "Yes" Then
                                                                            intStatus = 3
                                                                        Else
                                                                            intStatus = 2

                                                                        End If
                                                                        If intStatus > intWorstCaseStatus Then
                                                                            intWorstCaseStatus = intStatus
                                                                        End If
                                                                        'Add error messages
                                                                        If cstrStatusMessageLines.Count = 0 Then
                                                                            ' Every violation adds a two-line entry naming the
                                                                            ' layer and the web value; the first violation also
                                                                            ' gets a heading and a blank spacer.
                                                                            cstrStatusMessageLines.Add("One or more Minimum Web")
                                                                            cstrStatusMessageLines.Add("violations were found.")
                                                                            cstrStatusMessageLines.Add("")
                                                                            cstrStatusMessageLines.Add("On the layer named """ & strLayerName_sm & """")
                                                                            cstrStatusMessageLines.Add("the Minimum Web is " & xml_LayerNameChildNode.InnerText)
                                                                        Else
                                                                            cstrStatusMessageLines.Add("On the layer named """ & strLayerName_sm & """")
                                                                            cstrStatusMessageLines.Add("the Minimum Web is " & xml_LayerNameChildNode.InnerText)
                                                                        End If
                                                                    End If
                                                                End If
                                                            Case Else
                                                                Exit For
                                                        End Select
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        Dim xml_CopperNode As Xml.XmlNode
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        ' The report is written to the "Minimum Web" node, not to the "Minimum
                        ' Spacing" node the values came from. An existing Status_Message is
                        ' replaced, or a new one is appended.
                        xml_CopperNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Web")
                        If Not xml_CopperNode Is Nothing Then
                            If xml_CopperNode.HasChildNodes Then
                                For intLoop = 0 To xml_CopperNode.ChildNodes.Count - 1
                                    xml_ChildNode = xml_CopperNode.ChildNodes.Item(intLoop)
                                    If xml_ChildNode.Name = "Status_Message" Then
                                        xml_CopperNode.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                        bFoundMessageBox = True
                                    End If
                                Next
                                If bFoundMessageBox = False Then
                                    xml_CopperNode.AppendChild(xml_ChildNode_StatusMessage)
                                End If
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If
                    End If
                End If

                blnDFMRuleFinished = True
                ' Returns the worst severity, so a result with only warnings returns 2.
                EvaluateResults = intWorstCaseStatus
                Exit Function

                'Minimum Character Thickness
            Case "Minimum Character Thickness"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerName_ss = ""
                ' Character thickness reuses the MTW values stored under the "Minimum Trace Width"
                ' node. Only TopSilkScreen and BottomSilkScreen are graded, against
                ' m_MinimumCharacterThickness_Error.
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Trace Width")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName_ss = xml_LayerNameChildNode.InnerText
                                                    Case "MTW"
                                                        ' As in Minimum Web, the layer filter is applied at
                                                        ' the MTW child; for other layers, the loop over
                                                        ' their children ends when MTW is reached.
                                                        Select Case strLayerName_ss
                                                            Case "TopSilkScreen", "BottomSilkScreen"
                                                                astrIs(0) = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                                astrIs(1) = GetMyValueFromString(m_MinimumCharacterThickness_Error, m_DFMRuleSetCulture)
                                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                                dblIs = adblXs(0)
                                                                dblXs = adblXs(1)
                                                                If dblIs < dblXs Then
                                                                    'First, check two values with these two cases to see how close they are.  If the difference
                                                                    'is small (99.9999% equal), then pass it and move on.
                                                                    If Not UC.ValuesAreCloseEnough _
                                                                    (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                        ' Severity follows UC.StopOnSilkScreenWarnings:
                                                                        ' exactly "Yes" gives 3, anything else gives 2.
                                                                        ' Example: a stroke of 0.005 against a minimum of
                                                                        ' 0.006 with the switch at "No" yields 2 unless
                                                                        ' UC.ValuesAreCloseEnough excuses it.
                                                                        If UC.StopOnSilkScreenWarnings = "Yes" Then
                                                                            intStatus = 3
                                                                        Else
                                                                            intStatus = 2

                                                                        End If
                                                                        If intStatus > intWorstCaseStatus Then
                                                                            intWorstCaseStatus = intStatus
                                                                        End If
                                                                        'Add error messages
                                                                        If cstrStatusMessageLines.Count = 0 Then
                                                                            ' The first violation gets the heading and a blank
                                                                            ' line, and every violation is reported as "layer,
                                                                            ' value".
                                                                            cstrStatusMessageLines.Add("One or more Minimum Character")
                                                                            cstrStatusMessageLines.Add("Thickness violations were found.")
                                                                            cstrStatusMessageLines.Add("")
                                                                            cstrStatusMessageLines.Add(strLayerName_ss & ", " & xml_LayerNameChildNode.InnerText)
                                                                        Else
                                                                            cstrStatusMessageLines.Add(strLayerName_ss & ", " & xml_LayerNameChildNode.InnerText)
                                                                        End If
                                                                    End If
                                                                End If
                                                            Case Else
                                                                Exit For
                                                        End Select
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        Dim xml_CopperNode As Xml.XmlNode
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        ' Results go to the "Minimum Character Thickness" node, replacing its
                        ' Status_Message or appending one. Doc is passed on only if that node
                        ' exists and has children.
                        xml_CopperNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Character Thickness")
                        If Not xml_CopperNode Is Nothing Then
                            If xml_CopperNode.HasChildNodes Then
                                For intLoop = 0 To xml_CopperNode.ChildNodes.Count - 1
                                    xml_ChildNode = xml_CopperNode.ChildNodes.Item(intLoop)
                                    If xml_ChildNode.Name = "Status_Message" Then
                                        xml_CopperNode.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                        bFoundMessageBox = True
                                    End If
                                Next
                                If bFoundMessageBox = False Then
                                    xml_CopperNode.AppendChild(xml_ChildNode_StatusMessage)
                                End If
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If
                    End If
                End If

                blnDFMRuleFinished = True
                EvaluateResults = intWorstCaseStatus
                ' Returns intWorstCaseStatus, which is 0, 2 or 3 depending on the violations found
                ' and the silkscreen switch.
                Exit Function

                'Minimum Character Spacing
            Case "Minimum Character Spacing"
                'Update the report XML section for this test
                If cstrStatusMessageLines.Count <> 0 Then cstrStatusMessageLines.Clear()
                Dim strLayerName_Sp = ""
                ' Character spacing reuses the MS values stored under the "Minimum Spacing" node.
                ' Only the two silkscreen layers are graded, against
                ' m_MinimumCharacterSpacing_Error.
                Dim xml_ChildNode_DFMValues As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Spacing")
                Dim xml_CopperChildNodes_DFMValues As Xml.XmlNode
                Dim xml_LayerNameChildNode As Xml.XmlNode
                If Not xml_ChildNode_DFMValues Is Nothing Then
                    If xml_ChildNode_DFMValues.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_DFMValues.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    intWorstCaseStatus = 0
                                    For Each xml_CopperChildNodes_DFMValues In xml_ChildNode.ChildNodes
                                        If xml_CopperChildNodes_DFMValues.HasChildNodes Then
                                            For Each xml_LayerNameChildNode In xml_CopperChildNodes_DFMValues.ChildNodes
                                                Select Case xml_LayerNameChildNode.Name
                                                    Case "LayerName"
                                                        strLayerName_Sp = xml_LayerNameChildNode.InnerText
                                                    Case "MS"
                                                        ' The filter is applied at the MS child, as in the
                                                        ' thickness rule; for a non-silkscreen layer, the
                                                        ' loop ends when its MS value is reached.
                                                        Select Case strLayerName_Sp
                                                            Case "TopSilkScreen", "BottomSilkScreen"
                                                                astrIs(0) = GetMyValueFromString(xml_LayerNameChildNode.InnerText, m_DFMRuleSetCulture)
                                                                astrIs(1) = GetMyValueFromString(m_MinimumCharacterSpacing_Error, m_DFMRuleSetCulture)
                                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                                dblIs = adblXs(0)
                                                                dblXs = adblXs(1)
                                                                If dblIs < dblXs Then
                                                                    'First, check two values with these two cases to see how close they are.  If the difference
                                                                    'is small (99.9999% equal), then pass it and move on.
                                                                    If Not UC.ValuesAreCloseEnough _
                                                                    (strAllowableErrorPercentage, dblXs, dblIs) Then
                                                                        ' This uses the same severity switch as character
                                                                        ' thickness: UC.StopOnSilkScreenWarnings exactly
                                                                        ' "Yes" makes a violation 3, otherwise 2.
                                                                        If UC.StopOnSilkScreenWarnings = "Yes" Then
                                                                            intStatus = 3
                                                                        Else
                                                                            intStatus = 2
                                                                        End If
                                                                        If intStatus > intWorstCaseStatus Then
                                                                            intWorstCaseStatus = intStatus
                                                                        End If
                                                                        'Add error messages
                                                                        If cstrStatusMessageLines.Count = 0 Then
                                                                            cstrStatusMessageLines.Add("One or more Minimum Character")
                                                                            cstrStatusMessageLines.Add("Spacing violations were found.")
                                                                            cstrStatusMessageLines.Add("")
                                                                            cstrStatusMessageLines.Add(strLayerName_Sp & ", " & xml_LayerNameChildNode.InnerText)
                                                                        Else
                                                                            cstrStatusMessageLines.Add(strLayerName_Sp & ", " & xml_LayerNameChildNode.InnerText)
                                                                        End If
                                                                    End If
                                                                End If
                                                            Case Else
                                                                Exit For
                                                        End Select
                                                End Select
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Next
                        Dim xml_ChildNode_StatusMessage As Xml.XmlElement = Doc.CreateElement("Status_Message")
                        If cstrStatusMessageLines.Count <> 0 Then
                            Dim xml_ChildNode As Xml.XmlElement
                            For Each strNext In cstrStatusMessageLines
                                xml_ChildNode = Doc.CreateElement("StatusLine")
                                xml_ChildNode.InnerText = strNext
                                xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                            Next
                        Else
                            Dim xml_ChildNode As Xml.XmlElement = Doc.CreateElement("StatusLine")
                            xml_ChildNode.InnerText = "OK"
                            xml_ChildNode_StatusMessage.AppendChild(xml_ChildNode)
                        End If
                        Dim xml_CopperNode As Xml.XmlNode
                        Dim bFoundMessageBox As Boolean
                        bFoundMessageBox = False
                        ' The report goes to the "Minimum Character Spacing" node; the status
                        ' block is replaced or appended, and then Doc is passed on.
                        xml_CopperNode = XMLReportFile.GetDFM_RuleNode(Doc, "Minimum Character Spacing")
                        If Not xml_CopperNode Is Nothing Then
                            If xml_CopperNode.HasChildNodes Then
                                For intLoop = 0 To xml_CopperNode.ChildNodes.Count - 1
                                    xml_ChildNode = xml_CopperNode.ChildNodes.Item(intLoop)
                                    If xml_ChildNode.Name = "Status_Message" Then
                                        xml_CopperNode.ReplaceChild(xml_ChildNode_StatusMessage, xml_ChildNode)
                                        bFoundMessageBox = True
                                    End If
                                Next
                                If bFoundMessageBox = False Then
                                    xml_CopperNode.AppendChild(xml_ChildNode_StatusMessage)
                                End If
                                SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                            End If
                        End If
                    End If
                End If

                blnDFMRuleFinished = True
                EvaluateResults = intWorstCaseStatus
                Exit Function

                'Rout Data To Board Outline
            Case "Rout Data To Board Outline"
                ' Same margin test as Drill Data To Board Outline, applied to the rout data. The
                ' first negative margin fails with 3, conversion errors are only shown, and only
                ' the first DFMValues element is read.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Rout Data To Board Outline")
                Dim xml_ChildNode_QtyErrors_DFMValues As Xml.XmlNode
                Dim xml_ChildNode_QtyErrors_DFMValues_NewLayer As Xml.XmlNode
                Dim strDFMValueName As String
                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValues In xml_ChildNode.ChildNodes
                                        Select Case xml_ChildNode_QtyErrors_DFMValues.Name
                                            Case "NewLayer"
                                                If xml_ChildNode_QtyErrors_DFMValues.HasChildNodes Then
                                                    For Each xml_ChildNode_QtyErrors_DFMValues_NewLayer In xml_ChildNode_QtyErrors_DFMValues.ChildNodes
                                                        strDFMValueName = xml_ChildNode_QtyErrors_DFMValues_NewLayer.Name
                                                        Select Case strDFMValueName
                                                            ' Example: a RightMargin of "-0.020 in" is cut to
                                                            ' "-0.020", converts below zero and fails the rule,
                                                            ' while "0.015 in" passes.
                                                            Case "LeftMargin", "RightMargin", "TopMargin", "BottomMargin"
                                                                'Clean up and grab only the numbers.
                                                                astrNextParts = xml_ChildNode_QtyErrors_DFMValues_NewLayer.InnerText.Split(CChar(" "))
                                                                strIs = astrNextParts(0).Trim()
                                                                dblIs = 0.0#
                                                                Try
                                                                    dblIs = UC.c2dbl(strIs, m_DFMRuleSetCulture)
                                                                    If dblIs < 0.0# Then
                                                                        intStatus = 3

                                                                        'Set the flag to true for this DFM rule
                                                                        blnDFMRuleFinished = True
                                                                        'Exit the subroutine
                                                                        EvaluateResults = intStatus
                                                                        Exit Function
                                                                    End If
                                                                Catch ex As Exception
                                                                    MessageBox.Show(ex.Message)
                                                                End Try
                                                        End Select
                                                    Next
                                                End If
                                        End Select
                                    Next
                                End If
                                ' Leaves the walk after the first DFMValues element, as the
                                ' drill-outline rule does.
                                Exit For
                            End If
                        Next
                    End If
                End If

                blnDFMRuleFinished = True
                EvaluateResults = intStatus
                Exit Function

                'Rout Data Is Correct Size
            Case "Rout Data Is Correct Size"
                ' Same extent check as Drill Data Is Correct Size, applied to the rout data. Width
                ' is compared with my_PCBSizeXAxis, Height with my_PCBSizeYAxis and Area with
                ' my_PCBArea, and the first value strictly greater fails with 3.
                Dim xml_ChildNode_QtyErrors As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Rout Data Is Correct Size")
                Dim xml_ChildNode_QtyErrors_DFMValue As Xml.XmlNode
                Dim xml_DFMValueName As String

                If Not xml_ChildNode_QtyErrors Is Nothing Then
                    If xml_ChildNode_QtyErrors.HasChildNodes Then
                        For Each xml_ChildNode In xml_ChildNode_QtyErrors.ChildNodes
                            If xml_ChildNode.Name = "DFMValues" Then
                                If xml_ChildNode.HasChildNodes Then
                                    For Each xml_ChildNode_QtyErrors_DFMValue In xml_ChildNode.ChildNodes
                                        xml_DFMValueName = xml_ChildNode_QtyErrors_DFMValue.Name
                                        Select Case xml_DFMValueName
                                            ' Example: a rout Width of 6.1 with a board X size of
                                            ' 6.0 fails, while 6.0 passes.
                                            Case "Width"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBSizeXAxis, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                            Case "Height"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBSizeYAxis, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                            Case "Area"
                                                strIs = GetMyValueFromString(xml_ChildNode_QtyErrors_DFMValue.InnerText, m_DFMRuleSetCulture)
                                                strXs = GetMyValueFromString(my_PCBArea, m_DFMRuleSetCulture)
                                                astrIs(0) = strIs
                                                astrIs(1) = strXs
                                                adblXs = GetDoublesFromStringArray(astrIs)
                                                dblIs = adblXs(0)
                                                dblXs = adblXs(1)
                                                If dblIs > dblXs Then
                                                    intStatus = 3
                                                    blnDFMRuleFinished = True
                                                    EvaluateResults = intStatus
                                                    Exit Function
                                                End If
                                        End Select
                                    Next
                                End If
                            End If
                        Next
                    End If
                End If

                'If this test is passed, then the raw material is sufficient
                blnDFMRuleFinished = True
                ' Absent data, or no value above the board size, is treated as a pass and returns
                ' 0.
                EvaluateResults = intStatus
                Exit Function

            ' This rule is graded only from the WarningQty child: exact text "0" gives 0 and
            ' anything else gives 2, so it can warn but never fail.
            Case "Format Rout Data"
                Dim xml_DFMRule As Xml.XmlNode = XMLReportFile.GetDFM_RuleNode(Doc, "Format Rout Data")
                Dim xml_ChildNode_DFMValue_Name As String

                If Not xml_DFMRule Is Nothing Then
                    If xml_DFMRule.HasChildNodes Then
                        For Each xml_ChildNode In xml_DFMRule.ChildNodes
                            xml_ChildNode_DFMValue_Name = xml_ChildNode.Name
                            Select Case xml_ChildNode_DFMValue_Name
                                Case "WarningQty"
                                    Dim xml_WarningQtyInnerText As String = xml_ChildNode.InnerText
                                    ' The loop does not stop at the first WarningQty, so if there
                                    ' are several, the last one decides. Without any, intStatus
                                    ' stays at the entry value of 0.
                                    If xml_WarningQtyInnerText = "0" Then
                                        intStatus = 0
                                    Else
                                        intStatus = 2
                                    End If
                            End Select
                        Next
                    End If
                End If

                'Set the flag to true for this DFM rule
                blnDFMRuleFinished = True
                'Set the intStatus to its up-to-date value.
                'This value will be read in the progress subroutine
                'and displayed to the user.
                EvaluateResults = intStatus
                Exit Function

            ' An unrecognized rule name shows a message box and returns 0 without setting
            ' blnDFMRuleFinished.
            Case Else
                MessageBox.Show("Additional cases need to be handled in " _
                                & "AnalyzeMyDesign; EvaluateResults;", _
                                "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select
    End Function
 
End Class
