Imports System.IO

Public Class LerLogCep

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        If File.Exists(nomearquivo) Then
            Dim sr As New StreamReader(nomearquivo)
            Dim sl As String

            Do While sr.EndOfStream <> True
                sl = sr.ReadLine()

                If sl.Contains("OK") Then
                    ws_ok = True
                Else

                End If
                ' Every line is tested for OK. Every later line is shown in a message box
                ' until the file ends, so the outer loop runs once.
                Do
                    ' qdo for final de arquivo sai da rotina
                    If sr.EndOfStream = True Then
                        sr.Close()
                        Exit Sub
                    End If

                    sl = sr.ReadLine()
                    If sl.Contains("OK") Then
                        ws_ok = True
                    End If
                    MsgBox(sl)
                Loop
            Loop

            sr.Close()
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

End Class
