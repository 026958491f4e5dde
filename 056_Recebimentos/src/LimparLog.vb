Public Class LimparLog


    Public Shared Sub log(NomeArquivo As String)
        Try

            ' An existing reply file is deleted, so that a wait for the next reply lasts until the
            ' monitor writes it; a missing one is reported.
            If IO.File.Exists(NomeArquivo) = True Then

                IO.File.Delete(NomeArquivo)

            Else
                MessageBox.Show("Arquivo não existe: " + NomeArquivo)

            End If


        Catch ex As Exception
        End Try
    End Sub
End Class
