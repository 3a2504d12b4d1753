''' <summary>
''' Pages through the tabs of tcHelp with Next and Previous buttons, plus a Close button; the
''' tab-change handler recomputes both buttons' states, so tab clicks and button clicks stay in
''' step.
''' </summary>
Public Class ShowQuoteFlow
	''' <summary>
	''' With a single tab, index 0 is both first and last, so both buttons end disabled.
	''' </summary>
	Private Sub tcHelp_SelectedIndexChanged(ByVal sender As Object, ByVal ea As EventArgs) Handles tcHelp.SelectedIndexChanged
		If (tcHelp.SelectedIndex <> 0) Then
			btnPrevious.Enabled = True
		Else
			btnPrevious.Enabled = False
		End If
		If (tcHelp.SelectedIndex <> tcHelp.TabCount - 1) Then
			btnNext.Enabled = True
		Else
			btnNext.Enabled = False
		End If
	End Sub

	Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
		btnPrevious.Enabled = True

		' Changing SelectedIndex raises the tab-change handler, which disables Next on reaching
		' the last tab.
		If (tcHelp.SelectedIndex <> tcHelp.TabCount - 1) Then
			tcHelp.SelectedIndex = tcHelp.SelectedIndex + 1
		End If

	End Sub

	Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
		btnNext.Enabled = True
		If (tcHelp.SelectedIndex <> 0) Then
			tcHelp.SelectedIndex = tcHelp.SelectedIndex - 1
		End If

	End Sub

	Private Sub ShowQuoteFlow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Assigning 0 when already selected may raise no change event, hence Previous is disabled
		' directly.
		tcHelp.SelectedIndex = 0
		btnPrevious.Enabled = False
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

End Class
