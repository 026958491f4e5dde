' Records and displays the installments (duplicatas) of the invoice on this form. GravarDuplicatas
' inserts one installment row into wduplicatas per call, keyed by the form's client code and
' invoice number. VisualizarCondiçãoPagto reads rows back by those same two keys into
' DataGridView2 and sets the payment-form text. Both reuse the class fields Conexao, MySql, cmd,
' da and ds, and build a new connection on each call.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports Reports
Imports System.IO.Path
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.XPath
Imports BarcodeLib.Barcode

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Private Sub GravarDuplicatas(ByVal Número As String, ByVal Vencto As String, ByVal Valor As Decimal)
        Conexao = New OleDbConnection(ConnectionString)
        ' For the SQL database, dates pass through ConverteDataSQL and the value through
        ' TrocaPontoVirgula before being spliced into the statement text; otherwise the raw date
        ' and decimal text are used. Vendedor is always written as '0'.
        If TipoBcoDados = "SQL" Then
            MySql = " insert into wduplicatas (cliente,notafiscal,duplicata,emissão, vencto,valor,vendedor) values (?,?,?,'" & _
                    ConverteDataSQL(DataEmissão.Value.ToShortDateString) & "','" & _
                    ConverteDataSQL(Vencto) & "','" & _
                    TrocaPontoVirgula(Valor) & "','" & _
                    "0')"
        Else
            MySql = " insert into wduplicatas (cliente,notafiscal,duplicata,emissão, vencto,valor,vendedor) values (?,?,?,'" & _
                    DataEmissão.Value & "','" & _
                    Vencto & "','" & _
                    Valor & "','" & _
                    "0')"
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb binds ? placeholders by position, not by name, so these three must stay in the
        ' order cliente, notafiscal, duplicata.
        cmd.Parameters.AddWithValue("@cliente", codcli.Text)
        cmd.Parameters.AddWithValue("@notafiscal", Trim(NúmeroDaNota.Text))
        cmd.Parameters.AddWithValue("@duplicata", Número)
        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' On failure the user sees the installment number with the error text, and ws_erro is
            ' set to 1.
            MsgBox("Erro Durante Gravação de Duplicatas: " & Número & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            ' Checked because Open itself may have thrown, leaving the connection closed.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Public Sub VisualizarCondiçãoPagto()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select cliente,notafiscal,duplicata, " & _
                "format(vencto,'dd/MM/yyyy') as  Vencimento, " & _
                "format(valor,'0.00')  as [Valor],vendedor " & _
                " from wduplicatas where cliente = ? and notafiscal=? order by Duplicata "

        da = New OleDbDataAdapter(MySql, Conexao)
        ' Both keys are trimmed, so stray spaces in the text boxes do not stop the lookup from
        ' matching.
        da.SelectCommand.Parameters.AddWithValue("@cliente", Trim(codcli.Text))
        da.SelectCommand.Parameters.AddWithValue("@notafiscal", Trim(NúmeroDaNota.Text))
        ds = New DataSet

        da.Fill(ds, "wduplicatas")

        ' altera altura 
        With Me.DataGridView2.RowTemplate
            ' Set before binding so the rows created from the data take the 15-pixel height.
            .Height = 15
            .MinimumHeight = 15
        End With

        DataGridView2.DataSource = ds.Tables("wduplicatas")

        ' altera corgridlines
        Me.DataGridView2.GridColor = Color.Red

        ' remove bordas das celulas
        Me.DataGridView2.CellBorderStyle = DataGridViewCellBorderStyle.None

        ' altera cor de fundo visualmente quando sem linhas
        Me.DataGridView2.BackgroundColor = Color.LightGray

        ' altera cor de fundo seleçao
        Me.DataGridView2.DefaultCellStyle.SelectionBackColor = Color.Green

        ' altera cor de frente seleçao
        Me.DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Yellow

        ' permite quebra de linha automatica de texto para colunas com essas caracteristicas
        Me.DataGridView2.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' seleciona linha toda ------
        Me.DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' desabilita resize columns -----
        Me.DataGridView2.AllowUserToResizeColumns = False

        ' altera cor de fundo alternada cada linha
        Me.DataGridView2.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridView2.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Indices follow the SELECT order: 0 cliente and 1 notafiscal are hidden, 2 duplicata, 3
        ' Vencimento, 4 Valor (right-aligned below), 5 vendedor.
        DataGridView2.Columns(0).Visible = False
        DataGridView2.Columns(1).Visible = False
        DataGridView2.Columns(2).Width = 70
        DataGridView2.Columns(3).Width = 80
        DataGridView2.Columns(4).Width = 60
        DataGridView2.Columns(5).Width = 60
        DataGridView2.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Refresh()

        ' Case and outer spaces are ignored, so " a vista " counts as cash; any other text,
        ' including empty, is shown as payment on credit.
        If UCase(Trim(ComboCondPagto.Text)) = "A VISTA" Then
            FormaDePagamento.Text = "0 - Pagamento A Vista"
        Else
            FormaDePagamento.Text = "1 - Pagamento A Prazo"
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Call CalcularDuplicatas()

    End Sub

End Class
