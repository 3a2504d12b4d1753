''' <summary>
''' Runs a test's body on its own STA thread, as the host viewer runs the plug-in, and pumps
''' that thread's messages while the test waits for the program.
''' </summary>
Public NotInheritable Class UI

    Public Shared Sub Run(ByVal body As Action)
        Dim exFailure As Exception = Nothing
        Dim thread As New Thread(Sub()
                                     Try
                                         body()
                                     Catch ex As Exception
                                         exFailure = ex
                                     Finally
                                         For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                             frm.Dispose()
                                         Next
                                     End Try
                                 End Sub)
        thread.SetApartmentState(ApartmentState.STA)
        thread.Start()
        thread.Join()
        If exFailure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(exFailure).Throw()
    End Sub

    ''' <summary>Pumps messages until the condition holds; False when the time runs out.</summary>
    Public Shared Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal intMilliseconds As Integer = 30000) As Boolean
        Dim dtEnd As Date = Date.Now.AddMilliseconds(intMilliseconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Thread.Sleep(20)
        Loop While Date.Now < dtEnd
        Return False
    End Function

    ''' <summary>Pumps messages for a while.</summary>
    Public Shared Sub Pump(Optional ByVal intMilliseconds As Integer = 300)
        WaitFor(Function() False, intMilliseconds)
    End Sub

    ''' <summary>
    ''' A click on an item of a context menu. Windows raises the strip's ItemClicked from the item's
    ''' PerformClick; Mono raises it only from a mouse click, so it is raised here as that click does.
    ''' </summary>
    Public Shared Sub ClickContextMenuItem(ByVal strip As ContextMenuStrip, ByVal item As ToolStripItem)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(strip, {New ToolStripItemClickedEventArgs(item)})
    End Sub

End Class

''' <summary>
''' Answers the modal dialogs and message boxes the program opens on the test's thread, the way a
''' user would, and keeps what each one said. Answer decides: given the dialog and its text, it
''' returns the button to press, or Nothing to leave the dialog to the test.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Seen As New List(Of String)
    Public Answer As Func(Of Form, String, DialogResult?) = Function(frm, strText) DefaultAnswer(frm)
    Private WithEvents tmrWatch As New Windows.Forms.Timer With {.Interval = 50}

    Public Sub New()
        tmrWatch.Start()
    End Sub

    ''' <summary>Message boxes get their first button (OK / Yes); other dialogs are cancelled.</summary>
    Public Shared Function DefaultAnswer(ByVal frm As Form) As DialogResult?
        If IsMessageBox(frm) Then
            Dim strButtons As String = MessageBoxButtonsOf(frm)
            If strButtons.StartsWith("Yes") Then Return DialogResult.Yes
            If strButtons.StartsWith("Abort") Then Return DialogResult.Abort
            If strButtons.StartsWith("Retry") Then Return DialogResult.Retry
            Return DialogResult.OK
        End If
        Return DialogResult.Cancel
    End Function

    Public Shared Function IsMessageBox(ByVal frm As Form) As Boolean
        Return frm.GetType().FullName = "System.Windows.Forms.MessageBox+MessageBoxForm"
    End Function

    Private Shared Function MessageBoxButtonsOf(ByVal frm As Form) As String
        Dim fi As FieldInfo = frm.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return If(fi Is Nothing, "OK", fi.GetValue(frm).ToString())
    End Function

    ''' <summary>The title and text of a dialog: a message box's message, else its labels.</summary>
    Public Shared Function TextOf(ByVal frm As Form) As String
        If IsMessageBox(frm) Then
            Dim fi As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Return frm.Text & ": " & CStr(fi.GetValue(frm))
        End If
        Return frm.Text & ": " & String.Join(" ", frm.Controls.OfType(Of Label)().Select(Function(lbl) lbl.Text))
    End Function

    Public Function SeenText(ByVal strPart As String) As Boolean
        Return Seen.Any(Function(s) s.Contains(strPart))
    End Function

    Private m_Answered As New HashSet(Of Form)

    Private Sub tmrWatch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrWatch.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not frm.Modal OrElse m_Answered.Contains(frm) OrElse Not frm.Visible Then Continue For
            Dim strText As String = TextOf(frm)
            Dim answerToGive As DialogResult? = Answer(frm, strText)
            If answerToGive.HasValue Then
                m_Answered.Add(frm)
                Seen.Add(strText)
                Console.WriteLine("  [dialog] " & strText.Replace(vbLf, " ") & " -> " & answerToGive.Value.ToString)
                frm.DialogResult = answerToGive.Value
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrWatch.Stop()
        tmrWatch.Dispose()
    End Sub

End Class
