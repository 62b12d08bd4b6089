' Test helpers: the program's folder and settings files, the driver process, and the dialogs.
Imports System.Reflection
Imports EncryptDecryptLibrary

Public Class Bench
    ' In-process, the program keeps its files in the runner's folder.
    Public Shared ReadOnly Here As String = Application.StartupPath & "/"
    Public Shared ReadOnly Servers As String = If(Environment.GetEnvironmentVariable("MINOLIX_SERVERS"), "/tmp/minolix-servers") & "/"

    Public Shared Function Encrypt(text As String) As String
        Return New clsEncryptDecrypt(clsEncryptDecrypt.AlgorithmType.AESAlgorithm).Encrypt(text, "ENCRYPTION_KEY_PLACEHOLDER")
    End Function

    ' Setting.txt in the order that the settings dialog writes it.
    Public Shared Sub WriteSetting(folder As String, lastRun As String, port As Integer, password As String, auto As Boolean, ssh As String)
        File.WriteAllText(folder & "Setting.txt", String.Join(vbNewLine, lastRun, "ftp01.backupserver.example", port, "backup", Encrypt(password), auto, ssh))
    End Sub

    Public Shared Sub WriteSetting1(folder As String, password As String, emailOn As Boolean)
        File.WriteAllText(folder & "Setting1.txt", String.Join(vbNewLine, "localhost", 2525, "backup@backupserver.example", Encrypt(password), "admin@backupserver.example", emailOn, "Example Co"))
    End Sub

    ' The rows as pairs of source folder and target: "FTP", or the destination folder of a Folder row.
    Public Shared Sub WriteRows(folder As String, inUse As Boolean, ParamArray rows As String())
        Dim sources(11), options(23), targets(11) As String
        For i = 0 To 11
            Dim used = i * 2 < rows.Length
            sources(i) = If(used, rows(i * 2), "")
            options(i * 2) = (used AndAlso rows(i * 2 + 1) = "FTP").ToString()
            options(i * 2 + 1) = (used AndAlso rows(i * 2 + 1) <> "FTP").ToString()
            targets(i) = If(used AndAlso rows(i * 2 + 1) <> "FTP", rows(i * 2 + 1), "")
        Next
        File.WriteAllText(folder & "Folder.txt", String.Join(vbNewLine, sources) & vbNewLine & If(inUse, "A", ""))
        File.WriteAllText(folder & "Option.txt", String.Join(vbNewLine, options))
        File.WriteAllText(folder & "DFolder.txt", String.Join(vbNewLine, targets))
    End Sub

    ' Leaves folder as a new user has it: shipped settings (FTP, email off), no rows, lists or logs.
    Public Shared Sub Reset(folder As String)
        Directory.CreateDirectory(folder & "LOG")
        For Each name In Directory.GetFiles(folder, "*.txt").Concat(Directory.GetFiles(folder & "LOG"))
            File.Delete(name)
        Next
        WriteSetting(folder, "1/1/1900", 2121, "backup", False, "")
        WriteSetting1(folder, "backup", False)
    End Sub

    ' A new folder holding the built program and the driver, reset.
    Public Shared Function NewProgramFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "minolix-" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(folder)
        For Each name In Directory.GetFiles(Here)
            File.Copy(name, folder & Path.GetFileName(name))
        Next
        Reset(folder)
        Return folder
    End Function

    ' A tree of files under a new folder: each name a relative path, its text the name.
    Public Shared Function NewTree(ParamArray names As String()) As String
        Dim folder = Path.Combine(Path.GetTempPath(), "minolix-src-" & Guid.NewGuid().ToString("N"))
        For Each name In names
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(folder, name)))
            File.WriteAllText(Path.Combine(folder, name), name)
        Next
        Return folder
    End Function

    Public Shared Function Start(program As String, arguments As String) As Process
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        Return Process.Start(info)
    End Function

    ' Runs the driver in folder with these actions until the program ends; returns what it wrote.
    Public Shared Function Run(folder As String, ParamArray actions As String()) As String
        Using driver = Start("mono", """" & folder & "MINOLIX.Tests.exe"" " & String.Join(" ", actions))
            Dim output = driver.StandardOutput.ReadToEndAsync()
            Dim errors = driver.StandardError.ReadToEndAsync()
            If Not driver.WaitForExit(180000) Then driver.Kill()
            Return output.Result & errors.Result
        End Using
    End Function

    ' The text of the run logs, or of the error logs, in folder.
    Public Shared Function Logs(folder As String, Optional errors As Boolean = False) As String
        Return String.Concat(Directory.GetFiles(folder & "LOG", "*.txt").
            Where(Function(name) Path.GetFileName(name).StartsWith("err") = errors).Select(AddressOf File.ReadAllText))
    End Function
End Class

' Runs work; each message box that opens meanwhile is written out, kept and closed, and every
' other dialog is handed to answer.
Public Class Dialogs
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(work As Action, Optional answer As Action(Of Form) = Nothing)
        Dim known As New List(Of Form)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().ToList()
                    If known.Contains(dialog) OrElse Not dialog.Modal OrElse Not dialog.Visible Then Continue For
                    known.Add(dialog)
                    Dim text = dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If text IsNot Nothing Then
                        Messages.Add(CStr(text.GetValue(dialog)))
                        Console.WriteLine("Message: " & Messages.Last())
                        dialog.Close()
                    ElseIf answer IsNot Nothing Then
                        dialog.BeginInvoke(answer, dialog)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            work()
        Finally
            timer.Dispose()
        End Try
    End Sub
End Class

' The driver: runs the program's main form in this process, as the program does, and acts as a
' user: each argument names a control; NAME=VALUE ticks a box or fills a text box, a bare NAME
' clicks a button. The status label's and log box's texts and each dialog are written out.
Module Driver
    Sub Main(actions() As String)
        Dim main As New Form1
        AddHandler main.lblFTP.TextChanged, Sub() Console.WriteLine("Label: " & main.lblFTP.Text)
        AddHandler main.rtxLog.TextChanged, Sub() Console.WriteLine("Log: " & main.rtxLog.Text)
        AddHandler main.Shown,
            Sub()
                For Each action In actions
                    Dim parts = action.Split("="c)
                    Dim control = main.Controls.Find(parts(0), True)(0)
                    If TypeOf control Is CheckBox Then
                        CType(control, CheckBox).Checked = CBool(parts(1))
                    ElseIf parts.Length > 1 Then
                        control.Text = parts(1)
                    Else
                        CType(control, Button).PerformClick()
                    End If
                Next
                main.Close()
            End Sub
        Dim run As New Dialogs(Sub() Application.Run(main),
                               Sub(dialog)
                                   Console.WriteLine("Dialog: " & dialog.Name & " " & dialog.Text)
                                   dialog.Close()
                               End Sub)
    End Sub
End Module
