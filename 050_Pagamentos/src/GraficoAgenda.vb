Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Data.OleDb
Imports system.text

''' <summary>
''' Pie chart of scheduled payments of tipo 2, summed per cost center description.
''' </summary>
Public Class GraficoAgenda

    Private Sub Chart1_Click(sender As Object, e As EventArgs) Handles Chart1.Click


    End Sub

    ''' <summary>
    ''' KeyPreview is set on this form, so Escape closes it even while the chart has focus.
    ''' </summary>
    Private Sub GraficoAgenda_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub GraficoAgenda_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim Pagamentos(11) As Double
        Dim Descricao() As String = {"", "", "", "", "", "", "", "", "", "", "", ""}

        Conexao = New OleDbConnection(ConnectionString)

        'Cria String SQL - Pagamento

        MySql = " select descrição ,sum(valor) as valor from agendamentos,[centro de custo] where tipo=2 and código=ccusto group by descrição "

        'Instala Objeto Command

        cmd = New OleDbCommand(MySql, Conexao)

        'Instanciar Objeto leitor de dados

        Try
            'Abre conexão
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            'Lê as linhas da tabela
            If MyDR.HasRows = False Then
                MsgBox("Não foram encontrados agendamentos.", MsgBoxStyle.Information, "Catálogo de Produtos")
                Chart1.Hide()
                ' Exit Sub still runs the Finally below, so the connection is closed before
                ' leaving.
                Exit Sub
            Else


                ' Rows are stored from index 1, and contador ends as the row count that bounds the
                ' fill loop.
                contador = 0

                'Pega separadamente cada linha da tabela
                Do While MyDR.Read
                    'Adiciona todos os valores de agendamentos a um vetor/array/matriz

                    contador = contador + 1
                    If contador > UBound(Pagamentos) Then ReDim Preserve Pagamentos(contador)
                    If contador > UBound(Descricao) Then ReDim Preserve Descricao(contador)

                    ' FormatNumber rounds to two decimals, e.g. 10.456 is stored as 10.46.
                    Pagamentos(contador) = FormatNumber(MyDR("valor"), 2)
                    Descricao(contador) = MyDR("descrição")

                Loop
            End If
        Catch ex As Exception
            ' After a read error the chart is still built from the rows read before it.
            MsgBox("Erro Durante Leitura da Tabela agendamentos. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            'Fecha conexão
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        'Mostra Gráfico

        Chart1.ResetAutoValues()
        Chart1.ResetText()

        'Esvazia Gráfico

        Chart1.Series.Clear()

        With Chart1
            'Criando referência da série
            .Series.Add("Pagamentos")
        End With

        'Preenche Series
        For i = 1 To contador
            Chart1.Series("Pagamentos").Points.AddXY(Descricao(i).ToString(), Pagamentos(i))
        Next
        'Pintura
        Chart1.Series(0).Color = Color.Red

        'Exibição do Gráfico
        With Chart1
            'Cria gráfico de pizza
            .Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie
            'Limpa Títulos
            .Titles.Clear()
            'Cria Título
            .Titles.Add("Pagamentos do período.")
        End With 'Fim do gráfico


    End Sub
End Class
