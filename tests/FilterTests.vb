''' <summary>
''' Tests the folder filter in two ways. The first test runs the built program through the driver
''' process and checks the target tree and the error log. The second drives Form1 and Form3 in this
''' process through Dialogs, against the runner's own folder, so it rewrites the settings files
''' there.
''' </summary>
Public Class FilterTests
    ' A ticked filter backs up each listed folder in place of the row's folder; ticked with no list
    ' (its dialog cancelled), the error log says so.
    <Fact>
    Public Sub BackUp_TakesTheListedFoldersOnly()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("top.txt", "keep/k.txt", "skip/s.txt")
        Dim target = Bench.NewTree()
        Bench.WriteRows(program, False, source, target)
        File.WriteAllText(program & "txtDir1.txt", source & "/keep" & vbNewLine)
        Bench.Run(program, "btnBU")
        ' A Folder row copies each file under the target at its whole source path, so the expected
        ' path is the target followed by the source.
        Assert.True(File.Exists(target & source & "/keep/k.txt"))
        Assert.False(File.Exists(target & source & "/skip/s.txt"))
        Assert.False(File.Exists(target & source & "/top.txt"))

        Bench.Reset(program)
        Bench.WriteRows(program, False, source, target)
        ' Reset has deleted txtDir1.txt, so ticking c12 opens Form3, and the driver's answer
        ' closes it without saving, leaving no list for the backup.
        Dim output = Bench.Run(program, "c12=True", "btnBU")
        Assert.Contains("Dialog: Form3", output)
        Assert.Contains(source & " No Filter Option Data", Bench.Logs(program, errors:=True))
    End Sub

    ' Unticking moves the list aside; ticking again restores it and opens Form3, whose Save writes
    ' the ticked folders.
    <Fact>
    Public Sub Filter_UntickMovesTheListAsideAndTickRestoresIt()
        ' Form1 in this process reads its files from Bench.Here, so that folder is reset first
        ' rather than using a new program folder.
        Bench.Reset(Bench.Here)
        Dim source = Bench.NewTree("keep/k.txt", "more/m.txt", "skip/s.txt")
        Bench.WriteRows(Bench.Here, False, source, "FTP")
        File.WriteAllText(Bench.Here & "txtDir1.txt", source & "/keep")
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            Assert.True(main.c12.Checked)
            main.c12.Checked = False
            Assert.False(File.Exists(Bench.Here & "txtDir1.txt"))
            Assert.Equal(source & "/keep", File.ReadAllText(Bench.Here & "txtDir1OLD.txt"))
            Dim listed As String() = Nothing
            run = New Dialogs(Sub() main.c12.Checked = True,
                Sub(dialog)
                    Dim filter = CType(dialog, Form3)
                    listed = filter.chkFolders.CheckedItems.Cast(Of String)().ToArray()
                    filter.chkFolders.SetItemChecked(filter.chkFolders.Items.IndexOf(source & "/more"), True)
                    filter.btnSave.PerformClick()
                End Sub)
            Assert.Equal({source & "/keep"}, listed)
            Assert.Equal(source & "/keep" & vbNewLine & source & "/more", File.ReadAllText(Bench.Here & "txtDir1.txt"))
            Assert.False(File.Exists(Bench.Here & "txtDir1OLD.txt"))
        End Using
    End Sub
End Class
