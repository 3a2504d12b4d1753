''' <summary>
''' Shows the diagnostic text file read-only.
''' </summary>
Public Class ShowDiagnosticFile

    Private m_EZQDiagnosticFileName As String = ""

    ''' <summary>
    ''' Reads the whole file into the box when set. A missing or locked file throws here, and the
    ''' caller shows the message.
    ''' </summary>
    Public Property EZQDiagnosticFileName() As String
        Get
            Return m_EZQDiagnosticFileName
        End Get
        Set(ByVal value As String)
            m_EZQDiagnosticFileName = value
            txtDiagnosticFile.Text = System.IO.File.ReadAllText(m_EZQDiagnosticFileName)
            txtDiagnosticFile.Select(0, 0)
            Me.Text = "Diagnostic File - " & m_EZQDiagnosticFileName
        End Set
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
