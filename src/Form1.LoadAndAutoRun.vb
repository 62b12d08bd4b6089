' Starts the program and, when the settings ask for it, runs an unattended backup. Load stops at
' once if another copy is running, reads the email settings from Setting1.txt and the transfer
' settings from Setting.txt in AppExePath, and fills class-level fields and form controls from
' them. With the auto-run flag set, it walks up to twelve source slots in order and hands each
' folder to BackUptoFolder or to one of the FTP and SSH backup methods. Those methods receive only
' a folder, an ignore flag and sometimes a destination, so any other values they need come from
' the fields set here before the loop. After the loop it can email the run's logs, rewrites
' Setting.txt with the current time as the next mask date, and ends the process.
Option Explicit On
Imports EncryptDecryptLibrary
Imports System.IO
Partial Public Class Form1
  Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ' Reset before reading, so only the email flag line in Setting1.txt can turn email on.
    BolEmail = False
    ' The trailing backslash lets every settings, filter and log file name be appended directly,
    ' as in AppExePath & "Setting.txt".
    AppExePath = Application.StartupPath & "\"
    Dim computerName As String = System.Net.Dns.GetHostName()
    ' On one fixed host name every file is read from and written to a fixed folder instead of the
    ' startup folder, so settings, filter lists and logs all move together.
    If computerName = "MAINPC" Then
      AppExePath = "C:\MINOLIX\"
    End If
    Dim existingProcesses() As Process
    ' The list includes this process itself, so a count above one means another copy with the same
    ' process name is running. End then stops this copy before any file is opened or written.
    existingProcesses = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName)
    If existingProcesses.Length > 1 Then End
    ' This single AES instance decrypts both password lines, the email one below and the transfer
    ' one read from Setting.txt.
    Dim s As New clsEncryptDecrypt(clsEncryptDecrypt.AlgorithmType.AESAlgorithm)

    ' READ EMAIL SETTING
    Dim reader As New StreamReader(AppExePath & "Setting1.txt")
    ' Setting1.txt is read line by line in a fixed order: server, port, user, encrypted password,
    ' reply address, email flag and strCO. The reader is opened outside any Try, so a missing file
    ' raises out of Load instead of reaching the message box further down.
    strSMTP = reader.ReadLine()
    ' The line is assigned through Visual Basic's implicit conversion to the field's type.
    intPort = reader.ReadLine()
    strUser = reader.ReadLine()
    Dim tempt As String = reader.ReadLine()

    ' Both password lines, here and in Setting.txt below, are decrypted with the same key, so
    ' Setting1.txt and Setting.txt must be encrypted with it.
    strEmailPWD = s.Decrypt(tempt, "ENCRYPTION_KEY_PLACEHOLDER")
    strReply = reader.ReadLine()
    tempt = reader.ReadLine()
    ' Any other line, including a missing one that ReadLine returns as Nothing, leaves email off,
    ' so the mail block after the run is skipped.
    If tempt = "True" Then
      BolEmail = True
    Else
      BolEmail = False
    End If
    ' strCO is shown later in the window title for both the FTP and the SFTP wording.
    strCO = reader.ReadLine()
    reader.Close()
    strLogFileName = ""
    Dim strYear As String = DateTime.Now.Year.ToString
    Dim strMonth As String = DateTime.Now.Month.ToString
    Dim strDay As String = DateTime.Now.Day.ToString
    Dim StrHour As String = DateTime.Now.Hour.ToString
    Dim strMM As String = DateTime.Now.Minute.ToString
    ' The parts are not zero-padded, so the name is 8 to 12 characters long: a four-digit year
    ' followed by four parts of one or two digits each. The error and activity logs, and the email
    ' after the run, all use this same name.
    strLogFileName = strYear & strMonth & strDay & StrHour & strMM
    ' Kept False until the auto-run line is read. If reading Setting.txt fails, the Catch leaves
    ' Load first, so the run only starts on a value taken from the file.
    bolAutoRun = False
    ' bolStop starts False. Only a True value by the end of the run skips the settings save at
    ' its end.
    bolStop = False
    ' bolFormLoad is False only while CheckFilterFiles runs here, and True for the rest of the
    ' program.
    bolFormLoad = False
    CheckFilterFiles()
    bolFormLoad = True
    Dim varX As DateTime
    Dim strDATE As String

    ' Setting.txt must hold, in this order: last-run time, server, port, user, encrypted password,
    ' auto-run flag and SSH value. The writer at the end of the run keeps this order.
    Dim reader2 As New StreamReader(AppExePath & "Setting.txt")
    ' The reader is opened before this Try, so only failures while reading and converting the
    ' lines reach the Catch below.
    Try
      ' The first line holds the time saved at the end of the previous run.
      strDATE = reader2.ReadLine()
      ' Only a date later than 1/1/1900 turns the mask on for the run. A missing line, or text
      ' that is no date, leaves it off.
      If IsDate(strDATE) AndAlso CDate(strDATE) > #1/1/1900# Then
        ' Uses the local clock. Example: with a valid saved date, a start on a Friday or Saturday
        ' turns the mask off and a start on any other day turns it on.
        If Date.Now.DayOfWeek = DayOfWeek.Friday Or Date.Now.DayOfWeek = DayOfWeek.Saturday Then
          chkFileMask.Checked = False
        Else
          chkFileMask.Checked = True
        End If
      Else
        chkFileMask.Checked = False
      End If
      Try
        ' CDate throws on text that is no date, and this inner Catch absorbs it, so a bad first
        ' line changes only the mask date and does not end the load.
        varX = CDate(strDATE)
        Dim strYear1 As String = varX.Year.ToString
        Dim strMonth1 As String = varX.Month.ToString
        Dim strDay1 As String = varX.Day.ToString
        ' The parts are not zero-padded: month 3 and day 5 give a string ending in "-3-5".
        strFileMaskDate = strYear1 & "-" & strMonth1 & "-" & strDay1
      Catch
        ' The same fallback value, year 1900, month 1, day 1, is also the lower bound the mask
        ' test above compares against.
        strFileMaskDate = "1900-1-1"
      End Try
      ' The second line is read and dropped; the server always takes the fixed value below, so
      ' editing that line in the file changes nothing.
      reader2.ReadLine()
      WELROTIAServer = "ftp01.backupserver.example"
      ' Port and user are taken as the third and fourth lines, unchanged.
      WELROTIAPort = reader2.ReadLine()
      WELROTIAUser = reader2.ReadLine()
      ' COUSAPWD keeps the encrypted text exactly as read, so the save at the end can write it
      ' back without encrypting again.
      COUSAPWD = reader2.ReadLine()
      ' The auto-run line is converted to Boolean here. Text that does not convert throws into the
      ' Catch below, which skips the whole run.
      bolAutoRun = reader2.ReadLine()
      ' If the date parse above failed, varX still holds its default value, and that is what the box
      ' shows.
      txtDate.Text = varX
      ' From here the checkbox, not bolAutoRun, decides the auto-run flag that the save at the end
      ' writes.
      chkAuto.Checked = bolAutoRun
      ' The decrypted password is kept apart from the encrypted copy and is never written back to
      ' the file.
      WELROTIAPassword = s.Decrypt(COUSAPWD, "ENCRYPTION_KEY_PLACEHOLDER")
      ' The last line is the SSH value. When the file ends after the auto-run flag, ReadLine
      ' returns Nothing.
      COUSASSH = reader2.ReadLine()
      reader2.Close()
    Catch
      WELROTIAServer = "ftp01.backupserver.example"
      MsgBox("Error Loading MINOLIX Program, missing Settings, etc")
      reader2.Close()
      Exit Sub
    End Try
    reader2.Close()

    ' READ WELROTIA BACKUP FOLDER

    If COUSASSH <> "" Then
      lblSSH.Visible = True
      Me.Text = "VelreVan SFTP - Cloud Backup for " & strCO
    Else
      lblSSH.Visible = False
      Me.Text = "VelreVan FTP - Cloud Backup for " & strCO
    End If

    ' These three reads run after the settings and title are set and before the form is shown.
    ReadFolder()
    ReadOption()
    ReadDFolder()
    ' Load runs before the form first appears. Show makes it visible now, because the auto run
    ' below keeps Load busy until the process ends.
    Me.Show()
    Me.BringToFront()
    ' Only a True auto-run line reaches this block. A manual start ends Load here and leaves the
    ' form open for the user.
    If bolAutoRun = True Then
      Dim bolBU As Boolean
      bolBU = False
      ' The log box colors change only for an automatic run.
      rtxLog.BackColor = Color.DarkBlue
      rtxLog.ForeColor = Color.White
      ' The backup button stays disabled while the run holds the UI thread.
      btnBU.Enabled = False
      ' dtStartTime holds the moment the automatic run began.
      dtStartTime = DateTime.Now
      Dim strSFolder As String
      Dim boIGNORE As Boolean
      Dim tmpD As String
      grpP.Visible = True
      ' grpP is shown and enlarged for the run.
      grpP.Height = 428
      grpP.Width = 999
      ' Slot N uses the source box txtDirN, the checkboxes cN0, cN1 and cN2, the destination box
      ' named txtDirN followed by 00, and the filter file txtDirN.txt. Slots run strictly in order
      ' from 1 to 12.
      For i As Integer = 1 To 12
        ' Reset for each slot, so one slot's ignore flag or destination never carries over into
        ' the next.
        boIGNORE = False
        strSFolder = ""
        tmpD = ""
        If i = 1 Then
          strSFolder = txtDir1.Text
          ' The first empty source ends the whole loop. Example: if txtDir3 is empty, slots 4 to
          ' 12 are skipped even when they are filled.
          If strSFolder = "" Then Exit For
          ' With c10 checked, boIGNORE is True and tmpD stays "", so the destination box is not
          ' read. Otherwise boIGNORE stays False and tmpD takes txtDir100.
          If c10.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir100.Text
          End If
          ' With c12 checked, the folders listed in txtDir1.txt replace txtDir1 as the sources for
          ' this slot.
          If c12.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir1.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir1.txt")
              ' Split on CR LF. Example: "A", CR LF, "B", CR LF gives three entries, A, B and an
              ' empty one that is skipped below. A file that uses LF alone is not split and
              ' becomes one entry.
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  ' Reset for each entry, so each entry's call stores its own result.
                  bolBU = False

                  ' Each non-empty entry becomes strSFolder in turn and gets its own backup call.
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    ' c11 is tested first, so BackUptoFolder is used whatever the mask and SSH
                    ' settings are.
                    If c11.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      ' Mask on with no SSH value calls FTPFMBackUP; mask on with an SSH value
                      ' calls SSHFMBackUP; mask off with an SSH value calls SSHBackUp; mask off
                      ' with no SSH value falls to FTPBackUP. Only FTPBackUP and BackUptoFolder
                      ' receive tmpD.
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                ' Appends to LOG\err plus strLogFileName, creating the file when it is absent,
                ' with a tab-separated line: the word Error, the time, then the slot's folder from
                ' txtDir1. The email after the run reads this file.
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              ' A missing filter file writes the same line and backs up nothing for this slot, and
              ' the loop goes on to slot 2.
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            ' Without a filter list, txtDir1 itself is the only source, and the same four-way
            ' choice as above picks the method.
            bolBU = False
            If c11.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If
        ElseIf i = 2 Then
          ' Slot 2 follows slot 1 step by step with txtDir2, c20, c21, c22, txtDir200 and
          ' txtDir2.txt.
          strSFolder = txtDir2.Text

          If strSFolder = "" Then Exit For
          If c20.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir200.Text
          End If
          ' With c22 checked the folders listed in txtDir2.txt are backed up instead of txtDir2.
          If c22.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir2.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir2.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    ' c21 sends every listed folder through BackUptoFolder with slot 2's
                    ' destination.
                    If c21.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)

                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              ' The message names txtDir2, since strSFolder still holds it when the filter file is
              ' missing.
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c21.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)

              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 3 Then
          ' Slot 3 runs only when slots 1 and 2 both had a source, and uses txtDir3, c30 to c32,
          ' txtDir300 and txtDir3.txt.
          strSFolder = txtDir3.Text
          If strSFolder = "" Then Exit For
          If c30.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir300.Text
          End If
          If c32.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir3.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir3.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c31.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)

                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If

                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            ' With c31 unchecked the mask and SSH settings pick one of the four network methods.
            If c31.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)

              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 4 Then
          ' Slot 4 uses txtDir4, c40 to c42, txtDir400 and txtDir4.txt.
          strSFolder = txtDir4.Text
          If strSFolder = "" Then Exit For
          ' c40 leaves tmpD empty, so BackUptoFolder or FTPBackUP then receives "" as the
          ' destination.
          If c40.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir400.Text
          End If
          If c42.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir4.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir4.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c41.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)

                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c41.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)

              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 5 Then
          ' Slot 5 uses txtDir5, c50 to c52, txtDir500 and txtDir5.txt.
          strSFolder = txtDir5.Text
          If strSFolder = "" Then Exit For
          If c50.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir500.Text
          End If
          If c52.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir5.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir5.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  ' Blank lines in txtDir5.txt, such as the one after a final line break, are
                  ' skipped.
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c51.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)

                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c51.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)

              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 6 Then
          ' Slot 6 uses txtDir6, c60 to c62, txtDir600 and txtDir6.txt.
          strSFolder = txtDir6.Text
          If strSFolder = "" Then Exit For
          If c60.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir600.Text
          End If
          If c62.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir6.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir6.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c61.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)

                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              ' Each missing filter file adds its own line to the same error log, so several slots
              ' can report in one run.
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c61.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)

              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 7 Then
          ' Slot 7 uses txtDir7, c70 to c72, txtDir700 and txtDir7.txt.
          strSFolder = txtDir7.Text
          If strSFolder = "" Then Exit For
          If c70.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir700.Text
          End If
          If c72.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir7.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir7.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c71.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c71.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 8 Then
          ' Slot 8 uses txtDir8, c80 to c82, txtDir800 and txtDir8.txt.
          strSFolder = txtDir8.Text
          If strSFolder = "" Then Exit For
          If c80.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir800.Text
          End If
          If c82.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir8.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir8.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c81.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c81.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 9 Then
          ' Slot 9 uses txtDir9, c90 to c92, txtDir900 and txtDir9.txt.
          strSFolder = txtDir9.Text
          If strSFolder = "" Then Exit For
          If c90.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir900.Text
          End If
          If c92.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir9.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir9.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c91.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c91.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 10 Then
          ' Slot 10 uses txtDir10, c100 to c102 and txtDir10.txt. Its destination box is
          ' txtDir1000, the slot number followed by 00.
          strSFolder = txtDir10.Text
          If strSFolder = "" Then Exit For
          If c100.Checked = True Then
            boIGNORE = True
          Else
            ' The destination name is built the same way as in earlier slots: 10 followed by 00
            ' gives txtDir1000.
            tmpD = txtDir1000.Text
          End If
          If c102.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir10.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir10.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c101.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c101.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If
        ElseIf i = 11 Then
          ' Slot 11 uses txtDir11, c110 to c112, txtDir1100 and txtDir11.txt.
          strSFolder = txtDir11.Text
          If strSFolder = "" Then Exit For
          If c110.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir1100.Text
          End If
          If c112.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir11.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir11.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c111.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c111.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If

        ElseIf i = 12 Then
          ' Slot 12 is the last; it uses txtDir12, c120 to c122, txtDir1200 and txtDir12.txt.
          strSFolder = txtDir12.Text
          If strSFolder = "" Then Exit For
          If c120.Checked = True Then
            boIGNORE = True
          Else
            tmpD = txtDir1200.Text
          End If
          If c122.Checked = True Then
            ' READ Filter Folder
            If File.Exists(AppExePath & "txtDir12.txt") Then
              Dim filterReader As New StreamReader(AppExePath & "txtDir12.txt")
              Dim fList() As String = Split(filterReader.ReadToEnd, vbNewLine)
              filterReader.Close()
              If fList.Length > 0 Then
                Dim X As Integer
                For X = 0 To fList.Length - 1
                  bolBU = False
                  If fList(X) <> "" Then
                    strSFolder = fList(X)
                    If c121.Checked = True Then
                      bolBU = BackUptoFolder(strSFolder, tmpD)
                    Else
                      If chkFileMask.Checked = True And COUSASSH = "" Then
                        bolBU = FTPFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                        bolBU = SSHFMBackUP(boIGNORE, strSFolder)
                      ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                        bolBU = SSHBackUp(boIGNORE, strSFolder)
                      Else
                        bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
                      End If
                    End If
                  End If
                Next
              Else
                Dim writer4 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                writer4.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
                writer4.Close()
              End If
            Else
              Dim writer3 As New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
              writer3.WriteLine("Error: " & vbTab & DateTime.Now & vbTab & strSFolder & " No Filter Option Data")
              writer3.Close()
            End If
          Else
            bolBU = False
            If c121.Checked = True Then
              bolBU = BackUptoFolder(strSFolder, tmpD)
            Else
              If chkFileMask.Checked = True And COUSASSH = "" Then
                bolBU = FTPFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = True And COUSASSH <> "" Then
                bolBU = SSHFMBackUP(boIGNORE, strSFolder)
              ElseIf chkFileMask.Checked = False And COUSASSH <> "" Then
                bolBU = SSHBackUp(boIGNORE, strSFolder)
              Else
                bolBU = FTPBackUP(strSFolder, boIGNORE, tmpD)
              End If
            End If
          End If
        Else
          Exit For
        End If

      Next

      ' Any exception while building or sending the mail is discarded, so the run still goes on to
      ' the pause, the save and the exit.
      Try
        ' BolEmail comes only from the flag line in Setting1.txt.
        If BolEmail Then
          lblFTP.Text = "Emailing..."

          ' This default text is replaced by the whole error log whenever that file exists.
          Dim strErr As String = "No Error: " & DateTime.Now
          If File.Exists(AppExePath & "LOG\err" & strLogFileName & ".txt") Then
            Dim reader1 As New StreamReader(AppExePath & "LOG\err" & strLogFileName & ".txt")
            strErr = reader1.ReadToEnd
            reader1.Close()
          End If

          ' The body starts as a "No Log" line, becomes the abort line when bolStop is True, and
          ' is replaced by the activity log whenever that file exists. Example: an aborted run
          ' that did write a log sends the log, not the abort line.
          Dim strEMailText As String = "No Log: " & DateTime.Now
          If bolStop Then
            strEMailText = "User Abort: " & DateTime.Now
          End If

          ' The activity log is LOG\ plus strLogFileName, the same base name as the error log but
          ' without the err prefix.
          If File.Exists(AppExePath & "LOG\" & strLogFileName & ".txt") Then
            Dim logReader As New StreamReader(AppExePath & "LOG\" & strLogFileName & ".txt")
            strEMailText = logReader.ReadToEnd
            logReader.Close()
          End If

          ' The error text goes first and the body second. If EmailStatus throws, the success text
          ' below is never shown.
          Call EmailStatus(strErr, strEMailText)
          lblFTP.Text = "Sent Mail Sucess...and Ready"
          ' DoEvents lets the label repaint before the pause, because the UI thread is still busy
          ' inside Load.
          Application.DoEvents()
        End If
      Catch
      End Try
      ' Pauses the UI thread for 2000 ms before the save and the exit.
      Threading.Thread.Sleep(2000)

      Dim writer As StreamWriter
      ' End stops the process here, so Setting.txt keeps its old contents and the next start reads
      ' the previous last-run time as its mask date.
      If bolStop = True Then End
      ' The button is enabled again before the settings are written.
      btnBU.Enabled = True
      ' The file is rewritten in the same line order the load reads it. The first line becomes the
      ' current time, which the next start parses as its mask date.
      writer = New StreamWriter(AppExePath & "Setting.txt")
      ' DateTime.Now is written in the current culture's format, and IsDate and CDate at load
      ' parse with the current culture, so the value reads back when both run under the same
      ' regional settings.
      writer.WriteLine(DateTime.Now)
      ' The second line is always read and discarded at load. This write only keeps the later
      ' lines in their positions.
      writer.WriteLine("ftp01.backupserver.example")
      ' Port and user go back exactly as they were read.
      writer.WriteLine(WELROTIAPort)
      writer.WriteLine(WELROTIAUser)
      ' The still-encrypted password text is written unchanged, so the decrypted value never
      ' reaches the file.
      writer.WriteLine(COUSAPWD)
      ' Written as the text True or False, which the Boolean conversion at load accepts.
      If chkAuto.Checked = True Then
        writer.WriteLine("True")
      Else
        writer.WriteLine("False")
      End If

      ' Write, not WriteLine, so no newline follows the last value. An empty value leaves the file
      ' ending after the auto-run flag, so ReadLine returns Nothing, and Nothing compares equal to
      ' "" where the load picks FTP or SFTP.
      writer.Write(COUSASSH)
      ' Close flushes the buffered lines before End stops the process; without it the new settings
      ' might never reach the file.
      writer.Close()
      End
    End If
  End Sub


End Class
