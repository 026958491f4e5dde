Imports System.IO

Public Class MeuLog
    Const Defaultlogfile As String = "c:\log\log.dat"

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim w As StreamWriter

        ' Appends if the file exists, creates it if only its folder exists, otherwise writes to
        ' the default log file.
        If File.Exists(nomearquivo) Then
            ' Create a StreamWriter to append the string to the logFile file. 
            w = File.AppendText(nomearquivo)

        ElseIf Directory.Exists((Path.GetDirectoryName(nomearquivo))) Then
            ' Create a StreamWriter to create logFile file. 
            w = File.CreateText(nomearquivo)

        Else
            ' Create a StreamWriter to append the string to default logFile file. 
            Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
            w = File.AppendText(Defaultlogfile)

        End If

        ' Write the string to the file, then flush and close it.
        w.WriteLine(msg)
        w.Flush()
        ' Closing after every message releases the file between calls.
        w.Close()
    End Sub

End Class
