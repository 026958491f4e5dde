' Appends, reads and deletes plain-text log files through shared methods that keep no state of
' their own. MeuLog and LogBoleto append one message line, creating the file when its folder
' exists and otherwise writing to a fallback file. LerLogBoleto scans a log for "OK" and "ERRO"
' lines and records the outcome in NotaFiscalEletronica fields. LimparLogBoleto deletes a log
' file.
Imports System.IO

Public Class MeuLog

    Const Defaultlogfile As String = "c:\log\log.dat"
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter
        If File.Exists(nomearquivo) Then
            sw = File.AppendText(nomearquivo)
        ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
            sw = File.CreateText(nomearquivo)
        Else
            ' Used when the target folder is missing; c:\log is created if it does not exist.
            Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
            sw = File.AppendText(Defaultlogfile)
        End If
        ' Closing in Finally releases the file handle even if the write throws.
        Try
            sw.WriteLine(msg)
            sw.Flush()
        Finally
            sw.Close()
        End Try
    End Sub
End Class

Public Class LerLogBoleto
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        If File.Exists(nomearquivo) Then
            Dim Arquivo As New StreamReader(nomearquivo)
            Do While Arquivo.EndOfStream = False
                Dim Tim As String = Arquivo.ReadLine
                ' An "OK" line sets the flag but scanning continues, so a later "ERRO" line is
                ' still recorded.
                If Tim.Contains("OK") = True Then
                    NotaFiscalEletronica.ws_ok = True
                End If
                If Tim.Contains("ERRO") = True Then
                    NotaFiscalEletronica.ws_erro = 1
                    ' Each line after the "ERRO" line overwrites Xmotivo, so it ends up holding
                    ' the file's last line.
                    Do
                        NotaFiscalEletronica.Xmotivo = Tim
                        If Arquivo.EndOfStream = True Then Exit Do
                        Tim = Arquivo.ReadLine
                    Loop
                    ' The reader is closed here because Exit Sub skips the Close after the outer
                    ' loop.
                    Arquivo.Close()
                    Exit Sub
                End If
            Loop
            Arquivo.Close()
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub
End Class

Public Class LogBoleto
    Const Defaultlogfile As String = ""
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Try
            Dim sw As StreamWriter
            If File.Exists(nomearquivo) Then
                sw = File.AppendText(nomearquivo)
            ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
                sw = File.CreateText(nomearquivo)
            Else
                ' The file name is appended directly to App_Path() with no separator added.
                sw = File.AppendText(NotaFiscalEletronica.App_Path() & "Pedidositelog.dat")
            End If
            Try
                sw.WriteLine(msg)
                sw.Flush()
            Finally
                sw.Close()
            End Try
        Catch ex As Exception
            ' Any failure, including one on the fallback file, is logged through MeuLog to the
            ' same fallback file; an error raised there is not caught.
            Global.NotaFiscal.MeuLog.log(Now() & " - Erro Abrindo Arquivo Log. ", NotaFiscalEletronica.App_Path() & "Pedidositelog.dat")
        End Try
    End Sub
End Class

Public Class LimparLogBoleto
    Public Shared Sub log(ByVal NomeArquivo As String)
        Try
            ' A missing file simply returns, and any error from the delete is discarded by the
            ' empty Catch.
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else
                Return
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
