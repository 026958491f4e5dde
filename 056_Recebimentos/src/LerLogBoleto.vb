''' <summary>
''' Scans a reply file for "OK" and "ERRO" lines, stopping at the first error line, which is kept in
''' xmotivo with ws_erro set to 1.
''' </summary>
Public Class LerLogBoleto

    Public Shared Sub log(ByVal msg As String, nomearquivo As String)

        If IO.File.Exists(nomearquivo) = True Then
            Dim objReader As New System.IO.StreamReader(nomearquivo)

            Dim txtlinha As String
            ' The first line is consumed here, so a marker on it is never checked.
            txtlinha = objReader.ReadLine

            While objReader.EndOfStream = False
                txtlinha = objReader.ReadLine

                If txtlinha.Contains("OK") Then
                    ws_ok = True
                End If

                If txtlinha.Contains("ERRO") Then
                    ws_erro = 1
                    xmotivo = txtlinha
                    objReader.Close()
                    Exit Sub
                End If

            End While

            objReader.Close()

        Else
            MessageBox.Show("Arquivo não existe")
        End If

    End Sub

End Class
