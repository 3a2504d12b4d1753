' Runs one named DFM rule by sending text commands to WF_DFMResults, using layer numbers that
' GetLayerNumberOf looks up by role name in cstrLayerNames. For the drill and rout rules, results
' build up in form-level lists. Each entry is tagged with the drill set it came from, then written
' as Item elements under the rule's node in the shared XmlDocument Doc, and the whole document is
' passed to SetEZPCBQuoteProperty. The trace width and spacing rules convert rule-set thresholds
' to the viewer's units and send one command per layer group: silkscreen, soldermask, outer copper
' and inner copper. They raise blnFinishedCollectingMTWOrMSResults just before the last command of
' that sequence. State moves between rules through form fields: the copper weights and layer count
' that Minimum Trace Width reads are reused later by Minimum Spacing.
Imports System.Math
Imports System.IO
Imports System.IO.Directory
Imports System.IO.Path
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports TeldeVan.DFMControls
Imports System.Net.Mail
Imports Ionic.Zip

Partial Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns "OK" for every rule name, unknown names included, and "Fatal Error" only when the
    ''' Only Preset Sizes branch meets a zero value; callers also see that abort through
    ''' strDialogResult. Most branches end by setting blnDFMRuleFinished. Board Dimensions, Outline
    ''' Is Unbroken Path, Align Copper Layers, Minimum Trace Width, Minimum Spacing and the Case
    ''' Else path leave that flag as it was.
    ''' </summary>
    Private Function RunDFMCheck(ByVal strDFMRuleName As String) As String
        ' Switch on the DFM rule name and execute the corresponding dfm steps.
        ' When the rule execution is finished, set the variable blnDFMRuleFinished at the end of that rule = True

        strActiveDFMRule = strDFMRuleName	'assign to a project-level variable immediately because many different Sub's and Functions will need access to this value.
        ' Scratch holders shared by several branches; each branch assigns them before reading
        ' them, so no value carries from one rule to the next within a call.
        Dim strLayerNameToUse As String = ""
        Dim strLayerNumberToUse As String = ""
        ' Rule node fetched from Doc by GetDFM_RuleNode; it can be Nothing, and every branch that
        ' writes results checks for that before touching it.
        Dim xn As XmlNode
        Dim xelName As XmlElement
        ' A fresh DFMResults element is built per rule write and appended to the rule node only
        ' after all of its Item children have been added.
        Dim xelDFMResults As XmlElement

        ' Make sure the outline layer isn't set to OFF before proceeding
        WF_DFMResults("", "SetLayerVisibility, On, All")

        ' Each Case is keyed by the exact rule name passed in; a name that matches nothing falls
        ' through to Case Else.
        Select Case strDFMRuleName
            Case "Board Dimensions"
                ' The outline number is kept in the form-level strBoardOutlineLayerNumber rather
                ' than a local, and is then embedded in the command text.
                strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                ' Units are queried before the dimensions request; the outline is measured by
                ' Centerline, whereas the drill and rout size rules below request Full.
                WF_DFMResults("", "GetUnits")
                WF_DFMResults("", "GetDimensions, " & strBoardOutlineLayerNumber & ", All, Centerline, True")

            Case "Outline Is Unbroken Path"
                strBoardOutlineLayerNumber = GetLayerNumberOf("BoardOutline", cstrLayerNames)

                ' Only the outline layer number is passed; this branch writes nothing to Doc.
                WF_DFMResults("", "OutlineIsUnbrokenPath, " & strBoardOutlineLayerNumber)

            Case "Only Drill Tools On Drill Layers"
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' The plated drill layer is always checked; the non-plated layer is checked only
                ' when blnContainsNonPlatedThroughHoles is set, with the same command.
                WF_DFMResults("", "OnlyNCTools, " & strDrillLayerNumber)
                If blnContainsNonPlatedThroughHoles Then
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    WF_DFMResults("", "OnlyNCTools, " & strDrillLayerNumber)
                End If

                ' The rule node is emptied and rebuilt rather than appended to, so repeated runs
                ' do not pile up DFMResults blocks. If the node is missing, or exists but has no
                ' children, nothing is written and no save happens.
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Only Drill Tools On Drill Layers")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        ' XmlNode.RemoveAll drops attributes as well as children, so the Name
                        ' element has to be recreated before the results are added.
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Only Drill Tools On Drill Layers"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        ' An empty result list still produces an empty DFMResults element under
                        ' the rebuilt node.
                        If cstrOnlyNCTools.Count <> 0 Then
                            For Each strNext In cstrOnlyNCTools
                                ' strNext will contain: "LayerNumber, ToolCode", e.g. "2,T03"
                                ' We want only the Checktype [DFM rules script] parameters in this rules XML,
                                ' so for now just add the Tool Code value to the rules XML, and 
                                ' worry about matching tool codes to layers much later, 
                                ' when we don't need to add any more data to the rules.
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                ' Items for this rule carry no units suffix, unlike the size, hole
                                ' and clearance rules, which append strVMEZUnits.
                                elItem.InnerText = strNext
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        ' The form name and the complete document XML are joined with "|" into one
                        ' property value; the whole of Doc is sent, not only this rule's node.
                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If
                blnDFMRuleFinished = True
            Case "Drill Data Is Correct Size"
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' Each drill layer is measured with Full rather than the Centerline used for the
                ' outline; the non-plated layer follows only when that drill set exists.
                WF_DFMResults("", "GetDimensions, " & strDrillLayerNumber & ", All, Full, True")
                If blnContainsNonPlatedThroughHoles Then
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    WF_DFMResults("", "GetDimensions, " & strDrillLayerNumber & ", All, Full, True")
                End If

                ' Same clear-and-rebuild of the rule node as above, this time filled from
                ' cstrDrillDataIsCorrectSize.
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Data Is Correct Size")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Drill Data Is Correct Size"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrDrillDataIsCorrectSize.Count <> 0 Then
                            For Each strNext In cstrDrillDataIsCorrectSize
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                ' The current viewer units are appended to each entry, e.g.
                                ' "2,T03,125.0" becomes "2,T03,125.0, " followed by the value of
                                ' strVMEZUnits.
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If
                blnDFMRuleFinished = True
            Case "Only Preset Sizes"
                'Drill tools are numbered separately for PlatedDrills and NonPlatedDrills, e.g. T01, ... , TNN, 
                'beginning with T01 for each layer. DrillSetStartingIndex is the number of NC tools
                'found on PlatedDrills when the second layer is read.
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' Every entry present in cstrOnlyPresetSizes after this call is treated as plated
                ' and gets the PlatedDrills prefix below.
                WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                ' Holds the list count taken before the non-plated call, which marks where that
                ' layer's entries begin. For example, 3 plated entries give 3, and if the list
                ' then holds 5, only entries 3 and 4 get the NonPlatedDrills prefix.
                Dim DrillSetStartingIndex As Integer
                For i = 0 To cstrOnlyPresetSizes.Count - 1
                    ' Prefixing rewrites entries in place, so Count is unchanged and can still
                    ' serve as the split point.
                    cstrOnlyPresetSizes(i) = "PlatedDrills, " & cstrOnlyPresetSizes(i)
                Next
                If blnContainsNonPlatedThroughHoles Then
                    DrillSetStartingIndex = cstrOnlyPresetSizes.Count
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    WF_DFMResults("", "GetDrillInfo, " & strDrillLayerNumber)
                    For i = DrillSetStartingIndex To cstrOnlyPresetSizes.Count - 1
                        cstrOnlyPresetSizes(i) = "NonPlatedDrills, " & cstrOnlyPresetSizes(i)
                    Next
                End If

                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Only Preset Sizes")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Only Preset Sizes"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrOnlyPresetSizes.Count <> 0 Then
                            For Each strNext In cstrOnlyPresetSizes
                                ' strNext will contain: "LayerNumber, ToolCode, DiameterValue"',
                                ' e.g. "2,T03,125.0" And we want only the Tool Code value in this XML,
                                ' so worry about matching tool codes to layers (and diameters, X-Y locations, etc.)
                                ' much later, when we don't need to add any more data to the rules.
                                astrNextParts = strNext.Split(","c)
                                ' Fields 1 and 2 of the comma split are used as tool code and
                                ' diameter; an entry with fewer than three comma-separated fields
                                ' would throw IndexOutOfRangeException here.
                                Dim strToolCode = astrNextParts(1).Trim
                                Dim strDiameter = astrNextParts(2).Trim
                                ' Drill values are converted with the fixed ciUS culture, whereas
                                ' rule-set thresholds further down use m_DFMRuleSetCulture.
                                Dim dblDiameter As Double = UC.c2dbl(strDiameter, ciUS)
                                Dim strErrorMSG As String
                                ' Only an exact zero aborts. The user is shown how to correct the
                                ' tool, blnUpdateStatus is cleared, strDialogResult becomes
                                ' "Abort", and the method returns "Fatal Error" at once. At that
                                ' point the rule node has already been emptied and holds only its
                                ' Name, and the save call below is not reached.
                                If dblDiameter = 0 Then
                                    strErrorMSG = strToolCode & " has a diameter of 0 " & strVMEZUnits & "." & vbCrLf & vbCrLf & _
                                        "The DFM Analysis cannot continue until you correct this error." & vbCrLf & vbCrLf & _
                                        "  1. Click on ""OK"" to dismiss this dialog." & vbCrLf & _
                                        "  2. Activate the ViewMasterEZ screen and press ""Shift+F5""." & vbCrLf & _
                                        "  3. Set the diamter of " & strToolCode & " to an appropriate size." & vbCrLf & _
                                        "  4. Run the DFM Analyzer again."
                                    MessageBox.Show(strErrorMSG, "Illegal Tool Code Diameter", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    blnUpdateStatus = False
                                    strDialogResult = "Abort"
                                    Return ("Fatal Error")
                                End If
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                ' Entries that pass the zero check are written with the viewer
                                ' units appended, in the same form as the other drill rules.
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
            Case "Intersecting Holes"
                'Drill tools are numbered separately for PlatedDrills and NonPlatedDrills, e.g. T01, ... , TNN, 
                'beginning with T01 for each layer. NonPlatedStartingIndex is
                'the number of NC holes reported from PlatedDrills.
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' The count taken straight after the plated call is the boundary between plated
                ' and non-plated results, the same scheme as Only Preset Sizes.
                WF_DFMResults("", "IntersectingHoles, " & strDrillLayerNumber)
                Dim NonPlatedStartingIndex = cstrIntersectingHoles.Count
                For i = 0 To cstrIntersectingHoles.Count - 1
                    cstrIntersectingHoles(i) = "PlatedDrills, " & cstrIntersectingHoles(i)
                Next
                If blnContainsNonPlatedThroughHoles Then
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    WF_DFMResults("", "IntersectingHoles, " & strDrillLayerNumber)
                    ' If the non-plated call adds nothing, Count equals the start index and this
                    ' loop does not run.
                    For i = NonPlatedStartingIndex To cstrIntersectingHoles.Count - 1
                        cstrIntersectingHoles(i) = "NonPlatedDrills, " & cstrIntersectingHoles(i)
                    Next
                End If
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Intersecting Holes")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Intersecting Holes"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrIntersectingHoles.Count <> 0 Then
                            For Each strNext In cstrIntersectingHoles
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If
                blnDFMRuleFinished = True
            Case "Hole Spacing"
                'Drill tools are numbered separately for PlatedDrills and NonPlatedDrills, e.g. T01, ... , TNN, 
                'beginning with T01 for each layer. NonStartingIndex is
                'the number of NC holes reported from PlatedDrills.
                strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                ' Same split-and-prefix scheme as Intersecting Holes, applied to cstrHoleSpacing
                ' with the GetHoleSpacing command.
                WF_DFMResults("", "GetHoleSpacing, " & strDrillLayerNumber)
                Dim NonStartingIndex = cstrHoleSpacing.Count
                For i = 0 To cstrHoleSpacing.Count - 1
                    cstrHoleSpacing(i) = "PlatedDrills, " & cstrHoleSpacing(i)
                Next
                If blnContainsNonPlatedThroughHoles Then
                    strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                    WF_DFMResults("", "GetHoleSpacing, " & strDrillLayerNumber)
                    For i = NonStartingIndex To cstrHoleSpacing.Count - 1
                        cstrHoleSpacing(i) = "NonPlatedDrills, " & cstrHoleSpacing(i)
                    Next
                End If

                ' Hole spacing results replace the contents of their own rule node, with units
                ' appended to each item.
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Hole Spacing")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Hole Spacing"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrHoleSpacing.Count <> 0 Then
                            For Each strNext In cstrHoleSpacing
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True

            ' This rule is active but does not have a checktype in the DFM rule set, so it isn't in the combobox yet.
            Case "Hole Density"
                ' Branches like this one only mark the rule finished; no command is sent and Doc
                ' is not changed.
                blnDFMRuleFinished = True

            Case "Drill Data To Board Outline"
                blnDFMRuleFinished = True
            Case "Align Copper Layers"

                ' All layers are measured in a single GetDimensions call; this branch does not set
                ' blnDFMRuleFinished.
                WF_DFMResults("", "GetDimensions, All, All, Full, True")
            ' Convert Rout To Drill changes the data rather than measuring it, so there is nothing to
            ' collect for it.
            Case "Align Remaining Layers", "Convert Rout To Drill"

                ' Both names share one branch that only marks the rule finished.
                blnDFMRuleFinished = True
            Case "Minimum Trace Width"

                ' The flag is cleared and cstrMTWResults emptied before any command, so the list
                ' holds only this run's results until the flag is raised again before the final
                ' command.
                blnFinishedCollectingMTWOrMSResults = False
                If cstrMTWResults.Count <> 0 Then cstrMTWResults.Clear()

                ' Text screen output:
                ' GetMinimumTraceWidth, {MinimumTraceWidth}, {LayersToTest}

                ' First check if this is 2-layer or multi-layer job
                ' If this is a board with copper reference to back layers (Silkscreen, soldermask),
                ' check those as well.
                intNumberOfBoardLayers = GetNumberOfBoardLayers()
                ' Within this method, intNumberOfBoardLayers and strSelectedCopperWeight are
                ' assigned only here. The Minimum Spacing branch reads them without refreshing
                ' them, so it depends on this rule having run first.
                strSelectedCopperWeight = GetCopperWeight()
                ' A "|" means separate outer and inner weights. Each half is split on spaces:
                ' token 0 must be Outer or Inner, and tokens 1 and 2 are rejoined, e.g. "Inner X
                ' Y" sets strSelectedCopperWeight_Inner to "X Y". Only the first two halves are
                ' read, a half with any other first token sets nothing, and one with fewer than
                ' three tokens throws.
                If strSelectedCopperWeight.Contains("|") Then
                    ' This means we have two types of copper weight to examine:
                    Dim astrCopperWeights() = strSelectedCopperWeight.Split("|"c)
                    Dim astrCopperWeight_Outer() = astrCopperWeights(0).Trim.Split(" "c)
                    Dim strLayerType As String = astrCopperWeight_Outer(0).Trim
                    Select Case strLayerType
                        Case "Outer"
                            strSelectedCopperWeight_Outer = astrCopperWeight_Outer(1).Trim & " " & astrCopperWeight_Outer(2).Trim
                        Case "Inner"
                            strSelectedCopperWeight_Inner = astrCopperWeight_Outer(1).Trim & " " & astrCopperWeight_Outer(2).Trim
                    End Select
                    ' The same array variable is reused for the second half, so despite its name
                    ' it may hold the inner weight.
                    astrCopperWeight_Outer = astrCopperWeights(1).Trim.Split(" "c)
                    strLayerType = astrCopperWeight_Outer(0).Trim
                    Select Case strLayerType
                        Case "Outer"
                            strSelectedCopperWeight_Outer = astrCopperWeight_Outer(1).Trim & " " & astrCopperWeight_Outer(2).Trim
                        Case "Inner"
                            strSelectedCopperWeight_Inner = astrCopperWeight_Outer(1).Trim & " " & astrCopperWeight_Outer(2).Trim
                    End Select

                    ' Silkscreen layer numbers are gathered into one comma list, e.g. top 5 and
                    ' bottom 6 give "5, 6". A lookup that returns "" is skipped, and if neither
                    ' layer is found no silkscreen command is sent.
                    strLayersToTest = ""
                    strLayerNameToUse = "TopSilkScreen"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = strLayerNumberToUse
                    End If
                    strLayerNameToUse = "BottomSilkScreen"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = If(strLayersToTest = "", strLayerNumberToUse, strLayersToTest & ", " & strLayerNumberToUse)
                    End If

                    If Not strLayersToTest = "" Then
                        ' Only the text before the first space of the threshold is used. It is
                        ' converted from m_DFMRuleSetUnits_Geometry to strVMEZUnits when the two
                        ' differ, then formatted with ciUS so the command always uses "." as
                        ' decimal separator.
                        Dim strMTW_Silkscreen() = m_MinimumCharacterThickness_Error.Split(" "c)
                        Dim strMTW_Silkscreen_ValueOnly As String = strMTW_Silkscreen(0).Trim
                        Dim dblMTW_Silkscreen_Geometry As Double = UC.c2dbl(strMTW_Silkscreen_ValueOnly, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMTW_Silkscreen_Geometry = UC.ConvertNumber(dblMTW_Silkscreen_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        ' The format keeps at least one integer and one decimal digit and at most
                        ' eight decimals, so 5 becomes "5.0" and 0.0035 stays "0.0035".
                        strMTW_Silkscreen_ValueOnly = dblMTW_Silkscreen_Geometry.ToString("######0.0#######", ciUS)

                        WF_DFMResults("", "GetMinimumTraceWidth," & strMTW_Silkscreen_ValueOnly & ", " & strLayersToTest)
                    End If

                    ' Soldermask layers are gathered the same way but tested against
                    ' m_MinimumWebStraights_Warning instead of the character thickness value.
                    strLayersToTest = ""
                    strLayerNameToUse = "TopSolderMask"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = strLayerNumberToUse
                    End If
                    strLayerNameToUse = "BottomSolderMask"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = If(strLayersToTest = "", strLayerNumberToUse, strLayersToTest & ", " & strLayerNumberToUse)
                    End If

                    If Not strLayersToTest = "" Then
                        Dim strM_Web() = m_MinimumWebStraights_Warning.Split(" "c)
                        Dim strM_Web_ValueOnly As String = strM_Web(0).Trim
                        Dim dblM_Web_Geometry As Double = UC.c2dbl(strM_Web_ValueOnly, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblM_Web_Geometry = UC.ConvertNumber(dblM_Web_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        strM_Web_ValueOnly = dblM_Web_Geometry.ToString("######0.0#######", ciUS)

                        WF_DFMResults("", "GetMinimumTraceWidth," & strM_Web_ValueOnly & ", " & strLayersToTest)
                    End If

                    ' The outer copper test is skipped when no outer weight was parsed.
                    ' strMTW_Requirement_HighestCost is read right after
                    ' GetMinimumTraceWidthRequirements, and its leading number becomes the
                    ' threshold for the layers that DetermineLayersToTest returns.
                    If Not strSelectedCopperWeight_Outer = "" Then
                        GetMinimumTraceWidthRequirements(strSelectedCopperWeight_Outer)
                        ' This gets either a single layer number or a csv list of layer numbers, whose minimum
                        ' trace width you wish to measure,
                        ' based on the various numbers you have set previously.
                        strLayersToTest = DetermineLayersToTest("Outer")

                        Dim astrMTW As String() = strMTW_Requirement_HighestCost.Split(" "c)
                        Dim strMTW As String = astrMTW(0).Trim
                        Dim dblMTW_Geometry As Double = UC.c2dbl(strMTW, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMTW_Geometry = UC.ConvertNumber(dblMTW_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        ' On boards of two layers or fewer, the outer command is the last one, so
                        ' the flag is raised before it. If the outer weight was empty on such a
                        ' board, the flag stays False.
                        If intNumberOfBoardLayers <= 2 Then
                            blnFinishedCollectingMTWOrMSResults = True
                        End If
                        strMTW = dblMTW_Geometry.ToString("######0.0#######", ciUS)
                        WF_DFMResults("", "GetMinimumTraceWidth," & strMTW & ", " & strLayersToTest)
                    End If

                    ' Exit Select leaves the rule-name Select and goes straight to the "OK"
                    ' return, so inner layers are never tested on boards of two layers or fewer.
                    If intNumberOfBoardLayers <= 2 Then
                        Exit Select
                    Else
                        ' On multilayer boards the inner test always runs and always sends the
                        ' final command, passing whatever strSelectedCopperWeight_Inner currently
                        ' holds.
                        GetMinimumTraceWidthRequirements(strSelectedCopperWeight_Inner)
                        ' This gets either a single layer number or a csv list of layer numbers, whose minimum
                        ' trace width you wish to measure,
                        ' based on the various numbers you have set previously.
                        strLayersToTest = DetermineLayersToTest("Inner")

                        Dim astrMTW As String() = strMTW_Requirement_HighestCost.Split(" "c)
                        Dim strMTW As String = astrMTW(0).Trim
                        Dim dblMTW_Geometry As Double = UC.c2dbl(strMTW, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMTW_Geometry = UC.ConvertNumber(dblMTW_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        blnFinishedCollectingMTWOrMSResults = True
                        strMTW = dblMTW_Geometry.ToString("######0.0#######", ciUS)
                        WF_DFMResults("", "GetMinimumTraceWidth," & strMTW & ", " & strLayersToTest)
                    End If
                Else
                    ' With a single weight there is only one command, so the flag is raised before
                    ' it and the threshold is applied to "All" layers rather than a computed list.
                    blnFinishedCollectingMTWOrMSResults = True
                    GetMinimumTraceWidthRequirements(strSelectedCopperWeight)

                    ' Test the highest cost minimum trace width.
                    Dim astrMTW As String() = strMTW_Requirement_HighestCost.Split(" "c)
                    Dim strMTW As String = astrMTW(0).Trim
                    Dim dblMTW_Geometry As Double = UC.c2dbl(strMTW, m_DFMRuleSetCulture)
                    If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                        dblMTW_Geometry = UC.ConvertNumber(dblMTW_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                    End If
                    strMTW = dblMTW_Geometry.ToString("######0.0#######", ciUS)
                    WF_DFMResults("", "GetMinimumTraceWidth," & strMTW & ", " & "All")
                End If
            Case "Minimum Spacing"

                ' 1. Get the drill layer number
                ' 2. For each copper layer in the job, report the minimum drill clearance
                For Each strNext In cstrLayerNames
                    ' strNext will contain: "a, XX___##_*", e.g. "3,BottomPlating_4"
                    astrNextParts = strNext.Split(","c)
                    strLayerNameToUse = astrNextParts(1).Trim
                    ' Evaluate the entire layer name before deciding whether to report it.
                    If IsACopperLayer(strLayerNameToUse) Then
                        strDrillLayerNumber = GetLayerNumberOf("PlatedDrills", cstrLayerNames)
                        WF_DFMResults("", "GetMinimumDrillRegions, " & strDrillLayerNumber & ", " & GetLayerNumberOf(strLayerNameToUse, cstrLayerNames))
                    End If
                Next
                ' Boundary between plated and non-plated clearance results, taken after all plated
                ' commands have run.
                Dim NonPlatedStartingIndex = cstrMinimumDrillClearancePerLayer.Count
                For i = 0 To cstrMinimumDrillClearancePerLayer.Count - 1
                    cstrMinimumDrillClearancePerLayer(i) = "PlatedDrills, " & cstrMinimumDrillClearancePerLayer(i)
                Next
                If blnContainsNonPlatedThroughHoles Then
                    ' The non-plated pass repeats the same per-copper-layer commands with the
                    ' non-plated drill layer number.
                    For Each strNext In cstrLayerNames
                        ' strNext will contain: "a, XX___##_*", e.g. "3,BottomPlating_4"
                        astrNextParts = strNext.Split(","c)
                        strLayerNameToUse = astrNextParts(1).Trim
                        ' Evaluate the entire layer name before deciding whether to report it.
                        If IsACopperLayer(strLayerNameToUse) Then
                            strDrillLayerNumber = GetLayerNumberOf("NonPlatedDrills", cstrLayerNames)
                            WF_DFMResults("", "GetMinimumDrillRegions, " & strDrillLayerNumber & ", " & GetLayerNumberOf(strLayerNameToUse, cstrLayerNames))
                        End If
                    Next
                    For i = NonPlatedStartingIndex To cstrMinimumDrillClearancePerLayer.Count - 1
                        cstrMinimumDrillClearancePerLayer(i) = "NonPlatedDrills, " & cstrMinimumDrillClearancePerLayer(i)
                    Next
                End If
                ' These clearance results are written under the Drill Voids rule node, not under
                ' this rule's name, using the same clear-and-rebuild pattern.
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Drill Voids")
                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Drill Voids"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrMinimumDrillClearancePerLayer.Count <> 0 Then
                            For Each strNext In cstrMinimumDrillClearancePerLayer
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                ' The spacing half of this rule starts here: cstrMSResults is emptied and the flag
                ' cleared, mirroring Minimum Trace Width.
                blnFinishedCollectingMTWOrMSResults = False
                If cstrMSResults.Count <> 0 Then cstrMSResults.Clear()

                ' Text screen output:
                ' GetMinimumSpacing, {MinimumSpacing}, {LayersToTest}

                ' First check if this is 2-layer or multi-layer job
                ' If this is a board with copper reference to back layers (Silkscreen, soldermask),
                ' check those as well.
                If strSelectedCopperWeight.Contains("|") Then
                    ' This means we have two types of copper weight to examine:

                    strLayersToTest = ""
                    ' Unlike Minimum Trace Width, this branch does not re-read the copper weights
                    ' or the layer count; it uses the values already left in the form fields.
                    strLayerNameToUse = "TopSilkScreen"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = strLayerNumberToUse
                    End If
                    strLayerNameToUse = "BottomSilkScreen"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = If(strLayersToTest = "", strLayerNumberToUse, strLayersToTest & ", " & strLayerNumberToUse)
                    End If

                    If Not strLayersToTest = "" Then
                        ' Silkscreen spacing uses the same threshold as the silkscreen trace width
                        ' check, with identical unit conversion and ciUS formatting.
                        Dim strMTW_Silkscreen() = m_MinimumCharacterThickness_Error.Split(" "c)
                        Dim strMTW_Silkscreen_ValueOnly As String = strMTW_Silkscreen(0).Trim
                        Dim dblMTW_Silkscreen_Geometry As Double = UC.c2dbl(strMTW_Silkscreen_ValueOnly, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMTW_Silkscreen_Geometry = UC.ConvertNumber(dblMTW_Silkscreen_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        strMTW_Silkscreen_ValueOnly = dblMTW_Silkscreen_Geometry.ToString("######0.0#######", ciUS)

                        WF_DFMResults("", "GetMinimumSpacing," & strMTW_Silkscreen_ValueOnly & ", " & strLayersToTest)
                    End If

                    strLayersToTest = ""
                    strLayerNameToUse = "TopSolderMask"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = strLayerNumberToUse
                    End If
                    strLayerNameToUse = "BottomSolderMask"
                    strLayerNumberToUse = GetLayerNumberOf(strLayerNameToUse, cstrLayerNames)
                    If Not strLayerNumberToUse = "" Then
                        strLayersToTest = If(strLayersToTest = "", strLayerNumberToUse, strLayersToTest & ", " & strLayerNumberToUse)
                    End If

                    If Not strLayersToTest = "" Then
                        ' Soldermask spacing likewise reuses m_MinimumWebStraights_Warning as its
                        ' threshold.
                        Dim strMTW_Silkscreen() = m_MinimumWebStraights_Warning.Split(" "c)
                        Dim strMTW_Silkscreen_ValueOnly As String = strMTW_Silkscreen(0).Trim
                        Dim dblMTW_Silkscreen_Geometry As Double = UC.c2dbl(strMTW_Silkscreen_ValueOnly, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMTW_Silkscreen_Geometry = UC.ConvertNumber(dblMTW_Silkscreen_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        strMTW_Silkscreen_ValueOnly = dblMTW_Silkscreen_Geometry.ToString("######0.0#######", ciUS)

                        WF_DFMResults("", "GetMinimumSpacing," & strMTW_Silkscreen_ValueOnly & ", " & strLayersToTest)
                    End If

                    If Not strSelectedCopperWeight_Outer = "" Then
                        ' strMS_Requirement_HighestCost is read right after
                        ' GetMinimumSpacingRequirements for the outer weight, and its text before
                        ' the first space becomes the threshold.
                        GetMinimumSpacingRequirements(strSelectedCopperWeight_Outer)
                        ' This gets either a single layer number or a csv list of layer numbers, whose minimum
                        ' spacing you wish to measure,
                        ' based on the various numbers you have set previously.
                        strLayersToTest = DetermineLayersToTest("Outer")

                        Dim astrMS As String() = strMS_Requirement_HighestCost.Split(" "c)
                        Dim strMS As String = astrMS(0).Trim
                        Dim dblMS_Geometry As Double = UC.c2dbl(strMS, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMS_Geometry = UC.ConvertNumber(dblMS_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        ' As with trace width, on boards of two layers or fewer the outer command
                        ' is the last one, so the flag is raised before it.
                        If intNumberOfBoardLayers <= 2 Then
                            blnFinishedCollectingMTWOrMSResults = True
                        End If
                        strMS = dblMS_Geometry.ToString("######0.0#######", ciUS)
                        WF_DFMResults("", "GetMinimumSpacing," & strMS & ", " & strLayersToTest)
                    End If

                    ' Leaves the rule-name Select for boards of two layers or fewer, skipping the
                    ' inner spacing test.
                    If intNumberOfBoardLayers <= 2 Then
                        Exit Select
                    Else
                        GetMinimumSpacingRequirements(strSelectedCopperWeight_Inner)
                        ' This gets either a single layer number or a csv list of layer numbers, whose minimum
                        ' spacing you wish to measure,
                        ' based on the various numbers you have set previously.
                        strLayersToTest = DetermineLayersToTest("Inner")

                        Dim astrMS As String() = strMS_Requirement_HighestCost.Split(" "c)
                        Dim strMS As String = astrMS(0).Trim
                        Dim dblMS_Geometry As Double = UC.c2dbl(strMS, m_DFMRuleSetCulture)
                        If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                            dblMS_Geometry = UC.ConvertNumber(dblMS_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                        End If
                        ' On multilayer boards the inner spacing command is last, so the flag is
                        ' raised just before it.
                        blnFinishedCollectingMTWOrMSResults = True
                        strMS = dblMS_Geometry.ToString("######0.0#######", ciUS)
                        WF_DFMResults("", "GetMinimumSpacing," & strMS & ", " & strLayersToTest)
                    End If
                Else
                    ' A single copper weight means one spacing command, applied to "All" layers.
                    blnFinishedCollectingMTWOrMSResults = True
                    GetMinimumSpacingRequirements(strSelectedCopperWeight)

                    ' Test the highest cost minimum spacing.
                    Dim astrMS As String() = strMS_Requirement_HighestCost.Split(" "c)
                    Dim strMS As String = astrMS(0).Trim
                    Dim dblMS_Geometry As Double = UC.c2dbl(strMS, m_DFMRuleSetCulture)
                    If strVMEZUnits <> m_DFMRuleSetUnits_Geometry Then
                        dblMS_Geometry = UC.ConvertNumber(dblMS_Geometry, m_DFMRuleSetUnits_Geometry, strVMEZUnits)
                    End If
                    strMS = dblMS_Geometry.ToString("######0.0#######", ciUS)
                    WF_DFMResults("", "GetMinimumSpacing," & strMS & ", " & "All")
                End If
            Case "Drill Voids"

                ' These rules only mark completion here; in this method, Drill Voids results are
                ' written by the Minimum Spacing branch.
                blnDFMRuleFinished = True
            Case "Minimum Drill Clearance"

                blnDFMRuleFinished = True

            Case "Minimum Annular Ring"

                blnDFMRuleFinished = True
            Case "Minimum Edge Clearance"
                ' The outline layer number comes first in the command, followed by the numbers
                ' (not names) of the copper layers. For example, copper entries "2,TopPlating_1"
                ' and "3,BottomPlating_4" with outline 7 give "GetMinimumEdgeClearance, 7, 2, 3".
                ' With no copper layers, the command ends after ", ".
                strLayerNumberToUse = GetLayerNumberOf("BoardOutline", cstrLayerNames)
                Dim strLayerNames As String = ""
                For Each strNext In cstrLayerNames
                    ' strNext will contain: "a, XX___##_*", e.g. "3,BottomPlating_4"
                    astrNextParts = strNext.Split(","c)
                    strLayerNameToUse = astrNextParts(1).Trim
                    ' Evaluate the entire layer name before deciding whether to report it.
                    If IsACopperLayer(strLayerNameToUse) Then
                        If strLayerNames.Length = 0 Then
                            strLayerNames = astrNextParts(0).Trim
                        Else
                            strLayerNames &= ", " & astrNextParts(0).Trim
                        End If
                    End If
                Next

                WF_DFMResults("", "GetMinimumEdgeClearance, " & strLayerNumberToUse & ", " & strLayerNames)

                blnDFMRuleFinished = True
            Case "Minimum Web", _
                 "Minimum Character Thickness", _
                 "Minimum Character Spacing"

                ' These three rules only mark completion; no command is sent.
                blnDFMRuleFinished = True
            Case "Rout Data Is Correct Size"
                Dim strRoutWidthLayer As String = ""
                ' Non-plated routs are measured before plated ones, each only when its flag is
                ' set. strRoutWidthLayer is overwritten, so afterwards it holds the last layer
                ' measured.
                If blnContainsNonPlatedInternalRouts Then
                    strRoutWidthLayer = GetLayerNumberOf("NonPlatedInternalRouts", cstrLayerNames)
                    WF_DFMResults("", "GetDimensions, " & strRoutWidthLayer & ", All, Full, True")
                End If
                If blnContainsPlatedInternalRouts Then
                    strRoutWidthLayer = GetLayerNumberOf("PlatedInternalRouts", cstrLayerNames)
                    WF_DFMResults("", "GetDimensions, " & strRoutWidthLayer & ", All, Full, True")
                End If

                ' Rout size results replace the contents of their rule node, with the viewer units
                ' appended to each item.
                xn = XMLReportFile.GetDFM_RuleNode(Doc, "Rout Data Is Correct Size")

                If Not xn Is Nothing Then
                    If xn.HasChildNodes Then
                        xn.RemoveAll()
                        xelName = Doc.CreateElement("Name")
                        xelName.InnerText = "Rout Data Is Correct Size"
                        xn.AppendChild(xelName)

                        xelDFMResults = Doc.CreateElement("DFMResults")
                        If cstrRoutDataIsCorrectSize.Count <> 0 Then
                            For Each strNext In cstrRoutDataIsCorrectSize
                                Dim elItem As XmlElement = Doc.CreateElement("Item")
                                elItem.InnerText = strNext & ", " & strVMEZUnits
                                xelDFMResults.AppendChild(elItem)
                            Next
                        End If
                        xn.AppendChild(xelDFMResults)

                        SetEZPCBQuoteProperty("SaveXMZFile", XMZFormName & "|" & Doc.InnerXml)
                    End If
                End If

                blnDFMRuleFinished = True
            Case "Rout Data To Board Outline"

                blnDFMRuleFinished = True
            Case "Format Rout Data"

                ' First, take care of converting the drill coordinates to G85 format.
                ' Create two separate lists before starting:
                ' Start the list of layers to convert with PlatedInternalRouts, if present.
                ' Then finish the list of layers to convert with NonPlatedInternalRouts, if present.
                ConvertAllRoutData()

                blnDFMRuleFinished = True
            Case Else

                ' An unmatched rule name shows an error box, leaves blnDFMRuleFinished unchanged,
                ' and still returns "OK".
                MessageBox.Show("Additional cases need to be handled in AnalyzeMyDesign; RunDFMCheck;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Select

        ' Every branch that does not exit early ends here, including both Exit Select paths.
        Return ("OK")
    End Function

End Class
