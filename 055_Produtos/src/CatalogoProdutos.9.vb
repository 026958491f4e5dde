' Loads a product's recent purchase entries into a grid, and saves a product after checking and
' filling in the form fields. SalvarProduto checks code and description, then calls ValidarDados,
' which sets ws_erro to 1 on a blocking problem, and the save stops there. Otherwise it looks up
' the code to choose between "Alterar" and "Incluir", assigns a zero-padded code when inserting,
' and hands off to AtualizarProduto. The methods share form-level fields (Conexao, MySql, cmd,
' MyDR, da, ds, ws_opção, ws_erro), so each call overwrites what the previous one left. Many
' checks only show a message and let the save go on.
Imports System.Data.OleDb
Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

#Region "Procedimento validar datagrid entradas inicial"
    ''' <summary>
    ''' Fills DataGridViewEntradas with up to 50 of the most recent entries for the code in
    ''' txtCodigo, newest first. Rows join Itens_in to Fornecedores on the supplier code and are
    ''' kept only when flag is 'A'. A blank code returns before the grid is touched.
    ''' </summary>
    Private Sub VerificarDataGridviewEntradas()
        If Trim(txtCodigo.Text) = "" Then Exit Sub
        Cursor = Cursors.WaitCursor
        Conexao = New OleDbConnection(ConnectionString)
        ' The SQL branch formats the date as dd/mm/yyyy (style 103) and rounds values with
        ' decimal(15,2); the other branch uses format(...,'0.00'), which returns text. Both
        ' compute Total Imposto as totitem + ValorIcmsSubst + valipi and divide it by Qte for the
        ' unit value: totitem 100, ST 10, IPI 5 and Qte 5 give 115.00 and 23.00.
        If TipoBcoDados = "SQL" Then
            MySql = "select top 50 convert(varchar(10),itens_in.DataEntrada, 103)   as [Entrada],Forn_razao as [Fornecedor],itens_in.NFiscal, itens_in.Qte,convert(decimal(15,2),itens_in.Unitário) as Unitário, convert(decimal(15,2),itens_in.Qte * itens_in.Unitário) as Total,Pericm as [%ICMS],convert(Decimal(15,2),ValIcms) as [VR ICMS],peripi as [%IPI], convert(decimal(15,2),itens_in.valipi) as [VR IPI],convert(decimal(15,2),Itens_in.BaseIcmsSubst) as [BaseIcmsST],convert(decimal(15,2),Itens_in.ValorIcmsSubst) as [IcmsST],convert(decimal(15,2),itens_in.totitem+Itens_in.ValorIcmsSubst+itens_in.valipi) as [Total Imposto],convert(decimal(15,2),(itens_in.totitem+Itens_in.ValorIcmsSubst+itens_in.valipi)/itens_in.Qte) as [Unit c/Imposto],SitTributária as CST,CFOP from Itens_in,Fornecedores where itens_in.codfor=forn_codigo and  itens_in.coditem=? and flag='A' order by itens_in.DataEntrada Desc "
        Else
            MySql = "select top 50 itens_in.DataEntrada  as [Entrada],Forn_razao as [Fornecedor],itens_in.NFiscal, itens_in.Qte,format(itens_in.Unitário,'0.00') as Unitário, format(itens_in.Qte * itens_in.Unitário,'0.00') as Total,format(Pericm,'0.00') as [%ICMS],format(ValIcms,'0.00') as [VR ICMS],format(peripi,'0.00') as [%IPI], format(itens_in.valipi,'0.00') as [VR IPI],format(Itens_in.BaseIcmsSubst,'0.00') as [BaseIcmsST],format(Itens_in.ValorIcmsSubst,'0.00') as [IcmsST],format(itens_in.totitem+Itens_in.ValorIcmsSubst+itens_in.valipi,'0.00') as [Total Imposto],format((itens_in.totitem+Itens_in.ValorIcmsSubst+itens_in.valipi)/itens_in.Qte,'0.00') as [Unit c/Imposto],SitTributária as CST,CFOP from Itens_in,Fornecedores where itens_in.codfor=forn_codigo and  itens_in.coditem=? and flag='A' order by itens_in.DataEntrada Desc "
        End If
        da = New OleDbDataAdapter(MySql, Conexao)
        ' OleDb binds parameters by position, so the name given here does not matter; the value
        ' fills the single ? in the query.
        da.SelectCommand.Parameters.AddWithValue("@coditem", txtCodigo.Text)
        ds = New DataSet()
        da.Fill(ds, "Itens_in")
        ' Binding creates the grid columns in SELECT order, 16 in both queries, and the fixed
        ' indexes 0 to 15 below depend on that order.
        DataGridViewEntradas.DataSource = ds.Tables("Itens_in")
        With DataGridViewEntradas.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridViewEntradas.GridColor = Color.Red
        DataGridViewEntradas.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewEntradas.BackgroundColor = Color.LightGray
        DataGridViewEntradas.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewEntradas.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewEntradas.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewEntradas.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewEntradas.AllowUserToResizeColumns = False
        DataGridViewEntradas.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewEntradas.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridViewEntradas.ForeColor = Color.Black
        ' Widths are set by position, so adding or reordering a column in either query shifts
        ' every setting below.
        DataGridViewEntradas.Columns(0).Width = 70
        DataGridViewEntradas.Columns(1).Width = 200
        DataGridViewEntradas.Columns(2).Width = 70
        DataGridViewEntradas.Columns(3).Width = 50
        DataGridViewEntradas.Columns(4).Width = 70
        DataGridViewEntradas.Columns(5).Width = 70
        DataGridViewEntradas.Columns(6).Width = 80
        DataGridViewEntradas.Columns(7).Width = 70
        DataGridViewEntradas.Columns(8).Width = 40
        DataGridViewEntradas.Columns(9).Width = 70
        DataGridViewEntradas.Columns(10).Width = 70
        DataGridViewEntradas.Columns(11).Width = 70
        DataGridViewEntradas.Columns(12).Width = 70
        DataGridViewEntradas.Columns(13).Width = 70
        DataGridViewEntradas.Columns(14).Width = 40
        DataGridViewEntradas.Columns(15).Width = 40
        ' Columns 3 to 13, Qte through Unit c/Imposto, are right-aligned; column 12, Total
        ' Imposto, is aligned to the bottom.
        DataGridViewEntradas.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewEntradas.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        DataGridViewEntradas.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' Fill opens and closes a closed connection by itself, so only the reference is cleared
        ' here.
        Conexao = Nothing
        Cursor = Cursors.Default
    End Sub
#End Region
#Region "Procedimento Salvar Produtos"

    Private Sub SalvarProduto()
        ' An empty code is allowed only while ws_opção is "Incluir", because a code is generated
        ' further down in that case.
        If Trim(txtCodigo.Text) = "" And ws_opção <> "Incluir" Then MsgBox("Favor Informar Código do Produto.", MsgBoxStyle.Critical) : txtCodigo.Focus() : Exit Sub
        If Trim(txtDescricao.Text) = "" Then MsgBox("Favor Informar Descrição do Produto.", MsgBoxStyle.Critical) : txtDescricao.Focus() : Exit Sub
        ' ValidarDados reports failure only through ws_erro, so it must run before the database is
        ' touched.
        Call ValidarDados()
        If ws_erro = 1 Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select * from produtos where estoque_codigo=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codigo", txtCodigo.Text)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' A product found with this code is updated; otherwise it is inserted.
            If MyDR.Read Then
                ws_opção = "Alterar"
            Else
                ' The lookup connection is closed and a new one is created so that the max query
                ' below can open its own connection.
                Conexao.Close()
                Conexao = New OleDbConnection(ConnectionString)
                ws_opção = "Incluir"
                If Trim(txtCodigo.Text) <> "" Then
                    ' Val reads only the leading digits before padding to five places, so "42"
                    ' becomes "00042" and "12a" becomes "00012".
                    txtCodigo.Text = Format(Val(txtCodigo.Text), "00000")
                Else
                    ' With no code typed, the new code is the highest stored one plus one: a
                    ' maximum of 41 gives "00042". An empty table yields a null maximum and the
                    ' code "00001".
                    MySql = " select max(estoque_codigo) as [CodigoMax] from produtos "
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.Connection.Open()
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read And Not IsDBNull(MyDR("CodigoMax")) Then
                        txtCodigo.Text = Format(MyDR("CodigoMax") + 1, "00000")
                    Else
                        txtCodigo.Text = Format(1, "00000")
                    End If
                End If
            End If
            ' AtualizarProduto runs after this connection is closed, and it reads the ws_opção and
            ' txtCodigo values decided above.
            Conexao.Close()
            AtualizarProduto()
        Catch ex As Exception
            ' Any exception in the block, including one raised inside AtualizarProduto, ends up
            ' here; the text shown comes from Err.Description.
            MsgBox("Erro Durante Atualização da Tabela: Produtos: " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub
#End Region

#Region "Validar dados digitados"
    ''' <summary>
    ''' Resets ws_erro, then runs the checks in order. A blocking failure focuses its field, sets
    ''' ws_erro to 1 and exits, so the defaults further down are not applied. Other checks only show
    ''' a message.
    ''' </summary>
    Private Sub ValidarDados()
        ws_erro = 0
        ' Only the length is checked here; a code containing letters passes.
        If txtCodigo.Text.Length > 5 Then
            MsgBox("Tamanho máximo do código do produto são 5 dígitos e apenas números.", vbInformation)
            txtCodigo.Focus() : ws_erro = "1" : Exit Sub
        End If
        ' A reference shorter than 6 characters is rejected only when it starts with a digit:
        ' "12345" fails, while "A123" and "123456" pass. An empty reference passes because
        ' IsNumeric("") is False.
        If txtReferencia.Text.Length < 6 And IsNumeric(Mid(txtReferencia.Text, 1, 1)) Then
            MsgBox("Referência inválida deve conter de mais de 5 digitos ou iniciar por uma letra.", vbInformation)
            txtReferencia.Focus() : ws_erro = "1" : Exit Sub
        End If
        If txtSKU.Text.Trim() = "" Then txtSKU.Text = txtCodigo.Text.Trim()
        If Tributo.Text.Trim() = "" Then Tributo.Text = 0
        If TributoST.Text.Trim() = "" Then TributoST.Text = 0
        If txtPreçoSite.Text.Trim() = "" Then txtPreçoSite.Text = 0
        ' Blank tax fields were set to 0 just above, so a blank field also blocks here. Only the
        ' exact text "0" matches.
        If Tributo.Text = "0" Or TributoST.Text = "0" Then
            MsgBox("Atenção! validar NCM para cálculo do Imposto IBPT.", vbCritical)
            ValidaNcm.Focus() : ws_erro = 1 : Exit Sub
        End If
        ' Dots still count toward the length here, so "12.3456" passes this test. The length is
        ' checked again after the dots are removed.
        If txtCest.Text.Trim() <> "" And txtCest.Text.Trim() <> "0" And txtCest.Text.Length < 7 Then
            MsgBox("Atenção! verificar código CEST, deve conter 7 digitos.", vbCritical)
            txtCest.Focus() : ws_erro = 1 : Exit Sub
        End If
        ' The SQL branch compares against a numeric 100; the other branch writes the limit with a
        ' comma decimal separator. CDbl parses with the current culture, and exceeding the limit only warns.
        If TipoBcoDados = "SQL" Then
            If CDbl(Tributo.Text) > 100 Or CDbl(TributoST.Text) > 100 Then
                MsgBox("Atenção! Verificar valores do Imposto IBPT.", vbCritical)
            End If
        Else
            If CDbl(Tributo.Text) > CDbl("100,00") Or CDbl(TributoST.Text) > CDbl("100,00") Then
                MsgBox("Atenção! Verificar valores do Imposto IBPT.", vbCritical)
            End If
        End If
        If txtAtacado.Text = "" Then txtAtacado.Text = 0
        ' A wholesale price above zero with no minimum quantity only warns; the save continues.
        If CDbl(txtAtacado.Text) > 0 Then
            If Trim(txtQteMin.Text) = "" Then
                MsgBox("Atenção! Quantidade Para Venda Atacado Inválida, Favor Verificar.", MsgBoxStyle.Information)
            End If
        End If

        If Trim(Tributo.Text) = "" Then Tributo.Text = 0
        If Trim(TributoST.Text) = "" Then TributoST.Text = 0
        If Trim(txtPeso.Text) = "" Then txtPeso.Text = 0
        If Trim(TxtCubagem.Text) = "" Then TxtCubagem.Text = 0
        If Trim(txtICMSCompra.Text) = "" Then txtICMSCompra.Text = 0
        If Trim(txtCustoCompra.Text) = "" Then txtCustoCompra.Text = 0
        If Trim(txtÚltimoCusto.Text) = "" Then txtÚltimoCusto.Text = 0
        ' A CSTPadrao value in the settings overrides whatever the user typed. Its first character
        ' becomes the origin and the next up to three become the CST, so "0102" gives origin "0"
        ' and CST "102".
        If Fu_le_Meuini("produtos", "CSTPadrao", 5).Trim <> "" Then
            txtOrigem.Text = Mid(Fu_le_Meuini("produtos", "CSTPadrao", 5).Trim, 1, 1)
            txtSit2.Text = Mid(Fu_le_Meuini("produtos", "CSTPadrao", 5).Trim, 2, 3)
        End If
        If Trim(txtOrigem.Text) = "" Then MsgBox("Favor Preencher Origem do Produto.", vbCritical)
        If Trim(txtSit2.Text) = "" Then MsgBox("Favor Preencher CST do Produto.", vbCritical)
        If Trim(txtNCM.Text) = "" Then MsgBox("Favor Preencher NCM do Produto.", vbCritical)
        If txtNCM.Text.Trim() <> "" Then
            ' Dots are removed before the length test, so "1234.56.78" becomes "12345678" and
            ' passes.
            txtNCM.Text = Replace(txtNCM.Text, ".", "")
            If txtNCM.Text.Trim.Length < 8 Then
                MsgBox("Verificar NCM, tamanho de 8 números.", vbCritical) : txtNCM.Focus() : ws_erro = "1" : Exit Sub
            End If
        End If
        ' A CEST of "0" is treated as no CEST and cleared.
        If txtCest.Text.Trim = "0" Then txtCest.Text = ""
        If txtCest.Text.Trim <> "" Then
            txtCest.Text = Replace(txtCest.Text, ".", "")
            If txtCest.Text.Trim.Length < 7 Then
                MsgBox("Verificar CEST, tamanho de 7 números, operação cancelada.", vbCritical) : txtCest.Focus() : ws_erro = "1" : Exit Sub
            End If
        End If
        If Trim(txtComprar.Text) = "" Then txtComprar.Text = 0
        If txtUnidade.Text.Trim = "" Then txtUnidade.Text = "UN"
        If EMpresas.Regime = "3" Then
            Dim _Cod As String = "00,10,20,30,40,41,50,51,60,70,90"
            Dim _resultado As Integer
            _resultado = _Cod.IndexOf(Mid(txtSit2.Text, 1, 2))
            If _resultado = -1 Then
                MsgBox("Código de CST Inválido, Verificar: " & Mid(txtSit2.Text, 1, 3) & vbCrLf & " Códigos Válidos: " & _Cod)
            End If
        Else
            Dim _Cod As String = "101,102,103,201,202,203,300,400,500,900"
            Dim _resultado As Integer
            _resultado = _Cod.IndexOf(Mid(txtSit2.Text, 1, 3))
            If _resultado = -1 Then
                MsgBox("Código de CST Inválido, Verificar: " & Mid(txtSit2.Text, 1, 3) & vbCrLf & " Códigos Válidos: " & _Cod)
            End If
        End If
        ' A barcode of 1 to 11 characters only warns; an empty barcode is accepted.
        If txtCodBarras.Text.Trim.Length > 0 And txtCodBarras.Text.Trim.Length < 12 Then MsgBox("Atenção! Verificar Tamanho do código de barras.", vbCritical)
        If TxtAltura.Text.Trim() = "" Then TxtAltura.Text = 0
        If TxtLargura.Text.Trim() = "" Then TxtLargura.Text = 0
        If TxtComprimento.Text.Trim() = "" Then TxtComprimento.Text = 0
        ' Price and tax fields get "0,00" with a comma decimal separator, while the quantity and
        ' size fields above and below get a plain 0.
        If txtCustoMedio.Text.Trim() = "" Then txtCustoMedio.Text = "0,00"
        If txtAVista.Text.Trim() = "" Then txtAVista.Text = "0,00"
        If txtTabela.Text.Trim() = "" Then txtTabela.Text = "0,00"
        If txtPromocao.Text.Trim() = "" Then txtPromocao.Text = "0,00"
        If txtAtacado.Text.Trim() = "" Then txtAtacado.Text = "0,00"
        If txtQteMin.Text.Trim() = "" Then txtQteMin.Text = "0,00"
        If txtDescMaximo.Text.Trim() = "" Then txtDescMaximo.Text = "0,00"
        If txtLucroIVA.Text.Trim() = "" Then txtLucroIVA.Text = "0,00"
        If txtSubstTributaria.Text.Trim() = "" Then txtSubstTributaria.Text = "0,00"
        If txtICMS.Text.Trim() = "" Then txtICMS.Text = "0,00"
        If TxtBaseCalculo.Text.Trim() = "" Then TxtBaseCalculo.Text = "0,00"
        If txtBarrasCaixaQtde.Text.Trim() = "" Then txtBarrasCaixaQtde.Text = 0
        If txtMinimo.Text.Trim = "" Then txtMinimo.Text = 0
    End Sub
#End Region
End Class
