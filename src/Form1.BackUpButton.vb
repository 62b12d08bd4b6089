' Runs one complete backup pass when btnBU is clicked, walking up to twelve source slots on the
' form and handing each source path to a folder, FTP or SSH backup routine. Before the loop it
' persists the form through the four Write calls, reloads settings, and reads the email flag from
' the sixth line of Setting1.txt. Each slot supplies either the single path in its text box or,
' when its cN2 control is checked, every non-empty line of its txtDirN.txt file. After the loop it
' may email the error and run logs, then pauses. Unless bolStop is set, it then rewrites
' Setting.txt and ends the process.
Imports EncryptDecryptLibrary
Imports WinSCP
Imports System.IO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The backup calls below all run synchronously inside this one handler, one after another in
    ''' slot order, so the whole run happens on the thread that raised the Click event.
    ''' </summary>
    Private Sub btnBU_Click(sender As System.Object, e As System.EventArgs) Handles btnBU.Click
        ' grpP is made visible and given a fixed 999 by 428 size at the start of every run,
        ' whatever size it had before.
        grpP.Visible = True
        grpP.Height = 428
        grpP.Width = 999
        ' dtStartTime is a shared field set at click time. It is assigned before any settings are
        ' written, so it marks the start of the whole run, including the settings work.
        dtStartTime = Date.Now()
        ' The button stays disabled for the whole run. It is enabled again by Stop, or on the
        ' non-aborted path just before the program ends.
        btnBU.Enabled = False
        ' bolStop is cleared at the start. Otherwise a True left over from an earlier aborted run
        ' would send this run down the early-return path after the loop and label its email as a
        ' user abort.
        bolStop = False
        ' The four Write calls run before ReadSetting and before Setting1.txt is opened. Keep them
        ' ahead of those reads so that whatever they persist from the current form state is on
        ' disk when it is read back.
        WriteSetting()
        WriteOption()
        WriteDFolder()
        WriteFolder()
        ReadSetting()
        ' Precondition: Setting1.txt must exist under AppExePath. The reader is opened without an
        ' existence check, and this part of the handler is not inside a Try block.
        Dim srSetting As New StreamReader(AppExePath & "Setting1.txt")
        ' The first five lines are read and discarded. Only the sixth line matters here, so the
        ' email flag must stay in that position in the Setting1.txt layout.
        srSetting.ReadLine()
        srSetting.ReadLine()
        srSetting.ReadLine()
        srSetting.ReadLine()
        srSetting.ReadLine()
        ' str1 holds the sixth line. ReadLine returns Nothing when the file has fewer than six
        ' lines.
        Dim str1 As String = srSetting.ReadLine()
        ' Under the default Option Compare Binary the comparison is exact and case-sensitive.
        ' "True" enables email, while "true", " True", an empty line or Nothing from a short file
        ' all leave BolEmail False.
        If str1 = "True" Then
            BolEmail = True
        Else
            BolEmail = False
        End If
        ' The reader is closed right away, so Setting1.txt is not held open during the long backup
        ' loop that follows.
        srSetting.Close()
        ' intFullCount is zeroed at the start of each run so that a total from an earlier click
        ' does not carry into this one.
        intFullCount = 0
        Dim start As DateTime = DateTime.Now
        ' bCopied receives the Boolean returned by whichever backup routine handled the current
        ' path. It is overwritten by each call, and in the list paths it is reset to False before
        ' each attempt.
        Dim bCopied As Boolean = False
        ' Each pass handles one slot, because exactly one of the twelve If intDirV = N blocks
        ' matches per iteration. Slots run strictly from 1 to 12, and the first slot with an empty
        ' text box ends the whole loop through Exit For, so a filled slot after an empty one is
        ' never backed up. Example: slots 1 and 3 filled and slot 2 empty gives a backup of slot 1
        ' only.
        For intDirV As Integer = 1 To 12
            ' bolDChkAll and strName1 are declared inside the loop body, so they start as False
            ' and "" for every slot. One slot's options therefore never leak into the next.
            Dim bolDChkAll As Boolean = False
            Dim strDir, strName1 As String
            strDir = ""
            strName1 = ""
            ' Slot 1 reads its own controls: txtDir1 holds the path, c10, c11 and c12 are its
            ' three Checked controls, and txtDir100 holds its name. Every later slot follows the
            ' same pattern, with the slot number N in cN0, cN1, cN2, txtDirN and txtDirN00.
            If intDirV = 1 Then
                strDir = txtDir1.Text
                ' An empty path skips this slot and every slot after it. The test compares the
                ' text exactly, so a path made only of spaces counts as filled and is passed on.
                If strDir <> "" Then
                    ' When c10 is checked, bolDChkAll becomes True and strName1 stays "", so
                    ' BackUptoFolder and FTPBackUP receive an empty name. When c10 is unchecked,
                    ' the text of txtDir100 becomes strName1 and bolDChkAll stays False.
                    If c10.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir100.Text
                    End If
                    ' With c12 checked, the single path in txtDir1 is not backed up; each line of
                    ' txtDir1.txt becomes its own source path instead. The strName1 and bolDChkAll
                    ' chosen above apply equally to every line, and txtDir1 must still be
                    ' non-empty to reach this point.
                    If c12.Checked = True Then
                        ' The list file is looked up next to the executable and is named after the
                        ' slot's text box, here txtDir1.txt. If it is missing, an error line is
                        ' appended instead and the slot produces no backup.
                        If System.IO.File.Exists(AppExePath & "txtDir1.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir1.txt")
                            ' The whole list is read at once and the reader is closed before any
                            ' backup runs, so the list file is not held open during transfers.
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            ' Split on vbNewLine breaks only on the two-character CR LF sequence.
                            ' Example: "D:\a" & vbCrLf & vbCrLf & "D:\b" & vbCrLf gives four
                            ' elements, "D:\a", "", "D:\b" and "". The two empty ones are skipped
                            ' below, so two backups run. A file with bare LF endings stays one
                            ' element, and its whole text is used as a single path.
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    ' bCopied is reset before every line so that the result for
                                    ' the previous line is never read as this line's result.
                                    bCopied = False
                                    ' Blank lines are skipped, including the empty element
                                    ' produced by a trailing line break.
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        ' Routing rule shared by every slot: if cN1 is checked,
                                        ' the path goes to BackUptoFolder together with strName1.
                                        ' Otherwise chkFileMask and whether COUSASSH is empty pick
                                        ' one of four routines, so the remote route depends only
                                        ' on those two settings and not on the slot.
                                        If c11.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            ' The four remote cases cover every combination. Mask
                                            ' on and COUSASSH empty goes to FTPFMBackUP. Mask on
                                            ' and COUSASSH set goes to SSHFMBackUP. Mask off and
                                            ' COUSASSH set goes to SSHBackUp. Mask off and
                                            ' COUSASSH empty falls through to FTPBackUP. VB's And
                                            ' evaluates both operands, which only matters if an
                                            ' operand had side effects; here both are plain reads.
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                ' FTPFMBackUP takes bolDChkAll first and the path
                                                ' second, the reverse of FTPBackUP, and receives no
                                                ' strName1. Keep each call's argument order when
                                                ' editing any of the twelve copies.
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            ' The error log is opened in append mode, so
                            ' LOG\err<strLogFileName>.txt is created on first use and grows across
                            ' slots. The LOG folder must already exist under AppExePath, or the
                            ' StreamWriter constructor throws DirectoryNotFoundException.
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            ' Each line is tab-separated: "Error:", the current time, and then the
                            ' slot's text-box path followed by the message. The text-box path
                            ' appears because strDir has not yet been replaced by a list entry.
                            ' Example: "Error: ", tab, the time, tab, "D:\Data No Filter Option
                            ' Data".
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If
                    Else
                        ' Single-path case: the text-box path itself is backed up once, routed
                        ' exactly like the list entries above.
                        bCopied = False
                        If c11.Checked = True Then
                            ' BackUptoFolder gets the path and either txtDir100's text or "" when
                            ' c10 is checked. bolDChkAll is not passed to it, so on this route c10
                            ' has an effect only through the empty name.
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                ' Default route, reached when chkFileMask is unchecked and
                                ' COUSASSH is empty. It is the only remote route that receives
                                ' strName1.
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If
                    End If
                Else
                    ' Exit For leaves the loop over intDirV at once, skipping all remaining slots,
                    ' and execution continues at the email step. bolStop is untouched, so the run
                    ' is not treated as aborted.
                    Exit For
                End If
            End If
            ' Slot 2 uses txtDir2, c20, c21, c22, txtDir200 and txtDir2.txt. Its logic matches
            ' slot 1 line for line, so any change to the routing has to be repeated in all twelve
            ' blocks to keep the slots consistent.
            If intDirV = 2 Then
                strDir = txtDir2.Text
                If strDir <> "" Then
                    If c20.Checked = True Then
                        bolDChkAll = True
                    Else
                        ' txtDir200 is read only when c20 is unchecked. Its text is not trimmed,
                        ' so any surrounding spaces reach the backup routines exactly as typed.
                        strName1 = txtDir200.Text
                    End If
                    If c22.Checked = True Then
                        ' Example for slot 2: with c22 checked and txtDir2.txt holding three
                        ' non-empty lines, the routing below runs three times. Each run gets
                        ' strName1 from txtDir200, or "" if c20 is checked.
                        If System.IO.File.Exists(AppExePath & "txtDir2.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir2.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        ' c21 is tested once per list line, but the control stays
                                        ' the same throughout the loop. So either every line of
                                        ' txtDir2.txt goes to BackUptoFolder or none does.
                                        If c21.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If

                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            ' A missing txtDir2.txt is logged with txtDir2's own text as the path,
                            ' which shows in the log which slot's list file was absent.
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c21.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else

                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If

                    End If
                Else
                    ' An empty slot 2 ends the run after slot 1, even if slots 3 to 12 hold paths.
                    Exit For
                End If
            End If
            ' Slot 3 maps to txtDir3, c30, c31, c32, txtDir300 and txtDir3.txt.
            If intDirV = 3 Then
                strDir = txtDir3.Text
                If strDir <> "" Then
                    If c30.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir300.Text
                    End If
                    If c32.Checked = True Then
                        ' File.Exists checks only that the file is present. An empty txtDir3.txt
                        ' still counts as found and yields one empty element, which is skipped, so
                        ' it produces neither a backup nor an error line.
                        If System.IO.File.Exists(AppExePath & "txtDir3.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir3.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c31.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                ' Worked case for slot 3 with c31 unchecked,
                                                ' chkFileMask checked and COUSASSH empty: each list
                                                ' line goes to FTPFMBackUP(bolDChkAll, line), so
                                                ' txtDir300's name is not used on this route.
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c31.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If


                    End If
                Else
                    ' Exit For here leaves slots 4 to 12 unprocessed whenever txtDir3 is empty.
                    Exit For
                End If
            End If
            ' Slot 4 maps to txtDir4, c40, c41, c42, txtDir400 and txtDir4.txt.
            If intDirV = 4 Then
                strDir = txtDir4.Text
                If strDir <> "" Then
                    If c40.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir400.Text
                    End If
                    ' c42 decides between the single path in txtDir4 and the list in txtDir4.txt.
                    ' The file is read only when c42 is checked, so an old txtDir4.txt left on
                    ' disk is ignored otherwise.
                    If c42.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir4.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir4.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c41.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c41.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                ' Case with chkFileMask unchecked and COUSASSH non-empty:
                                ' SSHBackUp receives bolDChkAll and the text-box path. Like
                                ' SSHFMBackUP, it does not receive strName1.
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If
                    End If
                Else
                    Exit For
                End If
            End If
            ' Slot 5 maps to txtDir5, c50, c51, c52, txtDir500 and txtDir5.txt.
            If intDirV = 5 Then
                strDir = txtDir5.Text
                If strDir <> "" Then
                    If c50.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir500.Text
                    End If
                    ' With c52 checked, txtDir5 must still be non-empty to reach this point, even
                    ' though its value is then replaced by each list line.
                    If c52.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir5.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir5.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c51.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                ' Example with chkFileMask checked and COUSASSH
                                                ' non-empty: a line "E:\logs" from txtDir5.txt
                                                ' becomes SSHFMBackUP(False, "E:\logs") when c50 is
                                                ' unchecked, or SSHFMBackUP(True, "E:\logs") when
                                                ' c50 is checked.
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c51.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If

                    End If
                Else
                    Exit For
                End If
            End If
            ' Slot 6 maps to txtDir6, c60, c61, c62, txtDir600 and txtDir6.txt.
            If intDirV = 6 Then
                strDir = txtDir6.Text
                If strDir <> "" Then
                    If c60.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir600.Text
                    End If
                    If c62.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir6.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir6.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            ' Each list line in slot 6 is passed on unchanged, with no trimming,
                            ' so a line with trailing spaces becomes a path that includes those
                            ' spaces.
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c61.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If
                    Else
                        If c61.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If
                    End If
                Else
                    ' An empty txtDir6 means slots 7 to 12 are skipped for this run.
                    Exit For
                End If
            End If
            ' Slot 7 maps to txtDir7, c70, c71, c72, txtDir700 and txtDir7.txt.
            If intDirV = 7 Then
                strDir = txtDir7.Text
                If strDir <> "" Then
                    If c70.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir700.Text
                    End If
                    If c72.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir7.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir7.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        ' Example for slot 7 with c71 checked: every non-empty
                                        ' line of txtDir7.txt goes to BackUptoFolder(line, name).
                                        ' The name is txtDir700's text, or "" when c70 is checked,
                                        ' and chkFileMask and COUSASSH are not consulted.
                                        If c71.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                ' A missing list file only adds a log line; it does not end the
                                ' loop. Slot 8 is still processed, because only an empty text box
                                ' stops the loop.
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c71.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If

                        End If

                    End If
                Else
                    Exit For
                End If
            End If
            ' Slot 8 maps to txtDir8, c80, c81, c82, txtDir800 and txtDir8.txt.
            If intDirV = 8 Then
                strDir = txtDir8.Text
                If strDir <> "" Then
                    If c80.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir800.Text
                    End If
                    If c82.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir8.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir8.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c81.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                ' The fallback to FTPBackUP passes the path, then
                                                ' bolDChkAll, then strName1. With c80 checked that
                                                ' call becomes (line, True, "").
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c81.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If

                        End If

                    End If
                Else
                    Exit For

                End If
            End If
            ' Slot 9 maps to txtDir9, c90, c91, c92, txtDir900 and txtDir9.txt.
            If intDirV = 9 Then
                strDir = txtDir9.Text
                If strDir <> "" Then
                    If c90.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir900.Text
                    End If
                    If c92.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir9.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir9.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        ' With c91 checked, the folder route takes every list line
                                        ' of slot 9 regardless of chkFileMask and COUSASSH.
                                        If c91.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c91.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If

                    End If
                Else
                    Exit For
                End If
            End If
            ' Slot 10 maps to txtDir10, c100, c101, c102, txtDir1000 and txtDir10.txt. The slot
            ' number is followed by 0, 1, 2 or 00, so slot 1's c10 and slot 10's c100 are
            ' different controls.
            If intDirV = 10 Then
                strDir = txtDir10.Text
                If strDir <> "" Then
                    If c100.Checked = True Then
                        bolDChkAll = True
                    Else
                        ' txtDir1000 is slot 10's name field; the pattern appends 00 to the slot
                        ' number, giving txtDir1000 rather than a thousandth slot.
                        strName1 = txtDir1000.Text
                    End If
                    If c102.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir10.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir10.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c101.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c101.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If
                    End If
                Else
                    Exit For
                End If
            End If
            ' Slot 11 maps to txtDir11, c110, c111, c112, txtDir1100 and txtDir11.txt.
            If intDirV = 11 Then
                strDir = txtDir11.Text
                If strDir <> "" Then
                    If c110.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir1100.Text
                    End If
                    If c112.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir11.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir11.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c111.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If
                                    End If
                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c111.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If
                    End If
                Else
                    Exit For

                End If
            End If
            ' Slot 12 maps to txtDir12, c120, c121, c122, txtDir1200 and txtDir12.txt. It is the
            ' last slot, so after it the For ends normally.
            If intDirV = 12 Then
                strDir = txtDir12.Text
                If strDir <> "" Then
                    If c120.Checked = True Then
                        bolDChkAll = True
                    Else
                        strName1 = txtDir1200.Text
                    End If
                    If c122.Checked = True Then
                        If System.IO.File.Exists(AppExePath & "txtDir12.txt") Then
                            Dim stReader As StreamReader = New StreamReader(AppExePath & "txtDir12.txt")
                            Dim txtString As String = stReader.ReadToEnd()
                            stReader.Close()
                            Dim arrString() As String
                            arrString = Split(txtString, vbNewLine)
                            If arrString.Length > 0 Then
                                For t = 0 To arrString.Length - 1
                                    bCopied = False
                                    If arrString(t) <> "" Then
                                        strDir = arrString(t)
                                        If c121.Checked = True Then
                                            bCopied = BackUptoFolder(strDir, strName1)
                                        Else
                                            ' chkFileMask and COUSASSH are read again for each
                                            ' list line, but nothing in this handler changes them
                                            ' during the loop. So every line in a run takes the
                                            ' same remote route.
                                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                                bCopied = SSHBackUp(bolDChkAll, strDir)
                                            Else
                                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                                            End If
                                        End If

                                    End If

                                Next
                            Else
                                Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                                sr.Close()
                            End If
                        Else
                            Dim sr As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            sr.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strDir & " No Filter Option Data")
                            sr.Close()
                        End If

                    Else
                        bCopied = False
                        If c121.Checked = True Then
                            bCopied = BackUptoFolder(strDir, strName1)
                        Else
                            If chkFileMask.Checked = True And COUSASSH = "" Then 'FTP Backup   CUSTAWS &  FM
                                bCopied = FTPFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then ' CUSTSSH & FM
                                bCopied = SSHFMBackUP(bolDChkAll, strDir)
                            ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then ' CUSTSSH - FM
                                bCopied = SSHBackUp(bolDChkAll, strDir)
                            Else
                                bCopied = FTPBackUP(strDir, bolDChkAll, strName1)
                            End If
                        End If

                    End If
                Else
                    ' Exit For on the last slot has the same effect as the loop finishing.
                    Exit For
                End If
            End If
        Next
        ' Everything from here to the Catch is wrapped so that a failure while reading the logs or
        ' in EmailStatus is discarded. The handler then still reaches the pause, the stop check
        ' and the settings rewrite.
        Try
            ' BolEmail comes only from the sixth line of Setting1.txt, read at the start of this
            ' handler.
            If BolEmail = True Then
                lblFTP.Text = "Emailing..."
                Dim strErr As String
                Dim strLog As String
                ' strErr defaults to a timestamped "No Error:" text and is replaced by the full
                ' error log when that file exists. Because the log is opened in append mode, it
                ' can also hold entries from earlier runs that used the same strLogFileName.
                strErr = "No Error: " & DateTime.Now()
                If System.IO.File.Exists(AppExePath & "LOG\err" & strLogFileName & ".txt") Then
                    Dim sr As New StreamReader(AppExePath & "LOG\err" & strLogFileName & ".txt")
                    strErr = sr.ReadToEnd()
                    sr.Close()
                End If
                ' Priority for strLog: the run log's contents win, then "User Abort:" when bolStop
                ' is True, then "No Log:". Example: an aborted run that still wrote
                ' LOG\<strLogFileName>.txt emails that log text, without the abort marker.
                strLog = "No Log: " & DateTime.Now()
                If bolStop = True Then
                    strLog = "User Abort: " & DateTime.Now()
                End If
                If System.IO.File.Exists(AppExePath & "LOG\" & strLogFileName & ".txt") Then
                    Dim sr As New StreamReader(AppExePath & "LOG\" & strLogFileName & ".txt")
                    strLog = sr.ReadToEnd()
                    sr.Close()
                End If
                ' EmailStatus receives the error text first and the run log text second.
                EmailStatus(strErr, strLog)
            End If
        Catch ex As Exception
        End Try
        ' Blocks the current thread for 2000 ms before the handler either returns or ends the
        ' program. The pause happens whether or not email was sent.
        System.Threading.Thread.Sleep(2000)
        ' On abort the handler returns here. Setting.txt is not rewritten
        ' and the program keeps running. Only a run that was not aborted reaches the end of the
        ' program below.
        If bolStop = True Then
            Exit Sub
        End If
        btnBU.Enabled = True
        ' Setting.txt is opened without append, so its previous contents are replaced entirely by
        ' the values written below.
        Dim sw As New StreamWriter(AppExePath & "Setting.txt")
        ' One value per line, in this order: the save time, a fixed literal string, WELROTIAPort,
        ' WELROTIAUser, COUSAPWD, the chkAuto flag, and COUSASSH last. Any reader of Setting.txt
        ' depends on this order.
        sw.WriteLine(Date.Now())
        sw.WriteLine("ftp01.backupserver.example")
        sw.WriteLine(WELROTIAPort)
        sw.WriteLine(WELROTIAUser)
        sw.WriteLine(COUSAPWD)
        ' chkAuto is written as the exact words "True" or "False", the same spelling the
        ' sixth-line check on Setting1.txt compares against.
        If chkAuto.Checked Then
            sw.WriteLine("True")
        Else
            sw.WriteLine("False")
        End If
        ' Write, not WriteLine, so COUSASSH ends the file without a trailing line break. When
        ' COUSASSH is empty, a reader calling ReadLine seven times gets Nothing rather than "" for
        ' the seventh value.
        sw.Write(COUSASSH)
        ' Closing flushes the buffered text to disk. It must happen before End, which stops the
        ' program immediately and runs no further code in this handler.
        sw.Close()
        End
    End Sub
End Class
