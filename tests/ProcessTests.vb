Imports System.Threading

''' <summary>
''' Each test here starts the program as its own process, or drives the main form in this process,
''' and checks how a backup run ends: by itself after an automatic run, or by a press of Stop.
''' </summary>
Public Class ProcessTests
    ' With Auto Run saved, the start backs up every row, stores the new last-run date and ends.
    <Fact>
    Public Sub Start_WithAutoRunBacksUpEveryRowAndEnds()
        Dim program = Bench.NewProgramFolder()
        Dim first = Bench.NewTree("a.txt")
        Dim second = Bench.NewTree("b.txt")
        Dim target = Bench.NewTree()
        ' The True argument is the saved Auto Run flag, which makes the started program back up
        ' and exit without any click. The placeholder last-run date means the date check below
        ' passes only if the run wrote a new one.
        Bench.WriteSetting(program, "1/1/1900", 2121, "backup", True, "")
        Bench.WriteRows(program, False, first, target, second, target)
        Using minolix = Bench.Start("mono", """" & program & "MINOLIX.exe""")
            ' The wait is 120000 ms, two minutes; a false result means the program never closed
            ' after its automatic run.
            Assert.True(minolix.WaitForExit(120000))
        End Using
        Assert.True(File.Exists(target & first & "/a.txt"))
        Assert.True(File.Exists(target & second & "/b.txt"))
        Dim lines = File.ReadAllLines(program & "Setting.txt")
        ' The first line of Setting.txt holds the last-run date, and it must fall within the five
        ' minutes before now.
        Assert.InRange(CDate(lines(0)), Date.Now.AddMinutes(-5), Date.Now)
        ' The sixth line keeps "True", so the run leaves the Auto Run setting as it found it.
        Assert.Equal("True", lines(5))
    End Sub

    ' Stop ends the running backup after the file at hand and logs the abort; the program stays
    ' open, and another MINOLIX, on a runtime named MINOLIX as the README starts it, runs on. An
    ' SFTP backup ends the same way.
    <Fact>
    Public Sub Stop_EndsTheBackupAndNothingElse()
        Dim program = Bench.NewProgramFolder()
        ' The copied test runtime, named MINOLIX, makes the started process list under that name,
        ' so it stands for another running MINOLIX that Stop must leave alone.
        File.Copy(Process.GetCurrentProcess().MainModule.FileName, program & "MINOLIX")
        Using minolix = Bench.Start(program & "MINOLIX", """" & program & "MINOLIX.exe""")
            While Not Process.GetProcessesByName("MINOLIX").Any(Function(found) found.Id = minolix.Id)
                Thread.Sleep(100)
            End While
            Bench.Reset(Bench.Here)
            Dim source = Bench.NewTree("a.txt", "b.txt", "c.txt")
            Dim target = Bench.NewTree()
            Bench.WriteRows(Bench.Here, False, source, target)
            Using main As New Form1
                ' Stop is pressed from inside the run at the first log text that starts with
                ' "Copying", while the first of the three files is being copied.
                AddHandler main.rtxLog.TextChanged, Sub() If main.rtxLog.Text.StartsWith("Copying") Then main.btnStop.PerformClick()
                Dim run As New Dialogs(Sub() main.Show())
                main.btnBU.PerformClick()
                Assert.True(main.btnBU.Enabled)
                Assert.False(main.grpP.Visible)
            End Using
            ' Only the file that was being copied when Stop came arrives, and the other two are
            ' never started.
            Assert.Single(Directory.GetFiles(target, "*", SearchOption.AllDirectories))
            Assert.Contains("User Abort......" & source, Bench.Logs(Bench.Here))
            Assert.False(minolix.HasExited)
            minolix.Kill()
        End Using

        Bench.Reset(Bench.Here)
        Dim sent = Bench.NewTree("a.txt", "b.txt", "c.txt")
        ' Port 2222 and the servers' fingerprint send this second run over SFTP instead of a
        ' folder copy.
        Bench.WriteSetting(Bench.Here, "1/1/1900", 2222, "backup", False, File.ReadAllText(Bench.Servers & "fingerprint.txt").Trim())
        Bench.WriteRows(Bench.Here, False, sent, "FTP")
        Using main As New Form1
            AddHandler main.rtxLog.TextChanged, Sub() If main.rtxLog.Text.StartsWith("Uploaded") Then main.btnStop.PerformClick()
            Dim run As New Dialogs(Sub() main.Show())
            main.btnBU.PerformClick()
        End Using
        ' Stop at the first "Uploaded" leaves exactly one of the three files on the SFTP server.
        Assert.Single(Directory.GetFiles(Bench.Servers & "sftp" & sent))
    End Sub
End Class
