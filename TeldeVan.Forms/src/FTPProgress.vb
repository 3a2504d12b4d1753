''' <summary>
''' Shows the progress of an FTP upload. The caller shows it, sets PercentComplete after each
''' chunk and refreshes it, since the upload runs on the UI thread.
''' </summary>
Public Class FTPProgress

    Private m_FileName As String = ""
    Private m_PercentComplete As Integer = 0

    Public Property FileName() As String
        Get
            Return m_FileName
        End Get
        Set(ByVal value As String)
            m_FileName = value
            lblFileName.Text = "Uploading " & m_FileName
        End Set
    End Property

    ''' <summary>
    ''' 0 to 100; values outside the range are clipped to it.
    ''' </summary>
    Public Property PercentComplete() As Integer
        Get
            Return m_PercentComplete
        End Get
        Set(ByVal value As Integer)
            m_PercentComplete = Math.Min(Math.Max(value, 0), 100)
            pbPercentComplete.Value = m_PercentComplete
            lblPercentComplete.Text = m_PercentComplete.ToString & " %"
        End Set
    End Property

End Class
