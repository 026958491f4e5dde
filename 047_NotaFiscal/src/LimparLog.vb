' Deletes the named file if it exists. log and logEvento behave the same, and any exception from
' the check or delete is caught and ignored.
Imports Microsoft.VisualBasic
Imports System.IO
Public Class LimparLog

    Public Shared Sub log(ByVal NomeArquivo As String)


        Try
            If (File.Exists(NomeArquivo)) Then
                File.Delete(NomeArquivo)
            End If

        Catch ex As Exception
        End Try
    End Sub

    Public Shared Sub logEvento(ByVal NomeArquivo As String)


        Try
            If (File.Exists(NomeArquivo)) Then
                File.Delete(NomeArquivo)
            End If

        Catch ex As Exception
        End Try
    End Sub
End Class
