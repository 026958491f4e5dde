' Writes one message line to a named log file, creating it if its folder exists, and otherwise
' appends to a fixed fallback file in the current directory.
Imports System.IO

Public Class MeuLog
    Const Defaultlogfile As String = "logSynezaPro.dat"
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter

        If File.Exists(nomearquivo) Then
            sw = File.AppendText(nomearquivo)
        ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), "") OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
            sw = File.CreateText(nomearquivo)
        Else
            sw = File.AppendText(Defaultlogfile)
        End If

        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()
    End Sub
End Class
