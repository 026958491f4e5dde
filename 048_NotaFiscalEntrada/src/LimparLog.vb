''' <summary>
''' Deletes the named file if it exists; both methods do the same. Any exception from the check or
''' the delete is caught and discarded, so callers get no failure signal.
''' </summary>
Public Class LimparLog

    Public Shared Sub log(ByVal NomeArquivo As String)
        Try
            If System.IO.File.Exists(NomeArquivo) = True Then
                System.IO.File.Delete(NomeArquivo)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub logEvento(ByVal NomeArquivo As String)
        Try
            If System.IO.File.Exists(NomeArquivo) = True Then
                System.IO.File.Delete(NomeArquivo)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
