''' <summary>
''' Both methods delete the named file if it exists. Any exception from the check or the delete is
''' caught and dropped, so callers never see a failure.
''' </summary>
Public Class LimparLog
    Public Shared Sub log(ByVal NomeArquivo As String)
        Dim w As IO.StreamWriter

        Try
            If IO.File.Exists(NomeArquivo) = True Then
                IO.File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
        End Try

    End Sub

    Public Shared Sub logEvento(ByVal NomeArquivo As String)
        Dim w As IO.StreamWriter

        Try
            If IO.File.Exists(NomeArquivo) = True Then
                IO.File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
