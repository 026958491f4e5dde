' Fills the report picker of a partial Windows Forms class with a report list chosen by the
' company name in Empresa.Nome. Four branches add fixed report lists and adjust the Excel and
' Button1 buttons. The final fallback also loads six lookup combos from the database through the
' shared OleDb connection Conexao, reusing the form-level mysql and cmd fields for each query.
' Empresa.Nome must be set before the call, and the fallback path also needs Conexao to be usable.
' Whatever branch runs, the description, cost-center and expense controls end up hidden.
Imports Gerador_Relatório_Excel.Model

Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Data.SqlClient
Imports Independentsoft.Office.Excel.Drawing

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the report list for the company by substring match on Empresa.Nome, upper-cased, so the
    ''' match ignores case. Items are appended without clearing, so this expects an empty
    ''' ComboRelatório and one call per form. A second call would list every report twice.
    ''' </summary>
    Sub VerificarComandos()
        ' The description label and text box are hidden on every path, and no branch shows them
        ' again, so they stay hidden after this call.
        LabelContendoDescrição.Visible = False
        txtContendoDescrição.Visible = False
        ' Branches are tested in order and the first match wins, so a value containing both
        ' "ABASTECE" and "GLASS" gets this list. Or evaluates both sides, and a Nothing Empresa.Nome
        ' throws here before any list is built.
        If Empresa.Nome.ToUpper.Contains("ABASTECE") Or Empresa.Nome.ToUpper.Contains("RENOVE") Then
            ' Only this branch sets ButtonExcel.Visible to True. The other branches change
            ' Enabled, or hide the button, so its final state depends on which company matched.
            ButtonExcel.Visible = True
            ComboRelatório.Items.Add("01 - Lista Faturas do Período")
            ComboRelatório.Items.Add("02 - Lista Fretes do período/Transportadora")
            ComboRelatório.Items.Add("03 - Relatório de Entradas/Custo")
            ComboRelatório.Items.Add("04 - Relatório de Notas de saída")
            ComboRelatório.Items.Add("05 - Relatório de Notas de Entrada")
            ComboRelatório.Items.Add("06 - Relatório de Pedidos Faturados e não enviados")
            ComboRelatório.Items.Add("07 - Produtos - Vendas por período")
            ComboRelatório.Items.Add("08 - Giro de estoque")
            ComboRelatório.Items.Add("09 - Pedidos - Faltas/Prazo")
            ComboRelatório.Items.Add("10 - FenraNo - importados")
            ComboRelatório.Items.Add("11 - Pedidos Não Faturados")
            ComboRelatório.Items.Add("12 - Pedidos Não Faturados - Sintético")
            ComboRelatório.Items.Add("13 - Romaneio de Entrega")
            ComboRelatório.Items.Add("14 - Separação diária por pedido")
            ComboRelatório.Items.Add("15 - Posição de Estoque")
            ComboRelatório.Items.Add("16 - Lista de Produtos")
            ComboRelatório.Items.Add("17 - Lista Local")
            ComboRelatório.Items.Add("18 - Lista Faturas do Período / Recebimentos ")
            ComboRelatório.Items.Add("19 - Posição de estoque Armazem")
        ElseIf Empresa.Nome.ToUpper.Contains("PERSIANAS") Then
            ' Enabled is turned off but Visible is left as it was, so the button can still appear,
            ' greyed out.
            ButtonExcel.Enabled = False
            ComboRelatório.Items.Add("01 - Comissão de vendas")
            ComboRelatório.Items.Add("02 - Verificar Fretes")
            ComboRelatório.Items.Add("03 - Lista Notas com Boletos")
            ComboRelatório.Items.Add("04 - Lista Pedidos do Período")
        ElseIf Empresa.Nome.ToUpper.Contains("ZALDENIX") Then
            ' The button is disabled here and then also hidden below, so for this company it
            ' disappears entirely.
            ButtonExcel.Enabled = False
            ComboRelatório.Items.Add("01 - RECEBIMENTOS DO PERÍODO")
            ComboRelatório.Items.Add("02 - FATURAMENTO REGIONAL")
            ComboRelatório.Items.Add("03 - FATURAMENTO MENSAL (CFOP)")
            ComboRelatório.Items.Add("04 - LISTA CONTÁBIL")
            ButtonExcel.Visible = False
        ElseIf Empresa.Nome.ToUpper.Contains("GLASS") Or Empresa.Nome.ToUpper.Contains("RR DESIGN") Then
            ButtonExcel.Enabled = True
            ' Button1 is only touched in this branch. Every other branch leaves it in its designer
            ' state.
            Button1.Enabled = False
            ComboRelatório.Items.Add("01 - Lista Faturas EDI")
            ComboRelatório.Items.Add("02 - Lista Faturas EDI_Mael")
            ComboRelatório.Items.Add("03 - Lista Faturas por estado")
            ComboRelatório.Items.Add("04 - Lista Faturas Lucro")
            ComboRelatório.Items.Add("05 - Lista Faturas Transporte")
            ComboRelatório.Items.Add("06 - Posição de Estoque")
            ComboRelatório.Items.Add("07 - Movimento de Vendas Resumo")
            ComboRelatório.Items.Add("08 - Movimento de Vendas Resumo Mensal")
            ComboRelatório.Items.Add("09 - Movimento de Vendas Curva ACB por valor (Pedidos)")
            ComboRelatório.Items.Add("10 - Movimento de Vendas Curva ACB por Qtde (Pedidos)")
            ComboRelatório.Items.Add("11 - Lista Faturas Excel")
            ComboRelatório.Items.Add("12 - Pedidos Status")
            ComboRelatório.Items.Add("13 - Lista de pedidos")
            ComboRelatório.Items.Add("14 - Resumo Recebimentos")
            ComboRelatório.Items.Add("15 - Resumo Pagamentos")
        Else
            ' The fallback loads six lookup combos before adding its reports. Each query has its
            ' own Try, so a failing query shows a message and the remaining lookups and the report
            ' list still load. A combo whose query failed keeps whatever DataSource it had before.
            mysql = "Select linha_codigo,linha_descricao from linha order by linha_descricao asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                ' OleDbDataAdapter.Fill opens Conexao itself if it is closed and returns it to its
                ' previous state afterwards, so no explicit Open is needed here.
                da.Fill(dt)
                ' Clearing DataSource first drops any earlier binding before the new table is
                ' attached. DisplayMember and ValueMember must name columns of the returned table
                ' exactly, or the combo shows the wrong text.
                Combolinha.DataSource = Nothing
                Combolinha.DataSource = dt
                Combolinha.DisplayMember = "linha_descricao"
                Combolinha.ValueMember = "linha_codigo"
            Catch ex As Exception
                ' Err.Description carries the message of the exception caught here, so the dialog
                ' shows the database error under a fixed heading.
                MsgBox("Erro verificando linhas." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try


            mysql = "Select setor_codigo,setor_descricao from setor order by setor_descricao asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                da.Fill(dt)
                ComboSetor.DataSource = Nothing
                ComboSetor.DataSource = dt
                ComboSetor.DisplayMember = "setor_descricao"
                ComboSetor.ValueMember = "setor_codigo"
            Catch ex As Exception
                MsgBox("Erro verificando setores." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try

            ' The accented column names (código, descrição) must match the table's columns
            ' character for character, because the same strings are reused as ValueMember and
            ' DisplayMember.
            mysql = "Select código,marca from marca order by marca asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                da.Fill(dt)
                ComboMarca.DataSource = Nothing
                ComboMarca.DataSource = dt
                ComboMarca.DisplayMember = "marca"
                ComboMarca.ValueMember = "código"
            Catch ex As Exception
                MsgBox("Erro verificando marcas." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try


            ' Square brackets are needed because these table names contain spaces. Without them
            ' the query fails and only the error message appears.
            mysql = "Select código,descrição from [Centro de Custo] order by descrição asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                da.Fill(dt)
                ComboCCusto.DataSource = Nothing
                ComboCCusto.DataSource = dt
                ComboCCusto.DisplayMember = "descrição"
                ComboCCusto.ValueMember = "código"
            Catch ex As Exception
                MsgBox("Erro verificando CCusto." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try
            mysql = "Select código,descrição from [tipo de documento] order by descrição asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                da.Fill(dt)
                ComboDespesa.DataSource = Nothing
                ComboDespesa.DataSource = dt
                ComboDespesa.DisplayMember = "descrição"
                ComboDespesa.ValueMember = "código"
            Catch ex As Exception
                MsgBox("Erro verificando Despesa." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try

            ' Here the value column is documento rather than código, so
            ' ComboDocumento.SelectedValue holds that column's value.
            mysql = "Select documento,descrição from documentos order by descrição asc"
            Try
                cmd = New OleDbCommand(mysql, Conexao)
                Dim da As New OleDbDataAdapter(mysql, Conexao)
                Dim dt As New DataTable
                da.Fill(dt)
                ComboDocumento.DataSource = Nothing
                ComboDocumento.DataSource = dt
                ComboDocumento.DisplayMember = "descrição"
                ComboDocumento.ValueMember = "documento"
            Catch ex As Exception
                MsgBox("Erro verificando Documento." & vbCrLf & Err.Description, MsgBoxStyle.Critical, "ERRO")
            End Try

            ' Report numbers restart at 01 in every branch, so the same prefix names different
            ' reports for different companies. For example, "06" is "Relatório de Pedidos
            ' Faturados e não enviados" in the first branch but "Posição de Estoque" in the GLASS
            ' branch.
            ComboRelatório.Items.Add("01 - Posição de Estoque")
            ComboRelatório.Items.Add("02 - Movimento de vendas")
            ComboRelatório.Items.Add("03 - Movimento de vendas Sintético")
            ComboRelatório.Items.Add("04 - Movimento de vendas Filtro")
            ComboRelatório.Items.Add("05 - Movimento de vendas Resumo")
            ComboRelatório.Items.Add("06 - Movimento de vendas Linha/Setor/Marca")
            ComboRelatório.Items.Add("07 - Movimento de vendas Linha/Setor/Marca (Sintético)")
            ComboRelatório.Items.Add("08 - Transferência de estoque")
            ComboRelatório.Items.Add("09 - Tabela de Preços")
            ComboRelatório.Items.Add("10 - Comissão Vendas ( Caixa )")
            ComboRelatório.Items.Add("11 - Vendas por cliente")


            ' Items 11 and 12 run on without a gap, so the list stays in numeric order even with
            ' the blank lines in between.
            ComboRelatório.Items.Add("12 - Entrada Nota Fiscal")
            ComboRelatório.Items.Add("13 - Caixa - Resumo recebimentos")
            ComboRelatório.Items.Add("14 - Inventário de estoque")
            ComboRelatório.Items.Add("15 - Vendas por produto no período (Lojas)")
            ComboRelatório.Items.Add("16 - Resumo recebimentos Parcelados")
            ComboRelatório.Items.Add("17 - Lista Faturas do Período")
            ComboRelatório.Items.Add("18 - Relatório SAT Fiscal")
            ComboRelatório.Items.Add("19 - Relatório de Despesas (Caixa)")
            ComboRelatório.Items.Add("20 - Movimento de vendas por pedido")
            ComboRelatório.Items.Add("21 - Pedidos por período (Resumo)")
            ComboRelatório.Items.Add("22 - Contas a pagar (Filiais)")
            ComboRelatório.Items.Add("23 - Contas a Receber (Filiais)")
            ComboRelatório.Items.Add("24 - Lista de Clientes")
            ComboRelatório.Items.Add("25 - Posição de estoque(Contábil)")
            ComboRelatório.Items.Add("26 - Vendas por vendedor")
            ComboRelatório.Items.Add("27 - Lista Pedidos do período")
            ComboRelatório.Items.Add("28 - Relatório Sat Fiscal(Código de barras")
            ComboRelatório.Items.Add("29 - Lista Faturas do Período(Itens)")
            ComboRelatório.Items.Add("30 - Posição de estoque mínimo")
        End If
        ' These lines run after every branch, so the cost-center and expense pickers always start
        ' hidden. In the fallback, ComboCCusto and ComboDespesa stay bound to the tables just
        ' loaded, so they hold data whenever other code makes them visible.
        CheckCCusto.Visible = False
        ComboCCusto.Visible = False
        CheckDespesa.Visible = False
        ComboDespesa.Visible = False
    End Sub

End Class
