' Loads m_XMLString into Doc after calling SetEZPCBQuoteProperty with the file name, then walks
' tvDFM, selecting the node whose index matches a rule whenever blnDFMRuleFinished is set.
#Region "Imports Statements"

Imports System
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.Xml
Imports TeldeVan.DFMControls
Imports System.Xml.Serialization
Imports TeldeVan.Forms.DataSetTypedForAMD

#End Region


Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

#Region "Member Variables"
#End Region

#Region "Methods"

    Private Sub CalculateDFMResults(ByVal strXMZFormFileName As String)
        Try
            SetEZPCBQuoteProperty("GetXMLString", strXMZFormFileName)
            Doc.LoadXml(m_XMLString)
        Catch ex As Exception
            ' Load errors are only shown here, and the rule loop below still runs.
            MessageBox.Show(ex.Message)
        End Try

        tvDFM.SelectedNode = Nothing

        For MessageCounter As Integer = 0 To DFMRulesToAnalyze.Count - 1
            If blnDFMRuleFinished Then
                ' Because the flag is cleared here, a later node is selected only if the flag is
                ' set again while the loop runs.
                blnDFMRuleFinished = False
                tvDFM.SelectedNode = tvDFM.Nodes(MessageCounter)
            End If
        Next


    End Sub


#End Region


End Class
