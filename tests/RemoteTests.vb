' Backups to the local FTP and SFTP servers from stubs/, read back in the servers' root folders.
Public Class RemoteTests
    Private Shared ReadOnly Fingerprint As String = File.ReadAllText(Bench.Servers & "fingerprint.txt").Trim()

    ' FTP file by file: the tree goes up; a second run sends only the changed file.
    <Fact>
    Public Sub Ftp_SendsNewAndChangedFiles()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("a.txt", "sub/b.txt")
        Bench.WriteRows(program, False, source, "FTP")
        Bench.Run(program, "btnBU")
        Dim remote = Bench.Servers & "ftp" & source
        Assert.Equal("a.txt", File.ReadAllText(remote & "/a.txt"))
        Assert.Equal("sub/b.txt", File.ReadAllText(remote & "/sub/b.txt"))
        Assert.Contains(source & "/sub/b.txt", Bench.Logs(program))

        Bench.Reset(program)
        Bench.WriteRows(program, False, source, "FTP")
        File.AppendAllText(source & "/sub/b.txt", " changed")
        Dim output = Bench.Run(program, "btnBU")
        Assert.Equal("sub/b.txt changed", File.ReadAllText(remote & "/sub/b.txt"))
        Assert.Contains("Skipped: " & source & "/a.txt", output)
        Assert.DoesNotContain(source & "/a.txt", Bench.Logs(program))
        Assert.Contains(source & "/sub/b.txt", Bench.Logs(program))
    End Sub

    <Fact>
    Public Sub Ftp_WrongPasswordSendsNothing()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("a.txt")
        Bench.WriteSetting(program, "1/1/1900", 2121, "wrong", False, "")
        Bench.WriteRows(program, False, source, "FTP")
        Dim output = Bench.Run(program, "btnBU")
        Assert.Contains("Log: Failed....", output)
        Assert.Contains("Authentication failed", output)
        Assert.False(Directory.Exists(Bench.Servers & "ftp" & source))
    End Sub

    ' By the file mask date: only files changed since that date go up, under a folder of the
    ' source's own name.
    <Fact>
    Public Sub FtpMask_SendsOnlyFilesChangedSinceTheDate()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("new.txt", "sub/old.txt")
        File.SetLastWriteTime(source & "/sub/old.txt", Date.Now.AddDays(-10))
        Bench.WriteSetting(program, Date.Now.AddDays(-3).ToString("M/d/yyyy"), 2121, "backup", False, "")
        Bench.WriteRows(program, False, source, "FTP")
        Bench.Run(program, "chkFileMask=True", "btnBU")
        Dim remote = Bench.Servers & "ftp/" & Path.GetFileName(source)
        Assert.Equal("new.txt", File.ReadAllText(remote & "/new.txt"))
        Assert.False(File.Exists(remote & "/sub/old.txt"))
    End Sub

    ' SFTP file by file: the remote folders are made and the files go up, then only a changed
    ' file; a wrong fingerprint fails the open and nothing goes up.
    <Fact>
    Public Sub Sftp_MakesTheFoldersAndSendsTheFiles()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("a.txt", "sub/deep/b.txt")
        Bench.WriteSetting(program, "1/1/1900", 2222, "backup", False, Fingerprint)
        Bench.WriteRows(program, False, source, "FTP")
        Bench.Run(program, "btnBU")
        Dim remote = Bench.Servers & "sftp" & source
        Assert.Equal("a.txt", File.ReadAllText(remote & "/a.txt"))
        Assert.Equal("sub/deep/b.txt", File.ReadAllText(remote & "/sub/deep/b.txt"))
        Assert.Contains(source & "/sub/deep/b.txt", Bench.Logs(program))

        ' Again: a.txt, changed in a later month than its copy there, goes up; b.txt is skipped.
        Bench.Reset(program)
        Bench.WriteSetting(program, "1/1/1900", 2222, "backup", False, Fingerprint)
        Bench.WriteRows(program, False, source, "FTP")
        File.WriteAllText(source & "/a.txt", "A.TXT")
        File.SetLastWriteTime(source & "/a.txt", #1/5/2026 12:00#)
        File.SetLastWriteTime(remote & "/a.txt", #12/1/2025 12:00#)
        Dim output = Bench.Run(program, "btnBU")
        Assert.Equal("A.TXT", File.ReadAllText(remote & "/a.txt"))
        Assert.Contains("Skipped: " & source & "/sub/deep/b.txt", output)

        Dim other = Bench.NewTree("c.txt")
        Bench.Reset(program)
        Bench.WriteSetting(program, "1/1/1900", 2222, "backup", False, "ssh-ed25519 255 AAAAwrong")
        Bench.WriteRows(program, False, other, "FTP")
        output = Bench.Run(program, "btnBU")
        Assert.Contains("Host key could not be verified", output)
        Assert.False(Directory.Exists(Bench.Servers & "sftp" & other))
    End Sub

    <Fact>
    Public Sub SftpMask_SendsOnlyFilesChangedSinceTheDate()
        Dim program = Bench.NewProgramFolder()
        Dim source = Bench.NewTree("new.txt", "sub/old.txt")
        File.SetLastWriteTime(source & "/sub/old.txt", Date.Now.AddDays(-10))
        Bench.WriteSetting(program, Date.Now.AddDays(-3).ToString("M/d/yyyy"), 2222, "backup", False, Fingerprint)
        Bench.WriteRows(program, False, source, "FTP")
        Bench.Run(program, "chkFileMask=True", "btnBU")
        Dim remote = Bench.Servers & "sftp" & source
        Assert.Equal("new.txt", File.ReadAllText(remote & "/new.txt"))
        Assert.False(File.Exists(remote & "/sub/old.txt"))
    End Sub
End Class
