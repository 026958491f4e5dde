Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
''' <summary>
''' Column chart of monthly debit and credit totals from fluxocaixa for the year of
''' FichaFinanceira.PeríodoFinal.
''' </summary>
Public Class GráficoFluxo
    ''' <summary>
    ''' Slots 0 to 11 hold January to December; a month with no row is not written.
    ''' </summary>
    Public pagamentos(11), recebimentos(11) As Double

    Private Sub Gráficofluxo_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        verificarDados()
        Chart1.Show()
        VerGrafico()
    End Sub

    Private Sub VerificarDados()

        'Lançamentos Vencidas
        Conexao = New OleDbConnection(ConnectionString)

        'Cria String SQL - Pagamento

        MySql = " SELECT Sum(debito) AS pagar, Year(vencimento) AS ANo, Month(vencimento) AS Meses " & _
        "FROM fluxocaixa   gROUP BY Year(vencimento), Month(vencimento) HAVING(((Year(vencimento)) = ?)) ORDER BY Year(vencimento), Month(vencimento) "
        'agora a linha que estiver debito vai reconhecer como pagamento e a que estiver crédito vai ser recebimento

        'Instala Objeto Command

        cmd = New OleDbCommand(MySql, Conexao)
        ' OLE DB matches the ? placeholder by position, so the name "@ano" does not link it; only
        ' the order of added parameters counts.
        cmd.Parameters.AddWithValue("@ano", Year(FichaFinanceira.PeríodoFinal.Value))

        'Instanciar Objeto leitor de dados

        Try
            'Abre conexão
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            'Lê as linhas da tabela
            If MyDR.HasRows = False Then
                MsgBox("Não foram encontrados pagamentos no período.", MsgBoxStyle.Information, "Catálogo de Produtos")
                Chart1.Hide()
                ' Exit Sub leaves through Finally and also skips the receipts query, so
                ' recebimentos is not read.
                Exit Sub

            End If

            'Pega separadamente cada linha da tabela
            Do While MyDR.Read
                'Adiciona todos os valores de pagamentos vencidas a um vetor/array/matriz

                pagamentos(MyDR("meses") - 1) = FormatNumber(MyDR("pagar"), 2)


            Loop

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamentos. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            'Fecha conexão
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        'Lançamentos Vencidas
        Conexao = New OleDbConnection(ConnectionString)

        'Cria String SQL - recebimento

        MySql = " SELECT Sum(credito) AS receber, Year(vencimento) AS ANo, Month(vencimento) AS Meses " & _
        "FROM fluxocaixa   gROUP BY Year(vencimento), Month(vencimento) HAVING(((Year(vencimento)) = ?)) ORDER BY Year(vencimento), Month(vencimento) "
        'agora a linha que estiver debito vai reconhecer como pagamento e a que estiver crédito vai ser recebimento

        'Instala Objeto Command

        cmd = New OleDbCommand(MySql, Conexao)
        ' This query has its own command, so the year parameter is added again.
        cmd.Parameters.AddWithValue("@ano", Year(FichaFinanceira.PeríodoFinal.Value))

        'Instanciar Objeto leitor de dados

        Try
            'Abre conexão
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            'Lê as linhas da tabela
            If MyDR.HasRows = False Then
                MsgBox("Não foram encontrados recebimentos no período.", MsgBoxStyle.Information, "Catálogo de Produtos")
                Chart1.Hide()
                Exit Sub

            End If

            'Pega separadamente cada linha da tabela
            Do While MyDR.Read
                'Adiciona todos os valores de recebimentos a um vetor/array/matriz

                recebimentos(MyDR("meses") - 1) = FormatNumber(MyDR("receber"), 2)


            Loop

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamentos. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            'Fecha conexão
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub


    Private Sub VerGrafico()

        Dim meses() As String = {"Jan", "Fev", "Mar", "Abr", "Mai", "Jun", "Jul", "Ago", "Set", "Out", "Nov", "Dez"}

        'Este Código Grafica as Informações Contidas em uma Tabela

        'Cria Gráfico

        Chart1.ResetAutoValues()
        Chart1.ResetText()

        'Esvazia Gráfico

        Chart1.Series.Clear()

        With Chart1
            'Criando referência das séries
            .Series.Add("Pagamentos")
            ' The order of adding sets Series(0) as Pagamentos and Series(1) as Recebimentos,
            ' which the color and type lines below rely on.
            .Series.Add("Recebimentos")
        End With

        'Preenche Series
        For i = 0 To 11
            ' Both series get all twelve months, zeros included, so each month's columns sit
            ' together.
            Chart1.Series("Pagamentos").Points.AddXY(meses(i).ToString(), pagamentos(i))
            Chart1.Series("Recebimentos").Points.AddXY(meses(i).ToString(), recebimentos(i))
        Next

        'Pintura
        Chart1.Series(0).Color = Color.Red
        ' Only Series(0) has its type set below; Series(1) keeps the chart's default type, Column.
        Chart1.Series(1).Color = Color.Green

        'Exibição do Gráfico
        With Chart1

            'Cria gráfico de colunas
            .Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Column

            .Titles.Clear()

            .Titles.Add("Fluxo de Caixa.")

        End With 'Fim do gráfico
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

        Me.Close()

    End Sub

    Private Sub GráficoFluxo_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

End Class
