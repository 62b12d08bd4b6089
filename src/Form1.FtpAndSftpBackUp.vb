Imports System.IO
Imports System.Threading
Imports WinSCP

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Function FTPBackUP(ByVal StrFolder As String, ByVal chkOpt As Boolean, ByVal strDFolder As String) As Boolean
        lblFTP.Text = "Scanning Folders and Files......" & StrFolder
        Application.DoEvents()

        Dim collectionOfFiles As String()
        Try
            collectionOfFiles = Directory.GetFiles(StrFolder, "*.*", System.IO.SearchOption.AllDirectories)
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try

        Dim strFullFile, strFTPFolder As String
        Dim strFFileDate As String
        Dim dtFDate As Date
        Dim strFileName As String
        Dim dblFFileSize As Double

        strFullFile = ""
        dtFDate = "1/1/1900"
        strFFileDate = ""
        dblFFileSize = 0
        intLogCount = 0

        Try

            rtxLog.Text = "Starting......" & StrFolder
            Dim Log As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
            Log.WriteLine("")
            Log.WriteLine(Date.Now & vbTab & "Starting......" & StrFolder)
            Log.Close()
            Application.DoEvents()

            ' SESSION
            Dim sessionOptions As New SessionOptions
            With sessionOptions
                .Protocol = Protocol.Ftp
                .FtpMode = FtpMode.Passive
                .HostName = WELROTIAServer
                .PortNumber = WELROTIAPort
                .UserName = WELROTIAUser
                .Password = WELROTIAPassword
            End With

            Using session As New WinSCP.Session

                ' WITH SESSION
                session.Open(sessionOptions)
                lblFTP.Text = "FTP Session Started"
                Application.DoEvents()

                Dim transferOptions As New TransferOptions
                transferOptions.TransferMode = TransferMode.Binary
                For Each strFullFile In collectionOfFiles
                    'Save Files
                    strFTPFolder = ""
                    strFileName = ""
                    lblStat.Text = ""
                    dblFFileSize = 0

                    intLogCount = intLogCount + 1
                    intFullCount = intFullCount + 1
                    Dim tspElapsed As TimeSpan = System.DateTime.Now - dtStartTime
                    lblTime.Text = "Elapsed: " & tspElapsed.Hours.ToString("00") & " Hours " & tspElapsed.Minutes.ToString("00") & " Minutes " & tspElapsed.Seconds.ToString("00") & " Seconds "
                    Application.DoEvents()

                    Try
                        Dim FileInfos As New FileInfo(strFullFile)

                        dtFDate = FileInfos.LastWriteTime.ToShortDateString
                        strFTPFolder = FileInfos.DirectoryName
                        dblFFileSize = FileInfos.Length
                        strFTPFolder = RemoveDrive(strFTPFolder)
                        strFileName = Path.GetFileName(strFullFile)

                        Application.DoEvents()

                        Dim FilesinUse As Boolean
                        FilesinUse = FileInUse(strFullFile)

                        If intLogCount > 100 Then
                            rtxLog.Text = vbCrLf & "Working Directory..." & FileInfos.DirectoryName.Substring(2)
                            intLogCount = 0
                        End If

                        If FilesinUse = False Then

                            Try

                                Dim strFTPFileToUp As String

                                strFTPFileToUp = "/" & strFTPFolder & "/" & strFileName

                                Dim dtFTPFileDate As DateTime
                                Dim dblFTPFileSize As Double
                                Dim dtLDate As DateTime
                                dtFTPFileDate = "1/1/1900"
                                dblFTPFileSize = 0


                                dtLDate = dtFDate

                                'CHECK IF EXISTS
                                Dim transferResult As TransferOperationResult

                                If session.FileExists(strFTPFileToUp) Then
                                    ' UPLOAD MODIFIED DATE FILE
                                    lblFTP.Text = "File Size: " & (dblFFileSize / 1000).ToString("N2") & " kb " & " - " & intFullCount & " Files Processed"
                                    Application.DoEvents()

                                    dtFTPFileDate = session.GetFileInfo(strFTPFileToUp).LastWriteTime.ToShortDateString
                                    dblFTPFileSize = session.GetFileInfo(strFTPFileToUp).Length

                                    If dtFTPFileDate < dtLDate Or dblFTPFileSize <> dblFFileSize Then
                                        lblStat.Text = dtFTPFileDate.ToShortDateString & " : " & dtLDate.ToShortDateString & " - " & dblFTPFileSize & " : " & dblFFileSize

                                        rtxLog.Text = "Uploading-RW: " & strFullFile & vbCrLf & rtxLog.Text
                                        Application.DoEvents()
                                        transferResult = session.PutFiles(strFullFile, "/" & strFTPFolder & "/", False, transferOptions)
                                        transferResult.Check()

                                        Try

                                            Dim Log1 As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                                            Log1.WriteLine(Date.Now & vbTab & strFullFile)
                                            Log1.Close()
                                        Catch ex As Exception
                                            rtxLog.Text = "Failed: " & strFullFile & vbCrLf & rtxLog.Text
                                            Application.DoEvents()
                                        End Try

                                    Else
                                        rtxLog.Text = "Skipped: " & strFullFile & vbCrLf & rtxLog.Text
                                        Application.DoEvents()
                                    End If
                                Else
                                    lblFTP.Text = "File Size: " & (dblFFileSize / 1000).ToString("N2") & " kb " & " > " & intFullCount & " Processed"
                                    lblStat.Text = "New: " & strFileName
                                    Application.DoEvents()
                                    rtxLog.Text = "Uploading-W: " & strFullFile & vbCrLf & rtxLog.Text
                                    Application.DoEvents()
                                    transferResult = session.PutFiles(strFullFile, "/" & strFTPFolder & "/", False, transferOptions)
                                    transferResult.Check()

                                    Try

                                        Dim Log1 As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                                        Log1.WriteLine(Date.Now & vbTab & strFullFile)
                                        Log1.Close()

                                    Catch ex As Exception

                                        rtxLog.Text = "Failed: " & strFullFile & vbCrLf & rtxLog.Text
                                        Application.DoEvents()

                                    End Try

                                End If

                                FTPBackUP = True

                            Catch ex As Exception
                                rtxLog.Text = ex.Message & vbCrLf & rtxLog.Text
                                rtxLog.Text = "Failed...." & vbCrLf & rtxLog.Text
                                Application.DoEvents()

                                lblFTP.Text = ex.Message
                                Application.DoEvents()

                                Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                                ErrLog.WriteLine("Error " & vbTab & Date.Now & vbTab & ex.Message)
                                ErrLog.Close()
                                session.Close()
                                Thread.Sleep(5000)
                                session.Open(sessionOptions)
                                FTPBackUP = False
                            End Try

                            If bolStop Then
                                session.Close()
                                Exit For

                            End If

                        Else
                            Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                            ErrLog.WriteLine("Files Open: " & vbTab & Date.Now & vbTab & strFullFile)
                            ErrLog.Close()

                        End If

                    Catch ex As Exception

                        rtxLog.Text = "Failed: " & strFullFile
                        Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                        ErrLog.WriteLine("Failed: " & vbTab & Date.Now & vbTab & strFullFile)
                        ErrLog.WriteLine("Error " & vbTab & Date.Now & vbTab & ex.Message)
                        ErrLog.Close()

                        lblFTP.Text = ex.Message
                        Application.DoEvents()
                    End Try


                Next

                lblFTP.Text = "FTP Session Closed"
                Application.DoEvents()
                If session.Opened Then session.Close()
            End Using

            If bolStop Then
                Dim Loga As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                rtxLog.Text = "User Abort......" & StrFolder
                Loga.WriteLine(Date.Now & vbTab & "User Abort......" & StrFolder)
                lblFTP.Text = "User Abort"
                Application.DoEvents()
                Loga.Close()
                Return False
            Else
                Dim Logd As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                rtxLog.Text = "Done......" & StrFolder
                Logd.WriteLine(Date.Now & vbTab & "Done......" & StrFolder)
                Logd.WriteLine(Date.Now & vbTab & lblTime.Text)
                Logd.Close()
                lblFTP.Text = ""
                Application.DoEvents()
            End If

        Catch ex As Exception
            rtxLog.Text = ex.Message & vbCrLf & rtxLog.Text
            rtxLog.Text = "Failed...." & vbCrLf & rtxLog.Text
            Application.DoEvents()

        End Try
        lblFTP.Text = "Ready..."
        Application.DoEvents()
    End Function


    Function FTPFMBackUP(ByVal chkOpt As Boolean, ByVal StrFolder As String) As Boolean

        lblFTP.Text = "Scanning Folders and Files......" & StrFolder
        Application.DoEvents()

        Dim Log As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
        Log.WriteLine("")
        Log.WriteLine(Date.Now & vbTab & "File Mask Date: " & txtDate.Text)
        Log.Close()
        Application.DoEvents()


        ' SESSION

        Dim sessionOptions As New WinSCP.SessionOptions
        With sessionOptions
            .Protocol = Protocol.Ftp
            .FtpMode = FtpMode.Passive
            .HostName = WELROTIAServer
            .PortNumber = WELROTIAPort
            .UserName = WELROTIAUser
            .Password = WELROTIAPassword
            .Timeout = New TimeSpan(0, 5, 0)
        End With

        rtxLog.Text = "FTP-FM: " & StrFolder & vbCrLf & vbCrLf & rtxLog.Text
        Application.DoEvents()

        Using session As New WinSCP.Session
            AddHandler session.FileTransferProgress, AddressOf SessionFileTransferProgress

            ' WITH SESSION
            lblFTP.Text = "FTP FM Session Started"
            Application.DoEvents()

            Dim transferOptions As New TransferOptions
            transferOptions.TransferMode = TransferMode.Binary

            If chkFileMask.Checked = True Then
                Dim dteBackUp As Date
                dteBackUp = CDate(txtDate.Text)
                dteBackUp = CDate(dteBackUp.ToShortDateString)
                Dim intFileMask As Integer
                intFileMask = CInt(DateDiff(DateInterval.Day, dteBackUp.AddDays(-1), Date.Now))
                transferOptions.FileMask = "*>=" & intFileMask & "D"
            Else
                transferOptions.FileMask = "*>=3D"
            End If


            session.Timeout = New TimeSpan(0, 10, 0)
            session.Open(sessionOptions)

            'Save Files
            Try
                Dim transferResult As TransferOperationResult
                transferResult = session.PutFiles(StrFolder, "/*", False, transferOptions)
                ' Throw on any error
                transferResult.Check()
                FTPFMBackUP = True
                If bolStop Then
                    session.Close()
                    Return False
                End If

            Catch ex As Exception
                Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                ErrLog.WriteLine("Error " & vbTab & Date.Now & vbTab & ex.Message)
                ErrLog.Close()
                FTPFMBackUP = False
            End Try

            session.Close()

        End Using

        lblFTP.Text = "FTP Session Closed"
        Application.DoEvents()

        Dim Logd As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
        rtxLog.Text = "Done......" & StrFolder
        Logd.WriteLine(Date.Now & vbTab & "Done......" & StrFolder)
        Logd.WriteLine(Date.Now & vbTab & lblTime.Text)
        Logd.Close()

    End Function

    Function SSHBackUp(ByVal chkFTP As Boolean, ByVal Folder As String) As Boolean
        lblFTP.Text = "Scanning Folders and Files......" & Folder
        Application.DoEvents()

        Dim collectionOfFiles As String()
        Try
            collectionOfFiles = Directory.GetFiles(Folder, "*.*", System.IO.SearchOption.AllDirectories)
        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & vbCrLf & "Cannot Continue")
            Return False
        End Try

        intFullCount = 0
        Dim strFullFile, strFTPFolder As String
        Dim strFFileDate As String
        Dim dtFDate As Date
        Dim strFileName As String
        Dim dblFFileSize As Double

        strFullFile = ""
        dtFDate = "1/1/1900"
        strFFileDate = ""
        dblFFileSize = 0
        rtxLog.BackColor = Color.DarkBlue
        rtxLog.ForeColor = Color.Yellow

        Dim Log As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
        Log.WriteLine("")
        Log.WriteLine(Date.Now & vbTab & "SFTP......" & Folder)
        Log.Close()
        rtxLog.Text = "Starting......" & Folder
        Application.DoEvents()
        Dim intLogCount As Integer
        intLogCount = 0

        'SESSION SETTINGS
        Dim sessionOptions As New SessionOptions
        With sessionOptions
            .Protocol = Protocol.Sftp
            .FtpMode = FtpMode.Passive
            .HostName = WELROTIAServer
            .PortNumber = WELROTIAPort
            .UserName = WELROTIAUser
            .Password = WELROTIAPassword
            .SshHostKeyFingerprint = COUSASSH
        End With

        'SESSION
        Using session As New WinSCP.Session
            Dim transferOptions As New TransferOptions
            transferOptions.TransferMode = TransferMode.Binary

            AddHandler session.FileTransferProgress, AddressOf SessionFileTransferProgress
            session.Open(sessionOptions)
            lblFTP.Text = "SFTP Session Started"
            Application.DoEvents()

            'Save Files
            For Each strFullFile In collectionOfFiles
                intFullCount = intFullCount + 1
                intLogCount = intLogCount + 1

                strFTPFolder = ""
                strFileName = ""
                dblFFileSize = 0

                Try
                    Dim FileInfos As New FileInfo(strFullFile)

                    dtFDate = FileInfos.LastWriteTimeUtc
                    strFTPFolder = FileInfos.DirectoryName
                    dblFFileSize = FileInfos.Length
                    strFTPFolder = RemoveDrive(strFTPFolder)
                    strFTPFolder = Replace(strFTPFolder, "\", "/")
                    strFileName = Path.GetFileName(strFullFile)

                    Application.DoEvents()

                    Dim tspElapsed As TimeSpan = System.DateTime.Now - dtStartTime
                    lblTime.Text = "Elapsed: " & tspElapsed.Hours.ToString("00") & " Hours " & tspElapsed.Minutes.ToString("00") & " Minutes " & tspElapsed.Seconds.ToString("00") & " Seconds "
                    Application.DoEvents()

                    Dim FilesinUse As Boolean
                    FilesinUse = FileInUse(strFullFile)

                    If intLogCount = 100 Then
                        rtxLog.Text = vbCrLf & "Working Directory..." & FileInfos.DirectoryName.Substring(2)
                        Application.DoEvents()
                        intLogCount = 0

                    End If

                    If FilesinUse = False Then
                        'COMPARE FILE EXISTS AND WRITE TO FTP LOG

                        Try

                            Dim strFTPFileToUp As String

                            strFTPFileToUp = "/" & strFTPFolder & "/" & strFileName

                            If session.FileExists(strFTPFileToUp) Then
                                'FILE COUNTER
                                lblFTP.Text = "File Size: " & (dblFFileSize / 1000).ToString("N2") & " kb " & " - " & intFullCount & " Files Processed"
                                Application.DoEvents()
                                Dim dtFTPFileDate As DateTime
                                Dim dblFTPFileSize As Double

                                dtFTPFileDate = "1/1/1900"
                                dtFTPFileDate = session.GetFileInfo(strFTPFileToUp).LastWriteTime
                                dblFTPFileSize = 0
                                dblFTPFileSize = session.GetFileInfo(strFTPFileToUp).Length

                                Dim dtLDate As DateTime
                                dtLDate = dtFDate

                                Application.DoEvents()
                                If dtFTPFileDate.Date < dtLDate.Date Or dblFTPFileSize <> dblFFileSize Then

                                    Dim transferResult As TransferOperationResult
                                    transferResult = session.PutFiles(strFullFile, "/" & strFTPFolder & "/", False, transferOptions)
                                    transferResult.Check()
                                    Try
                                        Dim Log1 As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                                        Log1.WriteLine(Date.Now & vbTab & strFullFile)
                                        rtxLog.Text = "Uploaded-RW: " & strFullFile & vbCrLf & rtxLog.Text
                                        Log1.Close()

                                        Application.DoEvents()
                                    Catch ex As Exception
                                        rtxLog.Text = "Failed: " & strFullFile & vbCrLf & rtxLog.Text
                                        Application.DoEvents()
                                    End Try

                                Else
                                    rtxLog.Text = "Skipped: " & strFullFile & vbCrLf & rtxLog.Text
                                    lblStat.Text = ""
                                    Application.DoEvents()
                                End If

                            Else
                                lblFTP.Text = "File Size: " & (dblFFileSize / 1000).ToString("N2") & " kb " & " - " & intFullCount & " Files Processed"
                                Application.DoEvents()

                                'Check if folders exist, create if not
                                Dim strFTPFolderArr() As String
                                strFTPFolderArr = Split(strFTPFolder, "/")
                                Dim strPath1 As String
                                strPath1 = ""
                                If strFTPFolderArr.Length > 2 Then
                                    For ix = 1 To strFTPFolderArr.Length - 1
                                        Try
                                            session.ListDirectory(strFTPFolder)
                                            Exit For
                                        Catch ex As Exception
                                            Try
                                                If ix > 1 Then
                                                    session.ListDirectory("/" & strPath1 & strFTPFolderArr(ix))
                                                    strPath1 = strPath1 & strFTPFolderArr(ix) & "/"
                                                Else
                                                    session.ListDirectory("/" & strFTPFolderArr(ix))
                                                    strPath1 = strPath1 & strFTPFolderArr(ix) & "/"
                                                End If
                                            Catch exx As Exception
                                                Try
                                                    session.ListDirectory("/" & strPath1 & strFTPFolderArr(ix))
                                                    strPath1 = strPath1 & strFTPFolderArr(ix) & "/"

                                                Catch exxx As Exception
                                                    strPath1 = strPath1 & strFTPFolderArr(ix) & "/"
                                                    session.CreateDirectory("/" & strPath1)
                                                End Try
                                            End Try
                                        End Try
                                    Next
                                Else
                                    Try
                                        session.ListDirectory(strFTPFolder)
                                    Catch ex As Exception
                                        session.CreateDirectory(strFTPFolder)
                                    End Try
                                End If


                                Dim transferResult As TransferOperationResult
                                transferResult = session.PutFiles(strFullFile, strFTPFolder & "/", False, transferOptions)
                                transferResult.Check()
                                SSHBackUp = True
                                Try
                                    Dim Log1 As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
                                    Log1.WriteLine(Date.Now & vbTab & strFullFile)
                                    Log1.Close()
                                    rtxLog.Text = "Uploaded-W: " & strFullFile & vbCrLf & rtxLog.Text
                                    Application.DoEvents()
                                Catch ex As Exception
                                    rtxLog.Text = "Failed: " & strFullFile & vbCrLf & rtxLog.Text
                                    Application.DoEvents()
                                End Try

                            End If


                        Catch ex As Exception
                            rtxLog.Text = ex.Message & vbCrLf & rtxLog.Text
                            rtxLog.Text = "Failed...." & vbCrLf & rtxLog.Text
                            Application.DoEvents()

                            lblFTP.Text = ex.Message
                            Application.DoEvents()
                            Continue For
                        End Try

                    Else
                        Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                        ErrLog.WriteLine("Files Open: " & vbTab & Date.Now & vbTab & strFullFile)
                        ErrLog.Close()

                    End If

                    If bolStop Then
                        session.Close()
                        Exit For

                    End If
                Catch ex As Exception
                    rtxLog.Text = "Failed: " & strFullFile

                    Dim ErrLog As StreamWriter = New StreamWriter(AppExePath & "LOG\err" & strLogFileName & ".txt", True)
                    ErrLog.WriteLine("Failed: " & vbTab & Date.Now & vbTab & strFullFile)
                    ErrLog.WriteLine("Error " & vbTab & Date.Now & vbTab & ex.Message)
                    ErrLog.Close()

                    lblFTP.Text = ex.Message
                    Application.DoEvents()

                    SSHBackUp = False
                End Try

            Next

            Dim Logd As StreamWriter = New StreamWriter(AppExePath & "LOG\" & strLogFileName & ".txt", True)
            rtxLog.Text = "Done......" & Folder
            Logd.WriteLine(Date.Now & vbTab & "Done......" & Folder)
            Logd.WriteLine(Date.Now & vbTab & lblTime.Text)
            Logd.Close()

            If session.Opened Then session.Close()
            lblFTP.Text = "SFTP Session Closed"
            Application.DoEvents()
            session.Dispose()
        End Using
    End Function


End Class
