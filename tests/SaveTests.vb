''' <summary>
''' Drives the main form's Save button through its checks. A row with a source but no destination
''' option, then a row with an option but no location, each yields one message and writes no
''' Folder.txt. Ticking FTP clears and locks the row's destination, and emptying the source unticks
''' the row. A valid save shows the restart message and disposes the form; a fresh form then reads
''' back the rows, the File In Use box and the password.
''' </summary>
Public Class SaveTests
    <Fact>
    Public Sub Save_ChecksEachRowThenWritesWhatTheStartReads()
        Bench.Reset(Bench.Here)
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            main.txtDir1.Text = "/data/a"
            run = New Dialogs(Sub() main.btnSave.PerformClick())
            Assert.Equal({"Missing Destination Option at Line 1"}, run.Messages)
            main.c11.Checked = True
            Assert.True(main.txtDir100.Enabled)
            run = New Dialogs(Sub() main.btnSave.PerformClick())
            Assert.Equal({"Missing Destination Location at Line 1"}, run.Messages)
            Assert.False(File.Exists(Bench.Here & "Folder.txt"))

            ' FTP clears and locks the destination; emptying a source clears its row.
            main.txtDir100.Text = "/backup"
            main.c10.Checked = True
            ' The /backup typed just before is dropped, not kept behind the disabled box.
            Assert.Equal({False, False, ""}, {main.c11.Checked, main.txtDir100.Enabled, main.txtDir100.Text})
            main.txtDir1.Text = ""
            Assert.False(main.c10.Checked)

            main.txtDir1.Text = "/data/a"
            main.c10.Checked = True
            main.txtDir2.Text = "/data/b"
            main.c21.Checked = True
            main.txtDir200.Text = "/backup"
            main.chkNoCheck.Checked = True
            run = New Dialogs(Sub() main.btnSave.PerformClick())
            Assert.Equal({"Saved, Restart the Program"}, run.Messages)
            ' The form disposes itself after a good save, so the Using block ends on a form that
            ' is already closed.
            Assert.True(main.IsDisposed)
        End Using

        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            Assert.Equal({"/data/a", "/data/b", "", "/backup"}, {main.txtDir1.Text, main.txtDir2.Text, main.txtDir100.Text, main.txtDir200.Text})
            Assert.Equal({True, False, False, True}, {main.c10.Checked, main.c11.Checked, main.c20.Checked, main.c21.Checked})
            Assert.True(main.chkNoCheck.Checked)
            Assert.Equal("backup", WELROTIAPassword)
        End Using
    End Sub
End Class
