' Handles the collapsible section panels of the report viewer and supplies unit-conversion and
' tolerance helpers. Each entry of cstrSectionVisibility is a string of the form "panelName | On"
' or "panelName | Off". The click handler and SetAllOnOrOff rewrite those entries, and ShowPanels
' applies them to the Panel controls directly inside pnlMain; with "All" it also resets the +/-
' captions of the toggle buttons. ConvertNumber, c2dbl and ValuesAreCloseEnough are numeric
' helpers, and ValuesAreCloseEnough checks for the positive infinity that c2dbl returns when
' parsing fails. GetDFM_RuleNode finds a rule element in an XML report by the text of its Name
' child.
Imports System.Xml
Imports System.IO
Imports System.Globalization
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Collections.ObjectModel

Partial Public Class DFMReportViewerAndPrinter
    Inherits System.Windows.Forms.Form

#Region "Private Member Variables"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' The button caption holds the state: "-" means the section is open, so a click closes it and
    ''' shows "+", and the reverse.
    ''' </summary>
    Private Sub btnShowPanel_Click(ByVal sender As Object, ByVal ea As EventArgs)

        Dim strAction As String = ""
        Dim btn As Button = DirectCast(sender, Button)
        If btn.Text = "-" Then
            btn.Text = "+"
            strAction = "Off"
        Else
            btn.Text = "-"
            strAction = "On"
        End If

        Dim strPanelName As String = ""
        ' The panel name is rebuilt from the button name by taking the text after the first
        ' underscore and wrapping it as "pnl…_Contents", so "btn_Summary" targets
        ' "pnlSummary_Contents". Without an underscore, IndexOf gives -1 and the whole button name
        ' is used.
        Dim iLoc As Integer = btn.Name.IndexOf("_"c)
        strPanelName = btn.Name.Substring(iLoc + 1)
        strPanelName = "pnl" + strPanelName + "_Contents"

        ' Only the stored state is changed here; SetPanelVisibilityOnOrOf redraws the panels
        ' through ShowPanels, and only when the name is found in the collection.
        SetPanelVisibilityOnOrOf(strPanelName, strAction)

    End Sub
    ''' <summary>
    ''' Applies every entry of cstrSectionVisibility to the direct children of pnlMain, and an entry
    ''' without a "|" makes the index 1 lookup throw. With "All", each panel whose name differs from
    ''' the current entry also has its toggle button caption set from that entry's state.
    ''' </summary>
    Private Sub ShowPanels(ByVal strIndividualOrAll As String)
        Dim strPanelName As String = ""
        Dim ctrl As Control = Nothing
        Dim pnl As Panel = Nothing
        Dim strPanelNameFromArray As String = ""
        Dim strOnOrOff As String = ""
        For Each sPanelName As String In cstrSectionVisibility
            Dim SplitOutPanelNameAndOnOrOff() As String = sPanelName.Split("|"c)

            strPanelNameFromArray = SplitOutPanelNameAndOnOrOff(0).Trim()

            strOnOrOff = SplitOutPanelNameAndOnOrOff(1).Trim()
            For Each ctrl In pnlMain.Controls
                ' Compares the exact runtime type name, so controls derived from Panel are
                ' skipped.
                If ctrl.GetType.Name = "Panel" Then
                    pnl = DirectCast(ctrl, Panel)
                    If pnl.Name = strPanelNameFromArray Then

                        Select Case strOnOrOff
                            Case "On"
                                pnl.Visible = True
                                Exit Select

                            Case "Off"
                                pnl.Visible = False
                                Exit Select

                        End Select
                    Else
                        ' Drops the first three characters ("pnl") so the rest can be matched
                        ' against the text after a button's underscore; a panel name shorter than
                        ' three characters makes Substring throw.
                        strPanelName = pnl.Name.Substring(3)
                        'Here we pick out all the panel buttons pnl*_Symbol that have the "+" or "-" sign on them
                        If strIndividualOrAll = "All" Then
                            Dim btn As Button = Nothing
                            For Each c As Control In pnl.Controls
                                If c.GetType.Name = "Button" Then
                                    btn = DirectCast(c, Button)
                                    Dim stringLocation As Integer = btn.Name.IndexOf("_"c)
                                    Dim NameAfterUnderscore As String = btn.Name.Substring(stringLocation + 1)
                                    If NameAfterUnderscore = strPanelName Then

                                        Select Case strOnOrOff
                                            Case "On"
                                                btn.Text = "-"
                                                Exit Select

                                            Case "Off"
                                                btn.Text = "+"
                                                Exit Select
                                        End Select
                                        ' Only the first matching button in a panel is updated.
                                        Exit For
                                    End If
                                End If
                            Next
                        End If
                    End If
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Only rewrites the stored entries. Any argument other than "All On" or "All Off" leaves them
    ''' unchanged, and nothing is redrawn until ShowPanels runs.
    ''' </summary>
    Private Sub SetAllOnOrOff(ByVal strAllOnOrAllOff As String)
        'first loop thru contents of the collection and get all the panels
        Dim strPanelName As String = ""
        For i As Integer = 0 To cstrSectionVisibility.Count - 1
            strPanelName = cstrSectionVisibility(i)
            Dim SplitOutPanelNameAndOnOrOff() As String = strPanelName.Split("|"c)
            Select Case strAllOnOrAllOff
                Case "All On"
                    ' Entries are written back as "name | state", the same format the other
                    ' methods write and that ShowPanels splits and trims apart again.
                    cstrSectionVisibility(i) = SplitOutPanelNameAndOnOrOff(0).Trim + " | " + "On"
                Case "All Off"
                    cstrSectionVisibility(i) = SplitOutPanelNameAndOnOrOff(0).Trim + " | " + "Off"
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Updates only the first entry whose trimmed name matches exactly; when none matches, the
    ''' collection is unchanged and ShowPanels is not called.
    ''' </summary>
    Private Sub SetPanelVisibilityOnOrOf(ByVal strPanelName As String, ByVal strOnOrOff As String)
        'first loop thru contents of the collection and get all the panels
        Dim strPanelNameAndOnOrOffFromCollectionitem As String = ""
        For i As Integer = 0 To cstrSectionVisibility.Count - 1
            strPanelNameAndOnOrOffFromCollectionitem = cstrSectionVisibility(i)
            Dim SplitOutPanelNameAndOnOrOff() As String = strPanelNameAndOnOrOffFromCollectionitem.Split("|"c)
            If SplitOutPanelNameAndOnOrOff(0).Trim() = strPanelName Then
                cstrSectionVisibility(i) = SplitOutPanelNameAndOnOrOff(0).Trim + " | " + strOnOrOff
                ShowPanels("Individual")
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' When no Panel has the requested name, the last Panel seen in pnlMain is returned, or Nothing
    ''' when pnlMain holds no Panel.
    ''' </summary>
    Private Function GetPanel(ByVal strPanelName As String) As Panel
        Dim pnl As Panel = Nothing
        For Each c As Control In pnlMain.Controls
            If c.GetType.Name = "Panel" Then
                pnl = DirectCast(c, Panel)
                If pnl.Name = strPanelName Then Return pnl
            End If
        Next
        Return pnl
    End Function
    ''' <summary>
    ''' Supports the length units in, mil, cm and mm and the area units sq in, sq mil, sq cm and sq
    ''' mm, converting only within the same family. For example, 2 in to mm gives 2 * 25.4 = 50.8.
    ''' An unknown pair, a pair across families or a unit converted to itself matches no case and
    ''' returns 0.0.
    ''' </summary>
    Public Function ConvertNumber(ByVal dblNumbertoConvert As Double, ByVal strUnitsToConvertFrom As String, ByVal strUnitsToConvertTo As String) As Double
        ' An empty unit name only shows a message; the method carries on and returns 0.0, since no
        ' case matches an empty string.
        If strUnitsToConvertFrom = "" Then
            MessageBox.Show("Cannot convert from " + """" + """" + " to " + strUnitsToConvertTo)
        End If
        If strUnitsToConvertTo = "" Then
            MessageBox.Show("Cannot convert from " + strUnitsToConvertFrom + " to " + """" + """")
        End If

        Dim dblConvertedNumber As Double = 0.0

        Select Case strUnitsToConvertFrom
            Case "in"
                Select Case strUnitsToConvertTo
                    Case "mil"
                        dblConvertedNumber = 1000.0 * dblNumbertoConvert
                    Case "cm"
                        dblConvertedNumber = 2.54 * dblNumbertoConvert
                    Case "mm"
                        dblConvertedNumber = 25.4 * dblNumbertoConvert
                End Select
            Case "mil"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = 0.001 * dblNumbertoConvert
                    Case "cm"
                        dblConvertedNumber = 0.00254 * dblNumbertoConvert
                    Case "mm"
                        dblConvertedNumber = 0.0254 * dblNumbertoConvert
                End Select
            Case "cm"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = dblNumbertoConvert / 2.54
                    Case "mil"
                        ' One mil is 0.00254 cm, so 2.54 cm divided by 0.00254 gives 1000 mil.
                        dblConvertedNumber = dblNumbertoConvert / 0.00254
                    Case "mm"
                        dblConvertedNumber = dblNumbertoConvert * 10
                End Select
            Case "mm"
                Select Case strUnitsToConvertTo
                    Case "in"
                        dblConvertedNumber = dblNumbertoConvert / 25.4
                    Case "mil"
                        dblConvertedNumber = dblNumbertoConvert / 0.0254
                    Case "cm"
                        dblConvertedNumber = dblNumbertoConvert / 10.0
                End Select
            Case "sq in"
                Select Case strUnitsToConvertTo
                    Case "sq mil"
                        ' The area factors are the squares of the length factors; for example,
                        ' 25.4 squared is 645.16, so 1 sq in becomes 645.16 sq mm.
                        dblConvertedNumber = 1000000.0 * dblNumbertoConvert
                    Case "sq cm"
                        dblConvertedNumber = 6.4516 * dblNumbertoConvert
                    Case "sq mm"
                        dblConvertedNumber = 645.16 * dblNumbertoConvert
                End Select

            Case "sq mil"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        dblConvertedNumber = 0.000001 * dblNumbertoConvert
                    Case "sq cm"
                        dblConvertedNumber = 0.0000064516 * dblNumbertoConvert
                    Case "sq mm"
                        dblConvertedNumber = 0.00064516 * dblNumbertoConvert
                End Select

            Case "sq cm"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        ' Dividing twice by the length factor divides by its square, so 6.4516 sq
                        ' cm / 2.54 / 2.54 = 1 sq in.
                        dblConvertedNumber = dblNumbertoConvert / 2.54 / 2.54
                    Case "sq mil"
                        dblConvertedNumber = dblNumbertoConvert / 0.00254 / 0.00254
                    Case "sq mm"
                        dblConvertedNumber = dblNumbertoConvert * 10 * 10
                End Select

            Case "sq mm"
                Select Case strUnitsToConvertTo
                    Case "sq in"
                        dblConvertedNumber = dblNumbertoConvert / 25.4 / 25.4
                    Case "sq mil"
                        dblConvertedNumber = dblNumbertoConvert / 0.0254 / 0.0254
                    Case "sq cm"
                        dblConvertedNumber = dblNumbertoConvert / 10.0 / 10.0
                End Select
        End Select

        Return dblConvertedNumber

    End Function
    ''' <summary>
    ''' Separators are read according to the given culture, and NumberStyles.Any also accepts
    ''' currency symbols, exponents, parentheses and surrounding white space.
    ''' </summary>
    Public Function c2dbl(ByVal strDoubleToConvert As String, ByVal ciCI As System.Globalization.CultureInfo) As Double
        Dim dblResult As Double = 0.0
        Dim blnSucceeded As Boolean = False
        '
        ' Try to parse using "NumberStyles.Any" style. This is a bit too permissive.
        '
        blnSucceeded = Double.TryParse(strDoubleToConvert, System.Globalization.NumberStyles.Any, ciCI, dblResult)
        If (blnSucceeded = False) Then
            ' Positive infinity marks a failed parse, including a null string, so callers can tell
            ' it apart from a parsed 0.
            dblResult = Double.PositiveInfinity
        End If
        Return dblResult

    End Function
    ''' <summary>
    ''' The percentage is taken of the absolute reference value. For "5%" and a reference of 200,
    ''' the allowed error is 0.01 * 200 * 5 = 10, so 195 and 210 pass and 211 fails.
    ''' </summary>
    Public Function ValuesAreCloseEnough(ByVal strAllowedErrorPercentage As String, ByVal dblReferenceValue As Double, ByVal dblValueToCompare As Double) As Boolean
        'if we are trying to compare a measured value to a the defined value from the Control Script file, 
        'then the measured value must be within "strAllowedErrorPercentage" percent of "dblReferenceValue"

        If dblReferenceValue = 0.0 Then
            ' A zero reference is rejected outright, even when the compared value is also zero.
            Return False
        End If

        Dim dblAllowedError As Double = 0.0

        Try
            If strAllowedErrorPercentage.IndexOf("%"c) <> -1 Then
                ' When a "%" appears anywhere, only the last character is dropped, so the sign is
                ' expected at the end; "5%" becomes "5".
                strAllowedErrorPercentage = strAllowedErrorPercentage.Substring(0, strAllowedErrorPercentage.Length - 1)
            End If
            ' A percentage that fails to parse becomes infinity through c2dbl, and the next line
            ' turns that into False. A negative percentage gives a negative allowance that no
            ' difference can meet.
            dblAllowedError = 0.01 * Math.Abs(dblReferenceValue) * c2dbl(strAllowedErrorPercentage, ciUS)
            If Double.IsInfinity(dblAllowedError) Then Return False

            If (Math.Abs(dblReferenceValue - dblValueToCompare) <= dblAllowedError) Then Return True

        Catch ex As Exception
            ' Exceptions, such as a null percentage string reaching IndexOf, are shown to the
            ' user, and the comparison then returns False.
            MessageBox.Show(ex.Message)
        End Try

        Return False

    End Function
    ''' <summary>
    ''' A node matches when it has a child named "Name" whose text equals the rule name exactly,
    ''' including case. When no node matches, the result is Nothing.
    ''' </summary>
    Private Function GetDFM_RuleNode(ByVal xmlDoc As XmlDocument, ByVal strDFMRuleName As String) As XmlNode
        ' When XMLReportFile.GetXMLNode yields the document element itself, the search is skipped
        ' and Nothing is returned.
        Dim xnodCurrentNode As XmlNode = XMLReportFile.GetXMLNode(xmlDoc, "AnalyzeMyDesign")
        Dim xnodChildNode As XmlNode = Nothing
        If Not xnodCurrentNode Is xmlDoc.DocumentElement Then

            If xnodCurrentNode.HasChildNodes Then
                ' Only two levels are searched: each direct child is a candidate rule, and its own
                ' direct children are checked for a "Name" element, so the first candidate in
                ' document order wins.
                For Each xnodChildNode In xnodCurrentNode.ChildNodes
                    If xnodChildNode.HasChildNodes Then
                        For Each xnodChildNodePropertyNode As XmlNode In xnodChildNode.ChildNodes
                            If xnodChildNodePropertyNode.Name = "Name" Then
                                If xnodChildNodePropertyNode.InnerText = strDFMRuleName Then Return xnodChildNode
                            End If
                        Next
                    End If

                Next
            End If
        End If

        Return Nothing
    End Function
#End Region

End Class
