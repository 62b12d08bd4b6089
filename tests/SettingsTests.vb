''' <summary>
''' Opens the settings dialog from the main form, checks its defaults, fills every FTP, SSH and mail
''' field and saves. It then checks the shared values that the main form and the backups read. A
''' second opening must show each saved field, and Cancel must leave both settings files unchanged.
''' A third form start must raise no message, decrypt the password again and put the company name
''' into the window title.
''' </summary>
Public Class SettingsTests
    <Fact>
    Public Sub SettingsDialog_SavesAndTheMainFormReadsItBack()
        Bench.Reset(Bench.Here)
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            run = New Dialogs(Sub() main.Button14.PerformClick(),
                Sub(dialog)
                    Dim settings = CType(dialog, Form2)
                    Assert.Equal({"2121", "backup", "backup"}, {settings.txtPort.Text, settings.txtUser.Text, settings.txtPWD.Text})
                    settings.txtPort.Text = "2222"
                    settings.txtUser.Text = "keeper"
                    settings.txtPWD.Text = "s3cret"
                    settings.txtSSH.Text = "ssh-ed25519 255 abc"
                    settings.txtSMTPServer.Text = "mail.example"
                    settings.txtSMTPPort.Text = "587"
                    settings.txtSMTPUser.Text = "me@example.com"
                    settings.txtSMTPPWD.Text = "mail-secret"
                    settings.txtSMTPReply.Text = "boss@example.com"
                    settings.chkActive.Checked = True
                    settings.txtCO.Text = "Acme"
                    settings.btnSave.PerformClick()
                End Sub)
            ' One save writes two parts, and each is confirmed by its own message, FTP first and
            ' email second.
            Assert.Equal({"FTP Setting....Saved", "Email Setting....Saved"}, run.Messages)
            ' The shared fields take the new values straight away, with no restart, so a backup
            ' started now would use port 2222.
            Assert.Equal(2222, WELROTIAPort)
            Assert.Equal("keeper", WELROTIAUser)
            Assert.Equal("s3cret", WELROTIAPassword)
            Assert.Equal("ssh-ed25519 255 abc", COUSASSH)

            ' Opened again, it shows what was saved; Cancel writes nothing.
            Dim saved = File.ReadAllText(Bench.Here & "Setting.txt") & File.ReadAllText(Bench.Here & "Setting1.txt")
            Dim shown As String() = Nothing
            run = New Dialogs(Sub() main.Button14.PerformClick(),
                Sub(dialog)
                    Dim settings = CType(dialog, Form2)
                    shown = {settings.txtPWD.Text, settings.txtSSH.Text, settings.txtSMTPServer.Text, settings.txtSMTPPort.Text, settings.txtSMTPUser.Text,
                             settings.txtSMTPPWD.Text, settings.txtSMTPReply.Text, settings.chkActive.Checked.ToString(), settings.txtCO.Text}
                    ' The port is changed before Button1, pressed here as Cancel, so a save on
                    ' cancel would show up as a different file.
                    settings.txtPort.Text = "1"
                    settings.Button1.PerformClick()
                End Sub)
            Assert.Equal({"s3cret", "ssh-ed25519 255 abc", "mail.example", "587", "me@example.com", "mail-secret", "boss@example.com", "True", "Acme"}, shown)
            Assert.Empty(run.Messages)
            Assert.Equal(saved, File.ReadAllText(Bench.Here & "Setting.txt") & File.ReadAllText(Bench.Here & "Setting1.txt"))
        End Using

        ' The next start decrypts both saved passwords and names the new company.
        Using main As New Form1
            Dim run As New Dialogs(Sub() main.Show())
            ' The form starts without any message, so the saved mail password decrypts along with
            ' the FTP one.
            Assert.Empty(run.Messages)
            Assert.Equal("s3cret", WELROTIAPassword)
            Assert.Equal("VelreVan SFTP - Cloud Backup for Acme", main.Text)
        End Using
    End Sub
End Class
