Imports System.IO
Public Class Form3
    Public strListName As String
    Public strDIR As String

    ''' <summary>
    ''' Lists the subfolders of strDIR; those already in the filter list AppExePath &amp;
    ''' strListName &amp; ".txt" are ticked.
    ''' </summary>
    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strList As String = ""
        If File.Exists(AppExePath & strListName & ".txt") Then
            strList = File.ReadAllText(AppExePath & strListName & ".txt")
        End If
        Dim arrList() As String = Split(strList, vbNewLine)
        Try
            Dim arrFolders() As String = Directory.GetDirectories(strDIR)
            Array.Sort(arrFolders)
            For Each strFolder As String In arrFolders
                chkFolders.Items.Add(strFolder, arrList.Contains(strFolder))
            Next
        Catch
            MsgBox("No such Directory")
        End Try
    End Sub

    ''' <summary>
    ''' The backup splits the list on vbNewLine, one full folder path an entry.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim writer As New StreamWriter(AppExePath & strListName & ".txt")
        writer.Write(String.Join(vbNewLine, chkFolders.CheckedItems.Cast(Of String)()))
        writer.Close()
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
