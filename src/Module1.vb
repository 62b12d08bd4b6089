''' <summary>
''' Values shared by Form1 and Form2: the program folder, the email switch and the backup server's
''' settings read from Setting.txt, and the drive removal that the backups share.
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

    ''' <summary>
    ''' The path without its drive letter and colon, where it has one: "C:\Data\Sub" gives
    ''' "\Data\Sub", and "/home/u" stays as it is.
    ''' </summary>
    Public Function RemoveDrive(ByVal strPath As String) As String
        Return strPath.Substring(System.IO.Path.GetPathRoot(strPath).TrimEnd("\"c, "/"c).Length)
    End Function
End Module
