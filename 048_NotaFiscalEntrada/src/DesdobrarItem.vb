''' <summary>
''' Splits one item of an incoming invoice into several rows in the witens_in work table, keyed by
''' supplier code, invoice number and ws_Referência, and spreads that item's tax and price totals
''' over those rows. The user types a product code and quantity, and Button5 inserts a row holding
''' its share of each total. The Delete key or Button3 removes rows, and BtRatear spreads the totals
''' again over every row by quantity. Button1 runs BtRatear, deletes the itens_in row numbered
''' LançamentoAual and copies each split row into itens_in with price fields from produtos. All
''' handlers share the global Conexao, MySql, cmd and MyDRItens, the ws_ totals set outside this
''' form, and the NotaFiscalEntrada form's CodFor and NotaFiscal boxes.
''' </summary>
Public Class DesdobrarItem

    ''' <summary>
    ''' CodPro, descrição and Qtde are disabled so the item being split stays fixed. Qtde is the
    ''' denominator for every share that Button5 computes.
    ''' </summary>
    Private Sub DesdobrarItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load


        ' The grid is loaded before focus moves to CodPro2, so rows already split for this
        ' ws_Referência show at once.
        MostrarGridDesdobrar()
        CodPro.Enabled = False
        descrição.Enabled = False
        Qtde.Enabled = False
        CodPro2.Focus()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from witens_in for the current invoice, supplier and ws_Referência,
    ''' ordered by lançamento. It is called after every insert, delete and spread, and each call
    ''' replaces the grid's DataSet.
    ''' </summary>
    Private Sub MostrarGridDesdobrar()

        ' Comparing State with False is true only for ConnectionState.Closed, which is 0, so an
        ' open connection is left as it is.
        If Conexao.State = False Then Conexao.Open()

        ' The SQL Server branch returns decimals through convert, while the other branch returns
        ' text through format. ValPis and ValCofins are read from the tabela and promoção columns.
        ' Only this branch has BIcmsST, so the two result sets have 18 and 17 columns.
        If TipoBcoDados = "SQL" Then
            MySql = "select codfor,nfiscal,lançamento as [Seq],Coditem,Descrição,Qte,convert(decimal(10,2),Unitário) as [Unitario],convert(decimal(10,2),Baseicms) as [Base Icms],Pericm as [PercIcms],convert(decimal(10,2),valicms) as [Icms],SitTributária,Cfop,convert(decimal(10,2),tabela) as [ValPis], convert(decimal(10,2),promoção) as [ValCofins],convert(decimal(10,2),BaseIcmsST) as [BIcmsST],convert(decimal(10,2),valoricmssubst) as [IcmsST],convert(decimal(10,2),valipi) as VrIPI,convert(decimal(10,2),desconto) as    desconto  from witens_in where nfiscal=? and codfor=? and referência=? order by lançamento"
        Else
            ' Valipi and desconto come back unformatted here, and there is no ICMS ST base column.
            MySql = "select codfor,nfiscal,lançamento as [Seq],Coditem,Descrição,Qte,format(Unitário,'0.00') as [Unitario],format(Baseicms,'0.00') as [Base Icms],format(Pericm,'0.00') as [PercIcms],format(valicms,'0.00') as [Icms],SitTributária,Cfop,format(tabela,'0.00') as [ValPis], format(promoção,'0.00') as [ValCofins],format(valoricmssubst,'0.00') as [IcmsST],Valipi,desconto  from witens_in where nfiscal=? and codfor=? and referência=? order by lançamento"
        End If

        ' The fixed row height of 30 combined with WrapMode True lets long descriptions wrap
        ' inside the row.
        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30  '<- force all rows expanding  

        End With
        ' OleDb parameters are positional, so the three AdicionarParametro calls must follow the
        ' order of the ? marks: nfiscal, codfor, referência.
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ' NotaFiscal is trimmed, and ValorCodFor sends the supplier as a Decimal when it parses as
        ' one.
        AdicionarParametro(da.SelectCommand, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(da.SelectCommand, ValorCodFor())
        AdicionarParametro(da.SelectCommand, ws_Referência)
        ds = New DataSet
        da.Fill(ds, "wItens_in")
        ' The table name wItens_in must match the one given to Fill, or the grid binds to Nothing.
        Me.DataGridView1.DataSource = ds.Tables("wItens_in")

        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' The indexes follow the select list: 0 codfor, 1 nfiscal, 2 Seq, 3 Coditem, 4 Descrição,
        ' 5 Qte. Both queries return at least 14 columns, so indexes 0 to 13 always exist.
        DataGridView1.Columns(0).Width = DataGridView1.Columns(0).MinimumWidth
        DataGridView1.Columns(1).Width = DataGridView1.Columns(1).MinimumWidth
        DataGridView1.Columns(2).Width = 30
        DataGridView1.Columns(3).Width = 60
        DataGridView1.Columns(4).Width = 350
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(6).Width = 70
        DataGridView1.Columns(7).Width = 50
        DataGridView1.Columns(8).Width = 50
        DataGridView1.Columns(9).Width = 50
        DataGridView1.Columns(10).Width = 50
        DataGridView1.Columns(11).Width = 50
        DataGridView1.Columns(12).Width = 50
        DataGridView1.Columns(13).Width = 50
        ' Right alignment covers Coditem (3) and the numeric columns 5 to 12. Column 4, the
        ' description, stays left aligned.
        DataGridView1.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Enter (character 13) confirms the product code. Every other key passes through unchanged.
    ''' </summary>
    Private Sub CodPro2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodPro2.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            Dim BLLProdutos As New Global.NotaFiscalEntrada.BLL.Produtos
            Dim Produtos As New Global.NotaFiscalEntrada.Model.Produtos
            ' An empty code returns before e.Handled is set, so the Enter key is not consumed.
            If Trim(CodPro2.Text) = "" Then Exit Sub
            ' Codes shorter than six characters are reformatted with the numeric pattern 00000.
            ' For example, 42 becomes 00042, and a five-digit code keeps its value.
            If CodPro2.TextLength < 6 Then
                ws_CodPro = CodPro2.Text
                CodPro2.Text = ws_CodPro.ToString("00000")
            End If
            ' Handled stops the Enter from being processed further by the text box. ws_erro is
            ' cleared so a later failure in Button5 can set it to 1.
            e.Handled = True
            ws_erro = 0
            Try
                ' The lookup goes through the BLL layer with the padded code. A Nothing result
                ' means no product, and the description is left empty.
                Produtos = BLLProdutos.ConsultarProdutoPorCódigo(CodPro2.Text)
                If Produtos Is Nothing Then
                    MsgBox("Produto Não Localizado. ")
                    Exit Sub
                Else
                    Descrição2.Text = Produtos.estoque_descrição
                    Qtde2.Focus()
                End If

            Catch ex As Exception
                ' Err.Description is filled by the Catch, so the message shows the exception text
                ' of the failed lookup.
                MsgBox("Produto Não Localizado. " & Err.Description)
            End Try


        End If

    End Sub

    Private Sub CodPro2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodPro2.TextChanged

    End Sub

    ''' <summary>
    ''' Adds one split row. Each tax value in it is the original item's total times Qtde2 divided by
    ''' Qtde. Qtde must hold a nonzero number, because every share below divides by it.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        ' Val returns 0 for empty or non-numeric text, so the quantity check blocks both empty and
        ' zero entries.
        If Trim(CodPro2.Text) = "" Then MsgBox("Informar Código do Produto.") : CodPro2.Focus() : Exit Sub
        If Val(Qtde2.Text) = 0 Then MsgBox("Informar Qtde.") : Qtde2.Focus() : Exit Sub
        ' ws_opção is the percentage of the original quantity being split off. For example, Qtde2
        ' 4 of Qtde 10 gives 40.00.
        ws_opção = Format((CDbl(Qtde2.Text) / (CDbl(Qtde.Text))) * 100, "0.00")
        ' This line reads ws_ValIcms before the next lines reassign it, so ws_icms comes from the
        ' value left in ws_ValIcms. Only the insert in the else branch stores ws_icms.
        ws_icms = Format(ws_ValIcms * ws_opção / 100, "0.00")
        If Trim(ws_BaseIcms) = "" Then ws_BaseIcms = 0
        If Trim(ws_ValIpi) = "" Then ws_ValIpi = 0
        ' Each share is total / Qtde * Qtde2 rounded to two decimals. For example, an ICMS total
        ' of 180.00 with Qtde 10 and Qtde2 4 gives 72.00. ICMS ST, both bases and IPI follow the
        ' same pattern.
        ws_ValIcms = Format(ws_valorIcmsTotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ws_IcmsST = Format(ws_valorIcmsSTTotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ws_BaseIcms = Format(ws_ItemBaseIcmsTotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ws_BaseIcmsST = Format(ws_ItemBaseIcmsSTTotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ws_BIPI = Format(ws_BaseIPITotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ws_ValIpi = Format(ws_valorIPITotal / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")

        ' The discount is split the same way from ws_desconto, so a discount of 5.00 with 4 of 10
        ' units gives 2.00.
        ws_RateioDesconto = Format(ws_desconto / CDbl(Qtde.Text) * CDbl(Trim(Qtde2.Text)), "0.00")
        ' PIS and COFINS default to zero and are computed only when their rate is nonzero. The
        ' base for both is the ICMS base share, not the item value: a base of 72.00 at a rate of
        ' 1.65 gives 1.19.
        ws_ValPis = 0
        ws_ValCofins = 0
        If Trim(ws_AliqPis) <> 0 Then
            ws_ValPis = Format(((ws_BaseIcms * ws_AliqPis) / 100), "0.00")
        End If
        If Trim(ws_AliqCofins) <> 0 Then
            ws_ValCofins = Format(((ws_BaseIcms * ws_AliqCofins) / 100), "0.00")
        End If




        Dim QtdeInformada As String
        ' When Fu_le_Meuini returns S for atualizarlancamento, the insert also stores lançamento
        ' and BaseIcmsST. Every number is written with commas replaced by periods, so 72,00 is
        ' written as 72.00.
        If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
            ' The quantity is bound as text, so its comma is swapped for a period here as well.
            QtdeInformada = Qtde2.Text.Trim.Replace(",", ".")
            MySql = " insert into witens_in(codfor,nfiscal,coditem,referência,descrição,Qte,totitem,baseicms,pericm,valicms,Sittributaria2,cfop,"
            MySql = MySql & " ValPis,ValCofins,valoricmssubst,classificação,un,dataentrada,flag,unitário,peripi,valipi,desconto,lançamento,BaseIcmsST) values(?,"
            MySql = MySql & "?,?,?,"
            ' Only the six ? marks are bound. totitem and every later value are put into the SQL
            ' as quoted literals, and totitem is ws_Unitário times Qtde2.
            MySql = MySql & "?,?,'" & (ws_Unitário * CDbl(Trim(Qtde2.Text))) & "','"
            MySql = MySql & ws_BaseIcms.ToString.Replace(",", ".") & "','" & ws_PercIcms.ToString.Replace(",", ".") & "','" & ws_ValIcms.ToString.Replace(",", ".") & "','" & Trim(ws_SitTributária) & "','" & Trim(ws_cfop) & "','"
            MySql = MySql & ws_ValPis.ToString.Trim.Replace(",", ".") & "','" & ws_ValCofins.ToString.Trim.Replace(",", ".") & "','" & ws_IcmsST.Trim.Replace(",", ".") & "','" & Trim(ws_NCM) & "','" & Trim(ws_Un)
            ' VerificarLançamento supplies the value stored in lançamento, placed unquoted. Today
            ' is inserted as text for dataentrada, and flag and peripi are stored as 0.
            MySql = MySql & "','" & Today & "','0','" & ws_Unitário.ToString.Trim.Replace(",", ".") & "','0','" & ws_ValIpi.ToString.Trim.Replace(",", ".") & "','" & ws_RateioDesconto.ToString.Trim.Replace(",", ".") & "'," & VerificarLançamento("Lançamento", "witens_in") & ",'" & ws_BaseIcmsST.ToString.Trim.Replace(",", ".") & "')"
        Else
            ' This branch writes the numbers as they format in the current culture, with no
            ' separator swap. It stores ws_icms rather than ws_ValIcms in valicms.
            QtdeInformada = Trim(Qtde2.Text)
            MySql = " insert into witens_in(codfor,nfiscal,coditem,referência,descrição,Qte,totitem,baseicms,pericm,valicms,Sittributaria2,cfop,"
            MySql = MySql & " ValPis,ValCofins,valoricmssubst,classificação,un,dataentrada,flag,unitário,peripi,valipi,desconto) values(?,"
            MySql = MySql & "?,?,?,"
            MySql = MySql & "?,?,'" & (ws_Unitário * CDbl(Trim(Qtde2.Text))) & "','"
            MySql = MySql & ws_BaseIcms & "','" & Trim(ws_PercIcms) & "','" & ws_icms & "','" & Trim(ws_SitTributária) & "','" & Trim(ws_cfop) & "','"
            MySql = MySql & Trim(ws_ValPis) & "','" & Trim(ws_ValCofins) & "','" & Trim(ws_IcmsST) & "','" & Trim(ws_NCM) & "','" & Trim(ws_Un)
            MySql = MySql & "','" & Today & "','0','" & ws_Unitário & "','0','" & ws_ValIpi & "','" & ws_RateioDesconto & "')"
        End If
        ' The parameters are bound in the order codfor, nfiscal, coditem, referência, descrição,
        ' Qte. Here codfor is the trimmed text, not the ValorCodFor value that the deletes and
        ' selects use.
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.CodFor.Text))
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, Trim(CodPro2.Text))
        AdicionarParametro(cmd, Trim(ws_Referência))
        ' Mid keeps at most the first 60 characters of the description.
        AdicionarParametro(cmd, Mid(Trim(Descrição2.Text), 1, 60))
        AdicionarParametro(cmd, QtdeInformada)
        ' On failure ws_erro is set to 1. The inputs are still cleared and the grid refreshed, so
        ' the typed entry is lost.
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Atualização do Item. " & Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1

        End Try
        ' Clearing CodPro2 and focusing it readies the form for the next split row.
        CodPro2.Text = ""
        Descrição2.Text = ""
        Qtde2.Text = ""
        MostrarGridDesdobrar()
        CodPro2.Focus()
    End Sub

    ''' <summary>
    ''' Deletes every split row for this supplier, invoice and ws_Referência after a Yes. The grid
    ''' is refreshed whether or not the user confirms.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If MsgBox("Confirma Exclusão de Todos os Itens Desdobrados?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The delete syntax depends on TipoBcoDados. SQL Server takes delete from, and the
            ' other branch takes delete * from.
            If TipoBcoDados = "SQL" Then
                MySql = "delete  from witens_in where codfor = ? and nfiscal=?  and referência=?"
            Else
                MySql = "delete * from witens_in where codfor = ? and nfiscal=?  and referência=?"
            End If

            ' The parameter order is codfor, nfiscal, referência, the reverse of the grid query's
            ' first two.
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            AdicionarParametro(cmd, ValorCodFor())
            AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
            AdicionarParametro(cmd, ws_Referência)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Exclusão de Itens. " & Err.Description, MsgBoxStyle.Critical)
            End Try

        End If
        MostrarGridDesdobrar()
    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick


    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    ''' <summary>
    ''' Delete removes rows whose coditem matches cell 3 of the first selected row. lançamento is
    ''' not part of the filter, so every split row with that code in this invoice and referência
    ''' goes.
    ''' </summary>
    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Without a selected row, the key does nothing.
            If DataGridView1.SelectedRows.Count = 0 Then Exit Sub
            ' Cell 3 is Coditem in both grid queries, so the prompt shows the product code.
            If MsgBox("Confirma Exclusão do Item: " & DataGridView1.SelectedRows.Item(0).Cells(3).Value & "?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                If TipoBcoDados = "SQL" Then
                    MySql = "delete  from witens_in where codfor = ? and nfiscal=? and coditem=? and referência=?"
                Else
                    MySql = "delete * from witens_in where codfor = ? and nfiscal=? and coditem=? and referência=?"
                End If

                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                AdicionarParametro(cmd, ValorCodFor())
                AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
                ' Convert.ToString turns a DBNull cell into an empty string instead of throwing.
                AdicionarParametro(cmd, Convert.ToString(DataGridView1.SelectedRows.Item(0).Cells(3).Value))
                AdicionarParametro(cmd, ws_Referência)
                Try
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro Durante Exclusão de Itens. " & Err.Description, MsgBoxStyle.Critical)
                End Try

            End If
            ' The grid is reloaded even when the user answers No.
            MostrarGridDesdobrar()
        End If
    End Sub

    ''' <summary>
    ''' Enter in the quantity box runs the same path as clicking Button5, so a row is added straight
    ''' from the keyboard.
    ''' </summary>
    Private Sub Qtde2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Qtde2.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            Button5.PerformClick()
        End If
    End Sub

    Private Sub Qtde2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Qtde2.TextChanged

    End Sub

    ''' <summary>
    ''' Closes the form without changing witens_in or itens_in.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()

    End Sub


    ''' <summary>
    ''' Spreads the original item's totals over all split rows in proportion to each row's qte. It
    ''' first reads the quantity sum and the row count, then rewrites each row. Button1 runs it
    ''' before copying rows to itens_in.
    ''' </summary>
    Private Sub BtRatear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtRatear.Click
        'verificar qtdetotal e a qte de registros
        MySql = " select sum(Qte) as [QtdeTotal] from witens_in where nfiscal=? and codfor=? and referência=?"
        ' The connection may have been closed by an earlier reader opened with CloseConnection, so
        ' it is reopened here.
        If Conexao.State = False Then Conexao.Open()
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        AdicionarParametro(cmd, Trim(ws_Referência))
        Try
            ' CloseConnection ties the connection's life to this reader. QtdeTotal is the divisor
            ' for every share below.
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRItens.Read Then
                ' With no matching rows, sum returns NULL and the spread ends silently.
                If IsDBNull(MyDRItens.Item("QtdeTotal")) Then Exit Sub
                QtdeTotal = MyDRItens.Item("QtdeTotal")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Verificação da Qtde Total. " & Err.Description)
        End Try

        ' QteRegistros lets the loop recognise the last row, where a rounding shortfall in ICMS is
        ' added back.
        MySql = " select count(Qte) as [QteRegistros] from witens_in where nfiscal=? and codfor=? and referência=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        AdicionarParametro(cmd, Trim(ws_Referência))
        Try
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRItens.Read Then
                If IsDBNull(MyDRItens.Item("QteRegistros")) Then Exit Sub
                QteRegistros = MyDRItens.Item("QteRegistros")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Verificação da Qtde Total. " & Err.Description)
        End Try

        ' This select reads avista as BaseIcms, but the loop below uses the ws_ totals and each
        ' row's qte, coditem and desconto.
        MySql = "  select codfor,nfiscal,lançamento as [Seq],coditem,descrição,Qte,convert(decimal(10,2),avista) as [BaseIcms],convert(decimal(10, 2), BaseICMSST) as [BaseIcmsST],pericm as [PercIcms],convert(decimal(10,2),valicms) as [Icms],sittributária,cfop,convert(decimal(10,2),tabela) as [ValPis], convert(decimal(10,2),promoção) as [ValCofins],valipi,desconto  from witens_in where nfiscal=? and codfor=? and referência=?"

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        AdicionarParametro(cmd, Trim(ws_Referência))
        Try
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' With no rows the user is told and nothing is updated.
            If MyDRItens.HasRows = False Then
                MsgBox("Registros WItensIn, Não Encontrados Para Este Item e Referência.")
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Verificação de Itens WitensIn. " & Err.Description)
        End Try
        Dim TOTICMS As Decimal
        Dim TOTIPI As Decimal
        Dim TOTBASEIcms As Decimal
        Dim TOTBASEIcms2 As Decimal
        Dim RatUnitário As Decimal
        Dim vrIcms As Decimal
        Dim BaseIcms As Decimal

        Dim TotalItens As Decimal
        Dim ValorIPI As Decimal
        Dim BIPI As Decimal

        Dim ValorIcmsST As Decimal
        Dim BaseicmsST As Decimal
        Dim TotalBaseIcmsST As Decimal
        Dim TotalIcmsST As Decimal
        Dim TotalUnitário As Decimal


        Dim QteRegistrosLidos As Integer

        TotalBaseIcmsST = 0
        QteRegistrosLidos = 0


        Dim percent As Decimal
        ' Each share is the total / QtdeTotal * qte rounded to two decimals, and running sums
        ' track how much has been given out so far.
        While MyDRItens.Read
            QteRegistrosLidos = QteRegistrosLidos + 1
            ' For example, an ICMS total of 100.00 over three rows of qte 1 gives 33.33 each. The
            ' running sum reaches 99.99, and the last row receives the missing 0.01.
            vrIcms = FormatNumber(ws_valorIcmsTotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            ValorIcmsST = FormatNumber(ws_valorIcmsSTTotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            ValorIPI = FormatNumber(ws_valorIPITotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            BIPI = FormatNumber(ws_BaseIPITotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            ws_BaseIcmsST = FormatNumber(ws_ItemBaseIcmsSTTotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            ws_BaseIcms = FormatNumber(ws_ItemBaseIcmsTotal / QtdeTotal * MyDRItens.Item("qte"), 2)
            ' The unit price is the item total divided by the total quantity to five decimals, the
            ' same for every row. For example, 100 over 8 units gives 12.50000.
            RatUnitário = FormatNumber((ws_TotalItem / QtdeTotal), 5)


            TOTBASEIcms = TOTBASEIcms + ws_BaseIcms
            TOTICMS = TOTICMS + vrIcms
            TOTIPI = TOTIPI + ValorIPI
            TotalIcmsST = TotalIcmsST + ValorIcmsST
            TotalBaseIcmsST = TotalBaseIcmsST + ws_BaseIcmsST

            ' The row keeps its own stored discount, rounded to five decimals, instead of
            ' receiving a share.
            ws_RateioDesconto = FormatNumber(MyDRItens.Item("desconto"), 5)
            TotalUnitário = RatUnitário * MyDRItens.Item("qte")


            ' When a running sum passes its total, the current row is cut by the excess. For
            ' example, 0.05 over three rows of qte 1 gives 0.02 each, and the third row drops to
            ' 0.01. IPI, ICMS ST and both bases are only cut, never topped up.
            If TOTICMS > ws_valorIcmsTotal Then
                'diferença para mais
                vrIcms = vrIcms - (TOTICMS - ws_valorIcmsTotal)
            End If
            If TOTIPI > ws_valorIPITotal Then
                'diferença para mais
                ValorIPI = ValorIPI - (TOTIPI - ws_valorIPITotal)
            End If
            If TotalIcmsST > ws_valorIcmsSTTotal Then
                'diferença para mais

                ValorIcmsST = ValorIcmsST - (TotalIcmsST - ws_valorIcmsSTTotal)

            End If



            If TOTBASEIcms > ws_ItemBaseIcmsTotal Then
                'diferença para mais

                ws_BaseIcms = ws_BaseIcms - (TOTBASEIcms - ws_ItemBaseIcmsTotal)

            End If

            If TotalBaseIcmsST > ws_ItemBaseIcmsSTTotal Then
                'diferença para mais

                ws_BaseIcmsST = ws_BaseIcmsST - (TotalBaseIcmsST - ws_ItemBaseIcmsSTTotal)

            End If

            If TotalUnitário > ws_TotalItem Then
                'diferença para mais

                RatUnitário = Format(RatUnitário - ((TotalUnitário - ws_TotalItem) / MyDRItens.Item("qte")), "0.00000")

            ElseIf TotalUnitário < ws_TotalItem And QtdeRegistros = QteRegistrosLidos Then
                'diferença para menos
                RatUnitário = Format(RatUnitário + ((ws_TotalItem - TotalUnitário) / MyDRItens.Item("qte")), "0.00000")

            End If

            ' Only ICMS gets a final top-up. On the last row, any amount still missing below
            ' ws_valorIcmsTotal is added to vrIcms.
            If QteRegistrosLidos = QteRegistros Then
                If TOTICMS < ws_valorIcmsTotal Then
                    vrIcms = vrIcms + (ws_valorIcmsTotal - TOTICMS)
                End If
            End If


            ' The SQL Server update swaps commas for periods in the written numbers and also sets
            ' BaseIcmsST. The other branch writes culture-formatted numbers and leaves BaseIcmsST
            ' unchanged.
            If TipoBcoDados = "SQL" Then

                MySql = " update witens_in set encargos ='0',peripi='" & ws_PerIpi.ToString.Trim.Replace(",", ".") & "', unitário='" & RatUnitário.ToString.Trim.Replace(",", ".") & "',"
                MySql = MySql & " totitem='" & CStr(RatUnitário * MyDRItens.Item("qte")).Trim.Replace(",", ".") & "', valipi ='" & ValorIPI.ToString.Trim.Replace(",", ".")
                MySql = MySql & "',valicms = '" & vrIcms.ToString.Trim.Replace(",", ".") & "',valoricmssubst='" & ValorIcmsST.ToString.Trim.Replace(",", ".") & "'"
                MySql = MySql & " ,BaseIcmsST='" & ws_BaseIcmsST.ToString.Trim.Replace(",", ".") & "'"
                MySql = MySql & " , baseicms ='" & ws_BaseIcms.ToString.Trim.Replace(",", ".") & "',desconto='" & ws_RateioDesconto.ToString.Trim.Replace(",", ".") & "' "
                MySql = MySql & " where codfor=? And nfiscal=? and coditem=?"

            Else
                ' Here totitem is the trimmed unit price times qte, and encargos is reset to 0 as
                ' in the other branch.
                MySql = " update witens_in set encargos ='0',peripi='" & Trim(ws_PerIpi) & "', unitário='" & Trim(RatUnitário) & "', totitem='" & Trim(RatUnitário) * MyDRItens.Item("qte") & "', valipi ='" & ValorIPI & "', valicms = '" & vrIcms & "',valoricmssubst='" & ValorIcmsST & "', baseicms='" & ws_BaseIcms & "',desconto='" & ws_RateioDesconto & "'  where codfor=? and nfiscal=? and coditem=?"
            End If

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            AdicionarParametro(cmd, ValorCodFor())
            AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
            ' The update matches on codfor, nfiscal and coditem only. Rows with the same code
            ' under another referência on this invoice receive the same values.
            AdicionarParametro(cmd, Trim(MyDRItens.Item("coditem")))
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Atualização de WItensIn. " & Err.Description, MsgBoxStyle.Critical)
            End Try

            TotalItens = TotalItens + MyDRItens.Item("qte")
        End While

        ' The confirmation appears even if individual updates failed and showed their own error.
        MsgBox("Rateio Efetuado.", MsgBoxStyle.Information)
        MostrarGridDesdobrar()
    End Sub

    ''' <summary>
    ''' Closes the split. It runs the spread, checks the quantities, removes the original itens_in
    ''' row, copies every split row into itens_in with prices from produtos and offers to clear
    ''' witens_in.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' PerformClick runs BtRatear synchronously, so the rows read below already hold the spread
        ' values.
        BtRatear.PerformClick()

        'verificar a soma das qtes
        MySql = " select sum(qte)as [Soma] ,sum(baseicms) as [Base Icms] from witens_in where nfiscal=? and codfor=? and referência=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        AdicionarParametro(cmd, Trim(ws_Referência))
        Try
            ' A sum query always returns one row, so HasRows is false only if the command itself
            ' returns nothing.
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRItens.HasRows = False Then
                MsgBox("Erro Durante Leitura de Itens no Rateio. " & Err.Description)
                Exit Sub
            End If
            If MyDRItens.Read Then
                ' Comparing the sum with the Qtde text relies on VB conversion, so 10 and "10" are
                ' equal. On a mismatch the user may still continue.
                If MyDRItens.Item("soma") <> Qtde.Text Then
                    If MsgBox("Soma Dos Ítens: " & MyDRItens.Item("soma") & ", Não Confere com Qtde do Produto: " & Qtde.Text & ", Confirma ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Verificação da Qtde Total ( No Rateio ). " & Err.Description)
        End Try

        ' LançamentoAual is appended as a literal and picks the single itens_in row being
        ' replaced. That row is deleted before any copy is made, and a failed copy later leaves it
        ' deleted.
        If TipoBcoDados = "SQL" Then
            MySql = " delete  from itens_in where nfiscal=? and codfor=? and lançamento=" & LançamentoAual
        Else
            MySql = " delete * from itens_in where nfiscal=? and codfor=? and lançamento=" & LançamentoAual
        End If

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Exclusão de Itens ( No rateio ). " & Err.Description, MsgBoxStyle.Critical)
        End Try

        ' Both selects return the aliases used by the insert: Base Icms, PercIcms, Icms and
        ' IcmsST, plus sittributaria2, classificação, un, unitário, referência, peripi, VALIPI and
        ' desconto. Only the SQL Server branch returns BaseIcmsST.
        If TipoBcoDados = "SQL" Then
            MySql = " select codfor,nfiscal,lançamento as [Seq],coditem,descrição,Qte,convert(decimal(10,2),baseicms) as [Base Icms],convert(decimal(10, 2), baseicmsST) as [BaseIcmsST],pericm as [PercIcms],convert(decimal(10,2),valicms) as [Icms],sittributaria2,cfop,convert(decimal(10,2),tabela) as [ValPis], convert(decimal(10,2),promoção) as [ValCofins],convert(decimal(10,2),valoricmssubst) as [IcmsST],classificação,un,unitário,referência,peripi,VALIPI,desconto  from witens_in where nfiscal=? and codfor=? and referência=?"
        Else
            MySql = " select codfor,nfiscal,lançamento as [Seq],coditem,descrição,Qte,format(baseicms,'0.00') as [Base Icms],format(pericm,'0.00') as [PercIcms],format(valicms,'0.00') as [Icms],sittributaria2,cfop,format(tabela,'0.00') as [ValPis], format(promoção,'0.00') as [ValCofins],format(valoricmssubst,'0.00') as [IcmsST],classificação,un,unitário,referência,peripi,VALIPI,desconto  from witens_in where nfiscal=? and codfor=? and referência=?"
        End If

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
        AdicionarParametro(cmd, ValorCodFor())
        AdicionarParametro(cmd, Trim(ws_Referência))
        Try
            MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDRItens.HasRows = False Then
                MsgBox("Registros Não Encontrados Para Este item/Referência.", MsgBoxStyle.Critical)
                Exit Sub
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Verificação de Registros no Rateio. " & Err.Description)
        End Try

        ' For each split row the product is looked up, and one itens_in row is inserted. The first
        ' failure or missing product shows a message and leaves Button1 with the rows copied so
        ' far.
        While MyDRItens.Read

            ' The product row supplies the price fields: estoque_avista, estoque_tabela,
            ' estoque_promocao, estoque_desconto, estoque_ultqte and estoque_icms.
            MySql = "select * from produtos where estoque_codigo=?"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            AdicionarParametro(cmd, Trim(MyDRItens.Item("coditem")))
            Try
                MyDrPro = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDrPro.Read Then
                    If TipoBcoDados = "SQL" Then
                        ' As in Button5, the setting S adds lançamento, from VerificarLançamento
                        ' on itens_in, to the insert.
                        If Fu_le_Meuini("notafiscalentrada", "Atualizarlancamento", 3).Trim.ToUpper = "S" Then
                            MySql = " insert into itens_in(codfor,nfiscal,coditem,descrição,referência,Qte,unitário,BaseIcms,pericm,valicms,sittributaria2,cfop,valoricmssubst,un,classificação,totitem,"
                            MySql = MySql & "dataentrada,flag, avista,tabela,promoção,atacadovalor,atacadoqte,peripi,icmsprod,valipi,desconto,lançamento,baseicmssubst) "
                            MySql = MySql & " values(?,?,?,"
                            MySql = MySql & "?,?,'" & FormatNumber(MyDRItens.Item("qte"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("unitário"), 2).Replace(",", ".")
                            ' For Base Icms and totitem, dots are removed before commas become
                            ' periods, which assumes comma decimals and dot grouping. For example,
                            ' 1.234,56 becomes 1234.56.
                            MySql = MySql & "','" & FormatNumber(MyDRItens.Item("base icms"), 2).Replace(".", "").Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("PercIcms"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("icms"), 2).Replace(",", ".") & "','"
                            MySql = MySql & MyDRItens.Item("sittributaria2").trim & "','" & Trim(MyDRItens.Item("cfop")) & "','" & FormatNumber(MyDRItens.Item("icmsst"), 2).Replace(",", ".") & "','" & Trim(MyDRItens.Item("un")) & "','"
                            ' totitem is qte times unitário formatted to two decimals.
                            ' classificação is written with a trailing space inside the quotes.
                            MySql = MySql & Trim(MyDRItens.Item("classificação")) & " ','" & FormatNumber(MyDRItens.Item("qte") * MyDRItens.Item("unitário"), 2).Replace(".", "").Replace(",", ".") & "','" & Today & "','0','"
                            ' The product's prices fill avista, tabela and promoção.
                            ' estoque_desconto goes into atacadovalor, estoque_ultqte into
                            ' atacadoqte and estoque_icms into icmsprod.
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_avista"), 2).Replace(",", ".") & "','" & FormatNumber(MyDrPro.Item("estoque_tabela"), 2).Replace(",", ".") & "','" & FormatNumber(MyDrPro.Item("estoque_promocao"), 2).Replace(",", ".") & "','"
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_desconto"), 2).Replace(",", ".") & "','" & FormatNumber(MyDrPro.Item("estoque_ultqte"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("peripi"), 2).Replace(",", ".") & "','"
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_icms"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("valipi"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("desconto"), 2).Replace(",", ".") & "'," & VerificarLançamento("lançamento", "itens_in") & ",'" & FormatNumber(MyDRItens.Item("baseicmsST"), 2).Replace(",", ".") & "')"
                        Else
                            MySql = " insert into itens_in(codfor,nfiscal,coditem,descrição,referência,Qte,unitário,BaseIcms,pericm,valicms,sittributaria2,cfop,valoricmssubst,un,classificação,totitem,"
                            MySql = MySql & "dataentrada,flag, avista,tabela,promoção,atacadovalor,atacadoqte,peripi,icmsprod,valipi,desconto,baseicmssubst) "
                            MySql = MySql & " values(?,?,?,"
                            MySql = MySql & "?,?,'" & FormatNumber(MyDRItens.Item("qte"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("unitário"), 2).Replace(",", ".")
                            MySql = MySql & "','" & FormatNumber(MyDRItens.Item("base icms"), 2).Replace(".", "").Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("PercIcms"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("icms"), 2).Replace(",", ".") & "','"
                            MySql = MySql & MyDRItens.Item("sittributaria2").trim & "','" & Trim(MyDRItens.Item("cfop")) & "','" & FormatNumber(MyDRItens.Item("icmsst"), 2).Replace(",", ".") & "','" & Trim(MyDRItens.Item("un")) & "','"
                            MySql = MySql & Trim(MyDRItens.Item("classificação")) & " ','" & FormatNumber(MyDRItens.Item("qte") * MyDRItens.Item("unitário"), 2).Replace(".", "").Replace(",", ".") & "','" & Today & "','0','"
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_avista"), 2).Replace(",", ".") & "','" & FormatNumber(MyDrPro.Item("estoque_tabela"), 2).Replace(",", ".") & "','" & FormatNumber(MyDrPro.Item("estoque_promocao"), 2).Replace(",", ".") & "','"
                            ' An empty estoque_ultqte is replaced by 0 before formatting. The S
                            ' branch has no such guard.
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_desconto"), 2).Replace(",", ".") & "','" & FormatNumber(IIf(MyDrPro.Item("estoque_ultqte") = "", 0, MyDrPro.Item("estoque_ultqte")), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("peripi"), 2).Replace(",", ".") & "','"
                            MySql = MySql & FormatNumber(MyDrPro.Item("estoque_icms"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("valipi"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("desconto"), 2).Replace(",", ".") & "','" & FormatNumber(MyDRItens.Item("baseicmsST"), 2).Replace(",", ".") & "')"

                        End If
                    Else
                        ' The other branch writes the trimmed values as read. It omits lançamento
                        ' and baseicmssubst, and computes totitem from the trimmed qte and
                        ' unitário.
                        MySql = " insert into itens_in(codfor,nfiscal,coditem,descrição,referência,Qte,unitário,BaseIcms,pericm,valicms,sittributaria2,cfop,valoricmssubst,un,classificação,totitem,"
                        MySql = MySql & "dataentrada,flag, avista,tabela,promoção,atacadovalor,atacadoqte,peripi,icmsprod,valipi,desconto) "
                        MySql = MySql & " values(?,?,?,?,?,'" & Trim(MyDRItens.Item("qte")) & "','" & Trim(MyDRItens.Item("unitário"))
                        MySql = MySql & "','" & Trim(MyDRItens.Item("base icms")) & "','" & Trim(MyDRItens.Item("PercIcms")) & "','" & Trim(MyDRItens.Item("icms")) & "','" & Trim(MyDRItens.Item("sittributaria2")) & "','" & Trim(MyDRItens.Item("cfop")) & "','"
                        MySql = MySql & Trim(MyDRItens.Item("icmsst")) & "','" & Trim(MyDRItens.Item("un")) & "','" & Trim(MyDRItens.Item("classificação")) & " ','" & Trim(MyDRItens.Item("qte")) * Trim(MyDRItens.Item("unitário")) & "','" & Today & "','0','"
                        MySql = MySql & MyDrPro.Item("estoque_avista") & "','" & MyDrPro.Item("estoque_tabela") & "','" & MyDrPro.Item("estoque_promocao") & "','"
                        MySql = MySql & MyDrPro.Item("estoque_desconto") & "','" & MyDrPro.Item("estoque_ultqte") & "','" & MyDRItens.Item("peripi") & "','"
                        MySql = MySql & MyDrPro.Item("estoque_icms") & "','" & MyDRItens.Item("valipi") & "','" & MyDRItens.Item("desconto") & "')"
                    End If
                    ' The five ? marks are bound in order: codfor text, nfiscal, coditem,
                    ' descrição, and referência with one trailing space appended.
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    AdicionarParametro(cmd, Trim(NotaFiscalEntrada.CodFor.Text))
                    AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
                    AdicionarParametro(cmd, Trim(MyDRItens.Item("coditem")))
                    AdicionarParametro(cmd, Trim(MyDRItens.Item("Descrição")))
                    AdicionarParametro(cmd, Trim(MyDRItens.Item("referência")) & " ")
                    Try
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        MsgBox("Erro Durante inclusão de Itens, Atualizando. " & Err.Description, MsgBoxStyle.Critical)
                        ' A failed insert stops the copy here. Rows already inserted stay in
                        ' itens_in, and witens_in is left untouched.
                        Exit Sub
                    End Try
                Else
                    MsgBox("Produto Não Localizado na Tabela Produtos: " & Trim(MyDRItens.Item("coditem")), MsgBoxStyle.Critical)
                    Exit Sub
                End If

            Catch ex As Exception
                MsgBox("Erro durante verificação do produto na inclusão de itens em WitensIn. " & Err.Description)
                Exit Sub
            End Try

        End While

        MsgBox("Operação Concluída.", MsgBoxStyle.Information)

        ' Deleting the split rows is optional, and the form closes either way once the copy has
        ' finished.
        If MsgBox("Deseja Excluir Os Lançamentos Desmembrados ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            If TipoBcoDados = "SQL" Then
                MySql = " delete  from witens_in where nfiscal=? and codfor=? and referência=?"
            Else
                MySql = " delete * from witens_in where nfiscal=? and codfor=? and referência=?"
            End If

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            AdicionarParametro(cmd, Trim(NotaFiscalEntrada.NotaFiscal.Text))
            AdicionarParametro(cmd, ValorCodFor())
            AdicionarParametro(cmd, Trim(ws_Referência))
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Durante Exclusão de Itens, Atualizando. " & Err.Description, MsgBoxStyle.Critical)
            End Try
            MsgBox("Registros Excluídos.", MsgBoxStyle.Information)
            MostrarGridDesdobrar()
        End If

        ' Clearing ws_Referência and returning focus to the supplier code happen only after a
        ' complete copy. Every earlier Exit Sub leaves the form open with the reference set.
        ws_Referência = ""
        NotaFiscalEntrada.CodFor.Focus()
        Me.Close()
    End Sub

    Private Sub Qtde_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Qtde.TextChanged

    End Sub

    Private Sub descrição_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles descrição.TextChanged

    End Sub

    Private Sub CodPro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodPro.TextChanged

    End Sub

    Private Sub CodPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodPro.KeyPress

    End Sub

    ''' <summary>
    ''' Adds a positional parameter. The name ? is ignored by OleDb, so the call order decides which
    ''' mark receives the value, and Nothing is sent as an empty string.
    ''' </summary>
    Private Sub AdicionarParametro(ByVal comando As OleDb.OleDbCommand, ByVal valor As Object)
        comando.Parameters.AddWithValue("?", If(valor Is Nothing, "", valor))
    End Sub

    ''' <summary>
    ''' Returns the supplier code as a Decimal when the trimmed text parses, so " 0123 " gives 123.
    ''' Anything else, such as A12, is returned as trimmed text.
    ''' </summary>
    Private Function ValorCodFor() As Object
        Dim codigo As Decimal
        If Decimal.TryParse(Trim(NotaFiscalEntrada.CodFor.Text), codigo) Then Return codigo
        Return Trim(NotaFiscalEntrada.CodFor.Text)
    End Function
End Class
