' Appends a line to a log file. An existing file is appended to. A missing file is created only
' when its folder exists or no folder is given. Otherwise the line goes to a default file in the
' current directory.
Imports System.IO
Public Class MeuLog

    Private Const Defaultlogfile As String = "logwalleg.dat"

    Sub New()
    End Sub


    Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim s As StreamWriter
        If File.Exists(nomearquivo) Then

            s = File.AppendText(nomearquivo)

        ElseIf String.Equals(System.IO.Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(System.IO.Path.GetDirectoryName(nomearquivo)) Then

            s = File.CreateText(nomearquivo)

        Else

            ' For example, C:\semdir\a.log with no C:\semdir lands here, writing to logwalleg.dat.
            s = File.AppendText(Defaultlogfile)

        End If

        s.WriteLine(msg)
        s.Flush()
        ' Closing after each line releases the file so the next call can reopen it.
        s.Close()

    End Sub

End Class
