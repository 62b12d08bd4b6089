Public Class FolderTests
    ' Two rows set to Folder, backed up from the BackUp button; a second run copies only the changed
    ' file, and a row whose folder is missing is refused with the reason.
    <Fact>
    Public Sub BackUp_CopiesNewAndChangedFilesUnderTheDestination()
        Dim program = Bench.NewProgramFolder()
        Dim first = Bench.NewTree("a.txt", "sub/b.txt")
        Dim second = Bench.NewTree("c.txt")
        Dim target = Bench.NewTree()
        Bench.WriteRows(program, False, first, target, second, target & "/two")
        Dim output = Bench.Run(program, "btnBU")

        For Each name In {first & "/a.txt", first & "/sub/b.txt"}
            Assert.Equal(File.ReadAllText(name), File.ReadAllText(target & name))
            Assert.Contains(name, Bench.Logs(program))
        Next
        Assert.True(File.Exists(target & "/two" & second & "/c.txt"))
        Assert.Contains("Done......" & second, Bench.Logs(program))
        Assert.Empty(Bench.Logs(program, errors:=True))

        ' b.txt is saved again later the same day, at the same length.
        Bench.Reset(program)
        File.WriteAllText(first & "/sub/b.txt", "SUB/B.TXT")
        File.SetLastWriteTime(target & first & "/sub/b.txt", Date.Today.AddHours(1))
        File.SetLastWriteTime(first & "/sub/b.txt", Date.Today.AddHours(2))
        Bench.WriteRows(program, False, first, target, second, target & "/two", "/no/such/folder", target)
        output = Bench.Run(program, "btnBU")
        Assert.Contains("Message: Could not find a part of the path '/no/such/folder'", output)
        Assert.Equal("SUB/B.TXT", File.ReadAllText(target & first & "/sub/b.txt"))
        Assert.Contains("Skipping: " & first & "/a.txt", output)
        Assert.DoesNotContain(first & "/a.txt", Bench.Logs(program))
        Assert.Contains(first & "/sub/b.txt", Bench.Logs(program))
    End Sub

    ' With "File In Use" ticked, a file that another holds is logged, not copied.
    <Fact>
    Public Sub BackUp_LogsAFileInUseAndDoesNotCopyIt()
        Bench.Reset(Bench.Here)
        Dim source = Bench.NewTree("held.txt", "free.txt")
        Dim target = Bench.NewTree()
        Bench.WriteRows(Bench.Here, True, source, target)
        Using main As New Form1, held As New FileStream(source & "/held.txt", FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            Dim run As New Dialogs(Sub() main.Show())
            Assert.True(main.chkNoCheck.Checked)
            main.BackUptoFolder(source, target)
        End Using
        Assert.False(File.Exists(target & source & "/held.txt"))
        Assert.True(File.Exists(target & source & "/free.txt"))
        Assert.Contains("File Open: " & vbTab, Bench.Logs(Bench.Here, errors:=True))
        Assert.Contains(source & "/held.txt", Bench.Logs(Bench.Here, errors:=True))
    End Sub
End Class
