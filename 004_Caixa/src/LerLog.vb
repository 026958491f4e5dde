Imports System.IO

''' <summary>
''' Reads ACBrMonitor's reply file (SAI.txt): "OK: ..." or "ERRO: ..." on the first line, then the reply's keys.
''' Sets ws_ok and Xmotivo.
''' </summary>
Public Class LerLog
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        ws_ok = False
        Xmotivo = ""
        If Not File.Exists(nomearquivo) Then Exit Sub
        Dim linhas() As String = File.ReadAllLines(nomearquivo)
        If linhas.Length = 0 Then Exit Sub
        ws_ok = linhas(0).Trim.ToUpper.StartsWith("OK")
        Xmotivo = String.Join(vbCrLf, linhas).Trim
    End Sub
End Class

''' <summary>
''' Reads the reply of a SAT command: besides ws_ok and Xmotivo (the reply's message), the coupon's key (no extension) from the
''' file name of the sale's XML (Arquivo=...\ADkey.xml) and, for ConsultarStatusOperacional, whether the SAT's
''' certificate is still valid (CERT_VENCIMENTO).
''' </summary>
Public Class LerLogACBR
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        LerLog.log(msg, nomearquivo)
        If Not File.Exists(nomearquivo) Then Exit Sub
        For Each linha As String In File.ReadAllLines(nomearquivo)
            Dim i As Integer = linha.IndexOf("="c)
            If i < 0 Then Continue For
            Dim chave As String = linha.Substring(0, i).Trim.ToUpper
            Dim valor As String = linha.Substring(i + 1).Trim
            Select Case chave
                Case "RETORNOSTR", "XMOTIVO", "MENSAGEMRETORNO"
                    Xmotivo = valor
                Case "ARQUIVO"
                    ws_chave = Path.GetFileNameWithoutExtension(valor.Replace("\", "/"))
                    If ws_chave.ToUpper.StartsWith("AD") Then ws_chave = ws_chave.Substring(2)
                Case "CERT_VENCIMENTO"
                    If IsDate(valor) Then ValidadeCertificado = CDate(valor) >= Today
            End Select
        Next
    End Sub
End Class
