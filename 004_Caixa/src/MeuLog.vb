Imports System.IO

''' <summary>Appends a line to a text file: the commands written to ACBrMonitor's ENT.txt.</summary>
Public Class MeuLog
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter = File.AppendText(nomearquivo)
        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()
    End Sub
End Class

''' <summary>Writes a text file anew (SAT\sat.ini).</summary>
Public Class LogSefaz
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter = File.CreateText(nomearquivo)
        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()
    End Sub
End Class

''' <summary>Deletes ACBrMonitor's reply file before a command, so that the next reply is waited for.</summary>
Public Class LimparLog
    Public Shared Sub log(ByVal NomeArquivo As String)
        Try
            If File.Exists(NomeArquivo) Then File.Delete(NomeArquivo)
        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub logEvento(ByVal NomeArquivo As String)
        log(NomeArquivo)
    End Sub
End Class
