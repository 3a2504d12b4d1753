' A test form that builds one comma-separated SelectElementsDelimitedBy command from its text
' boxes and combo boxes and passes it to WF_DFMResults when the select button is clicked. The Load
' handler wires the control events and fills in default values, so the button does nothing until
' Load has run.
Imports System.Windows.Forms

Public Class TEST_Select_Elements_Delimited_By

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub AddEventHandlers()

        AddHandler txtLayerNumberForPolygon.KeyPress, AddressOf txtTextBox_KeyPress

        AddHandler btnSelectElements.Click, AddressOf btnButton_Click
    End Sub
    Private Sub txtTextBox_KeyPress(ByVal sender As Object, ByVal kea As System.Windows.Forms.KeyPressEventArgs)
        Dim txt As TextBox = sender
        Select Case txt.Name
            Case "txtBoardOutlineLayerNumber"

        End Select
    End Sub

    Private Sub btnButton_Click(ByVal sender As Object, ByVal ea As System.EventArgs)
        Dim btn As Button = sender
        Select Case btn.Name
            Case "btnSelectElements"
                ' Fields go in a fixed order: polygon layer, inside flag, element type, a constant
                ' False, then selection layers. With the Load defaults this gives
                ' "SelectElementsDelimitedBy, 1, False, Any, False, 2".
                WF_DFMResults("No", "SelectElementsDelimitedBy, " & txtLayerNumberForPolygon.Text & _
                              ", " & cboInside.SelectedItem.ToString() & _
                              ", " & cboElementTypes.SelectedItem.ToString() & _
                              ", " & "False" & _
                              ", " & txtSelectionLayers.Text)
                WF_DFMResults("Yes", "")
        End Select
    End Sub

    Private Sub TEST_Select_Elements_Delimited_By_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Handlers are attached here rather than with Handles clauses, so running this a second
        ' time would make each click send the command twice.
        AddEventHandlers()

        Me.txtLayerNumberForPolygon.Text = "1"
        Me.txtSelectionLayers.Text = "2"
        Me.cboInside.SelectedItem = "False"
        Me.cboElementTypes.SelectedItem = "Any"
    End Sub
End Class
