''' <summary>
''' Starts the program as its host does: the host stand-in's window, the plug-in in it, Initialize
''' run once the window shows. Each start begins from a machine the program has never run on.
''' </summary>
Public NotInheritable Class Program

    ''' <summary>The sample replies of the host stand-in (a small 4-layer board).</summary>
    Public Shared ReadOnly SampleReplies As String = Path.Combine(Application.StartupPath, "replies")

    Public Shared ReadOnly Property DataDirectory As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "TeldeVan", "SmartDFM")
        End Get
    End Property

    Public Shared ReadOnly Property LocalDirectory As String
        Get
            Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "TeldeVan", "SmartDFM")
        End Get
    End Property

    ''' <summary>Removes everything the program wrote on earlier starts.</summary>
    Public Shared Sub Forget()
        For Each strDirectory As String In {DataDirectory, LocalDirectory}
            If Directory.Exists(strDirectory) Then Directory.Delete(strDirectory, True)
        Next
    End Sub

    ''' <summary>Shows the host window and waits until Initialize has finished.</summary>
    Public Shared Function Start(Optional ByVal strFileName As String = "", Optional ByVal strReplies As String = Nothing) As HostWindow
        Dim host As New HostWindow(If(strReplies, SampleReplies), strFileName)
        host.Show()
        Assert.True(UI.WaitFor(Function() host.EZPCBQuote.pnlBottom.Enabled, 120000), "Initialize did not finish")
        Return host
    End Function

    ''' <summary>Every control of a type under a root, depth first.</summary>
    Public Shared Function Find(Of T As Control)(ByVal root As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each ctl As Control In root.Controls
            If TypeOf ctl Is T Then found.Add(DirectCast(ctl, T))
            found.AddRange(Find(Of T)(ctl))
        Next
        Return found
    End Function

End Class
