' The email report, through the local SMTP server from stubs/.
Public Class EmailTests
    Private Shared Function Mail() As String()
        Return Directory.GetFiles(Bench.Servers & "mail")
    End Function

    ' With email on, a run sends one report to the reply address: the error log, a line of dashes,
    ' then the run log. With email off, none is sent.
    <Fact>
    Public Sub BackUp_WithEmailOnSendsTheReport()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("a.txt")
        Bench.WriteSetting1(program, "backup", True)
        Bench.WriteRows(program, False, source, Bench.NewTree(), source, Bench.NewTree())
        Dim before = Mail()
        Bench.Run(program, "c22=True", "btnBU")
        Assert.Contains("No Filter Option Data", Bench.Logs(program, errors:=True))
        Dim sent = Mail().Except(before).ToArray()
        Assert.Single(sent)
        Dim message = File.ReadAllText(sent(0))
        Assert.Contains("From: ""WELROTIA Back Up"" <backup@backupserver.example>", message)
        Assert.Contains("To: admin@backupserver.example", message)
        Assert.Contains("Subject: Example Co Harbor Vault Back Up Report", message)
        Dim body = message.Substring(message.IndexOf(vbCrLf & vbCrLf) + 4)
        Dim expected = Bench.Logs(program, errors:=True) & vbCrLf & "----------------------------" & vbCrLf & Bench.Logs(program)
        Assert.Equal(expected.Replace(vbCr, "").TrimEnd(), body.Replace(vbCr, "").TrimEnd())

        before = Mail()
        Bench.Reset(program)
        Bench.WriteRows(program, False, source, Bench.NewTree())
        Bench.Run(program, "btnBU")
        Assert.Empty(Mail().Except(before))
    End Sub

    ' A refused login: no message, the label says so, and the run goes on to its end.
    <Fact>
    Public Sub BackUp_WithAWrongMailPasswordGoesOn()
        Dim program = Bench.NewProgramFolder()
        Bench.WriteSetting1(program, "wrong", True)
        Bench.WriteRows(program, False, Bench.NewTree("a.txt"), Bench.NewTree())
        Dim before = Mail()
        Dim output = Bench.Run(program, "btnBU")
        Assert.Contains("Label: Sent Mail Failed...and Ready", output)
        Assert.Empty(Mail().Except(before))
        Assert.NotEqual("1/1/1900", File.ReadAllLines(program & "Setting.txt")(0))
    End Sub
End Class
