' Loads stock figures and history grids for the product shown on this form. Three lookups each sum
' a quantity into a text box: open orders from the last 365 days, open orders from the last 90
' days, and stock held in the armazem table. VerificarPedidosEmAberto then works out the available
' quantity from whatever the balance, reserve and warehouse boxes hold when it runs, so those
' boxes should be filled first. The methods reuse the form-level Conexao, cmd, MySql and reader
' fields, and each call replaces the previous values. Tab clicks load one grid per tab,
' LimparCampos resets the form between products, and TipoBcoDados picks the SQL dialect.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Net.Mime.MediaTypeNames
Imports System.Drawing.Imaging
Imports BarcodeLib
Imports System.Drawing.Text

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sums the quantity of unbilled orders (faturado=0) for this product dated within the last 365
    ''' days, writes the total to txtPedidos, then recalculates txtDisponível.
    ''' </summary>
    Private Sub VerificarPedidosEmAberto(ByVal Produto As String)

        Conexao = New OleDbConnection(ConnectionString)
        ' Both branches use the same filter. Only the date literal differs: a quoted value from
        ' ConverteDataSQL for "SQL", or an Access #yyyy-MM-dd# literal built with the invariant
        ' culture so the format does not follow the machine's locale.
        If TipoBcoDados = "SQL" Then
            MySql = " select sum(qte) as Qte" & _
                    " from pedidos" & _
                    " where faturado=0" & _
                    " and produto =?" & _
                    " and data >='" & ConverteDataSQL(Today.AddDays(-365)) & "'"
        Else
            MySql = " select sum(qte) as Qte" & _
                     " from pedidos" & _
                     " where faturado=0" & _
                     " and produto =?" & _
                     " and data >=#" & Today.AddDays(-365).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & "#"

        End If

        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb placeholders are positional, so the "?" takes this value whatever name is given. A
        ' Nothing product is sent as an empty string.
        cmd.Parameters.AddWithValue("@produto", If(Produto, ""))

        Try
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            ' CloseConnection makes closing the reader also close the connection, so no separate
            ' Conexao.Close is needed here.
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' SUM over zero matching rows still returns one row, with a NULL total. The IsDBNull
            ' test is what turns "no open orders" into 0.
            If MyDR2.Read Then
                If IsDBNull(MyDR2("qte")) = False Then
                    txtPedidos.Text = MyDR2("qte")
                Else
                    txtPedidos.Text = 0
                End If
            Else
                txtPedidos.Text = 0
            End If
        Catch ex As Exception
            MsgBox("erro: " & Err.Description)
        End Try
        MyDR2.Close()

        ' Blank boxes are set to 0 so that CDbl below does not fail on an empty string.
        If Trim(txtSaldoAtual.Text) = "" Then
            txtSaldoAtual.Text = 0
        End If
        If Trim(txtReserva.Text) = "" Then
            txtReserva.Text = 0
        End If
        If Trim(txtGalpão.Text) = "" Then
            txtGalpão.Text = 0
        End If

        ' Available = balance − open orders − reserve − warehouse, formatted with MascaraQtde. For
        ' example, 100 − 30 − 10 − 5 = 55.
        txtDisponível.Text = Format(CDbl(txtSaldoAtual.Text) - CDbl(txtPedidos.Text) - CDbl(txtReserva.Text) - CDbl(txtGalpão.Text), MascaraQtde)

    End Sub


    ''' <summary>
    ''' Runs the same unbilled-order sum as VerificarPedidosEmAberto but over a 90-day window, and
    ''' writes it to txtReserva. It does not recalculate txtDisponível, so that box changes only
    ''' when VerificarPedidosEmAberto runs afterwards.
    ''' </summary>
    Private Sub VerificarPedidosEmReserva(ByVal Produto As String)
        Conexao = New OleDbConnection(ConnectionString)
        If TipoBcoDados = "SQL" Then
            MySql = " select sum(qte) as Qte" & _
                    " from pedidos" & _
                    " where faturado=0" & _
                    " and produto =?" & _
                    " and data >='" & ConverteDataSQL(Today.AddDays(-90)) & "'"
        Else
            MySql = " select sum(qte) as Qte" & _
                     " from pedidos" & _
                     " where faturado=0" & _
                     " and produto =?" & _
                     " and data >=#" & Today.AddDays(-90).ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & "#"

        End If

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@produto", If(Produto, ""))

        Try
            ' The connection is new and closed, so it is always opened here and closed again when
            ' the reader closes.
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' A NULL sum (no matching orders) shows as 0, the same as in the 365-day lookup.
            If MyDR2.Read Then
                If IsDBNull(MyDR2("qte")) = False Then
                    txtReserva.Text = MyDR2("qte")
                Else
                    txtReserva.Text = 0
                End If
            Else
                txtReserva.Text = 0
            End If
        Catch ex As Exception
            MsgBox("erro: " & Err.Description)
        End Try
        MyDR2.Close()
    End Sub

    ''' <summary>
    ''' Sums the armazem quantity for the product into txtGalpão. The lookup key comes from
    ''' txtCodigo, trimmed, not from the Produto argument.
    ''' </summary>
    Private Sub VerificarPedidosGalpão(ByVal Produto As String)

        Conexao = New OleDbConnection(ConnectionString)

        ' This table is matched on the código column and the total is aliased qtde, so the reader
        ' below reads "qtde" and not "qte".
        MySql = " select sum(qte) as qtde" & _
                " from armazem" & _
                " where  código =?"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codigo", txtCodigo.Text.Trim)

        Try

            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR2.Read Then
                If IsDBNull(MyDR2("qtde")) = False Then
                    txtGalpão.Text = MyDR2("qtde")
                Else
                    txtGalpão.Text = 0
                End If
            Else
                txtGalpão.Text = 0
            End If

        Catch ex As Exception
            MsgBox("erro: " & Err.Description)
        Finally
            ' Finally closes the reader even when the query fails, provided a reader exists.
            If MyDR2 IsNot Nothing Then MyDR2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a blank product. Text fields are emptied, money and measure fields get
    ''' "0,00" (comma decimal), quantities get 0, and Ativo is checked by default.
    ''' </summary>
    Private Sub LimparCampos()
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        txtReferencia.Text = ""
        txtCodBarras.Text = ""
        txtComplemento.Text = ""
        txtReduzida.Text = ""
        txtSKU.Text = ""
        txtDisponível.Text = ""
        txtGalpão.Text = ""
        txtCustoMedio.Text = "0,00"
        txtPreçoSite.Text = "0,00"
        txtCustoCompra.Text = "0,00"
        txtAVista.Text = "0,00"
        txtTabela.Text = "0,00"
        txtPromocao.Text = "0,00"
        txtAtacado.Text = "0,00"
        txtÚltimoCusto.Text = "0,00"
        txtCadastro.Text = ""
        txtICMS.Text = "0,00"
        txtMargemAVista.Text = "0,00"
        txtMargemTabela.Text = "0,00"
        txtMargemPromocao.Text = "0,00"
        txtMinimo.Text = 0
        txtComprar.Text = ""
        txtCódigoSite.Text = ""
        txtComissao.Text = "0,00"
        txtObservacoes.Text = ""
        txtPeso.Text = "0,00"
        txtQteMin.Text = ""
        txtReserva.Text = ""
        txtPacote.Text = ""
        txtSaidas.Text = 0
        txtSaldoAnterior.Text = 0
        txtSaldoAtual.Text = 0
        txtBaixarEstoque.Text = ""
        txtLinha.Text = ""
        txtSetor.Text = ""
        txtMarca.Text = ""
        txtUnidade.Text = ""
        txtLocalizacao.Text = ""
        txtOrigem.Text = ""
        txtSit2.Text = ""
        txtSitTributaria.Text = ""
        txtSubstTributaria.Text = "0"
        txtUltimaVenda.Text = ""
        txtLucroIVA.Text = ""
        txtNCM.Text = ""
        txtClassFiscal.Text = ""
        TxtBaseCalculo.Text = ""
        ' New products start active, commissionable and without tax substitution.
        CheckAtivo.Checked = True
        CheckNãoComissionar.Checked = False
        CheckSubstTrib.Checked = False
        ' Setting DataSource to Nothing unbinds the history grids so the previous product's rows
        ' disappear.
        DataGridViewAjuste.DataSource = Nothing
        ' The other history grids are not unbound here, so they keep their last rows until their
        ' tab is loaded again.
        DataGridViewMovimento.DataSource = Nothing
        DataGridViewCompras.DataSource = Nothing
        DataGridViewEntradas.DataSource = Nothing
        txtFigura.Text = ""
        PictureBox1.Image = Nothing
        ' Goes back to the first tab and re-enables and focuses the code box, so the next product
        ' code can be typed straight away.
        TabControl1.SelectTab(0)
        txtCodigo.Enabled = True
        txtCodigo.Select()
        Tributo.Text = ""
        TributoST.Text = ""
        TxtCodSubstTrib.Text = ""
        txtECF.Text = ""
        txtCest.Text = ""
        TxtCombustível.Text = ""
        TxtDescANP.Text = ""
        TxtCubagem.Text = ""
        ' "Garantia" is the default validity type for a cleared product.
        ComboTipoValidade.Text = "Garantia"
        TxtDiasValidade.Text = ""
        TxtTempoReposição.Text = ""
        txtOrigem.Text = ""
        txtNCM.Text = ""
        TxtCfop.Text = ""
        txtModelo.Text = ""
        txtComposição.Text = ""
        txtValidade.Text = ""
        txtTamanho.Text = ""
        txtCor.Text = ""
        ' Dimensions default to "0,00" instead of blank, matching the other numeric fields.
        TxtAltura.Text = "0,00"
        TxtLargura.Text = "0,00"
        TxtComprimento.Text = "0,00"
        txtDescMaximo.Text = "0,00"
        txtBarrasCaixa.Text = ""
        txtBarrasCaixaQtde.Text = ""
        txtCstPis.Text = ""
        txtCstCofins.Text = ""
        txtCSTIPI.Text = ""
        txtICMSCompra.Text = "0,00"
        txtMargemPreçoSite.Text = ""
        CheckGrade.Checked = False

    End Sub

    ''' <summary>
    ''' Fills a combo with one column from the given query. A blank item goes first so that "no
    ''' value" can be chosen. Items are not cleared, so calling twice on the same combo adds
    ''' everything again.
    ''' </summary>
    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        NomeCombo.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql = Sql
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' The first Read plus the While loop together add every row. With no rows, only the
            ' blank item remains.
            If MyDrCombo.Read Then
                NomeCombo.Items.Add(MyDrCombo(NomeCampo))

                While MyDrCombo.Read
                    NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                End While

            End If

        Catch ex As Exception
            ' Failures show a message naming the field. Exit Sub inside Catch still runs Finally,
            ' so the connection is closed either way.
            MsgBox("Erro Durante Leitura da Tabela " & NomeCampo & ".", vbCritical)
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Selects a combo's text from the first row of a lookup query, or blanks it if there is none.
    ''' It uses the current Conexao field without creating one, so Conexao must already hold a
    ''' connection from an earlier call.
    ''' </summary>
    Private Sub VerificarCombos(NomeCombo As ComboBox, NomeCampo As String, ws_cod As String, NomeTabela As String, Sql As String)
        MySql = Sql

        cmd = New OleDbCommand(MySql, Conexao)

        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' Through CloseConnection, closing the reader in Finally also closes Conexao. The
            ' extra state check then finds it already closed.
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDrCombo.Read Then
                NomeCombo.Text = MyDrCombo(NomeCampo)
            Else
                NomeCombo.Text = ""
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & NomeTabela & " " & Err.Description, vbCritical)
            Exit Sub
        Finally
            If MyDrCombo IsNot Nothing Then MyDrCombo.Close()
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads a tab's content on demand when the user clicks a tab. Nothing happens while no product
    ''' code is entered. The branch is picked by the tab's Name, so renaming a tab in the designer
    ''' stops its data from loading.
    ''' </summary>
    Public Sub tabcontrol1_click(ByVal sender As Object, ByVal e As EventArgs) Handles TabControl1.Click
        If Trim(txtCodigo.Text) = "" Then
            Exit Sub
        End If
        Select Case TabControl1.SelectedTab.Name

            Case "Cadastro"

            Case "Impostos"
                ' The NCM description lookup runs only when imposto.mdb exists in the system
                ' folder. Otherwise lblNcm keeps its previous text.
                If Dir(PastaSistema & "\imposto.mdb") <> "" Then
                    ConexaoImposto = New OleDbConnection(ConnectionStringImposto)
                    ' The table name is "IBPT" plus a state suffix read from the ini file.
                    ' isnull(ex) keeps only the row without an exception code for that NCM.
                    MySql = " select descricao " & _
                            " from IBPT" & Trim(Fu_le_Meuini("notafiscal", "ImpostoIBPTEstado", 3)) & _
                            "  where codigo = ? and isnull(ex) "

                    cmd = New OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("@codigo", Trim(txtNCM.Text))

                    Try
                        If ConexaoImposto.State = ConnectionState.Closed Then cmd.Connection.Open()
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                        If MyDR.Read Then
                            ' A found NCM shows its IBPT description. A missing one shows a fixed
                            ' "not found" text.
                            lblNcm.Text = MyDR("descricao")
                        Else
                            ' An exception clears lblNcm and shows the error message.
                            lblNcm.Text = "NCM - Não Encontrado no Arquivo IBPT."
                        End If
                    Catch ex As Exception
                        lblNcm.Text = ""
                        MsgBox("erro: " & Err.Description)
                    End Try
                    MyDR.Close()
                End If
            Case "Vendas"
                ' Each remaining tab reloads its grid from the database on every click, so the
                ' data is current but the query repeats.
                VerificarDataGridviewMovimento()
            Case "Compras"
                VerificarDataGridviewCompras()
            Case "Reserva"
                VerificarDataGridviewReserva()
            Case "Kardex"
                VerificarDataGridviewKardex()
            Case "Entradas"
                VerificarDataGridviewEntradas()
            Case "Ajustes"
                VerificarDataGridviewAjuste()
            Case "TabNotas"
                VerificarDataGridviewNotas()
            Case "Pedidos"
                VerificarDataGridviewPedidos()
            Case "Kit"
                VerificarDataGridviewKit()
            Case "MatPrima"
                VerificarDataGridviewMatPrima()
            Case "Grade"
                VerificarDataGridviewGrade()
            Case Else


        End Select

    End Sub

    ''' <summary>
    ''' Fills the sales grid with the 50 most recent movement rows for the product. The two ini
    ''' flags decide whether entries are included and whether the seller's name is joined in.
    ''' </summary>
    Private Sub VerificarDataGridviewMovimento()
        If Trim(txtCodigo.Text) = "" Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Conexao = New OleDbConnection(ConnectionString)

        ' The connection is opened before Fill, so Fill leaves it open and it is closed at the end
        ' of the method.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        If TipoBcoDados = "SQL" Then
            ' With ConsiderarEntradasAbaVendas = "S", all movement types are listed. Otherwise
            ' only tipo='S' rows are. Style 103 renders dates as dd/mm/yyyy.
            If UCase(Fu_le_Meuini("Produtos", "ConsiderarEntradasAbaVendas", 3)) = "S" Then
                MySql = "select top 50 convert(varchar(10), data, 103)   as [Data],NumDoc as [Documento],Tipo, " & _
                        "Qte,convert(char,ValUnitário,103) as [Unitário],convert(char,Desconto,103)  as [Desconto],Cliente " & _
                        "from movimento " & _
                        "where   codpro=?  " & _
                        "order by movimento.data desc "
            Else
                ' Joining vendedores through the WHERE clause acts as an inner join, so movements
                ' whose seller code has no match in vendedores are left out of the grid.
                If (Fu_le_Meuini("produtos", "ExibirVendedorVendas", 3).Trim.ToUpper = "S") Then
                    MySql = "select top 50 convert(varchar(10), Data, 103)   as [Data],NumDoc as [Documento],Tipo, " & _
                           "Qte,convert(char,ValUnitário,103) as [Unitário],convert(char,Desconto,103)  as [Desconto],Cliente,vendedores.nome " & _
                           "from movimento,vendedores " & _
                           "where   codpro=? and tipo='S' " & _
                           "and vendedor=vendedores.código " & _
                           "order by movimento.data desc  "
                Else
                    MySql = "select top 50 convert(varchar(10), Data, 103)   as [Data],NumDoc as [Documento],Tipo, " & _
                            "Qte,convert(char,ValUnitário,103) as [Unitário],convert(char,Desconto,103)  as [Desconto],Cliente " & _
                            "from movimento " & _
                            "where   codpro=? and tipo='S' " & _
                            "order by movimento.data desc  "
                End If
            End If

        Else
            ' The Access branches always join vendedores and add a document-number tiebreak for
            ' rows with the same date. format() returns two-decimal text, so those columns sort as
            ' strings.
            If UCase(Fu_le_Meuini("Produtos", "ConsiderarEntradasAbaVendas", 3)) = "S" Then
                MySql = "select top 50  Data,NumDoc as [Documento],Tipo, " & _
                    "Qte,format(ValUnitário,'0.00') as [Unitário],format(Desconto,'0.00') as [Desconto],Cliente,vendedores.nome " & _
                    "from movimento,vendedores " & _
                    "where   codpro=? " & _
                    " and vendedor=vendedores.código " & _
                    "order by Data Desc,numdoc desc "

            Else
                MySql = "select top 50  Data,NumDoc as [Documento],Tipo, " & _
                    "Qte,format(ValUnitário,'0.00') as [Unitário],format(Desconto,'0.00') as [Desconto],Cliente,vendedores.nome " & _
                    "from movimento,vendedores " & _
                    "where   codpro=? " & _
                    "and vendedor=vendedores.código and tipo='S' " & _
                    "order by Data Desc,numdoc desc "
            End If
        End If

        da = New OleDbDataAdapter(MySql, Conexao)
        ' The single "?" in every branch receives the product code from txtCodigo.
        da.SelectCommand.Parameters.AddWithValue("@codpro", txtCodigo.Text)
        ' A new DataSet on each call replaces the previous one, so the grid shows only the current
        ' product's rows.
        ds = New DataSet
        da.Fill(ds, "Movimento")
        DataGridViewMovimento.DataSource = ds.Tables("Movimento")

        With DataGridViewMovimento.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        ' Styling is applied on every load. It sets fixed colours, full-row selection and fixed
        ' column widths.
        DataGridViewMovimento.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewMovimento.BackgroundColor = Color.LightGray
        DataGridViewMovimento.ForeColor = Color.Black
        DataGridViewMovimento.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewMovimento.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewMovimento.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewMovimento.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewMovimento.AllowUserToResizeColumns = False
        DataGridViewMovimento.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewMovimento.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Every query branch must return these column names, in this case, or the Columns lookup
        ' returns Nothing and the width assignment throws.
        DataGridViewMovimento.Columns("Data").Width = 70
        DataGridViewMovimento.Columns("Documento").Width = 70
        DataGridViewMovimento.Columns("tipo").Width = 30
        DataGridViewMovimento.Columns("qte").Width = 60
        DataGridViewMovimento.Columns("Unitário").Width = 100
        DataGridViewMovimento.Columns("Desconto").Width = 60
        DataGridViewMovimento.Columns("cliente").Width = 250
        DataGridViewMovimento.Columns("qte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewMovimento.Columns("Unitário").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewMovimento.Columns("Desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Closes the connection opened above. The grid keeps its data because it is bound to the
        ' filled DataTable and not to a live reader.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Fills the orders grid with the 50 most recent order lines for the product, joined to
    ''' clientes for the company name. Lines whose client code has no match in clientes are left
    ''' out.
    ''' </summary>
    Private Sub VerificarDataGridviewPedidos()
        If Trim(txtCodigo.Text) = "" Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Conexao = New OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        If TipoBcoDados = "SQL" Then
            ' In this branch the dd/mm/yyyy text is only for display. Sorting uses
            ' convert(date,data) so that it follows real dates and not the text.
            MySql = "select top 50 convert(varchar(10), data, 103) as Data ,número as [Pedido], Qte,format(Valor,'0.00') as [unitário],format(Desconto,'0.00') as [desconto],Clientes.razaosocial as [Cliente] from pedidos,clientes where   produto=?  and pedidos.cliente=clientes.codigocliente  order by convert(date,data) desc   "

        Else
            MySql = "select top 50 Data,número as [Pedido], Qte,format(Valor,'0.00') as [unitário],format(Desconto,'0.00') as [desconto],Clientes.razaosocial as [Cliente] from pedidos,clientes where   produto=? and pedidos.cliente=clientes.codigocliente order by Data Desc "

        End If

        da = New OleDbDataAdapter(MySql, Conexao)
        ' The product code from txtCodigo fills the single positional "?".
        da.SelectCommand.Parameters.AddWithValue("@produto", txtCodigo.Text)
        ds = New DataSet
        da.Fill(ds, "pedidos")
        DataGridViewPedidos.DataSource = ds.Tables("pedidos")

        With DataGridViewPedidos.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewPedidos.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewPedidos.BackgroundColor = Color.LightGray
        DataGridViewPedidos.ForeColor = Color.Black
        DataGridViewPedidos.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewPedidos.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewPedidos.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewPedidos.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewPedidos.AllowUserToResizeColumns = False
        DataGridViewPedidos.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewPedidos.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' These column names must match the aliases in both query branches: Data, Pedido, Qte,
        ' unitário, desconto and Cliente.
        DataGridViewPedidos.Columns("data").Width = 70
        DataGridViewPedidos.Columns("Pedido").Width = 70
        DataGridViewPedidos.Columns("qte").Width = 60
        DataGridViewPedidos.Columns("unitário").Width = 60
        DataGridViewPedidos.Columns("desconto").Width = 60
        DataGridViewPedidos.Columns("Cliente").Width = 280
        DataGridViewPedidos.Columns("qte").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewPedidos.Columns("unitário").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewPedidos.Columns("desconto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Restores the connection and the cursor after the grid has been filled and styled.
        If Conexao.State = ConnectionState.Open Then Conexao.Close()
        Me.Cursor = Cursors.Default

    End Sub

End Class
