' Loads and saves two line-ordered text settings files next to the executable: Setting.txt for
' backup transfer settings and Setting1.txt for email settings. On load, ReadSetting fills the
' shared transfer values and the email fields, then Form2_Load copies the transfer values into the
' textboxes and decrypts the password. Saving rewrites both files in full, so the line order in
' WriteSetting and ReadSetting must stay matched.
Imports System.IO
Public Class Form2
    ''' <summary>
    ''' Written as the sixth line of Setting.txt, but ReadSetting skips that line, so it keeps
    ''' whatever a caller set before saving.
    ''' </summary>
    Public bolAuto As Boolean
    ''' <summary>
    ''' Password in the encrypted form stored in Setting.txt.
    ''' </summary>
    Private COUSAPWD As String

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReadSetting()
        Try

            ' Fixed host rather than the WELROTIAServer value read from the file; WriteSetting
            ' stores the same host.
            txtFTP.Text = "ftp01.backupserver.example"
            txtPort.Text = WELROTIAPort
            txtUser.Text = WELROTIAUser

            Dim enc As New EncryptDecryptLibrary.clsEncryptDecrypt(
            EncryptDecryptLibrary.clsEncryptDecrypt.AlgorithmType.AESAlgorithm)
            ' If decryption throws, the empty Catch skips the remaining assignments, including
            ' txtSSH.
            WELROTIAPassword = enc.Decrypt(COUSAPWD, "ENCRYPTION_KEY_PLACEHOLDER")
            txtPWD.Text = WELROTIAPassword

            txtSSH.Text = COUSASSH

        Catch
        End Try
        
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        WriteSetting()
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    Private Sub WriteSetting()
        Dim writer As New StreamWriter(AppExePath + "Setting.txt")
        writer.WriteLine(COUSABUDate)
        writer.WriteLine("ftp01.backupserver.example")
        writer.WriteLine(txtPort.Text)
        writer.WriteLine(txtUser.Text)

        Dim enc As New EncryptDecryptLibrary.clsEncryptDecrypt(
            EncryptDecryptLibrary.clsEncryptDecrypt.AlgorithmType.AESAlgorithm)
        COUSAPWD = enc.Encrypt(txtPWD.Text, "ENCRYPTION_KEY_PLACEHOLDER")
        writer.WriteLine(COUSAPWD)


        If bolAuto Then
            writer.WriteLine("True")
        Else
            writer.WriteLine("False")
        End If

        ' Write adds no line break because this is the last line; ReadSetting's ReadLine still
        ' returns it.
        writer.Write(txtSSH.Text)

        MsgBox("FTP Setting....Saved")
        writer.Close()

        Dim writer1 As New StreamWriter(AppExePath + "Setting1.txt")
        writer1.WriteLine(txtSMTPServer.Text)
        writer1.WriteLine(txtSMTPPort.Text)
        writer1.WriteLine(txtSMTPUser.Text)

        Dim enc1 As New EncryptDecryptLibrary.clsEncryptDecrypt(
            EncryptDecryptLibrary.clsEncryptDecrypt.AlgorithmType.AESAlgorithm)



        writer1.WriteLine(enc1.Encrypt(txtSMTPPWD.Text, "ENCRYPTION_KEY_PLACEHOLDER"))

        writer1.WriteLine(txtSMTPReply.Text)
        If chkActive.Checked Then
            writer1.WriteLine("True")
        Else
            writer1.WriteLine("False")
        End If
        writer1.WriteLine(txtCO.Text)
        MsgBox("Email Setting....Saved")
        writer1.Close()

    End Sub
    Private Sub ReadSetting()
        Try
            Using sr As New StreamReader(AppExePath + "Setting.txt")

                COUSABUDate = sr.ReadLine

                WELROTIAServer = sr.ReadLine
                WELROTIAPort = sr.ReadLine
                WELROTIAUser = sr.ReadLine

                COUSAPWD = sr.ReadLine
                ' Discards the sixth line, the auto flag written by WriteSetting.
                sr.ReadLine()

                COUSASSH = sr.ReadLine

            End Using
        Catch
            ' On a missing or unreadable file the port falls back to 0, while values read before
            ' the failure are kept.
            WELROTIAPort = 0
        End Try

        Try
            Using sr1 As New StreamReader(AppExePath + "Setting1.txt")
                txtSMTPServer.Text = sr1.ReadLine
                txtSMTPPort.Text = sr1.ReadLine
                txtSMTPUser.Text = sr1.ReadLine

                Dim tmpPwd As String
                tmpPwd = sr1.ReadLine

                Dim enc As New EncryptDecryptLibrary.clsEncryptDecrypt(
                    EncryptDecryptLibrary.clsEncryptDecrypt.AlgorithmType.AESAlgorithm)


                txtSMTPPWD.Text = enc.Decrypt(tmpPwd, "ENCRYPTION_KEY_PLACEHOLDER")
                txtSMTPReply.Text = sr1.ReadLine
                Dim strActive As String = sr1.ReadLine

                ' Any value other than exactly "True", including Nothing from a short file, leaves
                ' the box unchecked.
                If strActive = "True" Then chkActive.Checked = True Else chkActive.Checked = False

                txtCO.Text = sr1.ReadLine

            End Using
        Catch
            ' As above, a failed read sets the SMTP port box to "0" and keeps any fields already
            ' filled.
            txtSMTPPort.Text = 0
        End Try


    End Sub
End Class
