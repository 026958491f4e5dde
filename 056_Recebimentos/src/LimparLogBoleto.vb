''' <summary>
''' Resets a reply file to one line holding its own path, whether or not it existed.
''' </summary>
Public Class LimparLogBoleto


    Public Shared Sub log(NomeArquivo As String)
        ' Any exception, such as a locked or unwritable file, is swallowed without notice.
        Try

            If IO.File.Exists(NomeArquivo) = True Then

                IO.File.Delete(NomeArquivo)

                Dim objReader As New System.IO.StreamWriter(NomeArquivo)

                objReader.WriteLine(NomeArquivo)

                objReader.Close()
            Else
                Dim objReader As New System.IO.StreamWriter(NomeArquivo)

                objReader.WriteLine(NomeArquivo)

                objReader.Close()


            End If


        Catch ex As Exception
        End Try
    End Sub
End Class
