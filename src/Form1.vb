' Declares the partial Windows Forms class Form1, whose parts combine into one type sharing these
' fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Dim at class level makes each field Private, so only Form1's own members can read or set
    ''' them.
    ''' </summary>
    Dim COUSAPWD As String
    Dim strDIR As String
    Dim bolAutoRun As Boolean
    Dim bolStop As Boolean
    Dim strLogFileName As String
    Dim dtStartTime As Date
    Dim bolFormLoad As Boolean
    Dim intFullCount As Integer
    Dim strSMTP As String
    Dim intPort As Integer
    Dim strUser As String
    Dim strEmailPWD As String
    Dim strReply As String
    Dim strCO As String
    Dim intLogCount As Integer
    Dim strFileMaskDate As String
    Dim bolSync As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

End Class
