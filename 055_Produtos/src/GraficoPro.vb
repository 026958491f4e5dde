Imports System.Data.OleDb

''' <summary>
''' Chart of the monthly quantities sold (movimento, tipo 'S') of the product shown in
''' CatalogoProdutos; Button1 reads them again.
''' </summary>
Public Class GraficoPro
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PanelGrafico As System.Windows.Forms.Panel
    Public Meses As New List(Of KeyValuePair(Of String, Double))

    Public Sub New()
        Me.Button1 = New System.Windows.Forms.Button With {.Name = "Button1", .Text = "Atualizar", .Dock = DockStyle.Top}
        Me.PanelGrafico = New System.Windows.Forms.Panel With {.Name = "PanelGrafico", .Dock = DockStyle.Fill, .BackColor = Color.White}
        Me.ClientSize = New System.Drawing.Size(800, 400)
        Me.Controls.Add(Me.PanelGrafico)
        Me.Controls.Add(Me.Button1)
        Me.Name = "GraficoPro"
        Me.Text = "Gráfico de Vendas"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Meses.Clear()
        Me.Text = "Gráfico de Vendas - " & CatalogoProdutos.txtCodigo.Text.Trim & " " & CatalogoProdutos.txtDescricao.Text.Trim
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select year(data) as ano, month(data) as mes, sum(qte) as total from movimento where codpro=? and tipo='S' group by year(data), month(data) order by year(data), month(data)"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codpro", CatalogoProdutos.txtCodigo.Text.Trim)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR.Read
                Meses.Add(New KeyValuePair(Of String, Double)(Format(MyDR("mes"), "00") & "/" & MyDR("ano"), Val(MyDR("total").ToString.Replace(",", "."))))
            End While
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description, MsgBoxStyle.Critical)
        End Try
        PanelGrafico.Invalidate()
    End Sub

    Private Sub PanelGrafico_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelGrafico.Paint
        If Meses.Count = 0 Then Exit Sub
        Dim maximo As Double = Math.Max(1, Meses.Max(Function(m) m.Value))
        Dim largura As Integer = Math.Max(10, (PanelGrafico.Width - 20) \ Meses.Count)
        Dim altura As Integer = PanelGrafico.Height - 50
        For i As Integer = 0 To Meses.Count - 1
            Dim h As Integer = CInt(altura * Meses(i).Value / maximo)
            e.Graphics.FillRectangle(Brushes.SteelBlue, 10 + i * largura, 20 + altura - h, largura - 4, h)
            e.Graphics.DrawString(Meses(i).Value.ToString, Me.Font, Brushes.Black, 10 + i * largura, 5 + altura - h)
            e.Graphics.DrawString(Meses(i).Key, Me.Font, Brushes.Black, 10 + i * largura, 25 + altura)
        Next
    End Sub
End Class
