' Holds the main form's handlers for setting up and running backups, built around twelve source
' rows. Each row has a pair of option boxes that choose between two destination modes; the second
' mode also needs a destination folder picked with a browse button. Saving checks all twelve rows,
' calls the Write routines and closes the form after asking for a restart. BackUptoFolder walks
' one source tree and copies changed files into a destination folder, showing progress in labels
' and the rich text log and appending lines to text log files; it reads the bolStop flag that
' btnStop sets, so a run can be cancelled. EmailStatus sends an error text and a log text by SMTP
' over SSL, using shared fields for every connection setting.
Imports System.IO
Imports WinSCP
Imports MINOLIX.Module1
Imports System.Runtime.InteropServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the progress group and re-enables the backup button before the loop has actually
    ''' stopped. BackUptoFolder reads the flag right after a file is copied or skipped, and again
    ''' once the loop ends, so a file that is in use or that throws does not itself trigger the
    ''' exit.
    ''' </summary>
    Private Sub btnStop_Click(sender As System.Object, e As System.EventArgs) Handles btnStop.Click
        grpP.Visible = False
        bolStop = True
        btnBU.Enabled = True
        ' The copy loop runs on the same thread through DoEvents and sees bolStop as soon as this
        ' handler returns: it logs the abort, and the program keeps running.
    End Sub

    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If txtDir1.Text <> "" Then
            ' The expression is True only when neither box of the pair is ticked. Both can end up
            ' unticked because the CheckedChanged handlers below only react when a box becomes
            ' ticked.
            If ((c10.Checked = True Or c11.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 1")
                Exit Sub
            Else
                ' Only the second option needs a folder; with c10 ticked, its handler has already
                ' cleared the destination text, so that text is not checked.
                If (c11.Checked = True) Then
                    If txtDir100.Text = "" Then
                        MsgBox("Missing Destination Location at Line 1")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir2.Text <> "" Then
            If ((c20.Checked = True Or c21.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 2")
                Exit Sub
            Else
                If (c21.Checked = True) Then
                    If txtDir200.Text = "" Then
                        MsgBox("Missing Destination Location at Line 2")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir3.Text <> "" Then
            If ((c30.Checked = True Or c31.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 3")
                Exit Sub
            Else
                If (c31.Checked = True) Then
                    If txtDir300.Text = "" Then
                        MsgBox("Missing Destination Location at Line 3")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir4.Text <> "" Then
            If ((c40.Checked = True Or c41.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 4")
                Exit Sub
            Else
                If (c41.Checked = True) Then
                    If txtDir400.Text = "" Then
                        MsgBox("Missing Destination Location at Line 4")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir5.Text <> "" Then
            If ((c50.Checked = True Or c51.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 5")
                Exit Sub
            Else
                If (c51.Checked = True) Then
                    If txtDir500.Text = "" Then
                        MsgBox("Missing Destination Location at Line 5")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir6.Text <> "" Then
            If ((c60.Checked = True Or c61.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 6")
                Exit Sub
            Else
                If (c61.Checked = True) Then
                    If txtDir600.Text = "" Then
                        MsgBox("Missing Destination Location at Line 6")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir7.Text <> "" Then
            If ((c70.Checked = True Or c71.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 7")
                Exit Sub
            Else
                If (c71.Checked = True) Then
                    If txtDir700.Text = "" Then
                        MsgBox("Missing Destination Location at Line 7")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir8.Text <> "" Then
            If ((c80.Checked = True Or c81.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 8")
                Exit Sub
            Else
                If (c81.Checked = True) Then
                    If txtDir800.Text = "" Then
                        MsgBox("Missing Destination Location at Line 8")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir9.Text <> "" Then
            If ((c90.Checked = True Or c91.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 9")
                Exit Sub
            Else
                If (c91.Checked = True) Then
                    If txtDir900.Text = "" Then
                        MsgBox("Missing Destination Location at Line 9")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir10.Text <> "" Then
            If ((c100.Checked = True Or c101.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 10")
                Exit Sub
            Else
                If (c101.Checked = True) Then
                    If txtDir1000.Text = "" Then
                        MsgBox("Missing Destination Location at Line 10")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir11.Text <> "" Then
            If ((c110.Checked = True Or c111.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 11")
                Exit Sub
            Else
                If (c111.Checked = True) Then
                    If txtDir1100.Text = "" Then
                        MsgBox("Missing Destination Location at Line 11")
                        Exit Sub
                    End If
                End If
            End If
        End If
        If txtDir12.Text <> "" Then
            If ((c120.Checked = True Or c121.Checked = True) = False) Then
                MsgBox("Missing Destination Option at Line 12")
                Exit Sub
            Else
                If (c121.Checked = True) Then
                    If txtDir1200.Text = "" Then
                        MsgBox("Missing Destination Location at Line 12")
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Reached only after all twelve rows pass; the form closes right after the write calls,
        ' with the user told to restart.
        WriteFolder()
        WriteOption()
        WriteDFolder()
        WriteSetting()
        MsgBox("Saved, Restart the Program")
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each source browse button fills the source box of one row: Button1 and Button3 to Button7
    ''' serve rows 1 to 6, and Button13 down to Button8 serve rows 7 to 12. A cancelled dialog
    ''' leaves the box as it was.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir1.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir2.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir3.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir4.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button6_Click(sender As System.Object, e As System.EventArgs) Handles Button6.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir5.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button7_Click(sender As System.Object, e As System.EventArgs) Handles Button7.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir6.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button13_Click(sender As System.Object, e As System.EventArgs) Handles Button13.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir7.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button12_Click(sender As System.Object, e As System.EventArgs) Handles Button12.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir8.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir9.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir10.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir11.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click

        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir12.Text = FBD.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Form2 receives the current auto-run tick before it opens, and ShowDialog blocks until it
    ''' closes, so ReadSetting runs only after the dialog is gone.
    ''' </summary>
    Private Sub Button14_Click(sender As System.Object, e As System.EventArgs) Handles Button14.Click
        Dim f As New Form2
        f.bolAuto = chkAuto.Checked
        f.ShowDialog()
        ReadSetting()

    End Sub
    ''' <summary>
    ''' Each row's two option boxes act as a pair. Ticking cX0 unticks cX1, clears and disables the
    ''' destination box and disables its browse button; ticking cX1 unticks cX0 and enables them.
    ''' Setting the partner to False raises its CheckedChanged as well, but that handler does
    ''' nothing on an untick, so the pair does not loop. Unticking a box by hand leaves both
    ''' unticked, which btnSave rejects for a filled row.
    ''' </summary>
    Private Sub c10_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c10.CheckedChanged
        If c10.Checked = True Then
            c11.Checked = False
            txtDir100.Enabled = False
            ' Clearing the text here means a later switch back to c11 starts with an empty
            ' destination, which btnSave then flags until a folder is chosen.
            txtDir100.Text = ""
            Button26.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The destination text is not restored on re-enabling, because c10 cleared it.
    ''' </summary>
    Private Sub c11_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c11.CheckedChanged
        If c11.Checked = True Then
            c10.Checked = False
            txtDir100.Enabled = True
            Button26.Enabled = True
        End If
    End Sub

    Private Sub c20_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c20.CheckedChanged
        If c20.Checked = True Then
            c21.Checked = False
            txtDir200.Enabled = False
            txtDir200.Text = ""
            Button25.Enabled = False
        End If
    End Sub

    Private Sub c21_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c21.CheckedChanged
        If c21.Checked = True Then
            c20.Checked = False
            txtDir200.Enabled = True
            Button25.Enabled = True
        End If
    End Sub

    Private Sub c30_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c30.CheckedChanged
        If c30.Checked = True Then
            c31.Checked = False
            txtDir300.Enabled = False
            txtDir300.Text = ""
            Button24.Enabled = False
        End If
    End Sub

    Private Sub c31_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c31.CheckedChanged
        If c31.Checked = True Then
            c30.Checked = False
            txtDir300.Enabled = True
            Button24.Enabled = True
        End If
    End Sub

    Private Sub c40_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c40.CheckedChanged
        If c40.Checked = True Then
            c41.Checked = False
            txtDir400.Enabled = False
            txtDir400.Text = ""
            Button23.Enabled = False
        End If
    End Sub

    Private Sub c41_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c41.CheckedChanged
        If c41.Checked = True Then
            c40.Checked = False
            txtDir400.Enabled = True
            Button23.Enabled = True
        End If
    End Sub

    Private Sub c50_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c50.CheckedChanged
        If c50.Checked = True Then
            c51.Checked = False
            txtDir500.Enabled = False
            txtDir500.Text = ""
            Button22.Enabled = False
        End If
    End Sub

    Private Sub c51_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c51.CheckedChanged
        If c51.Checked = True Then
            c50.Checked = False
            txtDir500.Enabled = True
            Button22.Enabled = True
        End If
    End Sub

    Private Sub c60_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c60.CheckedChanged
        If c60.Checked = True Then
            c61.Checked = False
            txtDir600.Enabled = False
            txtDir600.Text = ""
            Button21.Enabled = False
        End If
    End Sub

    Private Sub c61_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c61.CheckedChanged
        If c61.Checked = True Then
            c60.Checked = False
            txtDir600.Enabled = True
            Button21.Enabled = True
        End If
    End Sub

    Private Sub c70_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c70.CheckedChanged
        If c70.Checked = True Then
            c71.Checked = False
            txtDir700.Enabled = False
            txtDir700.Text = ""
            Button20.Enabled = False
        End If
    End Sub

    Private Sub c71_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c71.CheckedChanged
        If c71.Checked = True Then
            c70.Checked = False
            txtDir700.Enabled = True
            Button20.Enabled = True
        End If
    End Sub

    Private Sub c80_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c80.CheckedChanged
        If c80.Checked = True Then
            c81.Checked = False
            txtDir800.Enabled = False
            txtDir800.Text = ""
            Button19.Enabled = False
        End If
    End Sub

    Private Sub c81_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c81.CheckedChanged
        If c81.Checked = True Then
            c80.Checked = False
            txtDir800.Enabled = True
            Button19.Enabled = True
        End If
    End Sub

    Private Sub c90_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c90.CheckedChanged
        If c90.Checked = True Then
            c91.Checked = False
            txtDir900.Enabled = False
            txtDir900.Text = ""
            Button18.Enabled = False
        End If
    End Sub

    Private Sub c91_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c91.CheckedChanged
        If c91.Checked = True Then
            c90.Checked = False
            txtDir900.Enabled = True
            Button18.Enabled = True
        End If
    End Sub

    Private Sub c100_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c100.CheckedChanged
        If c100.Checked = True Then
            c101.Checked = False
            txtDir1000.Enabled = False
            txtDir1000.Text = ""
            Button17.Enabled = False
        End If
    End Sub

    Private Sub c101_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c101.CheckedChanged
        If c101.Checked = True Then
            c100.Checked = False
            txtDir1000.Enabled = True
            Button17.Enabled = True
        End If
    End Sub

    Private Sub c110_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c110.CheckedChanged
        If c110.Checked = True Then
            c111.Checked = False
            txtDir1100.Enabled = False
            txtDir1100.Text = ""
            Button16.Enabled = False
        End If
    End Sub

    Private Sub c111_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c111.CheckedChanged
        If c111.Checked = True Then
            c110.Checked = False
            txtDir1100.Enabled = True
            Button16.Enabled = True
        End If
    End Sub

    Private Sub c120_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c120.CheckedChanged
        If c120.Checked = True Then
            c121.Checked = False
            txtDir1200.Enabled = False
            txtDir1200.Text = ""
            Button15.Enabled = False
        End If
    End Sub

    Private Sub c121_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles c121.CheckedChanged
        If c121.Checked = True Then
            c120.Checked = False
            txtDir1200.Enabled = True
            Button15.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Destination browse buttons are numbered in reverse: Button26 fills row 1's destination and
    ''' Button15 fills row 12's. They can only be clicked while the row's second option is ticked.
    ''' </summary>
    Private Sub Button26_Click(sender As System.Object, e As System.EventArgs) Handles Button26.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir100.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button25_Click(sender As System.Object, e As System.EventArgs) Handles Button25.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir200.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button24_Click(sender As System.Object, e As System.EventArgs) Handles Button24.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir300.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button23_Click(sender As System.Object, e As System.EventArgs) Handles Button23.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir400.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button22_Click(sender As System.Object, e As System.EventArgs) Handles Button22.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir500.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button21_Click(sender As System.Object, e As System.EventArgs) Handles Button21.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir600.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button20_Click(sender As System.Object, e As System.EventArgs) Handles Button20.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir700.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button19_Click(sender As System.Object, e As System.EventArgs) Handles Button19.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir800.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button18_Click(sender As System.Object, e As System.EventArgs) Handles Button18.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir900.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button17_Click(sender As System.Object, e As System.EventArgs) Handles Button17.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir1000.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button16_Click(sender As System.Object, e As System.EventArgs) Handles Button16.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir1100.Text = FBD.SelectedPath
        End If
    End Sub

    Private Sub Button15_Click(sender As System.Object, e As System.EventArgs) Handles Button15.Click
        If FBD.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDir1200.Text = FBD.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Sends one report mail. The body is strErr, a dashed separator line, then strLog, and the
    ''' subject is strCO followed by a fixed report title. The sender, recipient, host, port and
    ''' password all come from shared fields that this method does not set.
    ''' </summary>
    Private Sub EmailStatus(ByVal strErr As String, ByVal strLog As String)
        Dim message As New System.Net.Mail.MailMessage()
        ' The sender address is strUser with a fixed display name; the same strUser is also the
        ' login name below.
        message.From = New System.Net.Mail.MailAddress(strUser, "WELROTIA Back Up")
        message.To.Add(strReply)
        message.Body = strErr + vbCrLf + "----------------------------" + vbCrLf + strLog
        message.Subject = strCO + " Harbor Vault Back Up Report"
        Dim smtp As New System.Net.Mail.SmtpClient
        smtp.Port = intPort
        smtp.Host = strSMTP
        ' SSL is requested on every send, so the server at strSMTP on intPort must accept a secure
        ' connection.
        smtp.EnableSsl = True
        smtp.Credentials = New Net.NetworkCredential(strUser, strEmailPWD)
        ' A send failure is caught and shown only as label text; the exception detail is not kept,
        ' and the caller gets no result either way.
        Try
            smtp.Send(message)
            lblFTP.Text = "Sent Mail Sucess...and Ready"
            ' DoEvents lets the label repaint at once, since this code runs on the UI thread.
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            lblFTP.Text = "Sent Mail Failed...and Ready"
            System.Windows.Forms.Application.DoEvents()
        End Try
        ' Both objects are disposed after the Try, so they are released whether or not sending
        ' worked.
        message.Dispose()
        smtp.Dispose()
    End Sub
    ''' <summary>
    ''' Copies each file under StrFolder into strDFolder, keeping the folder path minus its drive. A
    ''' file is copied when it is missing at the destination, or when the copy there is older or
    ''' differs in size. Files are appended to the LOG text files under AppExePath, which must
    ''' already exist, since nothing here creates it.
    ''' </summary>
    Public Function BackUptoFolder(ByVal StrFolder As String, ByVal strDFolder As String) As Boolean
        ' Starts False and changes only per file, so it holds the outcome of the last file that
        ' did not throw: True after a copy or skip, False after an in-use file. It becomes the
        ' return value unless the run was aborted.
        Dim bBreak As Boolean
        lblFTP.Text = "Scanning Folders and Files......" + StrFolder
        System.Windows.Forms.Application.DoEvents()
        Dim gTotFile As String() 'Auxiliar var, store and count Files
        Try
            ' The full file list is built before any copying. Any exception here, including one
            ' from a single unreadable subfolder, is shown with its own message, and nothing is
            ' copied from this source.
            gTotFile = Directory.GetFiles(StrFolder, "*.*", SearchOption.AllDirectories)
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Returning here skips every log write below, so a source that cannot be listed leaves
            ' no Done line in the log file.
            Return False
        End Try

        Dim fi As FileInfo
        Dim gLogFolder As String = ""
        Dim gLogSDir As String = ""
        Dim gLogFileName As String = ""
        ' Placeholder only; it is overwritten from each file's FileInfo before it is compared.
        Dim dtLastWrite As Date = "1/1/1900"
        Dim dblFileSize As Double = 0
        ' intLogCount is reset on each call and drives the periodic clearing of rtxLog below.
        ' intFullCount is not reset here, so the processed-file count on the label keeps growing
        ' across calls.
        intLogCount = 0
        ' With an empty destination no file is touched. The else branch logs a missing-destination
        ' line, and the method still falls through to the final block, which appends a Done line
        ' and returns False because bBreak was never set.
        If strDFolder <> "" Then
            For Each File As Object In gTotFile
                gLogFolder = ""
                gLogSDir = ""
                gLogFileName = ""
                intLogCount = intLogCount + 1
                intFullCount = intFullCount + 1
                Dim dtDate As Date
                dtDate = Now()
                Dim dT As TimeSpan
                ' Elapsed time is measured from dtStartTime, not from the start of this call.
                ' Example: 1 h 5 min 9 s shows as "Elapsed: 01 Hours 05 Minutes 09 Seconds".
                dT = dtDate - dtStartTime
                lblTime.Text = "Elapsed: " & dT.Hours.ToString("00") & " Hours " & dT.Minutes.ToString("00") & " Minutes " & dT.Seconds.ToString("00") & " Seconds "
                ' Calling DoEvents on every file keeps the window responsive and is what lets the
                ' Stop button's handler run in the middle of the loop.
                System.Windows.Forms.Application.DoEvents()
                If strDFolder <> "" Then
                    Try
                        ' Everything from reading the file's attributes to copying and logging
                        ' sits inside this Try. A failure on one file is therefore logged, and the
                        ' loop moves on to the next file.
                        fi = New FileInfo(File)
                        dtLastWrite = fi.LastWriteTime
                        dblFileSize = fi.Length
                        gLogSDir = fi.DirectoryName
                        gLogSDir = RemoveDrive(gLogSDir) 'remove drive (C:)
                        gLogFileName = Path.GetFileName(File)
                        gLogFolder = File
                        ' On the 101st file since the last reset, rtxLog is replaced by a single
                        ' working-directory line; other entries are prepended, so this stops the
                        ' box from growing through a long run. Substring(2) drops the first two
                        ' characters, so "D:\Data\Sub" shows as "\Data\Sub".
                        If intLogCount > 100 Then
                            rtxLog.Text = vbCrLf & "Working Directory..." & fi.DirectoryName.Substring(2)
                            intLogCount = 0
                        End If
                        Dim BolOpen As Boolean
                        ' Files that FileInUse reports as open are not copied; each gets a line in
                        ' the err log and sets bBreak to False.
                        BolOpen = FileInUse(File)
                        If BolOpen = False Then
                            ' strDFolder is joined as is, with no backslash inserted, to the
                            ' source folder path without its drive, then the file name is added.
                            ' Example: source "D:\Data\Sub\a.txt", strDFolder "E:\BU" and a
                            ' RemoveDrive result of "\Data\Sub" give DestFolder "E:\BU\Data\Sub"
                            ' and StrPathB "E:\BU\Data\Sub\a.txt".
                            Dim StrPathB As String = strDFolder + gLogSDir + "\" + gLogFileName
                            Dim DestFolder As String = strDFolder + gLogSDir

                            ' Size is shown in units of 1000 bytes: 2048 bytes gives "2.05 kb".
                            lblFTP.Text = "File Size: " & (dblFileSize / 1000).ToString("N2") & " kb" & "  - " & intFullCount & " Files Processed"
                            System.Windows.Forms.Application.DoEvents()
                            If System.IO.File.Exists(StrPathB) Then
                                Dim fm As FileInfo
                                fm = New FileInfo(StrPathB)
                                Dim dtCLastWrite As Date = fm.LastWriteTime
                                Dim dblDestFileSize As Double = fm.Length
                                ' The label shows the destination value before the source value,
                                ' first for the dates and then for the sizes.
                                lblStat.Text = dtCLastWrite.ToShortDateString + " : " & dtLastWrite.ToShortDateString
                                lblStat.Text = lblStat.Text + " - " & dblDestFileSize.ToString + " : " & dblFileSize.ToString
                                System.Windows.Forms.Application.DoEvents()
                                ' A file is copied when its source is newer or its length
                                ' differs.
                                If ((dtCLastWrite < dtLastWrite) Or (dblDestFileSize <> dblFileSize)) Then
                                    ' Example: a source written at 10:05 with a 10:00 destination
                                    ' copy of equal size is copied. Equal times with sizes 2048
                                    ' and 2000 are also copied. A destination newer than the
                                    ' source with the same size is skipped, because contents are
                                    ' not compared.
                                    rtxLog.Text = "Copying-RW: " + gLogFolder + vbCrLf + rtxLog.Text
                                    System.Windows.Forms.Application.DoEvents()
                                    ' Overwrite is True, so the existing destination copy is
                                    ' replaced. The log line below is written only after the copy
                                    ' returns, so a failed copy shows up only in the err log.
                                    System.IO.File.Copy(gLogFolder, StrPathB, True)
                                    Dim objWriter As New System.IO.StreamWriter(AppExePath + "LOG\" + strLogFileName + ".txt", True)
                                    objWriter.WriteLine(Now() & vbTab + gLogFolder)
                                    objWriter.Close()
                                Else
                                    ' Skipped files appear only in rtxLog and get no line in the
                                    ' log file.
                                    rtxLog.Text = "Skipping: " + gLogFolder + vbCrLf + rtxLog.Text
                                End If
                            Else
                                ' CreateDirectory builds every missing level of DestFolder, so a
                                ' new nested subfolder needs no separate parent step.
                                If Not System.IO.Directory.Exists(DestFolder) Then
                                    System.IO.Directory.CreateDirectory(DestFolder)
                                End If
                                rtxLog.Text = "Copying-W: " + gLogFolder + vbCrLf + rtxLog.Text
                                lblStat.Text = "New: " + gLogFileName
                                System.Windows.Forms.Application.DoEvents()
                                System.IO.File.Copy(gLogFolder, StrPathB, True)
                                Dim objWriter As New System.IO.StreamWriter(AppExePath + "LOG\" + strLogFileName + ".txt", True)
                                objWriter.WriteLine(Now() & vbTab + gLogFolder)
                                objWriter.Close()
                            End If
                            ' The abort check comes after each file that was copied or skipped.
                            ' Exit For here bypasses bBreak = True, and the abort block below
                            ' returns False regardless.
                            If bolStop = True Then
                                Exit For
                            End If
                            bBreak = True
                        Else
                            ' In-use files go to a separate log in the same LOG folder, named
                            ' strLogFileName with an "err" prefix.
                            Dim objWerr As New System.IO.StreamWriter(AppExePath + "LOG\" + "err" + strLogFileName + ".txt", True)
                            objWerr.WriteLine("File Open: " & vbTab + Now() & vbTab & File)
                            objWerr.Close()
                            bBreak = False
                        End If
                    Catch ex As System.Exception
                        rtxLog.Text = "Failed: " & File
                        Dim objWerr As New System.IO.StreamWriter(AppExePath + "LOG\" + "err" + strLogFileName + ".txt", True)
                        objWerr.WriteLine("Failed: " & vbTab + Now() & vbTab & File)
                        objWerr.WriteLine("Error " + vbTab + Now() & vbTab + ex.Message)
                        objWerr.Close()
                        lblFTP.Text = ex.Message
                        System.Windows.Forms.Application.DoEvents()
                    End Try
                End If
            Next
        Else
            rtxLog.Text = "Missing Destination..." + StrFolder
            Dim objWriter As New System.IO.StreamWriter(AppExePath + "LOG\" + strLogFileName + ".txt", True)
            objWriter.WriteLine(Now() + vbTab + "Missing Destination..." + StrFolder)
            objWriter.WriteLine(Now() & vbTab & lblTime.Text)
            objWriter.Close()
            lblFTP.Text = ""
            System.Windows.Forms.Application.DoEvents()
        End If
        ' Runs after the loop, including on the empty-destination path, so each call that got past
        ' the file listing appends either an abort line or a Done line to the log file.
        If bolStop = True Then
            rtxLog.Text = "User Abort......" + StrFolder
            Dim objWriter As New System.IO.StreamWriter(AppExePath + "LOG\" + strLogFileName + ".txt", True)
            objWriter.WriteLine(Now() + vbTab + "User Abort......" + StrFolder)
            lblFTP.Text = "User Abort"
            objWriter.Close()
            System.Windows.Forms.Application.DoEvents()
            ' An aborted run returns False, whatever happened to the files processed before it.
            Return False
        Else
            rtxLog.Text = "Done......" + StrFolder
            Dim objWriter As New System.IO.StreamWriter(AppExePath + "LOG\" + strLogFileName + ".txt", True)
            objWriter.WriteLine(Now() + vbTab + "Done......" + StrFolder)
            objWriter.WriteLine(Now() & vbTab & lblTime.Text)
            objWriter.Close()
            lblFTP.Text = ""
            System.Windows.Forms.Application.DoEvents()
            ' The label is cleared and repainted, then set to Ready and repainted again.
            lblFTP.Text = "Ready..."
            System.Windows.Forms.Application.DoEvents()
            ' Examples: file A copied and then file B in use gives False; A in use and then B
            ' copied gives True; if every file throws, bBreak stays False.
            Return bBreak
        End If
    End Function

End Class
