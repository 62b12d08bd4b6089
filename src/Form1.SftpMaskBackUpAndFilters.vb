' Backs up a local folder over SFTP using WinSCP, keeps per-folder filter list files in step with
' their check boxes, and shows upload progress on the form. SSHFMBackUP logs a header and builds a
' date file mask. It then creates any missing remote folders that mirror the local path, uploads,
' and logs the result. During the upload, SessionFileTransferProgress updates the status labels
' through the shared _lastFileName. strFileMaskDate is shared with chkFileMask_CheckedChanged: a
' run with chkFileMask checked overwrites it, and unchecking the box shows that stored date again.
Imports System.IO
Imports EncryptDecryptLibrary
Imports WinSCP

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name of the file reported on the previous progress event. It starts as Nothing and, being
    ''' Shared, is one value for every Form1 instance.
    ''' </summary>
    Dim Shared _lastFileName As String

    'Required by the Windows Form Designer


    '*************************************************  Folder Backup to SFTP ***********************************************
    Public Function SSHFMBackUP(ByVal chkOpt As Boolean, ByVal StrFolder As String) As Boolean

        '*********************************** Initialize ********************************
        lblFTP.Text = "Scanning Folders and Files......" & StrFolder
        ' Lets the label repaint before the blocking log and network work starts.
        Application.DoEvents()
        Dim sw As StreamWriter

        ' The header, the error and the done lines all go under AppExePath & "LOG\".
        sw = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)

        ' Each run appends a blank line and then a header, so runs in the same log file stay
        ' visually separate.
        sw.WriteLine("")
        sw.WriteLine(DateTime.Now & vbTab & "File Mask Date: " & txtDate.Text)
        sw.Close()
        Application.DoEvents()

        Dim strRemoteDir As String = ""

        ' Setup session options
        Dim sessionOptions As New WinSCP.SessionOptions()
        With sessionOptions
            .Protocol = WinSCP.Protocol.Sftp
            .FtpMode = WinSCP.FtpMode.Passive
            .HostName = WELROTIAServer
            .PortNumber = WELROTIAPort
            .UserName = WELROTIAUser
            .Password = WELROTIAPassword
            ' session.Open checks the server's host key against this fingerprint and fails the
            ' connection if they differ.
            .SshHostKeyFingerprint = COUSASSH
        End With
        ' New entries are prepended, so the newest folder appears at the top of the log box.
        rtxLog.Text = "SFTP-FM: " & StrFolder & vbNewLine & vbNewLine & rtxLog.Text
        Application.DoEvents()
        ' The Using block disposes the session even when an exception leaves the block. The Try
        ' has only a Finally, so failures from Open, CType or CreateDirectory propagate to the
        ' caller, and the "Done" lines are not written.
        Using session As New WinSCP.Session
            Dim transferResult As TransferOperationResult
            Dim ssw As IO.StreamWriter

            Try
                ' The handler is attached before Open so that every transfer in this session
                ' reports progress.
                AddHandler session.FileTransferProgress, AddressOf SessionFileTransferProgress

                ' Connect
                session.Open(sessionOptions)
                lblFTP.Text = "SFTP FM Session Started"

                Application.DoEvents()
                Dim transferOptions As New WinSCP.TransferOptions()
                ' Automatic mode lets WinSCP choose text or binary transfer per file.
                transferOptions.TransferMode = WinSCP.TransferMode.Automatic


                ' With the box checked, the date is taken from txtDate. For example, 5 March 2024
                ' gives "2024-3-5", with no zero padding, and the mask "*>=2024-3-5" selects files
                ' modified on or after that date.
                If chkFileMask.Checked Then
                    Dim dtTempDate As DateTime
                    ' Parsing uses the current culture. Text that does not parse throws here and
                    ' ends the method.
                    dtTempDate = CType(txtDate.Text, DateTime)
                    Dim strYear, strmonth, strDay As String
                    strYear = dtTempDate.Year.ToString
                    strmonth = dtTempDate.Month.ToString
                    strDay = dtTempDate.Day.ToString
                    ' This overwrites the shared date, which chkFileMask_CheckedChanged later puts
                    ' back into txtDate.
                    strFileMaskDate = strYear & "-" & strmonth & "-" & strDay

                    transferOptions.FileMask = "*>=" & strFileMaskDate
                Else
                    ' take the orginal file Mask
                    transferOptions.FileMask = "*>=" & strFileMaskDate
                End If

                '*********************************** Upload Files ********************************
                strRemoteDir = StrFolder
                strRemoteDir = Replace(strRemoteDir, "\", "/")

                ' Dropping the drive letter and colon, where the path has one, makes a local
                ' folder C:\Data\Work the remote path /Data/Work. The remote tree mirrors the
                ' local path without the drive.
                strRemoteDir = RemoveDrive(strRemoteDir)
                Dim StrArray() As String
                ' For the remote path "/Data/Work", Split gives {"", "Data", "Work"}, so index 0
                ' is the empty part before the leading slash.
                StrArray = Split(strRemoteDir, "/")
                Dim strTempDir As String
                strTempDir = ""
                Dim inti As Integer
                ' Three or more parts means at least two folder levels, which are checked and
                ' created one level at a time.
                If StrArray.Length > 2 Then
                    For inti = 1 To StrArray.Length - 1
                        Try
                            ' Once the full target path can be listed, no further levels need
                            ' checking.
                            session.ListDirectory(strRemoteDir)
                            Exit For
                        Catch
                            Try
                                If inti > 1 Then
                                    ' strTempDir holds the levels already confirmed, each followed
                                    ' by "/". On the first pass it is empty, so both branches list
                                    ' the same "/Data".
                                    session.ListDirectory("/" & strTempDir & StrArray(inti))

                                    strTempDir = strTempDir & StrArray(inti) & "/"
                                Else
                                    session.ListDirectory("/" & StrArray(inti))
                                    strTempDir = strTempDir & StrArray(inti) & "/"
                                End If
                            Catch
                                Try
                                    ' A second listing attempt is made before the level is treated
                                    ' as missing.
                                    session.ListDirectory("/" & strTempDir & StrArray(inti))
                                    strTempDir = strTempDir & StrArray(inti) & "/"
                                Catch
                                    strTempDir = strTempDir & StrArray(inti) & "/"

                                    ' Example: with nothing on the server, pass 1 creates "/Data/"
                                    ' and pass 2 creates "/Data/Work/".
                                    session.CreateDirectory("/" & strTempDir)
                                End Try

                            End Try
                        End Try
                    Next
                Else
                    ' A single-level path such as "/Data" is listed, and created only if listing
                    ' fails.
                    Try
                        session.ListDirectory(strRemoteDir)
                    Catch
                        session.CreateDirectory(strRemoteDir)
                    End Try
                End If




                Try
                    ' Passing False keeps the local files after upload. Check throws if any file
                    ' failed, so True is returned only when every transfer succeeded.
                    transferResult = session.PutFiles(StrFolder, strRemoteDir, False, transferOptions)
                    transferResult.Check()
                    SSHFMBackUP = True
                Catch ex As Exception
                    ' Failures go to a separate log whose name is the normal log name prefixed
                    ' with "err".
                    ssw = New StreamWriter(AppExePath & "LOG\" & "err" & strLogFileName & ".txt", True)
                    ssw.WriteLine("Error " & vbTab & DateTime.Now & vbTab & ex.Message)
                    ssw.Close()
                    SSHFMBackUP = False
                End Try
                session.Close()
            Finally

            End Try

        End Using

        lblFTP.Text = "SFTP Session Closed"
        Application.DoEvents()
        Dim s1 As New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
        rtxLog.Text = "Done......" & StrFolder
        s1.WriteLine(DateTime.Now & vbTab & "Done......" & StrFolder)
        ' lblTime holds the last elapsed time written by the progress handler.
        s1.WriteLine(DateTime.Now & vbTab & lblTime.Text)

        s1.Close()

    End Function
    ''' <summary>
    ''' Keeps "&lt;list&gt;.txt" under AppExePath in step with a filter check box, using
    ''' "&lt;list&gt;OLD.txt" as a backup. Checking restores the backup and opens the editor;
    ''' unchecking moves the list into the backup.
    ''' </summary>
    Private Sub Filterchanged(strListName As String, strText As String, chkMode As Boolean)
        ' Nothing happens while bolFormLoad is not True, or when the folder box is empty.
        If bolFormLoad = True And strText <> "" Then

            Dim OldFile As String
            OldFile = strListName & "OLD"

            If chkMode Then
                Dim frm As Form3
                If System.IO.File.Exists(AppExePath & OldFile & ".txt") Then
                    ' A list saved by an earlier uncheck is restored before the editor opens,
                    ' replacing any current file.
                    System.IO.File.Copy(AppExePath & OldFile & ".txt", AppExePath & strListName & ".txt", True)
                End If
                frm = New Form3
                frm.strListName = strListName
                frm.strDIR = strText
                ' The dialog is modal, so the backup is deleted only after editing ends.
                frm.ShowDialog()
                If System.IO.File.Exists(AppExePath & OldFile & ".txt") Then
                    System.IO.File.Delete(AppExePath & OldFile & ".txt")
                End If
            Else
                If System.IO.File.Exists(AppExePath & strListName & ".txt") Then
                    ' The list is copied and then deleted, so it can come back on the next check.
                    System.IO.File.Copy(AppExePath & strListName & ".txt", AppExePath & OldFile & ".txt", True)
                    System.IO.File.Delete(AppExePath & strListName & ".txt")
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Each of these handlers passes its folder box's list name, text and checked state to
    ''' Filterchanged.
    ''' </summary>
    Private Sub c12_CheckedChanged(sender As Object, e As EventArgs) Handles c12.CheckedChanged
        Filterchanged("txtDir1", txtDir1.Text, c12.Checked)
    End Sub

    Private Sub c22_CheckedChanged(sender As Object, e As EventArgs) Handles c22.CheckedChanged
        Filterchanged("txtDir2", txtDir2.Text, c22.Checked)

    End Sub

    Private Sub c32_CheckedChanged(sender As Object, e As EventArgs) Handles c32.CheckedChanged
        Filterchanged("txtDir3", txtDir3.Text, c32.Checked)

    End Sub

    Private Sub c42_CheckedChanged(sender As Object, e As EventArgs) Handles c42.CheckedChanged
        Filterchanged("txtDir4", txtDir4.Text, c42.Checked)

    End Sub

    Private Sub c52_CheckedChanged(sender As Object, e As EventArgs) Handles c52.CheckedChanged
        Filterchanged("txtDir5", txtDir5.Text, c52.Checked)

    End Sub

    Private Sub c62_CheckedChanged(sender As Object, e As EventArgs) Handles c62.CheckedChanged
        Filterchanged("txtDir6", txtDir6.Text, c62.Checked)

    End Sub

    Private Sub c72_CheckedChanged(sender As Object, e As EventArgs) Handles c72.CheckedChanged
        Filterchanged("txtDir7", txtDir7.Text, c72.Checked)

    End Sub

    Private Sub c82_CheckedChanged(sender As Object, e As EventArgs) Handles c82.CheckedChanged
        Filterchanged("txtDir8", txtDir8.Text, c82.Checked)

    End Sub

    Private Sub c92_CheckedChanged(sender As Object, e As EventArgs) Handles c92.CheckedChanged
        Filterchanged("txtDir9", txtDir9.Text, c92.Checked)

    End Sub

    Private Sub c102_CheckedChanged(sender As Object, e As EventArgs) Handles c102.CheckedChanged
        Filterchanged("txtDir10", txtDir10.Text, c102.Checked)

    End Sub

    Private Sub c112_CheckedChanged(sender As Object, e As EventArgs) Handles c112.CheckedChanged
        Filterchanged("txtDir11", txtDir11.Text, c112.Checked)

    End Sub

    Private Sub c122_CheckedChanged(sender As Object, e As EventArgs) Handles c122.CheckedChanged
        Filterchanged("txtDir12", txtDir12.Text, c122.Checked)

    End Sub

    ''' <summary>
    ''' Handles WinSCP progress events. arrStr is split from the previously reported file name, so
    ''' the label shows that name's last path segment with the current file's progress.
    ''' </summary>
    Private Sub SessionFileTransferProgress( _
   ByVal sender As Object, ByVal e As WinSCP.FileTransferProgressEventArgs)
        ' New file

        Dim arrStr As String()
        Dim tspan As TimeSpan
        arrStr = Nothing
        Try
            ' Converts forward slashes to backslashes so that one Split separates the segments of
            ' both local and remote paths.
            _lastFileName = Replace(_lastFileName, "/", "\")
            arrStr = Split(_lastFileName, "\")
        Catch
            _lastFileName = ""
        End Try

        ' Runs only when the file name changed since the last event.
        If _lastFileName IsNot Nothing AndAlso _lastFileName <> e.FileName Then

            tspan = Date.Now - dtStartTime
            ' The span's Hours, Minutes and Seconds parts are each padded to two digits; 1 h 5 min
            ' 7 s shows "Elapsed: 01 Hours 05 Minutes 07 Seconds".
            lblTime.Text = "Elapsed: " & tspan.Hours.ToString("00") & " Hours " & tspan.Minutes.ToString("00") & " Minutes " & tspan.Seconds.ToString("00") & " Seconds "
            If arrStr.Length > 0 Then
                lblStat.Text = arrStr(arrStr.Length - 1)
            End If

            Application.DoEvents()
        Else
            lblStat.Text = ""
        End If

        ' Print progress

        If arrStr.Length > 0 Then
            ' P0 formats the 0–1 FileProgress as a whole percent, so 0.5 shows as 50 percent.
            lblStat.Text = String.Format("{0}({1:P0})", arrStr(arrStr.Length - 1), e.FileProgress)
        End If

        ' Stored for comparison on the next event.
        _lastFileName = e.FileName

    End Sub

    ''' <summary>
    ''' Returns True when the file cannot be opened for exclusive read/write. Any failure counts,
    ''' including a missing file. With chkNoCheck unchecked, no test is made and it returns False.
    ''' </summary>
    Private Function FileInUse(ByVal sFile As String) As Boolean

        If chkNoCheck.Checked = False Then
            Return False

        Else
            Dim b As Boolean = False
            Try
                ' FileShare.None makes the open fail if another process holds the file.
                Using f As New FileStream(sFile, FileMode.Open, _
                        FileAccess.ReadWrite, FileShare.None)

                    b = False
                End Using
            Catch
                b = True
            End Try

            Return b

        End If
    End Function

    ''' <summary>
    ''' Only validates: non-empty text that does not convert to a date shows a message and returns
    ''' focus to the box. The parsed value is not kept.
    ''' </summary>
    Private Sub txtDate_Leave(sender As Object, e As EventArgs) Handles txtDate.Leave
        If txtDate.Text <> "" Then
            Dim d3 As DateTime
            Try
                d3 = CType(txtDate.Text, DateTime)

            Catch
                MsgBox("Use Full Date format, M/D/YYYY")
                txtDate.Select()
                Return
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Only a checked box lets the date be edited. Otherwise the stored mask date is shown
    ''' read-only, because that is the date the backup will use.
    ''' </summary>
    Private Sub chkFileMask_CheckedChanged(sender As Object, e As EventArgs) Handles chkFileMask.CheckedChanged
        If chkFileMask.Checked Then
            txtDate.ReadOnly = False
        Else
            txtDate.Text = strFileMaskDate
            txtDate.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Clearing the folder box unchecks its three options and clears txtDir100. Unchecking c12
    ''' reaches Filterchanged with empty text, which does nothing, so the list file is left as it
    ''' is.
    ''' </summary>
    Private Sub txtDir1_TextChanged(sender As Object, e As EventArgs) Handles txtDir1.TextChanged
        If txtDir1.Text = "" Then

            c12.Checked = False
            c10.Checked = False
            c11.Checked = False

            txtDir100.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Repeats the TextChanged reset for a box that was already empty when focus leaves.
    ''' </summary>
    Private Sub txtDir1_Leave(sender As Object, e As EventArgs) Handles txtDir1.Leave
        If txtDir1.Text = "" Then

            c12.Checked = False
            c10.Checked = False
            c11.Checked = False

            txtDir100.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Same reset as txtDir1, applied to the second folder's controls.
    ''' </summary>
    Private Sub txtDir2_TextChanged(sender As Object, e As EventArgs) Handles txtDir2.TextChanged
        If txtDir2.Text = "" Then

            c22.Checked = False
            c20.Checked = False
            c21.Checked = False

            txtDir200.Text = ""

        End If
    End Sub

    Private Sub txtDir2_Leave(sender As Object, e As EventArgs) Handles txtDir2.Leave
        If txtDir2.Text = "" Then

            c22.Checked = False
            c20.Checked = False
            c21.Checked = False

            txtDir200.Text = ""

        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Form disposal runs even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
