' Stand-in for WinSCP's .NET library (WinSCPnet), which no registry here serves and which can't
' run here. Only the members that MINOLIX calls; the transfers are real: FTP goes through
' FluentFTP, SFTP through SSH.NET.
Imports System.IO
Imports FluentFTP
Imports Renci.SshNet

Namespace WinSCP
    Public Enum Protocol
        Sftp
        Ftp
    End Enum

    Public Enum FtpMode
        Passive
    End Enum

    Public Enum TransferMode
        Binary
        Automatic
    End Enum

    Public Class SessionOptions
        Public Property Protocol As Protocol
        Public Property FtpMode As FtpMode
        Public Property HostName As String
        Public Property PortNumber As Integer
        Public Property UserName As String
        Public Property Password As String
        Public Property SshHostKeyFingerprint As String
        Public Property Timeout As TimeSpan
    End Class

    Public Class TransferOptions
        ''' <summary>
        ''' Nothing here reads TransferMode: every file is sent unchanged, as binary, whereas WinSCP
        ''' in its Automatic mode may send text files as ASCII.
        ''' </summary>
        Public Property TransferMode As TransferMode
        Public Property FileMask As String
    End Class

    Public Class RemoteFileInfo
        Public Property LastWriteTime As DateTime
        Public Property Length As Long
    End Class

    Public Class FileTransferProgressEventArgs
        Inherits EventArgs
        Public Property FileName As String
        Public Property FileProgress As Double
    End Class

    Public Class TransferOperationResult
        Friend ReadOnly Failures As New List(Of Exception)

        ' Throws the first failure of the transfer, with the server's reason.
        Public Sub Check()
            If Failures.Count > 0 Then Throw New Exception(Failures(0).Message, Failures(0))
        End Sub
    End Class

    Public Class Session
        Implements IDisposable

        Public Event FileTransferProgress As EventHandler(Of FileTransferProgressEventArgs)
        Public Property Timeout As TimeSpan = TimeSpan.FromMinutes(1)

        Private mFtp As FtpClient
        Private mSftp As SftpClient
        Private mOpened As Boolean

        Public Sub Open(ByVal options As SessionOptions)
            Dim connectTimeout As TimeSpan = If(options.Timeout > TimeSpan.Zero, options.Timeout, TimeSpan.FromSeconds(15))
            If options.Protocol = Protocol.Ftp Then
                mFtp = New FtpClient(options.HostName, options.UserName, options.Password, options.PortNumber)
                mFtp.Config.DataConnectionType = FtpDataConnectionType.PASV
                mFtp.Config.TimeConversion = FtpDate.LocalTime
                mFtp.Config.ConnectTimeout = CInt(connectTimeout.TotalMilliseconds)
                mFtp.Config.ReadTimeout = CInt(Timeout.TotalMilliseconds)
                mFtp.Connect()
            Else
                Dim info As New ConnectionInfo(options.HostName, options.PortNumber, options.UserName,
                                               New PasswordAuthenticationMethod(options.UserName, options.Password))
                info.Timeout = connectTimeout
                mSftp = New SftpClient(info)
                mSftp.OperationTimeout = Timeout
                ' The fingerprint is taken as WinSCP writes it, "ssh-ed25519 255 <SHA-256 in base64>":
                ' its last part must be the host key's SHA-256.
                Dim expected As String = If(options.SshHostKeyFingerprint, "").Trim().Split(" "c).Last().TrimEnd("="c)
                ' Only a SHA-256 fingerprint can match here; WinSCP also accepts the MD5 form of
                ' colon-separated hex pairs, which this stub never matches, so such a connection
                ' fails.
                AddHandler mSftp.HostKeyReceived,
                    Sub(sender, e) e.CanTrust = (expected <> "" AndAlso expected = e.FingerPrintSHA256.TrimEnd("="c))
                mSftp.Connect()
            End If
            mOpened = True
        End Sub

        ' True from a successful Open until Close.
        Public ReadOnly Property Opened As Boolean
            Get
                Return mOpened
            End Get
        End Property

        Public Sub Close()
            If Not mOpened Then Throw New InvalidOperationException("Session is not opened")
            Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If mFtp IsNot Nothing Then mFtp.Dispose()
            If mSftp IsNot Nothing Then mSftp.Dispose()
            mFtp = Nothing
            mSftp = Nothing
            mOpened = False
        End Sub

        ' A remote path may mix \ and / and double a slash: all are one separator.
        Private Shared Function RemotePath(ByVal path As String) As String
            Dim result As String = path.Replace("\", "/")
            While result.Contains("//")
                result = result.Replace("//", "/")
            End While
            Return result
        End Function

        Public Function FileExists(ByVal path As String) As Boolean
            path = RemotePath(path)
            If mFtp IsNot Nothing Then Return mFtp.FileExists(path)
            Return mSftp.Exists(path) AndAlso Not mSftp.GetAttributes(path).IsDirectory
        End Function

        Public Function GetFileInfo(ByVal path As String) As RemoteFileInfo
            path = RemotePath(path)
            If mFtp IsNot Nothing Then
                Return New RemoteFileInfo With {.LastWriteTime = mFtp.GetModifiedTime(path), .Length = mFtp.GetFileSize(path)}
            End If
            Dim attributes = mSftp.GetAttributes(path)
            Return New RemoteFileInfo With {.LastWriteTime = attributes.LastWriteTime, .Length = attributes.Size}
        End Function

        ' Throws when the folder isn't there.
        Public Sub ListDirectory(ByVal path As String)
            ' WinSCP returns the listing as a RemoteDirectoryInfo; this stub returns nothing and,
            ' for FTP, only checks that the folder exists.
            path = RemotePath(path)
            If mFtp IsNot Nothing Then
                If Not mFtp.DirectoryExists(path) Then Throw New IOException("No such folder: " & path)
            Else
                mSftp.ListDirectory(path)
            End If
        End Sub

        Public Sub CreateDirectory(ByVal path As String)
            path = RemotePath(path)
            If mFtp IsNot Nothing Then
                mFtp.CreateDirectory(path, False)
            Else
                mSftp.CreateDirectory(path.TrimEnd("/"c))
            End If
        End Sub

        ' "*>=ND" passes files changed in the last N days, "*>=yyyy-m-d" those changed on or after
        ' that day; no mask passes every file.
        Private Shared Function PassesMask(ByVal file As String, ByVal mask As String) As Boolean
            ' Only time limits of the "*>=" form are applied; any other mask, such as a name mask
            ' like "*.txt" that WinSCP would match against file names, lets every file through.
            If String.IsNullOrEmpty(mask) OrElse Not mask.StartsWith("*>=") Then Return True
            Dim limit As String = mask.Substring(3)
            Dim since As DateTime
            If limit.EndsWith("D") Then
                since = DateTime.Now.AddDays(-CInt(limit.TrimEnd("D"c)))
            Else
                since = DateTime.ParseExact(limit, "yyyy-M-d", Globalization.CultureInfo.InvariantCulture)
            End If
            Return System.IO.File.GetLastWriteTime(file) >= since
        End Function

        ' A file goes into remote when it ends in a separator, else to remote itself. A folder's
        ' files go, subfolders and all, under remote, or, where remote ends in *, under a folder of
        ' the local folder's own name there.
        Public Function PutFiles(ByVal localPath As String, ByVal remotePath As String, ByVal remove As Boolean,
                                 ByVal options As TransferOptions) As TransferOperationResult
            Dim result As New TransferOperationResult
            Dim remote As String = Session.RemotePath(remotePath)
            Dim targets As New List(Of KeyValuePair(Of String, String))
            If Directory.Exists(localPath) Then
                Dim local As String = Path.GetFullPath(localPath).TrimEnd(Path.DirectorySeparatorChar)
                If remote.EndsWith("*") Then remote = remote.TrimEnd("*"c) & "/" & Path.GetFileName(local)
                For Each file As String In Directory.GetFiles(local, "*", SearchOption.AllDirectories)
                    targets.Add(New KeyValuePair(Of String, String)(file, remote & "/" & file.Substring(local.Length)))
                Next
            ElseIf remote.EndsWith("/") Then
                targets.Add(New KeyValuePair(Of String, String)(localPath, remote & Path.GetFileName(localPath)))
            Else
                targets.Add(New KeyValuePair(Of String, String)(localPath, remote))
            End If

            For Each target In targets
                If Not PassesMask(target.Key, If(options Is Nothing, Nothing, options.FileMask)) Then Continue For
                Try
                    Upload(target.Key, Session.RemotePath(target.Value))
                    If remove Then File.Delete(target.Key)
                    ' WinSCP raises this event repeatedly while each file's bytes go; here it
                    ' comes once per file, only after a successful upload, with progress 1.
                    RaiseEvent FileTransferProgress(Me, New FileTransferProgressEventArgs With {.FileName = target.Key, .FileProgress = 1})
                Catch ex As Exception
                    result.Failures.Add(ex)
                End Try
            Next
            Return result
        End Function

        ' Makes the remote folders that the target needs and keeps the file's own time, as WinSCP does.
        Private Sub Upload(ByVal localFile As String, ByVal remoteFile As String)
            Dim folder As String = remoteFile.Substring(0, remoteFile.LastIndexOf("/"c))
            Dim written As DateTime = File.GetLastWriteTime(localFile)
            If mFtp IsNot Nothing Then
                Dim status As FtpStatus = mFtp.UploadFile(localFile, remoteFile, FtpRemoteExists.Overwrite, True)
                If status = FtpStatus.Failed Then Throw New IOException("Upload failed: " & remoteFile)
                mFtp.SetModifiedTime(remoteFile, written)
            Else
                Dim path As String = ""
                For Each part As String In folder.Split("/"c).Where(Function(p) p <> "")
                    path &= "/" & part
                    If Not mSftp.Exists(path) Then mSftp.CreateDirectory(path)
                Next
                Using stream As FileStream = File.OpenRead(localFile)
                    mSftp.UploadFile(stream, remoteFile, True)
                End Using
                mSftp.SetLastWriteTime(remoteFile, written)
            End If
        End Sub
    End Class
End Namespace
