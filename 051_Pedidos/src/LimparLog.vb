' Deletes a log file if it exists. log and logEvento do the same thing, and any exception from the
' delete is swallowed, so a failed delete goes unnoticed by the caller.
Imports System.IO

Public Class LimparLog

    Public Shared Sub log(NomeArquivo As String)

        Try
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else

            End If
        Catch ex As Exception
        End Try


    End Sub
    Public Shared Sub logEvento(NomeArquivo As String)

        Try
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else

            End If
        Catch ex As Exception
        End Try


    End Sub
End Class
