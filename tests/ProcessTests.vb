Imports System.Threading

Public Class ProcessTests
    ' With Auto Run saved, the start backs up every row, stores the new last-run date and ends.
    <Fact>
    Public Sub Start_WithAutoRunBacksUpEveryRowAndEnds()
        Dim program = Bench.NewProgramFolder()
        Dim first = Bench.NewTree("a.txt")
        Dim second = Bench.NewTree("b.txt")
        Dim target = Bench.NewTree()
        Bench.WriteSetting(program, "1/1/1900", 2121, "backup", True, "")
        Bench.WriteRows(program, False, first, target, second, target)
        Using minolix = Bench.Start("mono", """" & program & "MINOLIX.exe""")
            Assert.True(minolix.WaitForExit(120000))
        End Using
        Assert.True(File.Exists(target & first & "/a.txt"))
        Assert.True(File.Exists(target & second & "/b.txt"))
        Dim lines = File.ReadAllLines(program & "Setting.txt")
        Assert.InRange(CDate(lines(0)), Date.Now.AddMinutes(-5), Date.Now)
        Assert.Equal("True", lines(5))
    End Sub

    ' A running MINOLIX, on a runtime named MINOLIX as the README starts it, is ended by Stop.
    <Fact>
    Public Sub Stop_EndsTheRunningMinolix()
        Dim program = Bench.NewProgramFolder()
        File.Copy(Process.GetCurrentProcess().MainModule.FileName, program & "MINOLIX")
        Using minolix = Bench.Start(program & "MINOLIX", """" & program & "MINOLIX.exe""")
            While Not Process.GetProcessesByName("MINOLIX").Any(Function(found) found.Id = minolix.Id)
                Thread.Sleep(100)
            End While
            Bench.Reset(Bench.Here)
            Using main As New Form1
                Dim run As New Dialogs(Sub() main.Show())
                main.btnStop.PerformClick()
                Assert.True(minolix.WaitForExit(10000))
                Assert.False(main.grpP.Visible)
            End Using
        End Using
    End Sub
End Class
