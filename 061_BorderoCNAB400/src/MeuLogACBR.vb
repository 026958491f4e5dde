' Adds one message line to the named log file, or to the fixed fallback file when the target's
' folder is missing, creating the fallback folder first.
Imports System.IO
Public Class MeuLogACBR
    Const Defaultlogfile As String = "c:\log\log.dat"

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim logs As StreamWriter
        If File.Exists(nomearquivo) Then
            logs = File.AppendText(nomearquivo)
        ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
            logs = File.CreateText(nomearquivo)
        Else
            Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
            logs = File.AppendText(Defaultlogfile)
        End If

        logs.WriteLine(msg)
        logs.Flush()  ' Força gravação em arquivo
        logs.Close()
    End Sub

End Class
