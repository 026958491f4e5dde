' Writes one line to a log file. An existing file is appended to, and a missing one is created
' when its folder exists or no folder is given. Otherwise the line goes to logwalleg.dat, relative
' to the current directory.
Imports System.IO

Public Class MeuLog

    Const Defaultlogfile As String = "logwalleg.dat"

    Public Shared Sub log(msg As String, nomearquivo As String)

        Dim escritor As StreamWriter
        If File.Exists(nomearquivo) Then
            escritor = File.AppendText(nomearquivo)
        ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
            escritor = File.CreateText(nomearquivo)
        Else
            escritor = File.AppendText(Defaultlogfile)
        End If


        escritor.WriteLine(msg)
        escritor.Flush()
        escritor.Close()


    End Sub
End Class
