Imports System.Reflection

Public Class StartTests
    <Fact>
    Public Sub Start_FillsTheFormFromTheFiles()
        Bench.Reset(Bench.Here)
        ' This saved date, port 2222 and a fingerprint make up an SFTP setup with a mask date on
        ' record.
        Bench.WriteSetting(Bench.Here, "12/1/2026 10:00:00", 2222, "secret", False, "ssh-ed25519 255 abc")
        ' Row one goes to FTP, so its destination box stays empty; row two goes to a folder; the
        ' True ticks File In Use.
        Bench.WriteRows(Bench.Here, True, "/data/a", "FTP", "/data/b", "/backup")
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            Assert.Empty(run.Messages)
            Assert.Equal("VelreVan SFTP - Cloud Backup for Example Co", main.Text)
            Assert.Equal({"/data/a", "/data/b", ""}, {main.txtDir1.Text, main.txtDir2.Text, main.txtDir3.Text})
            Assert.Equal({True, False, False, True}, {main.c10.Checked, main.c11.Checked, main.c20.Checked, main.c21.Checked})
            Assert.Equal({"", "/backup"}, {main.txtDir100.Text, main.txtDir200.Text})
            Assert.True(main.chkNoCheck.Checked)
            Assert.Equal(2222, WELROTIAPort)
            Assert.Equal("secret", WELROTIAPassword)
            ' The mask is ticked at start on every day except Friday and Saturday, so the expected
            ' state depends on the weekday the test runs.
            Dim weekend = Date.Now.DayOfWeek = DayOfWeek.Friday OrElse Date.Now.DayOfWeek = DayOfWeek.Saturday
            Assert.Equal(Not weekend, main.chkFileMask.Checked)
        End Using

        ' No stored date: no mask, and the FTP title.
        Bench.WriteSetting(Bench.Here, "1/1/1900", 2121, "secret", False, "")
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            ' Only the date, port and fingerprint change from the first start, and the title turns
            ' from SFTP to FTP.
            Assert.Equal("VelreVan FTP - Cloud Backup for Example Co", main.Text)
            Assert.False(main.chkFileMask.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub Start_UnreadableSettingsShowsTheError()
        Bench.Reset(Bench.Here)
        Bench.WriteSetting(Bench.Here, "12/1/2026", 2121, "secret", False, "")
        ' Every "False" in Setting.txt becomes a word that doesn't parse as a Boolean, and the
        ' start must report this with its single message instead of failing.
        File.WriteAllText(Bench.Here & "Setting.txt", File.ReadAllText(Bench.Here & "Setting.txt").Replace("False", "maybe"))
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            Assert.Equal({"Error Loading MINOLIX Program, missing Settings, etc"}, run.Messages)
        End Using
    End Sub

    ' A mask date that doesn't parse is refused; unticking File Mask Date puts back the stored one.
    <Fact>
    Public Sub MaskDate_IsCheckedAndPutBack()
        Bench.Reset(Bench.Here)
        Bench.WriteSetting(Bench.Here, "12/1/2026 10:00:00", 2121, "secret", False, "")
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            main.chkFileMask.Checked = True
            main.txtDate.Text = "the first"
            ' OnLeave is protected on Control, so reflection raises the date box's Leave check
            ' from outside the form; Dialogs captures the message it shows.
            Dim leave = GetType(Control).GetMethod("OnLeave", BindingFlags.NonPublic Or BindingFlags.Instance)
            run = New Dialogs(Sub() leave.Invoke(main.txtDate, {EventArgs.Empty}))
            Assert.Equal({"Use Full Date format, M/D/YYYY"}, run.Messages)
            main.chkFileMask.Checked = False
            ' Unticking puts the stored date back in year-month-day order without zero padding and
            ' locks the box again.
            Assert.Equal("2026-12-1", main.txtDate.Text)
            Assert.True(main.txtDate.ReadOnly)
        End Using
    End Sub
End Class
