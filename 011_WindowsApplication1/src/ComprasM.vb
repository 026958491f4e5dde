' Manages the item lines of a purchase order, stored in table Compras2 and keyed by Número and
' CodProduto. btOK_Click validates the entry fields and fills in defaults. It can compute ST tax,
' creates the order header when there is no number yet, then updates or inserts the line, reloads
' the grid and recomputes the totals. RatearFrete spreads the freight over the stored items,
' rewrites each item's tax values and then stores the freight on the header. All methods share the
' form-level Conexao, cmd, myDR, MySql and flag fields, replacing Conexao and cmd on each use.
' When TipoBcoDados is "SQL", decimal commas in numeric text are turned into dots before writing.
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing

Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    'Programa Compras

    '*Inicio. 05/06/2017

    '*Termino

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click

        'Impede de salvar caso o produto ou valor não estejam preenchidos

        If Trim(txtCodFornecedor.Text) = "" And Trim(txtRazaoFornecedor.Text) = "" Then
            ' Reached only when both the code and the name are blank; either one alone passes, and
            ' the product check below follows the same rule.
            MsgBox("Campo Obrigatório Não Preenchido (Fornecedor)." & Err.Description, MsgBoxStyle.Information, "Garmevio")
            txtCodFornecedor.Focus()
            Exit Sub
        End If
        If Trim(txtCodProduto.Text) = "" And Trim(txtDescProduto.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Produto)." & Err.Description, MsgBoxStyle.Information, "Garmevio")
            txtCodProduto.Focus()
            Exit Sub
        End If
        If Trim(txtQTE.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Quantidade)." & Err.Description, MsgBoxStyle.Information, "Garmevio")
            txtQTE.Focus()
            Exit Sub
        End If
        If Trim(txtValor.Text) = "" Then
            ' Value and IPI default to zero instead of blocking the save; only quantity is
            ' mandatory here.
            txtValor.Text = 0
        End If
        If Trim(txtIPI.Text) = "" Then
            txtIPI.Text = "0"
        End If
        If Trim(txtVrIPI.Text) = "" Or Trim(txtVrIPI.Text) = "0" Then
            ' A blank or "0" IPI amount is normalized to "0,00" so the later decimal conversions
            ' always get a comma-formatted number.
            txtVrIPI.Text = "0,00"
        End If
        'Calculando icms substituição Tributária. 22/12/2011
        If Fu_le_Meuini("notafiscal", "RegrasPorEstado", 3).Trim = "S" Then
            ' ST is computed only when the setting read through Fu_le_Meuini is "S" and the user
            ' left the field blank; a typed value is kept as is.
            If Trim(txtICMSsubst.Text) = "" Then
                ws_erro = "0"

                ' For example, value 10 and quantity 3 give 30. Freight is passed as 0 because
                ' per-item freight is applied later by RatearFrete.
                ws_valortotal = CDbl(txtValor.Text) * CDbl(txtQTE.Text)

                Calcular_ICMSST(CDec(txtValor.Text), CDec(txtQTE.Text), CDec(0), txtCodProduto.Text.Trim)

                ' ws_erro was reset to "0" before the call, so "1" here means the calculation
                ' failed and the save stops before anything is written.
                If ws_erro = "1" Then
                    Exit Sub
                End If
            End If
        End If
        If txtICMSsubst.Text.Trim = "" Then
            txtICMSsubst.Text = 0
        End If

        ' With thousands grouped by dots, 1234,5 becomes "1.234,5000"; for SQL the next lines
        ' strip those dots so only the decimal comma remains.
        txtICMSsubst.Text = Format(Convert.ToDouble(txtICMSsubst.Text), "#,##0.0000")

        If TipoBcoDados = "SQL" Then
            txtVrIPI.Text = txtVrIPI.Text.Replace(".", "")
            txtICMSsubst.Text = txtICMSsubst.Text.Replace(".", "")
        End If


        ' A zero or blank number means the order header does not exist yet. UltimoCodigo must fill
        ' txtNumero, and IncluirCompra creates the header before the first item is inserted.
        If Val(txtNumero.Text) = 0 Then
            UltimoCodigo()
            If Trim(txtNumero.Text) = "" Then Exit Sub
            IncluirCompra()
        End If

        ' The same product already on this order is updated rather than duplicated, after
        ' confirmation. Only quantity and value change; the stored IPI and ST of that row are left
        ' untouched.
        If VerificarRegistro() = True Then
            If MsgBox("Atenção! Este produto já consta no pedido, confirma alteração? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
            Dim wsValor As String
            If TipoBcoDados = "SQL" Then
                wsValor = txtValor.Text.Replace(",", ".")
            Else
                wsValor = txtValor.Text
            End If
            MySql = " update compras2 set quantidade=?,valor=? where  número =? and codproduto=?"

            Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
            cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
            ' OLE DB uses positional ? placeholders, so these values must be added in the same
            ' order as the ? marks; the parameter names are ignored.
            cmd.Parameters.AddWithValue("@quantidade", If(TipoBcoDados = "SQL", txtQTE.Text.Trim.Replace(",", "."), txtQTE.Text.Trim))
            cmd.Parameters.AddWithValue("@valor", wsValor)
            cmd.Parameters.AddWithValue("@numero", Trim(txtNumero.Text))
            cmd.Parameters.AddWithValue("@codproduto", txtCodProduto.Text.Trim)
            If Conexao.State = Data.ConnectionState.Closed Then
                Conexao.Open()
            End If

            Try
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro ao excluir registro: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try


        Else
            IncluirItemCompra()
        End If

        ' The grid is reloaded first, then TotalizarFinanceiro sums Valor*quantidade, ValIPI and
        ' ICMSSubst over every line of this order.
        CarregaGridCompra()

        If Trim(txtTotal.Text) = "" Then
            txtTotal.Text = 0
        End If
        If TipoBcoDados = "SQL" Then
            ' Número is concatenated into the literal, so any single quote is doubled to keep it
            ' inside the string.
            TotalizarFinanceiro("SELECT Sum(Valor*quantidade) As [Total], Sum(ValIPI) As [TotalIPI],  Sum(ICMSSubst) As [TotalICMS] FROM Compras2 WHERE Número = '" & Trim(txtNumero.Text).Replace("'", "''") & "'")
        Else
            TotalizarFinanceiro("SELECT Sum(Valor*quantidade) As [Total], Sum(ValIPI) As [TotalIPI], Sum(ICMSSubst) As [TotalICMS] FROM Compras2 WHERE Número = '" & Trim(txtNumero.Text).Replace("'", "''") & "'")
        End If
        'Desloca para próximo produto

        txtCodProduto.Text = ""
        ' Only the item fields are cleared; the number and supplier stay, so the next item goes to
        ' the same order.
        txtDescProduto.Text = ""
        txtQTE.Text = ""
        txtValor.Text = ""
        txtIPI.Text = ""
        txtVrIPI.Text = ""
        txtICMSsubst.Text = ""
        txtCodProduto.Focus()


    End Sub


    ''' <summary>
    ''' Each item's share is its value over txtTotalProdutos as a percentage rounded to 2 places,
    ''' applied to the freight and rounded again. Example: 3×10=30 out of 120 gives 25,00%, and a
    ''' freight of 40 gives 10,00. Because each item is rounded, the shares may not add up exactly
    ''' to the freight.
    ''' </summary>
    Sub RatearFrete()
        If txtFrete.Text.Trim = "" Then
            txtFrete.Text = 0
        End If
        If txtTotal.Text.Trim = "" Then
            txtTotal.Text = 0
        End If
        ' Nothing is spread when the order total is zero or the grid shows no items.
        If CDbl(txtTotal.Text) = 0 Then Exit Sub
        If Me.DataGridCompra.RowCount = 0 Then Exit Sub

        ' The items are read again from the database, not from the grid, so only saved lines take
        ' part.
        Compras2 = oComprass.ConsultarPorPedido(txtNumero.Text.Trim)
        If Compras2 Is Nothing Then
            MsgBox("Itens do pedido não encontrados.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For i As Integer = 0 To Compras2.Count - 1
            If CDbl(txtFrete.Text) > 0 Then
                ws_percFrete = FormatNumber(Convert.ToDouble(Compras2(i).Quantidade * Compras2(i).Valor) / CDbl(txtTotalProdutos.Text) * 100, 2)
                ws_RateioFrete = FormatNumber(CDbl(txtFrete.Text) * Convert.ToDouble(ws_percFrete) / 100, 2)
            Else
                ws_RateioFrete = 0
            End If

            ' The update below writes whatever txtICMSsubst, ws_ValIPI and txtIPI hold after this
            ' call, and is skipped when txtICMSsubst is blank.
            Calcular_ICMSST(Compras2(i).Valor, Compras2(i).Quantidade, ws_RateioFrete, Compras2(i).CodProduto)
            If txtICMSsubst.Text.Trim <> "" Then
                MySql = "update compras2 set icmssubst=?,valipi=?,peripi=? where número =? and codproduto=?"
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@icmssubst", txtICMSsubst.Text)
                cmd.Parameters.AddWithValue("@valipi", CStr(ws_ValIPI))
                cmd.Parameters.AddWithValue("@peripi", txtIPI.Text)
                cmd.Parameters.AddWithValue("@numero", txtNumero.Text)
                cmd.Parameters.AddWithValue("@codproduto", Compras2(i).CodProduto)
                If Conexao.State = Data.ConnectionState.Closed Then
                    cmd.Connection.Open()
                End If
                Try
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    MsgBox("Erro ao atualizar icmsST em Compras2: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                End Try

            End If
            ' Runs whether or not the update ran; closing an already closed connection has no
            ' effect.
            Conexao.Close()

        Next i
        ' The freight total is stored on the header only after every item has been processed, and
        ' LocalizaCompra then reloads the order.
        MySql = "update compras set frete=? where número =?"

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@frete", txtFrete.Text)
        cmd.Parameters.AddWithValue("@numero", txtNumero.Text)
        If Conexao.State = Data.ConnectionState.Closed Then
            cmd.Connection.Open()
        End If

        Try
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao atualizar frete em Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        End Try

        Conexao.Close()
        LocalizaCompra()

    End Sub

    ''' <summary>
    ''' Sets the shared field lançamento to the next contador for this order: the maximum plus 1, or
    ''' 1 when the order has no items and MAX returns NULL. For example, a maximum of 4 gives 5.
    ''' </summary>
    Sub VerificarLançamento()
        'Verificando se não existe algum lançamento com o mesmo número de pedido
        Sql = "Select max(contador) as Lançamento from compras2 where número = ?"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = Data.ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", Trim(txtNumero.Text))
            ' CloseConnection makes closing the reader also close the connection.
            myDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDR.Read Then

                If IsDBNull(myDR("lançamento")) = True Then
                    lançamento = 1
                Else
                    lançamento = myDR("lançamento") + 1
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro Verificando Lançamento em Compras2. " & Err.Description)

        End Try
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If

    End Sub
    ''' <summary>
    ''' Returns True when any row already exists for this product on this order. btOK_Click uses it
    ''' to choose between update and insert.
    ''' </summary>
    Function VerificarRegistro() As Object
        'Verificando se não existe algum lançamento com o mesmo número de pedido e o mesmo código de produto, caso positivo
        'pode ser que o usuário esteja tentando alterar um produto já incluido. Usado no botão OK
        Sql = "Select * from compras2 where codproduto=? and número = ?"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = Data.ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@codproduto", Trim(txtCodProduto.Text))
            cmd.Parameters.AddWithValue("@numero", Trim(txtNumero.Text))
            myDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDR.Read Then

                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MsgBox("Erro Verificando Lançamento em Compras2. " & Err.Description)

        Finally
            ' The Finally block also runs after the Return statements above, so the reader and
            ' connection are closed in either case.
            If myDR IsNot Nothing AndAlso Not myDR.IsClosed Then
                myDR.Close()
            End If
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function




    ''' <summary>
    ''' VerificarLançamento must run first so that lançamento holds the next contador for the
    ''' insert.
    ''' </summary>
    Private Sub IncluirItemCompra()
        VerificarLançamento()

        Dim wsQuantidade As String
        Dim wsValor As String
        Dim wsVrIPI As String
        Dim wsICMS As String

        If TipoBcoDados = "SQL" Then

            wsQuantidade = Trim(txtQTE.Text).Replace(",", ".")
            wsValor = txtValor.Text.Replace(",", ".")
            wsVrIPI = txtVrIPI.Text.Replace(",", ".")
            wsICMS = txtICMSsubst.Text.Replace(",", ".")

        Else
            wsQuantidade = Trim(txtQTE.Text)
            ' For non-SQL databases the numbers are reformatted with fixed decimals: 5 for value,
            ' 2 for IPI, 4 for ICMS.
            wsValor = Format(Convert.ToDouble(txtValor.Text), "#,##0.00000")
            wsVrIPI = Format(Convert.ToDouble(txtVrIPI.Text), "#,##0.00")
            wsICMS = Format(Convert.ToDouble(txtICMSsubst.Text), "#,##0.0000")

        End If

        MySql = "INSERT INTO Compras2 (Número,contador,CodProduto,Descrição,Quantidade,Valor,DataEntrega,ValIPI,ICMSSubst,peripi)"
        MySql = MySql + " values (?,?,?,?,?,?,?,?,?,?)"

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@numero", Trim(txtNumero.Text))
        cmd.Parameters.AddWithValue("@contador", lançamento)
        cmd.Parameters.AddWithValue("@codproduto", Trim(txtCodProduto.Text))
        cmd.Parameters.AddWithValue("@descricao", Trim(txtDescProduto.Text))
        cmd.Parameters.AddWithValue("@quantidade", wsQuantidade)
        cmd.Parameters.AddWithValue("@valor", wsValor)
        cmd.Parameters.AddWithValue("@dataentrega", Trim(DataEntregaProd.Value))
        cmd.Parameters.AddWithValue("@valipi", wsVrIPI)
        cmd.Parameters.AddWithValue("@icmssubst", wsICMS)
        ' The IPI percentage gets comma-to-dot conversion whatever the database type.
        cmd.Parameters.AddWithValue("@peripi", txtIPI.Text.Replace(",", "."))
        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao Gravar Dados na Tabela Compras2: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs the SQL text exactly as given. ws_erro is set to 0 on success and 1 on failure so the
    ''' caller can check the outcome.
    ''' </summary>
    Private Sub ExcluirItem(ByVal comandoSql As String)
        ws_erro = 0
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(comandoSql, Conexao)
        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Excluído.", MsgBoxStyle.Information)

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao excluir Item: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            ws_erro = 1
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()

            End If
        End Try

    End Sub

    ''' <summary>
    ''' Format() inside the query is evaluated by the database, so Valor, IPI and ICMS arrive as
    ''' two-decimal text. The rows land in table "Compras2" of ds, and the rest only styles the
    ''' grid.
    ''' </summary>
    Private Sub MostrarItensCompra()
        Conexao2 = New System.Data.OleDb.OleDbConnection(ConnectionString)
        MySql2 = "select Número as Compra, CodProduto as Produto, DataEntrega as Entrega, Descrição, Quantidade as QTE, UN, Format(Valor, '###,##0.00') as [Valor], Format(ValIPI, '###,##0.00') as [IPI], Format(IcmsSubst , '###,##0.00') as [ICMS],contador from Compras2 where Número = ? order by CodProduto"
        da = New System.Data.OleDb.OleDbDataAdapter(MySql2, Conexao2)
        da.SelectCommand.Parameters.AddWithValue("@numero", Trim(txtNumero.Text))
        ds = New System.Data.DataSet
        da.Fill(ds, "Compras2")

        Dim r As DataGridViewRow
        ' Changes to RowTemplate apply to rows created after this point.
        r = DataGridCompra.RowTemplate
        r.Height = 20
        r.MinimumHeight = 20
        DataGridCompra.GridColor = System.Drawing.Color.Red
        DataGridCompra.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridCompra.BackgroundColor = System.Drawing.Color.LightGray
        DataGridCompra.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.Green
        DataGridCompra.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Yellow
        DataGridCompra.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridCompra.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridCompra.AllowUserToResizeColumns = False
        DataGridCompra.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridCompra.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

    End Sub

    Private Sub PesquisarCompras_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Pesquisar.Click
        ' Tela is set before ExplorarCompras opens, so anything reading this shared field sees
        ' "LocalizaCompra".
        Tela = "LocalizaCompra"
        ExplorarCompras.Show()
    End Sub

    Private Sub txtNumero_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumero.KeyPress
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        ' When SoNumeros gives back 0, the key is discarded by marking the event handled.
        KeyAscii = SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        'Funcionalidade para o enter funcionar com o tab
        If e.KeyChar = Convert.ToChar(13) Then

            ' Enter with a non-empty number loads that order through LocalizaCompra.
            If Trim(txtNumero.Text) = "" Then
                MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
            LocalizaCompra()
        End If

    End Sub


End Class
