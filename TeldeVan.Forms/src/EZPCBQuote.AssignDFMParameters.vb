' Reads a DFM rule set held as an XML string and copies the values found under its DFMParameters
' element into this control's member fields. DFMHeader and DFMRules elements are accepted but
' skipped. Single-valued parameters overwrite their field with the element's raw inner text.
' Repeatable parameters are appended to string arrays, which are emptied each time a non-empty
' DFMParameters section starts. Element names that no case handles raise an error message box, and
' reading then carries on with the next element.
Option Strict On
Option Explicit On

Imports System.Drawing.Color
Imports System.Math
Imports System.Net.WebClient
Imports System.Xml
Imports TeldeVan.DFMControls

Imports TeldeVan.DFMControls.Utilities
Imports System.Security.Cryptography
Imports System.IO.File
Imports System.Drawing
Imports System.Windows.Forms
Imports Ionic.Zip

Partial Public Class EZPCBQuote
    Inherits System.Windows.Forms.UserControl

#Region " Private Members "
    ' --------------------- DFM ---------------------
#End Region

#Region " Private Procedures "
    ''' <summary>
    ''' The result is only the side effect on the member fields. Fields for parameters absent from
    ''' the XML keep whatever value they held before the call.
    ''' </summary>
    Private Sub AssignDFMParameters(ByVal strXMLData As String)
        Dim xDocXMLData As New XmlDocument

        If strXMLData <> "" Then
            Try
                ' Parsing happens before any field is touched. A malformed document therefore
                ' shows the parser's message and exits, leaving every earlier value in place.
                xDocXMLData.LoadXml(strXMLData)
            Catch ex As XmlException
                MessageBox.Show(ex.Message)
                Exit Sub
            End Try
        End If

        ' The empty-string test is repeated because an empty input skips loading, and the document
        ' would then have no root. Item returns the document's child element of that name, so XML
        ' whose root is not DFMRuleSet changes nothing.
        If strXMLData <> "" AndAlso xDocXMLData.Item("DFMRuleSet") IsNot Nothing Then
            Dim xNode As XmlNode = Nothing
            ' Each child node of the root is visited in document order. An XML comment node has
            ' the name "#comment", so it reaches Case Else like any other unlisted name.
            For Each xNode In xDocXMLData.Item("DFMRuleSet")
                Select Case xNode.Name
                    ' Empty cases let these two known sections pass without triggering the alert
                    ' below.
                    Case "DFMHeader"
                    Case "DFMRules"
                    Case "DFMParameters"
                        ' An empty DFMParameters element keeps the previously loaded lists.
                        ' Otherwise all list fields are reset first, so a second section replaces
                        ' the lists rather than extending them. Scalar fields are not reset.
                        If xNode.HasChildNodes Then
                            ' A zero-length array has GetUpperBound(0) = -1, so the first append
                            ' grows it to index 0, which gives length 1.
                            m_CoreMaterials = New String() {}
                            m_SurfaceFinishes = New String() {}
                            m_LayerCounts = New String() {}
                            m_BoardThicknesses = New String() {}
                            m_CopperWeights = New String() {}
                            m_MinimumTraceWidths = New String() {}
                            m_MinimumSpacings = New String() {}
                            m_SilkScreenProcesses = New String() {}
                            m_SolderMaskProcesses = New String() {}
                            m_AllowedDrillSizes = New String() {}
                            m_AllowedRoutSizes = New String() {}
                            For Each xDFMParameter As XmlNode In xNode.ChildNodes
                                Select Case xDFMParameter.Name
                                    ' For single-valued parameters, the last occurrence in the
                                    ' section wins. The text is stored as-is, with no numeric
                                    ' parsing or range check here.
                                    Case "MinimumPCBSizeXAxis" : m_MinimumPCBSizeXAxis = xDFMParameter.InnerText
                                    Case "MaximumPCBSizeXAxis" : m_MaximumPCBSizeXAxis = xDFMParameter.InnerText
                                    Case "MinimumPCBSizeYAxis" : m_MinimumPCBSizeYAxis = xDFMParameter.InnerText
                                    Case "MaximumPCBSizeYAxis" : m_MaximumPCBSizeYAxis = xDFMParameter.InnerText
                                    Case "MinimumPCBArea" : m_MinimumPCBArea = xDFMParameter.InnerText
                                    Case "MaximumPCBArea" : m_MaximumPCBArea = xDFMParameter.InnerText
                                    Case "CoreMaterial"
                                        ' Appending works by growing the array by one slot while
                                        ' keeping its contents, then writing into the new last
                                        ' slot. For example, a third CoreMaterial grows upper
                                        ' bound 1 to 2 and fills index 2. Elements are kept in
                                        ' document order, and duplicates are kept.
                                        ReDim Preserve m_CoreMaterials(m_CoreMaterials.GetUpperBound(0) + 1)
                                        m_CoreMaterials(m_CoreMaterials.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "SurfaceFinish"
                                        ReDim Preserve m_SurfaceFinishes(m_SurfaceFinishes.GetUpperBound(0) + 1)
                                        m_SurfaceFinishes(m_SurfaceFinishes.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "LayerCount"
                                        ReDim Preserve m_LayerCounts(m_LayerCounts.GetUpperBound(0) + 1)
                                        m_LayerCounts(m_LayerCounts.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "BoardThickness"
                                        ReDim Preserve m_BoardThicknesses(m_BoardThicknesses.GetUpperBound(0) + 1)
                                        m_BoardThicknesses(m_BoardThicknesses.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "CopperWeight"
                                        ReDim Preserve m_CopperWeights(m_CopperWeights.GetUpperBound(0) + 1)
                                        m_CopperWeights(m_CopperWeights.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "MaximumHoleDensity" : m_MaximumHoleDensity = xDFMParameter.InnerText
                                    Case "HoleDensitySurcharge" : m_HoleDensitySurcharge = xDFMParameter.InnerText
                                    Case "MinimumTraceWidth"
                                        ReDim Preserve m_MinimumTraceWidths(m_MinimumTraceWidths.GetUpperBound(0) + 1)
                                        m_MinimumTraceWidths(m_MinimumTraceWidths.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "MinimumSpacing"
                                        ReDim Preserve m_MinimumSpacings(m_MinimumSpacings.GetUpperBound(0) + 1)
                                        m_MinimumSpacings(m_MinimumSpacings.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "MinimumEdgeClearance_Outer" : m_MinimumEdgeClearance_Outer = xDFMParameter.InnerText
                                    Case "MinimumDrillClearance_Outer" : m_MinimumDrillClearance_Outer = xDFMParameter.InnerText
                                    Case "MinimumDrillPad_Outer" : m_MinimumDrillPad_Outer = xDFMParameter.InnerText
                                    Case "MinimumEdgeClearance_Inner" : m_MinimumEdgeClearance_Inner = xDFMParameter.InnerText
                                    Case "MinimumDrillClearance_Inner" : m_MinimumDrillClearance_Inner = xDFMParameter.InnerText
                                    Case "MinimumDrillPad_Inner" : m_MinimumDrillPad_Inner = xDFMParameter.InnerText
                                    Case "MARandMDCHoleRanges" : m_MARandMDCHoleRanges = xDFMParameter.InnerText
                                    Case "MinimumCharacterThickness_Error" : m_MinimumCharacterThickness_Error = xDFMParameter.InnerText
                                    Case "MinimumCharacterThickness_Warning" : m_MinimumCharacterThickness_Warning = xDFMParameter.InnerText
                                    Case "MinimumCharacterSpacing_Error" : m_MinimumCharacterSpacing_Error = xDFMParameter.InnerText
                                    Case "MinimumCharacterSpacing_Warning" : m_MinimumCharacterSpacing_Warning = xDFMParameter.InnerText
                                    Case "MinimumWebStraights_Warning" : m_MinimumWebStraights_Warning = xDFMParameter.InnerText
                                    Case "MinimumWebRounds_Warning" : m_MinimumWebRounds_Warning = xDFMParameter.InnerText
                                    Case "StopOnSilkScreenWarnings" : StopOnSilkScreenWarnings = xDFMParameter.InnerText
                                    Case "StopOnSolderMaskWarnings" : StopOnSolderMaskWarnings = xDFMParameter.InnerText
                                    ' The colon puts the ReDim on the Case line. The assignment on
                                    ' the following line still belongs to this case.
                                    Case "SilkScreenProcess" : ReDim Preserve m_SilkScreenProcesses(m_SilkScreenProcesses.GetUpperBound(0) + 1)
                                        m_SilkScreenProcesses(m_SilkScreenProcesses.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "SolderMaskProcess" : ReDim Preserve m_SolderMaskProcesses(m_SolderMaskProcesses.GetUpperBound(0) + 1)
                                        m_SolderMaskProcesses(m_SolderMaskProcesses.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "AllowedDrillSize" : ReDim Preserve m_AllowedDrillSizes(m_AllowedDrillSizes.GetUpperBound(0) + 1)
                                        m_AllowedDrillSizes(m_AllowedDrillSizes.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "AllowedRoutSize" : ReDim Preserve m_AllowedRoutSizes(m_AllowedRoutSizes.GetUpperBound(0) + 1)
                                        m_AllowedRoutSizes(m_AllowedRoutSizes.GetUpperBound(0)) = xDFMParameter.InnerText
                                    Case "DefaultRoutSize"
                                        ' Only the text before the first "=" (trimmed) chooses the
                                        ' slot. Text with no "=" gives a single token, which is
                                        ' the whole text.
                                        Dim strTokens() As String = xDFMParameter.InnerText.Split("="c)
                                        ' For example, "PlatedRoutDefaultSize = 2.0" gives the
                                        ' token "PlatedRoutDefaultSize " and, after Trim, selects
                                        ' slot 0. Any other name matches neither case and is
                                        ' dropped silently, with no alert.
                                        Select Case strTokens(0).Trim()
                                            Case "PlatedRoutDefaultSize"
                                                ' The whole inner text is stored, including the name
                                                ' and the "=", not just the value after it.
                                                ' m_DefaultRoutSizes is never resized here, so it
                                                ' must already have at least two elements.
                                                m_DefaultRoutSizes(0) = xDFMParameter.InnerText
                                            Case "NonPlatedRoutDefaultSize"
                                                m_DefaultRoutSizes(1) = xDFMParameter.InnerText
                                        End Select
                                    Case "HoleRangeLow" : m_HoleRangeLow = xDFMParameter.InnerText
                                    Case "MinimumHoleSpacing_Low_Error" : m_MinimumHoleSpacing_Low_Error = xDFMParameter.InnerText
                                    Case "MinimumHoleSpacing_Low_Warning" : m_MinimumHoleSpacing_Low_Warning = xDFMParameter.InnerText
                                    Case "HoleRangeHigh" : m_HoleRangeHigh = xDFMParameter.InnerText
                                    Case "MinimumHoleSpacing_High_Error" : m_MinimumHoleSpacing_High_Error = xDFMParameter.InnerText
                                    Case "MinimumHoleSpacing_High_Warning" : m_MinimumHoleSpacing_High_Warning = xDFMParameter.InnerText
                                    ' An unhandled parameter name shows one error box per element,
                                    ' and the loop then goes on reading the remaining parameters.
                                    Case Else : MessageBox.Show("Additional cases need to be handled in EZPCBQuote; AssignDFMParameters;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End Select
                            Next
                        End If
                    ' An unknown top-level child under DFMRuleSet also shows one box, and the
                    ' remaining siblings are still processed.
                    Case Else : MessageBox.Show("Additional cases need to be handled in MainForm; AssignDFMParameters;", "Alert to programmer!", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Select
            Next
        End If
    End Sub
#End Region

End Class
