' Deletes the named file if it exists and does nothing if it does not; any error from the deletion
' is rethrown to the caller.
Imports System
Imports System.IO
Public Class LimparLog
    Public Shared Sub log(ByVal NomeArquivo As String)
        Try
            'Verifica se o arquivo existe e apaga o arquivo.
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
            ' Rethrow keeps the original exception and stack trace.
            Throw

        End Try
    End Sub

    Public Shared Sub logEvento(ByVal NomeArquivo As String)
        Dim log As StreamWriter
        Dim Conteudo As String

        Try
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
            Throw

        End Try


    End Sub

End Class
