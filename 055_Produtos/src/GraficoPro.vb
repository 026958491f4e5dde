' Takes the product code and description from the CatalogoProdutos form each time Button1 is
' clicked, so the chart follows whatever product that form shows at that moment. Nothing is read
' when the form opens. The query, connection and reader pass through the fields MySql, Conexao,
' cmd and MyDR, which are not declared in this class.
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Column chart of the monthly quantities sold (movimento, tipo 'S') of the product shown in
''' CatalogoProdutos; Button1 reads them again.
''' </summary>
Public Class GraficoPro
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Chart1 As Chart

    Public Sub New()
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Atualizar", .Dock = DockStyle.Top}
        Me.Chart1 = New Chart With {.Name = "Chart1", .Dock = DockStyle.Fill}
        Me.ClientSize = New System.Drawing.Size(800, 400)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "GraficoPro"
        Me.Text = "Gráfico de Vendas"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Text = "Gráfico de Vendas - " & CatalogoProdutos.txtCodigo.Text.Trim & " " & CatalogoProdutos.txtDescricao.Text.Trim
        Chart1.Series.Clear()
        Chart1.Series.Add("Vendas")
        Chart1.Titles.Clear()
        Chart1.Titles.Add(Me.Text)
        Conexao = New OleDbConnection(ConnectionString)
        ' Groups sales rows by calendar month, oldest first, so each point is one month with its
        ' summed qte; a month with no sales gets no point.
        MySql = "select year(data) as ano, month(data) as mes, sum(qte) as total from movimento where codpro=? and tipo='S' group by year(data), month(data) order by year(data), month(data)"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codpro", CatalogoProdutos.txtCodigo.Text.Trim)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR.Read
                ' The label is the zero-padded month, a slash and the year, so mes 3 gives "03/"
                ' followed by the year. Val only reads a dot as the decimal mark, so a total of
                ' "12,5" becomes "12.5" and plots as 12.5 instead of stopping at 12.
                Chart1.Series("Vendas").Points.AddXY(Format(MyDR("mes"), "00") & "/" & MyDR("ano"), Val(MyDR("total").ToString.Replace(",", ".")))
            End While
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description, MsgBoxStyle.Critical)
        End Try
        ' Forces the chart to repaint with the rebuilt series.
        Chart1.Invalidate()
    End Sub
End Class
