' Part of the cash-desk form: loads order headers into DataGridView1 under several filters, shows
' the current order's items in dgvProdutos, starts receiving an order through TelaRecebimento, and
' prints the day's closing on a 40-column printer. Every list goes through CarregarPedidos, which
' appends a SQL fragment with ? placeholders and binds the matching values in the same order. Both
' closing reports print the header from Fechamento_Cabecalho and finish with Fechamento_Totais,
' which sends the job at EndDoc.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

#Region "Pedidos"

    ''' <summary>The orders still to receive (status neither '1' received nor '2' cancelled).</summary>
    Public Sub Atualizar()
        ' Null status counts as open: 'not in' alone would drop those rows, since a comparison
        ' with NULL is never true.
        CarregarPedidos(" and (pedidos.status is null or pedidos.status not in ('1','2')) ")
    End Sub

    ''' <summary>The orders received on the till's day.</summary>
    Public Sub Baixados()
        ' Half-open range: a till date at 15:30 becomes that day's midnight and the next midnight,
        ' so every time of that day matches.
        CarregarPedidos(" and pedidos.status = '1' and pedidos.data >= ? and pedidos.data < ? ", DataDoCaixa.Value.Date, DataDoCaixa.Value.Date.AddDays(1))
    End Sub

    ''' <summary>The order grid selects whole rows, several at once (the coupon groups them, the total adds them).</summary>
    Public Sub GridInicial()
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.MultiSelect = True
        dgvProdutos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        LabelValorTotal.Text = "0,00"
    End Sub

    ''' <summary>
    ''' Fills DataGridView1 with the orders' header rows (lançamento 0): número, customer ("Consumidor" for none), data,
    ''' hora, valor, recebido (the status), cupom, codcli, comanda. Then the first order's items and total.
    ''' </summary>
    Private Sub CarregarPedidos(ByVal filtro As String, ByVal ParamArray valores() As Object)
        GridInicial()
        VerificarAberturaCaixa()
        ' filtro is appended after the header condition, so it must start with ' and ', and its ?
        ' count must equal the number of valores.
        MySql = "SELECT pedidos.número, clientes.RazaoSocial AS cliente, pedidos.data, pedidos.hora, pedidos.valor, pedidos.status AS recebido, " &
                "pedidos.cupom, pedidos.cliente AS codcli, pedidos.comanda FROM pedidos LEFT JOIN clientes ON pedidos.cliente = clientes.CodigoCliente " &
                "WHERE pedidos.lançamento = 0 " & filtro & " ORDER BY pedidos.número DESC"
        Dim tabela As New DataTable
        Try
            Conexao = New OleDbConnection(ConnectionString)
            da = New OleDbDataAdapter(MySql, Conexao)
            For Each valor As Object In valores
                da.SelectCommand.Parameters.AddWithValue("?", valor)
            Next
            ' Fill opens and closes the connection itself; on failure tabela stays empty and the
            ' item grid is cleared below.
            da.Fill(tabela)
        Catch ex As Exception
            MsgBox("Erro lendo pedidos. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Defaults are written into the table before binding, so BtnReceber can read recebido as
        ' text without meeting DBNull.
        For Each linha As DataRow In tabela.Rows
            If IsDBNull(linha("cliente")) Then linha("cliente") = "Consumidor"
            If IsDBNull(linha("recebido")) Then linha("recebido") = "0"
        Next
        DataGridView1.DataSource = tabela
        totrows.Text = tabela.Rows.Count & " Linhas"
        If tabela.Rows.Count > 0 Then
            ' Making the first row current lets Preenche_Datagridview2 read that order's number.
            DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)
            Soma_Pedidos_Selecionados()
            Preenche_Datagridview2()
        Else
            dgvProdutos.DataSource = Nothing
        End If
        ' TempoAtualizaPedAuto: minutes between automatic refreshes.
        If Val(TempoAtualizaPedidos) > 0 Then
            ' Minutes become milliseconds: 5 gives 300000.
            Timer1.Interval = Val(TempoAtualizaPedidos) * 60000
            Timer1.Start()
        End If
    End Sub

    ''' <summary>The items of the current order: code, description, qte, valor, total, CST/CSOSN, NCM.</summary>
    Public Sub Preenche_Datagridview2()
        ' Without a current row the item grid keeps whatever it showed.
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        ' Items are the order's rows with lançamento other than 0; the total column is computed
        ' per row.
        MySql = "SELECT pedidos.produto, pedidos.descrição, pedidos.qte, pedidos.valor, pedidos.qte * pedidos.valor AS total, " &
                "produtos.sittributária, produtos.ncm FROM pedidos LEFT JOIN produtos ON pedidos.produto = produtos.estoque_codigo " &
                "WHERE pedidos.número = ? AND pedidos.lançamento <> 0 ORDER BY pedidos.lançamento"
        Dim tabela As New DataTable
        Try
            Conexao = New OleDbConnection(ConnectionString)
            da = New OleDbDataAdapter(MySql, Conexao)
            ' The first column of the order grid is número, converted to Long for the parameter.
            da.SelectCommand.Parameters.AddWithValue("?", CLng(DataGridView1.CurrentRow.Cells(0).Value))
            da.Fill(tabela)
        Catch ex As Exception
            MsgBox("Erro lendo itens do pedido. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        dgvProdutos.DataSource = tabela
    End Sub

    Public Sub Finalizar()
        ' Stopping the timer first keeps a pending refresh from running while the form closes.
        Timer1.Stop()
        If Conexao IsNot Nothing AndAlso Conexao.State = ConnectionState.Open Then Conexao.Close()
        Me.Close()
    End Sub

    Private Sub BtnAtualizar_Click(sender As Object, e As EventArgs) Handles BtnAtualizar.Click
        Atualizar()
    End Sub

    Private Sub BtnBaixados_Click(sender As Object, e As EventArgs) Handles BtnBaixados.Click
        Baixados()
    End Sub

    Private Sub BtnTodos_Click(sender As Object, e As EventArgs) Handles BtnTodos.Click
        ' Last 90 days from today, whatever their status.
        CarregarPedidos(" and pedidos.data >= ? ", Today.AddDays(-90))
    End Sub

    Private Sub BtnDoDia_Click(sender As Object, e As EventArgs) Handles BtnDoDia.Click
        CarregarPedidos(" and pedidos.data >= ? and pedidos.data < ? ", DataDoCaixa.Value.Date, DataDoCaixa.Value.Date.AddDays(1))
    End Sub

    ''' <summary>Receives the current order on TelaRecebimento.</summary>
    Private Sub BtnReceber_Click(sender As Object, e As EventArgs) Handles BtnReceber.Click
        If DataGridView1.CurrentRow Is Nothing Then
            MsgBox("Selecionar Pedido.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Status '1' means received; nulls were already mapped to '0' when the grid was loaded.
        If DataGridView1.CurrentRow.Cells("recebido").Value.ToString = "1" Then
            MsgBox("Pedido " & DataGridView1.CurrentRow.Cells(0).Value & " já recebido.", MsgBoxStyle.Information)
            Exit Sub
        End If
        UltimoPedido = DataGridView1.CurrentRow.Cells(0).Value.ToString
        Totalizar_Pedidos(DataGridView1.CurrentRow.Cells("valor").Value)
        LInhaLog = LInhaLog & Now & " - recebendo pedido: " & UltimoPedido & vbCrLf
        ' The second-copy button is enabled once the modal dialog returns, whatever happened in
        ' it.
        TelaRecebimento.ShowDialog()
        cmdSegundaVia.Enabled = True
    End Sub

#End Region

#Region "Fechamento"

    ''' <summary>The day's caixa entries one by one, then the total by payment method, on the 40-column printer.</summary>
    Private Sub Caixa_Fechamento_40_Colunas()
        ' The date goes to the query as a 'yyyy/MM/dd' string; Nothing means no entries, and
        ' ws_erro is set to '1' for the caller.
        Dim Lançamentos As List(Of Model.Caixa) = oCaixa.ConsultarcaixaPorData(Format(DataDoCaixa.Value, "yyyy/MM/dd"))
        If Lançamentos Is Nothing Then
            MsgBox("Não existem movimento para a data informada.", MsgBoxStyle.Critical)
            ws_erro = "1"
            Exit Sub
        End If
        Dim p As Printer = Fechamento_Cabecalho("Fechamento")
        If p Is Nothing Then Exit Sub
        For Each l As Model.Caixa In Lançamentos
            ' Document and method are cut to 31 characters and the value starts at column 33,
            ' keeping the line within 40 columns.
            p.Print(TAB(0), Mid(l.documento & " " & l.Recebimento, 1, 31), TAB(33), Format(l.valor, "Standard"))
        Next
        Fechamento_Totais(p)
    End Sub

    ''' <summary>The day's total by payment method; with Analitico, each received order and its items first.</summary>
    Private Sub Caixa_Fechamento_40_Colunas_Analitico()
        Dim Lançamentos As List(Of Model.Caixa) = oCaixa.ConsultarcaixaPorData(Format(DataDoCaixa.Value, "yyyy/MM/dd"))
        If Lançamentos Is Nothing Then
            MsgBox("Não existem movimento para a data informada.", MsgBoxStyle.Critical)
            ws_erro = "1"
            Exit Sub
        End If
        Dim p As Printer = Fechamento_Cabecalho(If(Analitico, "Fechamento Analítico", "Fechamento Sintético"))
        If p Is Nothing Then Exit Sub
        If Analitico Then
            For Each l As Model.Caixa In Lançamentos
                p.Print(TAB(0), Mid(l.documento & " " & l.Recebimento, 1, 31), TAB(33), Format(l.valor, "Standard"))
                ' Only numeric documents are looked up as order numbers.
                Dim Itens As List(Of Model.Pedidos) = If(IsNumeric(l.documento), OPedidos.ConsultarPedidoItens(l.documento), Nothing)
                If Itens IsNot Nothing Then
                    ' Starts at index 1: ConsultarPedidoItens sorts by lançamento, so index 0 is
                    ' the order's header row, not an item.
                    For i As Integer = 1 To Itens.Count - 1
                        ' Indented to column 3 and cut to 29 characters so the text still ends
                        ' before the value column.
                        p.Print(TAB(3), Mid(Itens(i).qte & " " & Itens(i).produto & " " & Itens(i).Descrição, 1, 29), TAB(33), Format(Itens(i).qte * Itens(i).valor, "Standard"))
                    Next
                End If
            Next
        End If
        Fechamento_Totais(p)
    End Sub

    Private Function Fechamento_Cabecalho(ByVal titulo As String) As Printer
        ' Without the company nothing is printed; callers stop when Nothing comes back.
        Empresa = oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("empresa não localizada.", MsgBoxStyle.Critical)
            Return Nothing
        End If
        Dim p As New Printer
        ' Colons are removed from the time, so 14:05 becomes 1405 in the job name.
        p.DocumentName = "Caixa-" & Empresa.Fantasia & "-" & Format(DataDoCaixa.Value, "dd-MM-yyyy") & "-" & TimeOfDay.ToShortTimeString.Replace(":", "")
        p.FontName = "Courier New"
        p.FontBold = True
        p.Print(Empresa.Fantasia)
        p.Print(titulo & " - Data: " & Format(DataDoCaixa.Value, "dd/MM/yyyy"))
        p.Print("Documento/Recebimento          Valor  R$ ")
        p.Print("------------------------------------------")
        Return p
    End Function

    Private Sub Fechamento_Totais(ByVal p As Printer)
        Dim Total As Decimal = 0
        p.Print("------------------------------------------")
        ' This query gives one total per receiving method; their sum is the grand total.
        Caixax = oCaixa.ConsultarCaixaPorRecebimento(Format(DataDoCaixa.Value, "yyyy/MM/dd"))
        If Caixax IsNot Nothing Then
            For Each l As Model.Caixa In Caixax
                p.Print(TAB(0), l.Recebimento, TAB(33), Format(l.valor, "Standard"))
                Total += l.valor
            Next
        End If
        p.Print()
        p.Print(TAB(0), "Total          : ", TAB(33), FormatNumber(Total, 2))
        Try
            ' EndDoc sends the job to the default printer, so printer errors surface here.
            p.EndDoc()
        Catch ex As Exception
            MsgBox("Erro na impressão, verificar impressora padrão: " & ex.Message)
        End Try
    End Sub

#End Region

End Class
