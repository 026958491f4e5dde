' Creates a new product for every grid row of this incoming invoice whose product code is blank,
' then links the invoice item and the supplier's original code to that product. It first reads the
' highest existing code and hands out sequential five-digit codes from there. For each blank row
' it decides the tax status, inserts the product (or passes the statement to AtualizarFilial),
' updates itens_in, and records the supplier code if it is not already stored. A failure on one
' row is reported and logged, and the loop goes on to the next row; afterwards the item list is
' reloaded.
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub CriarProdutosXML_Click(sender As System.Object, e As System.EventArgs) Handles CriarProdutosXML.Click
        ' Answering No leaves before any database work, so nothing is read or written.
        If MsgBox("Este processo cria novos produtos para todos os códigos em branco neste XML, confirma?", _
                  MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbNo Then
            Exit Sub
        End If
        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' The highest stored code is the base for numbering. If the table is empty or the
            ' maximum is NULL, the base is "00000", so the first new product becomes "00001".
            MySql = " select max(estoque_codigo) as [CodigoMax] " & _
                    "from produtos "
            cmd = New OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read And Not IsDBNull(MyDR.Item("CodigoMax")) Then
                ws_codigo = Format(CLng(MyDR.Item("CodigoMax")), "00000")
            Else
                ws_codigo = "00000"
            End If
            MyDR.Close()
        Catch ex As Exception
            MsgBox("Erro verificando próximo produto.", MsgBoxStyle.Critical)
            ' If the base cannot be read, no codes are handed out at all, rather than numbering
            ' from an unknown start.
            Exit Sub
        End Try
        Me.Cursor = Cursors.WaitCursor

        Contador = 0
        Conexao = New OleDbConnection(ConnectionString)

        For Each row In DataGridView1.Rows
            ' Only rows with a blank code get a product. Rows that already point to a product are
            ' skipped entirely, including the itens_in update and the supplier-code insert.
            If Trim(DataGridView1.Rows(row.Index).Cells("código").Value.ToString()) = "" Then
                ' The string code is converted to a number, incremented and padded again. For
                ' example, "00041" becomes 42 and then "00042", so each blank row takes the next
                ' code in grid order.
                ws_codigo = Format(ws_codigo + 1, "00000")

                ' With FixarCSTProduto = "S", every new product gets the configured tax code.
                ' Otherwise the row's ST value is used.
                If Fu_le_Meuini("notafiscalentrada", "FixarCSTProduto", 3).Trim.ToUpper = "S" Then
                    '# fixar o CST desta configuração para os produtos.
                    ws_cst = Fu_le_Meuini("notafiscalentrada", "FixarCSTProdutoDescricao", 10).Trim
                Else
                    ws_cst = Trim(DataGridView1.Rows(row.Index).Cells("ST").Value.ToString())
                    ' The three-character test looks at the untrimmed cell value, while ws_cst
                    ' holds the trimmed one.
                    If DataGridView1.Rows(row.Index).Cells("ST").Value.ToString.Length = 3 Then
                        '# se iniciar pelo CSOSN, deixar válido o CST correspondente.
                        CorrigirCST(ws_cst)
                    End If
                End If

                ' This runs with the row's classification before the INSERT is built, and that
                ' statement embeds ws_IBPTNAC and ws_IBPTImp.
                VerificarImpostosIBPT(Trim(DataGridView1.Rows(row.Index).Cells("classificação").Value.ToString()))

                ' The value list below must stay aligned column by column with this list. Most
                ' columns get fixed defaults of '0' or ' '.
                MySql = " INSERT INTO Produtos (estoque_codigo, estoque_referência,estoque_descrição,estoque_descrição2,estoque_DescrReduzida,estoque_CodBarras,Estoque_Anterior,"
                MySql = MySql + "Entradas,Saídas,estoque_reserva,estoque_minimo,estoque_pedido,estoque_custoMédio,estoque_CustoReposição,estoque_avista,estoque_tabela,estoque_promocao,"
                MySql = MySql + "estoque_desconto,estoque_syneza,estoque_pesoliq,estoque_pesobru,estoque_unidade,estoque_codfor,estoque_ultqte,estoque_ultcusto,"
                MySql = MySql + "pacote,estoque_linha,estoque_setor,estoque_figura,estoque_memo,estoque_icms,estoque_Cadastro,estoque_margem,estoque_margem2,"
                MySql = MySql + "estoque_margem3,estoque_marca,estoque_ativo,Moeda,estoque_local,TipoProduto,SitTributária,decimais,comissionar,BaixaEstoque,IcmsBaseCalc,"
                MySql = MySql + "SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,IcmsSubsTTrib,cfop,NCM,tributo,tributoST,percomissao,"
                MySql = MySql + "cest,combustível,cubagem,TipoValidade,ValidadeDias,TempoReposição,estoque_grade)"

                ' Text taken from the grid has single quotes doubled so it stays inside the SQL
                ' literals. The reference is the supplier's original code with a trailing space.
                MySql = MySql + " Values ('" & Trim(ws_codigo) & _
                        "','" & Trim(DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString()).Replace("'", "''") & " " & _
                        "','" & Trim(DataGridView1.Rows(row.Index).Cells("descrição").Value.ToString()).Replace("'", "''") & "',' ','"
                MySql = MySql + "','" & Trim(DataGridView1.Rows(row.Index).Cells("CodBarras").Value.ToString()).Replace("'", "''") & "','0','0','0','0','0','0','0','0','0"
                MySql = MySql + "','0','0','0','0','0"
                MySql = MySql + "','0','" & Trim(DataGridView1.Rows(row.Index).Cells("UN").Value.ToString()).Replace("'", "''") & "',0,'0','0"
                MySql = MySql + "','1',0,0,' "
                ' Today's date fills estoque_Cadastro.
                MySql = MySql + "',' ','0','" & Today & "',"
                ' The three margins come from configuration, and any unset margin falls back to
                ' '0'.
                If Fu_le_Meuini("NotafiscalEntrada", "MargemAvista", 10).Trim <> "" Then
                    MySql = MySql + "'" & Fu_le_Meuini("NotaFiscalEntrada", "MargemAVista", 10).Trim & "',"
                Else
                    MySql = MySql + "'0',"
                End If
                If Fu_le_Meuini("NotafiscalEntrada", "MargemTabela", 10).Trim <> "" Then
                    MySql = MySql + "'" & Fu_le_Meuini("NotaFiscalEntrada", "MargemTabela", 10).Trim & "',"
                Else
                    MySql = MySql + "'0',"
                End If
                If Fu_le_Meuini("NotafiscalEntrada", "MargemPromocao", 10).Trim <> "" Then
                    MySql = MySql + "'" & Fu_le_Meuini("NotaFiscalEntrada", "MargemPromocao", 10).Trim & "',"
                Else
                    MySql = MySql + "'0',"
                End If
                MySql = MySql + "0,1,1,0,0"
                MySql = MySql + ",'" & Me.ws_cst.Replace("'", "''") & "','0',1,1,1,"
                MySql = MySql + "'0',"
                MySql = MySql + "' ','0','0','0','0','0','0','0','" & Trim(DataGridView1.Rows(row.Index).Cells("classificação").Value.ToString()).Replace("'", "''") & "','" & Me.ws_IBPTNAC
                MySql = MySql + "','" & Me.ws_IBPTImp & "','0',' ','0','0"
                MySql = MySql + "',"
                MySql = MySql + "'0','0"
                MySql = MySql + "','0','0'"
                MySql = MySql + ")"

                ' With AtualizarLojas = "S", the finished statement goes to AtualizarFilial
                ' instead of this local execution, and Contador is not incremented for the insert.
                If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
                    AtualizarFilial(MySql)
                Else

                    Try
                        Conexao = New OleDbConnection(ConnectionString)
                        cmd = New OleDbCommand(MySql, Conexao)
                        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                        Contador += 1
                        ' The user name is padded to 20 characters so that log columns line up.
                        ' The full SQL text is logged.
                        MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")

                    Catch ex As Exception
                        MsgBox("Erro ao criar produto: " & ws_codigo & " - " & Trim(DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString()) & " : " & Err.Description)
                        MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Erro Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")
                    End Try
                End If

                If DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString.Trim = "" Then
                    ' OleDb binds "?" parameters by position, so the AddWithValue calls below must
                    ' follow this exact order: code, then match key, then supplier, then invoice.
                    MySql = "update itens_in set coditem=? where lançamento= ? and "
                    MySql = MySql & "  codfor=? and nfiscal=?"
                Else
                    ' When the supplier's code is present, it identifies the invoice item.
                    ' Otherwise the row's lançamento does.
                    MySql = "update itens_in set coditem=? where codorigfor=?"
                    MySql = MySql & " and codfor=? and nfiscal=?"
                End If
                Try
                    ' This reuses Conexao from the insert step, or from the connection made before
                    ' the loop when the insert went to AtualizarFilial, and opens it if it is
                    ' closed.
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("?", ws_codigo)
                    If DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString.Trim = "" Then
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(row.Index).Cells("lançamento").Value)
                    Else
                        cmd.Parameters.AddWithValue("?", Trim(DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString()))
                    End If
                    cmd.Parameters.AddWithValue("?", CodFor.Text)
                    cmd.Parameters.AddWithValue("?", NotaFiscal.Text)
                    If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
                    cmd.ExecuteNonQuery()
                    ' Contador counts successful statements, both inserts and updates, not
                    ' products.
                    Contador += 1
                    MeuLog.log(String.Format(Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")

                Catch ex As Exception
                    MsgBox("Erro ao criar produto: " & ws_codigo & " - " & Trim(DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString()) & " : " & Err.Description)
                    MeuLog.log(String.Format(Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Erro Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")
                End Try

                ' The supplier/product pair is looked up first, so an existing original-code
                ' record is not inserted twice.
                CodOriginalFor = oCodOriginalFor.ConsultarCodOriginalFornecedor(CodFor.Text, Trim(ws_codigo))
                If CodOriginalFor Is Nothing Then
                    'Inserir a verificação de código original do fornecedor
                    MySql = "insert into codoriginalfor (CodFor,CodPro,CodOriginal,Pacote)"
                    MySql = MySql + " VALUES(?,?,?,?)"
                    Try
                        cmd = New OleDbCommand(MySql, Conexao)
                        cmd.Parameters.AddWithValue("?", CodFor.Text)
                        cmd.Parameters.AddWithValue("?", Trim(ws_codigo))
                        cmd.Parameters.AddWithValue("?", DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString.Trim)
                        ' Pacote is stored as "1" for every record created here.
                        cmd.Parameters.AddWithValue("?", "1")
                        If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
                        cmd.ExecuteNonQuery()
                        ' The connection is closed here and again at the end of the row. The next
                        ' row's insert opens a fresh one.
                        Conexao.Close()
                        MeuLog.log(String.Format(Now & " - Codigo original incluido no Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")
                    Catch ex As Exception
                        MsgBox("Erro ao inserir cod original do produto: " & ws_codigo & " - " & Trim(DataGridView1.Rows(row.Index).Cells("codOrigFor").Value.ToString()) & " : " & Err.Description)
                        MeuLog.log(String.Format(Now & " - Erro ao inserir cod original do Produto       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Erro Criando Produto. " & Trim(ws_codigo) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")
                    End Try
                End If
                ' Closing the connection at the end of each row means the next row starts with a
                ' closed connection.
                Conexao.Close()

            End If

        Next

        MsgBox("Operação Concluída, Verificar Configuração de Impostos no Cadastro de Produtos (CSOSN/CST).", MsgBoxStyle.Information, "Garmevio")
        ' The items are reloaded for this invoice and supplier, so the grid shows the newly
        ' assigned codes.
        MostrarItens(NotaFiscal.Text, CodFor.Text)
        Me.Cursor = Cursors.Default
    End Sub

End Class
