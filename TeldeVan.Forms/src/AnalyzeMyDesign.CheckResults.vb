Imports System.Collections.ObjectModel

Partial Public Class AnalyzeMyDesign
    Inherits System.Windows.Forms.Form

	Private Sub CheckResults(ByVal strDFMRuleSetName As String)

		' Reviewing DFM Results?
		If strDFMState <> "Check DFM Results" Then
			Return
		End If

		For Each tvDFMRuleSetNode As TreeNode In tvDFM.Nodes
			' Icon 1 is the reset state. Clearing old 3s and 2s keeps failures or warnings from an
			' earlier check out of the searches below.
			tvDFMRuleSetNode.ImageIndex = DFM_Item.Question
			tvDFMRuleSetNode.SelectedImageIndex = DFM_Item.Question
		Next

		' Set Filename
		Dim strDFMRuleLibraryFileName As String = m_DFMRulesDirectory & "\" & m_SelectedPCBVendorName & "\" & strDFMRuleSetName & ".xmz"
		' Assign Entities
		AssignDFMParameters(strDFMRuleLibraryFileName)

		' Set Worst Case to 0
		intWorstCaseStatus = 0

		' No Item Selected
		tvDFM.SelectedNode = Nothing

		' Initialize
		blnDFMRuleFinished = True

		' Within Automation Rule File
		For Cntr As Integer = 0 To DFMRulesToAnalyze.Count - 1

			' Ready to Process Another DFM Rule?
			If blnDFMRuleFinished Then

				' Set Local Variable
				blnDFMRuleFinished = False

				' Set Selected DFM Rule
				tvDFM.SelectedNode = tvDFM.Nodes(Cntr)

			End If

		Next

		' Once the state changes, later calls return at the guard until it is set back to "Check
		' DFM Results".
		strDFMState = "Review Results"
		' The button stays disabled if no rule failed or warned, or if a different rule set was
		' checked.
		btnRunSelectedDFMRule.Enabled = False

		' Find First Failed
		For Each tvDFMRuleSetNode As TreeNode In tvDFM.Nodes

			' Icon 3 marks a failure. Failures are searched before warnings, so a failure wins
			' even after an earlier warning.
			If tvDFMRuleSetNode.ImageIndex = DFM_Item.Cross_Error Then

				tvDFM.SelectedNode = tvDFMRuleSetNode

				' Enable Run Selected DFM Rule Button?
				If (strDFMRuleSetNameToCheck) = (m_SelectedDFMRuleSetName) Then
					btnRunSelectedDFMRule.Enabled = True
				End If

				Return

			End If

		Next

		' Find First Warning
		For Each tvDFMRuleSetNode As TreeNode In tvDFM.Nodes

			If tvDFMRuleSetNode.ImageIndex = DFM_Item.Warning Then

				tvDFM.SelectedNode = tvDFMRuleSetNode

				' Enable Run Selected DFM Rule Button?
				If (strDFMRuleSetNameToCheck) = (m_SelectedDFMRuleSetName) Then
					btnRunSelectedDFMRule.Enabled = True
				End If

				Return

			End If

		Next

		' Select First Node
		tvDFM.SelectedNode = tvDFM.Nodes(0)

	End Sub

End Class
