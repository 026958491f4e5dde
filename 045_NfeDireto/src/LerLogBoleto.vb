' Scans a log file line by line. Each line containing OK sets ws_ok. The first line containing
' ERRO sets ws_erro to 1, keeps that line in Xmotivo and stops the reading. A missing file only
' shows a message.
Imports System.IO

Public Class LerLogBoleto

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        If File.Exists(nomearquivo) Then
            Dim sr As New StreamReader(nomearquivo)
            Dim sl As String

            Do While sr.EndOfStream <> True
                sl = sr.ReadLine()

                If sl.Contains("OK") Then
                    ws_ok = True
                End If

                If sl.Contains("ERRO") Then
                    ws_erro = 1
                    Xmotivo = sl
                    sr.Close() : Exit Sub
                End If

            Loop

            sr.Close()
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

End Class
