' Writes one message as the whole content of a text file, since CreateText replaces an existing
' file. If creating or writing fails, a timestamped note is passed to MeuLog.log for Sefaz.dat.
Imports Microsoft.VisualBasic
Public Class LogSefaz

    Private Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)

        Try

            Dim mailwriter As IO.StreamWriter
            mailwriter = IO.File.CreateText(nomearquivo)
            Try
                mailwriter.WriteLine(msg)
                mailwriter.Flush()
            Finally
                mailwriter.Close()
            End Try
        Catch ex As Exception
            MeuLog.log(Now() & " - Erro Abrindo Arquivo Texto Sefaz. ", NotaFiscalEletronica.App_Path() & "Sefaz.dat")
        End Try

    End Sub

End Class
