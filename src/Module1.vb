''' <summary>
''' Values shared by Form1 and Form2: the program folder, the email switch and the backup server's
''' settings read from Setting.txt.
''' </summary>
Module Module1
    Public AppExePath As String
    Public BolEmail As Boolean
    Public COUSABUDate As String
    Public WELROTIAServer As String
    Public WELROTIAPort As Integer
    Public WELROTIAUser As String
    Public WELROTIAPassword As String
    Public COUSASSH As String
End Module
