' A test form that takes a board outline layer number, checks that it is a whole number from 1 to
' 255, and passes a TracesToPolygon command built from it to WF_DFMResults. The key press filter
' limits typing to digits. The click handler then checks again for input that slips past the
' filter, such as blank or out-of-range text. The Load handler attaches both handlers and sets the
' default layer to 1.
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class TEST_Traces_To_Polygon
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub AddEventHandlers()

        AddHandler txtBoardOutlineLayerNumber.KeyPress, AddressOf txtTextBox_KeyPress

        AddHandler btnConvert.Click, AddressOf btnButton_Click
    End Sub
    Private Sub txtTextBox_KeyPress(ByVal sender As Object, ByVal kea As System.Windows.Forms.KeyPressEventArgs)
        Dim txt As TextBox = sender
        Select Case txt.Name
            Case "txtBoardOutlineLayerNumber"
                ' Digits are let through, and so are control keys such as Backspace, so the text
                ' can still be edited. Any other key is swallowed by setting Handled.
                If Char.IsNumber(kea.KeyChar) = False Then
                    If Char.IsControl(kea.KeyChar) = False Then
                        kea.Handled = True
                    End If
                End If


        End Select
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = sender
        Select Case btn.Name
            Case "btnConvert"
                ' A blank box is rejected before CInt runs, because CInt of an empty string would
                ' throw.
                If txtBoardOutlineLayerNumber.Text.Length = 0 Then
                    MessageBox.Show("The Layer Number cannot be blank. Please enter a number between 1 and 255.", "Invalid Layer Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtBoardOutlineLayerNumber.Focus()
                    txtBoardOutlineLayerNumber.SelectAll()
                    Exit Sub
                End If

                Dim intLayerNumber As Integer = 0
                Try
                    ' Text of only digits can still be too large for an Integer. CInt then throws
                    ' and the Catch shows its message.
                    intLayerNumber = CInt(txtBoardOutlineLayerNumber.Text)

                    ' to get here the value has to be Numeric and no exception was thrown by CInt
                    ' se we are going to test for a value less than 1 or greater tahan 255
                    If intLayerNumber = 0 Then
                        MessageBox.Show("""0"" is not a valid layer number. Please enter a number between 1 and 255, inclusive.", "Invalid Layer Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtBoardOutlineLayerNumber.Focus()
                        txtBoardOutlineLayerNumber.SelectAll()
                        Exit Sub
                    ElseIf intLayerNumber < 0 OrElse intLayerNumber > 255 Then
                        MessageBox.Show(txtBoardOutlineLayerNumber.Text & " is not a valid layer number. Please enter a number between 1 and 255, inclusive.", "Invalid Layer Number", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtBoardOutlineLayerNumber.Focus()
                        txtBoardOutlineLayerNumber.SelectAll()
                        Exit Sub
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                    Exit Sub
                End Try
                ' The command uses the text as typed, not intLayerNumber. For example, "007"
                ' passes validation as 7 but is sent as "TracesToPolygon, 007".
                Dim strCmd As String = "TracesToPolygon, " & txtBoardOutlineLayerNumber.Text

                ' WF_DFMResults is called twice, first with "No" and the command, then with "Yes"
                ' and an empty string. This is the same sequence the other test form uses.
                WF_DFMResults("No", strCmd)
                WF_DFMResults("Yes", "")
        End Select
    End Sub

    Private Sub Traces_To_Polygon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        AddEventHandlers()

        Me.txtBoardOutlineLayerNumber.Text = "1"

    End Sub

End Class
