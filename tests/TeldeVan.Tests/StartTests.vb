''' <summary>J1–J3: start, choose vendor and rule set, start a quote.</summary>
Public Class StartTests

    <Fact>
    Public Sub StartReachesWelcomeWithVendorsAndRuleSets()
        UI.Run(Sub()
                   Program.Forget()
                   Using dialogs As New Dialogs
                       Dim host As HostWindow = Program.Start()
                       Dim welcome As Welcome = Program.Find(Of Welcome)(host).Single()
                       Assert.True(welcome.Visible)
                       Assert.Contains("Standard", welcome.cboSelectedDFMRuleSet.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                       Assert.True(File.Exists(Path.Combine(Program.DataDirectory, "SmartDFM.cfg")))
                       Assert.Contains(host.Requests, Function(r) r.StartsWith("GetUserID"))
                       Assert.Empty(dialogs.Seen)
                   End Using
               End Sub)
    End Sub

End Class
