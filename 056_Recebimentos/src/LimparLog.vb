Public Class LimparLog


    Public Shared Sub log(NomeArquivo As String)
        Try

            ' Only an existing file is reset, to one empty line; a missing one is reported, not
            ' created.
            If IO.File.Exists(NomeArquivo) = True Then

                IO.File.Delete(NomeArquivo)

                Dim objReader As New System.IO.StreamWriter(NomeArquivo)

                objReader.WriteLine("")


                objReader.Close()
            Else
                MessageBox.Show("Arquivo não existe: " + NomeArquivo)

            End If


        Catch ex As Exception
        End Try
    End Sub
End Class
