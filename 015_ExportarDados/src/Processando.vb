Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports ExportarDados.Model
Public Class Processando

    ''' <summary>
    ''' Fixes the range at 0 to 100, so ProcessarRegistros expects a percentage rather than a record
    ''' count.
    ''' </summary>
    Public Sub Kardex_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ProgressBar1.Maximum = 100 'aqui você define o valor máximo da sua barra de progresso
        ProgressBar1.Minimum = 0 'vai ser em 0 que ela vai começar
    End Sub
    ''' <summary>
    ''' CInt uses banker's rounding, so 99.5 becomes 100. Values below 0 are not clamped and make
    ''' ProgressBar raise ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub ProcessarRegistros(ByVal número As Double)
        If número > 100 Then número = 100 'Isso garante de que em algun momento o valor
        'não extrapole o máximo definido, para o caso de o total de registros não pode ser
        'dividido exatamente em 100 vezes.
        ProgressBar1.Value = CInt(número)
        ' This also runs queued clicks and other events in the middle of the export, so handlers
        ' can fire before the work has finished.
        Application.DoEvents() 'isso permite que Windows processe a repintura do formulário
        'depois de cada ação, aumentando o valor do progressbar, isso torna o formulário
        'mais responsivo e faz a barra de progresso mais suave também. Assim o usuário
        'tem noção de quando o processo será concluído.
        Refresh() 'finalmente o formulário é forçado a se repintar. Sem isso, você adivinha,
        'mesmo que o programa seja executado de fato tudo aparecerá sempre como 0%.
        Show()
    End Sub
End Class
