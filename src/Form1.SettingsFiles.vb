' Saves the form's backup configuration to line-based text files in the application directory and
' loads it back into the form's controls and fields. Each Write method has a Read partner that
' reads the same file in the same line order, so a line added or moved in one must be added or
' moved in the other. Setting.txt holds connection details and a stored password that ReadSetting
' decrypts into WELROTIAPassword. Folder.txt and DFolder.txt hold twelve directory paths each, and
' Option.txt holds twenty-four checkbox states. Every Read and Write method except WriteSetting
' wraps its work in an empty Catch, so a failure leaves controls or fields as they were when it
' happened.
Imports System.IO
Imports System.Configuration
Imports WinSCP
Imports System.Security.Cryptography
Imports EncryptDecryptLibrary.clsEncryptDecrypt
Imports EncryptDecryptLibrary

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer setup runs first so that the controls used by the file methods exist.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Checks each of the twelve cN2 checkboxes if a matching txtDirN.txt file exists beside the
    ''' executable and clears it if not. AppExePath must end with a separator because names are
    ''' joined by plain concatenation: for example, C:\App\ gives C:\App\txtDir1.txt.
    ''' </summary>
    Private Sub CheckFilterFiles()
        If File.Exists(AppExePath + "txtDir1.txt") = True Then
            c12.Checked = True
        Else
            c12.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir2.txt") = True Then
            c22.Checked = True
        Else
            c22.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir3.txt") = True Then
            c32.Checked = True
        Else
            c32.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir4.txt") = True Then
            c42.Checked = True
        Else
            c42.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir5.txt") = True Then
            c52.Checked = True
        Else
            c52.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir6.txt") = True Then
            c62.Checked = True
        Else
            c62.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir7.txt") = True Then
            c72.Checked = True
        Else
            c72.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir8.txt") = True Then
            c82.Checked = True
        Else
            c82.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir9.txt") = True Then
            c92.Checked = True
        Else
            c92.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir10.txt") = True Then
            c102.Checked = True
        Else
            c102.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir11.txt") = True Then
            c112.Checked = True
        Else
            c112.Checked = False
        End If
        If File.Exists(AppExePath + "txtDir12.txt") = True Then
            c122.Checked = True
        Else
            c122.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Writes seven lines that ReadSetting reads by position: date, server, port, user, stored
    ''' password, auto flag, and COUSASSH. This method has no Try, so a failure to create the file
    ''' reaches the caller.
    ''' </summary>
    Private Sub WriteSetting()
        Dim objStreamWriter As StreamWriter
        ' This StreamWriter constructor overwrites an existing file rather than appending to it.
        objStreamWriter = New StreamWriter(AppExePath + "Setting.txt")
        objStreamWriter.WriteLine(txtDate.Text)
        ' The server line is a fixed literal, so the next ReadSetting puts this value into
        ' WELROTIAServer whatever it held before.
        objStreamWriter.WriteLine("ftp01.backupserver.example")
        objStreamWriter.WriteLine(WELROTIAPort)
        objStreamWriter.WriteLine(WELROTIAUser)
        ' COUSAPWD is written unchanged. ReadSetting passes this same text to Decrypt, so it has
        ' to be in the form Decrypt accepts.
        objStreamWriter.WriteLine(COUSAPWD)
        ' The flag is written as the text True or False. ReadSetting skips this line, so chkAuto
        ' is not restored there.
        If chkAuto.Checked = True Then
            objStreamWriter.WriteLine("True")
        Else
            objStreamWriter.WriteLine("False")
        End If
        ' Write adds no line terminator, but ReadLine still returns the final unterminated line.
        objStreamWriter.Write(COUSASSH)
        objStreamWriter.Close()
    End Sub

    Private Sub ReadSetting()
        Try
            Using objStreamReader As New StreamReader(AppExePath + "Setting.txt")
                ' The first line is saved from txtDate but is restored into COUSABUDate, not into
                ' the text box.
                COUSABUDate = objStreamReader.ReadLine
                WELROTIAServer = objStreamReader.ReadLine
                WELROTIAPort = objStreamReader.ReadLine
                WELROTIAUser = objStreamReader.ReadLine
                COUSAPWD = objStreamReader.ReadLine
                ' Decrypts with the library's AES-256 mode and the key argument given below. If
                ' Decrypt throws, the empty Catch leaves WELROTIAPassword and COUSASSH as they
                ' were.
                Dim oEncryptDecrypt As New EncryptDecryptLibrary.clsEncryptDecrypt(AlgorithmType.AES256)
                WELROTIAPassword = oEncryptDecrypt.Decrypt(COUSAPWD, "ENCRYPTION_KEY_PLACEHOLDER")
                ' Throws away the auto-flag line so that COUSASSH is read from the seventh line.
                objStreamReader.ReadLine()
                COUSASSH = objStreamReader.ReadLine
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Fills the twelve source directory boxes from Folder.txt in order, then reads a thirteenth
    ''' line where only the exact text A checks chkNoCheck. If the file is short, ReadLine returns
    ''' Nothing, which blanks the remaining boxes and clears chkNoCheck. If the file is missing, the
    ''' Catch leaves every control unchanged.
    ''' </summary>
    Private Sub ReadFolder()
        Try
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(AppExePath + "Folder.txt")
            txtDir1.Text = objStreamReader.ReadLine
            txtDir2.Text = objStreamReader.ReadLine
            txtDir3.Text = objStreamReader.ReadLine
            txtDir4.Text = objStreamReader.ReadLine
            txtDir5.Text = objStreamReader.ReadLine
            txtDir6.Text = objStreamReader.ReadLine
            txtDir7.Text = objStreamReader.ReadLine
            txtDir8.Text = objStreamReader.ReadLine
            txtDir9.Text = objStreamReader.ReadLine
            txtDir10.Text = objStreamReader.ReadLine
            txtDir11.Text = objStreamReader.ReadLine
            txtDir12.Text = objStreamReader.ReadLine
            If objStreamReader.ReadLine = "A" Then
                chkNoCheck.Checked = True
            Else
                chkNoCheck.Checked = False
            End If
            objStreamReader.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same positional pattern as ReadFolder to fill the twelve txtDirN00 boxes from
    ''' DFolder.txt, without a trailing flag line.
    ''' </summary>
    Private Sub ReadDFolder()
        Try
            Dim objStreamReader As StreamReader
            objStreamReader = New StreamReader(AppExePath + "DFolder.txt")
            txtDir100.Text = objStreamReader.ReadLine
            txtDir200.Text = objStreamReader.ReadLine
            txtDir300.Text = objStreamReader.ReadLine
            txtDir400.Text = objStreamReader.ReadLine
            txtDir500.Text = objStreamReader.ReadLine
            txtDir600.Text = objStreamReader.ReadLine
            txtDir700.Text = objStreamReader.ReadLine
            txtDir800.Text = objStreamReader.ReadLine
            txtDir900.Text = objStreamReader.ReadLine
            txtDir1000.Text = objStreamReader.ReadLine
            txtDir1100.Text = objStreamReader.ReadLine
            txtDir1200.Text = objStreamReader.ReadLine
            objStreamReader.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Each line is converted implicitly from String to Boolean, so the file must hold text such as
    ''' True or False, as WriteOption writes it. If a line cannot be converted, it throws; the Catch
    ''' then leaves that checkbox and all later ones unchanged, while earlier ones keep their new
    ''' state.
    ''' </summary>
    Private Sub ReadOption()
        Try
            Using objStreamReader As New StreamReader(AppExePath + "Option.txt")
                ' The order alternates cN0 then cN1 for N from 1 to 12 and must match WriteOption
                ' line for line.
                c10.Checked = objStreamReader.ReadLine
                c11.Checked = objStreamReader.ReadLine
                c20.Checked = objStreamReader.ReadLine
                c21.Checked = objStreamReader.ReadLine
                c30.Checked = objStreamReader.ReadLine
                c31.Checked = objStreamReader.ReadLine
                c40.Checked = objStreamReader.ReadLine
                c41.Checked = objStreamReader.ReadLine
                c50.Checked = objStreamReader.ReadLine
                c51.Checked = objStreamReader.ReadLine
                c60.Checked = objStreamReader.ReadLine
                c61.Checked = objStreamReader.ReadLine
                c70.Checked = objStreamReader.ReadLine
                c71.Checked = objStreamReader.ReadLine
                c80.Checked = objStreamReader.ReadLine
                c81.Checked = objStreamReader.ReadLine
                c90.Checked = objStreamReader.ReadLine
                c91.Checked = objStreamReader.ReadLine
                c100.Checked = objStreamReader.ReadLine
                c101.Checked = objStreamReader.ReadLine
                c110.Checked = objStreamReader.ReadLine
                c111.Checked = objStreamReader.ReadLine
                c120.Checked = objStreamReader.ReadLine
                c121.Checked = objStreamReader.ReadLine
            End Using
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ReadFolder: twelve paths, then A or an empty line for chkNoCheck, thirteen lines in
    ''' all.
    ''' </summary>
    Private Sub WriteFolder()
        Try
            Dim objStreamWriter As StreamWriter
            objStreamWriter = New StreamWriter(AppExePath + "Folder.txt")
            objStreamWriter.WriteLine(txtDir1.Text)
            objStreamWriter.WriteLine(txtDir2.Text)
            objStreamWriter.WriteLine(txtDir3.Text)
            objStreamWriter.WriteLine(txtDir4.Text)
            objStreamWriter.WriteLine(txtDir5.Text)
            objStreamWriter.WriteLine(txtDir6.Text)
            objStreamWriter.WriteLine(txtDir7.Text)
            objStreamWriter.WriteLine(txtDir8.Text)
            objStreamWriter.WriteLine(txtDir9.Text)
            objStreamWriter.WriteLine(txtDir10.Text)
            objStreamWriter.WriteLine(txtDir11.Text)
            objStreamWriter.WriteLine(txtDir12.Text)
            If chkNoCheck.Checked = True Then
                objStreamWriter.WriteLine("A")
            Else
                ' Writing an empty line keeps the line count fixed, and ReadFolder treats any text
                ' other than A as unchecked.
                objStreamWriter.WriteLine("")
            End If
            objStreamWriter.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors ReadDFolder by writing the twelve txtDirN00 paths in the same order.
    ''' </summary>
    Private Sub WriteDFolder()
        Try
            Dim objStreamWriter As StreamWriter
            objStreamWriter = New StreamWriter(AppExePath + "DFolder.txt")
            objStreamWriter.WriteLine(txtDir100.Text)
            objStreamWriter.WriteLine(txtDir200.Text)
            objStreamWriter.WriteLine(txtDir300.Text)
            objStreamWriter.WriteLine(txtDir400.Text)
            objStreamWriter.WriteLine(txtDir500.Text)
            objStreamWriter.WriteLine(txtDir600.Text)
            objStreamWriter.WriteLine(txtDir700.Text)
            objStreamWriter.WriteLine(txtDir800.Text)
            objStreamWriter.WriteLine(txtDir900.Text)
            objStreamWriter.WriteLine(txtDir1000.Text)
            objStreamWriter.WriteLine(txtDir1100.Text)
            objStreamWriter.WriteLine(txtDir1200.Text)
            objStreamWriter.Close()
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Writes the twenty-four checkbox states in the order ReadOption expects. WriteLine of a
    ''' Boolean writes True or False, which ReadOption converts back.
    ''' </summary>
    Private Sub WriteOption()
        Try
            Dim objStreamWriter As StreamWriter
            objStreamWriter = New StreamWriter(AppExePath + "Option.txt")
            objStreamWriter.WriteLine(c10.Checked)
            objStreamWriter.WriteLine(c11.Checked)
            objStreamWriter.WriteLine(c20.Checked)
            objStreamWriter.WriteLine(c21.Checked)
            objStreamWriter.WriteLine(c30.Checked)
            objStreamWriter.WriteLine(c31.Checked)
            objStreamWriter.WriteLine(c40.Checked)
            objStreamWriter.WriteLine(c41.Checked)
            objStreamWriter.WriteLine(c50.Checked)
            objStreamWriter.WriteLine(c51.Checked)
            objStreamWriter.WriteLine(c60.Checked)
            objStreamWriter.WriteLine(c61.Checked)
            objStreamWriter.WriteLine(c70.Checked)
            objStreamWriter.WriteLine(c71.Checked)
            objStreamWriter.WriteLine(c80.Checked)
            objStreamWriter.WriteLine(c81.Checked)
            objStreamWriter.WriteLine(c90.Checked)
            objStreamWriter.WriteLine(c91.Checked)
            objStreamWriter.WriteLine(c100.Checked)
            objStreamWriter.WriteLine(c101.Checked)
            objStreamWriter.WriteLine(c110.Checked)
            objStreamWriter.WriteLine(c111.Checked)
            objStreamWriter.WriteLine(c120.Checked)
            objStreamWriter.WriteLine(c121.Checked)
            objStreamWriter.Close()
        Catch
        End Try
    End Sub

End Class
