''' <summary>
''' The splash shown in the bottom panel while Initialize runs: a message and a 12-step clock.
''' The caller sets both and then refreshes itself, since startup runs on the UI thread.
''' </summary>
Public Class StartUpScreen

    Private m_LabelMessage As String = ""
    Private m_ClockPosition As Integer = 0

    ''' <summary>
    ''' The startup log so far; each step appends its line and sets the whole text again.
    ''' </summary>
    Public Property LabelMessage() As String
        Get
            Return m_LabelMessage
        End Get
        Set(ByVal value As String)
            m_LabelMessage = value
            lblMessage.Text = m_LabelMessage
        End Set
    End Property

    ''' <summary>
    ''' The hour the clock hand points at, 0 (twelve o'clock) to 11. Values outside the range wrap,
    ''' so 12 shows as 0.
    ''' </summary>
    Public Property ClockPosition() As Integer
        Get
            Return m_ClockPosition
        End Get
        Set(ByVal value As Integer)
            m_ClockPosition = ((value Mod 12) + 12) Mod 12
            pnlClock.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Draws the face with twelve ticks and the hand. Angles are measured from three o'clock, so
    ''' twelve o'clock is -90 degrees.
    ''' </summary>
    Private Sub pnlClock_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlClock.Paint
        Dim intDiameter As Integer = Math.Min(80, Math.Min(pnlClock.ClientSize.Width, pnlClock.ClientSize.Height) - 10)
        If intDiameter <= 0 Then Exit Sub
        Dim rectFace As New Rectangle((pnlClock.ClientSize.Width - intDiameter) \ 2, (pnlClock.ClientSize.Height - intDiameter) \ 2, intDiameter, intDiameter)
        Dim ptCentre As New PointF(rectFace.X + intDiameter / 2.0F, rectFace.Y + intDiameter / 2.0F)
        Dim sngRadius As Single = intDiameter / 2.0F

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        e.Graphics.DrawEllipse(Pens.SteelBlue, rectFace)
        For intHour As Integer = 0 To 11
            Dim dblAngle As Double = (intHour * 30 - 90) * Math.PI / 180
            e.Graphics.DrawLine(Pens.SteelBlue, _
                                ptCentre.X + CSng(Math.Cos(dblAngle)) * sngRadius * 0.8F, ptCentre.Y + CSng(Math.Sin(dblAngle)) * sngRadius * 0.8F, _
                                ptCentre.X + CSng(Math.Cos(dblAngle)) * sngRadius, ptCentre.Y + CSng(Math.Sin(dblAngle)) * sngRadius)
        Next
        Dim dblHand As Double = (m_ClockPosition * 30 - 90) * Math.PI / 180
        Using penHand As New Pen(Color.DarkBlue, 3)
            e.Graphics.DrawLine(penHand, ptCentre.X, ptCentre.Y, _
                                ptCentre.X + CSng(Math.Cos(dblHand)) * sngRadius * 0.7F, ptCentre.Y + CSng(Math.Sin(dblHand)) * sngRadius * 0.7F)
        End Using
    End Sub

End Class
