''' <summary>
''' Edits one item line of an incoming invoice. Entering a product code looks up the product and
''' fills in its stock, tax and price fields. Enter-key handlers in the numeric boxes compute the
''' total, ICMS and IPI values. Button3 writes the line to itens_in: it first checks whether a
''' matching row exists, then builds an UPDATE or an INSERT whose number formatting depends on
''' TipoBcoDados, runs it through AtualizarItens, and on success reloads the NotaFiscalEntrada grid
''' and resets the fields through Limpar. MySql, cmd, Conexao and ws_erro are shared variables, so
''' each statement is built and run before the next one overwrites them.
''' </summary>
Public Class ItensNota
    ''' <summary>
    ''' oCodOriginalFor is the service and CodOriginalFor the record for a supplier's own code of a
    ''' product. Button3 reads or creates that record, and Codpro_KeyPress reads it to take the pack
    ''' size stored with it.
    ''' </summary>
    Dim oCodOriginalFor As New BLL.CodOriginalFor
    Dim CodOriginalFor As New Model.CodOriginalFor
    ''' <summary>
    ''' produtos is filled only by VerificarProduto when the form loads. LerProduto, below, is
    ''' filled by Codpro_KeyPress and by Button3, so each entry point keeps its own product record.
    ''' </summary>
    Dim produtos As New Model.Produtos
    ''' <summary>
    ''' Line number given to a new itens_in row when NotaFiscalEntrada/atualizarlancamento is "S".
    ''' As a field it keeps its last value from one save to the next.
    ''' </summary>
    Dim lançamento As Double
    ''' <summary>
    ''' Product service used for lookups both by product code and by barcode.
    ''' </summary>
    Dim OProdutos As New BLL.Produtos
    Dim LerProduto As New Model.Produtos

    ''' <summary>
    ''' Doubles every single quote so a value stays inside the '...' literal of the concatenated
    ''' SQL: CX 1'2 becomes CX 1''2. Nothing else in the value is changed, so number formatting is
    ''' handled separately by each caller.
    ''' </summary>
    Private Function SqlTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function

    ''' <summary>
    ''' Resets the item fields through Limpar, the same reset that F4 triggers, and then closes the
    ''' form.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Limpar.PerformClick()
        Close()

    End Sub

    ''' <summary>
    ''' Saves the current item and does nothing when the product code is blank. It confirms the
    ''' product exists, fills empty boxes with defaults, optionally converts packs to units,
    ''' optionally records the supplier's code, then updates or inserts the itens_in row and
    ''' repositions the invoice grid. Unless CheckAbrirItens is ticked the form closes afterwards,
    ''' so ticking it allows several items in a row. It is also reached through F3, and through
    ''' Enter in Quantidade when Produtos/AtualizarLojas is "S".
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If Trim(Codpro.Text) <> "" Then
            ' The existence check uses the product code only, never the barcode. Codpro must
            ' therefore already hold the code that Codpro_KeyPress writes back after a barcode
            ' lookup.
            LerProduto = OProdutos.ConsultarProdutoPorCódigo(Codpro.Text)

            If LerProduto Is Nothing Then
                MsgBox("Produto Não Localizado. ", MsgBoxStyle.Information)
                Codpro.Focus()
                Exit Sub
            End If
            If Trim(Codpro.Text) = "" Then
                MsgBox("Favor Prencher Código do Produto.", MsgBoxStyle.Critical)
                Codpro.Focus()
                Exit Sub
            End If
            If Trim(Descrição.Text) = "" Then
                MsgBox("Favor Prencher a descrição do Produto.", MsgBoxStyle.Critical)
                Descrição.Focus()
                Exit Sub
            End If
            ' Empty numeric boxes get 0 so the later CDbl calls and the SQL values never see an
            ' empty string. A missing unit becomes "UN", which is the value the row is stored
            ' with.
            If Quantidade.Text.Trim = "" Then
                Quantidade.Text = 0
            End If
            ' The trimmed text is compared with 0 as a number, so "0", and "0,00" in a
            ' comma-decimal culture, both stop the save and return focus to Quantidade.
            If Trim(Quantidade.Text) = 0 Then
                MsgBox("Favor Prencher Quantidade De Entrada.", MsgBoxStyle.Critical)
                Quantidade.Focus()
                Exit Sub
            End If
            If Trim(Unitário.Text) = "" Then
                Unitário.Text = 0
            End If
            ' Any substitution rate that Val reads as zero, blank included, is written as the
            ' plain text 0.
            If Val(PercIcmsSubst.Text) = 0 Then
                PercIcmsSubst.Text = 0
            End If
            If Trim(PercIcms.Text) = "" Then
                PercIcms.Text = 0
            End If
            If Trim(PercIPI.Text) = "" Then
                PercIPI.Text = 0
            End If
            If Trim(ValorIpi.Text) = "" Then
                ValorIpi.Text = 0
            End If
            If Trim(ValIcms.Text) = "" Then
                ValIcms.Text = 0
            End If
            If Trim(ValorAvista.Text) = "" Then
                ValorAvista.Text = 0
            End If
            If Trim(ValorTabela.Text) = "" Then
                ValorTabela.Text = 0
            End If
            If Trim(ValorPromoção.Text) = "" Then
                ValorPromoção.Text = 0
            End If
            If Trim(AtacadoValor.Text) = "" Then
                AtacadoValor.Text = 0
            End If
            If Trim(AtacadoQte.Text) = "" Then
                AtacadoQte.Text = 0
            End If
            If Trim(BaseIcmsSubst.Text) = "" Then
                BaseIcmsSubst.Text = 0
            End If
            If Trim(SitTribEntrada.Text) = "" Then
                SitTribEntrada.Text = ""
            End If
            If Trim(CfopEntrada.Text) = "" Then
                CfopEntrada.Text = 0
            End If
            If Trim(BaseIcms.Text) = "" Then
                BaseIcms.Text = 0
            End If
            If Trim(BaseIcmsSubst.Text) = "" Then
                BaseIcmsSubst.Text = 0
            End If
            If Trim(Encargos.Text) = "" Then
                Encargos.Text = 0
            End If
            If Trim(ValorIcmsSubst.Text) = "" Then
                ValorIcmsSubst.Text = 0
            End If
            If Trim(TxtUnidade.Text) = "" Then
                TxtUnidade.Text = "UN"
            End If
            If Trim(TotalItem.Text) = "" Then
                TotalItem.Text = 0
            End If
            If Trim(TxtDesconto.Text) = "" Then
                TxtDesconto.Text = 0
            End If
            ' TxtPacote holds the pack size set by Codpro_KeyPress. When it is above 1 and the
            ' user answers Yes, the quantity becomes units and the unit price is recomputed from
            ' the item total. For example, 2 packs of 12 with a total of 240,00 give Quantidade 24
            ' and Unitário 10. The box is emptied after the save, so the question is not asked
            ' again for the next product.
            If Not (IsDBNull(TxtPacote.Text) Or Trim(TxtPacote.Text) = "") Then
                If CDbl(TxtPacote.Text) > 1 Then
                    If MsgBox("Este Produto Possui Pacotes, Deseja ReCalcular ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Quantidade.Text = CDbl(Trim(Quantidade.Text)) * CDbl(TxtPacote.Text)
                        Unitário.Text = CDbl(TotalItem.Text) / CDbl(Quantidade.Text)
                    End If
                End If
            End If


            ' adiciona o código original do fornecedor
            If Fu_le_Meuini("Entradas", "LembrarCodigo", 3).Trim.ToUpper <> "N" Then
                ' Unless Entradas/LembrarCodigo is "N", the supplier's code for this product is
                ' looked up by codfor and the product code. When no record exists, one is created
                ' from TxtCodOrigFor and the current pack size. Codpro_KeyPress can later read
                ' that pack size back when NotaFiscal/CodigoOriginalPacotes is "S".
                CodOriginalFor = oCodOriginalFor.ConsultarCodOriginalFornecedor(codfor.Text, Trim(Codpro.Text))
                If CodOriginalFor Is Nothing Then
                    CodOriginalFor = oCodOriginalFor.inserirCodOriginalFornecedor(codfor.Text, Trim(Codpro.Text), Trim(TxtCodOrigFor.Text), TxtPacote.Text)
                    ' tem problema
                    If Not CodOriginalFor Is Nothing Then
                        MsgBox("Erro Durante Inclusão do código original do fornecedor: " & Err.Description, MsgBoxStyle.OkOnly)
                    End If
                End If
            End If

            ' Chooses how an existing row is found. With ws_Vazio equal to "Vazio" the row is
            ' matched by its line number ws_lançto, so the edited line is found even when its
            ' product code has been changed. Otherwise it is matched by product code within this
            ' supplier and invoice. Val reduces the supplier code to a bare number, so a
            ' non-numeric code becomes 0.
            If ws_Vazio = "Vazio" Then
                MySql = " select * from itens_in where codfor = " & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and nfiscal='" & SqlTexto(Trim(NotaFiscalEntrada.NotaFiscal.Text)) & "' and lançamento=" & Val(Trim(ws_lançto))
            Else
                MySql = " select * from itens_in where codfor = " & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and nfiscal='" & SqlTexto(Trim(NotaFiscalEntrada.NotaFiscal.Text)) & "' and coditem='" & SqlTexto(Trim(Codpro.Text)) & "'"
            End If

            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            ' The connection is opened only when it is closed, because opening an already open
            ' OleDbConnection throws.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Try
                ' CommandBehavior.CloseConnection makes closing the reader close Conexao as well.
                ' That is why only the result of Read is kept, and why the connection is reopened
                ' at the next step before the UPDATE or INSERT runs on it. Without the reopen,
                ' those statements would run against a closed connection and fail.
                MyDRItens = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim achouItem As Boolean = MyDRItens.Read()
                MyDRItens.Close()
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                ' A matching row leads to an update and no row leads to an insert. Both values of
                ' the AgruparItens setting build the same SET list and WHERE clause below, so a
                ' change to one branch has to be copied to the other.
                If achouItem Then
                    ' update
                    If Fu_le_Meuini("notafiscalentrada", "AgruparItens", 3).Trim.ToUpper = "N" Then
                        ' nunca vai agrupar e caso o produto esteja repetido deve atualizar apenar o registro com o mesmo lançamento
                        ' no cod - fornecedor - Nota.


                        If TipoBcoDados = "SQL" Then
                            ' With TipoBcoDados "SQL", money values lose their thousands dots and
                            ' the decimal comma becomes a dot, so 1.234,56 becomes 1234.56. The
                            ' quantity goes through CDbl first, so its text is the Double
                            ' formatted in the current culture, with the comma then swapped: 2,5
                            ' becomes 2.5. Percentages, frete and desconto only have the comma
                            ' swapped. Every value is written inside quotes.
                            MySql = " update itens_in set qte='" & Replace(CDbl(Trim(Quantidade.Text)), ",", ".") & "', unitário='" & SqlTexto(Unitário.Text.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",pericm='" & SqlTexto(Replace(Trim(PercIcms.Text), ",", ".")) & "',peripi='" & SqlTexto(Replace(Trim(PercIPI.Text), ",", ".")) & "',valipi='" & SqlTexto(Trim(ValorIpi.Text).Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",valicms='" & SqlTexto(Trim(ValIcms.Text).Replace(".", "").Replace(",", ".")) & "',avista='" & SqlTexto(Trim(ValorAvista.Text).Replace(".", "").Replace(",", ".")) & "',tabela='" & SqlTexto(Trim(ValorTabela.Text).Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",Promoção='" & SqlTexto(Trim(ValorPromoção.Text).Replace(".", "").Replace(",", ".")) & "',AtacadoQte='" & SqlTexto(Mid(AtacadoQte.Text, 1, 5)) & "',atacadoValor='" & SqlTexto(Trim(AtacadoValor.Text).Replace(".", "").Replace(",", ".")) & "'"

                            MySql = MySql & ",valoricmssubst='" & SqlTexto(Trim(ValorIcmsSubst.Text).ToString.Replace(".", "").Replace(",", ".")) & "',totitem='" & SqlTexto(TotalItem.Text.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",sittributaria2='" & SqlTexto(Trim(SitTribEntrada.Text)) & "'"
                            MySql = MySql & ",cfop='" & SqlTexto(Trim(CfopEntrada.Text)) & "',baseicms='" & SqlTexto((BaseIcms.Text).ToString.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",baseIcmsSubst='" & SqlTexto(Trim(BaseIcmsSubst.Text).ToString.Replace(".", "").Replace(",", ".")) & "' "
                            ' classificação is written with a trailing space, and flag is set back
                            ' to '0' on every save. AtacadoQte is cut to its first five characters
                            ' by Mid, as in the insert.
                            MySql = MySql & ",classificação='" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ',flag='0' "
                            MySql = MySql & ",un='" & SqlTexto(Trim(TxtUnidade.Text)) & "' "
                            MySql = MySql & ",PercIcmsST='" & SqlTexto(Replace(Trim(PercIcmsSubst.Text), ",", ".")) & "' "
                            MySql = MySql & ",frete='" & SqlTexto(Replace(Trim(Encargos.Text), ",", ".")) & "' "
                            MySql = MySql & ",desconto='" & SqlTexto(Replace(Trim(TxtDesconto.Text), ",", ".")) & "' "
                        Else
                            ' The other database type receives the box texts as typed, apart from
                            ' quote doubling. Only qte passes through CDbl, which also rejects a
                            ' non-numeric quantity before anything is written.
                            MySql = " update itens_in set qte='" & CDbl(Trim(Quantidade.Text)) & "', unitário='" & SqlTexto(Trim(Unitário.Text)) & "'"
                            MySql = MySql & ",pericm='" & SqlTexto(Trim(PercIcms.Text)) & "',peripi='" & SqlTexto(Trim(PercIPI.Text)) & "',valipi='" & SqlTexto(Trim(ValorIpi.Text)) & "'"
                            MySql = MySql & ",valicms='" & SqlTexto(Trim(ValIcms.Text)) & "',avista='" & SqlTexto(Trim(ValorAvista.Text)) & "',tabela='" & SqlTexto(Trim(ValorTabela.Text)) & "'"
                            MySql = MySql & ",Promoção='" & SqlTexto(Trim(ValorPromoção.Text)) & "',AtacadoQte='" & SqlTexto(Mid(Trim(AtacadoQte.Text), 1, 5)) & "',atacadoValor='" & SqlTexto(Trim(AtacadoValor.Text)) & "'"

                            MySql = MySql & ",valoricmssubst='" & SqlTexto(Trim(ValorIcmsSubst.Text)) & "',totitem='" & SqlTexto(Trim(TotalItem.Text)) & "'"
                            MySql = MySql & ",sittributaria2='" & SqlTexto(Trim(SitTribEntrada.Text)) & "'"
                            MySql = MySql & ",cfop='" & SqlTexto(Trim(CfopEntrada.Text)) & "',baseicms='" & SqlTexto(Trim(BaseIcms.Text)) & "'"
                            MySql = MySql & ",baseIcmsSubst='" & SqlTexto(Trim(BaseIcmsSubst.Text)) & "' "
                            MySql = MySql & ",classificação='" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ',flag='0' "
                            MySql = MySql & ",un='" & SqlTexto(Trim(TxtUnidade.Text)) & "' "
                            MySql = MySql & ",PercIcmsST='" & SqlTexto(Trim(PercIcmsSubst.Text)) & "' "
                            MySql = MySql & ",frete='" & SqlTexto(Encargos.Text) & "' "
                            MySql = MySql & ",desconto='" & SqlTexto(TxtDesconto.Text) & "' "
                        End If

                        ' In line-number mode the SET list also rewrites coditem, so an edited
                        ' line can be moved to another product, and the WHERE matches on nfiscal,
                        ' codfor and lançamento. In the other mode the product code is part of the
                        ' WHERE and is left unchanged.
                        If ws_Vazio = "Vazio" Then
                            MySql = MySql & ",coditem='" & SqlTexto(Trim(Codpro.Text)) & "' "
                            MySql = MySql & " where nfiscal='" & SqlTexto(NotaFiscalEntrada.NotaFiscal.Text) & "' and codfor=" & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and lançamento=" & Val(Trim(ws_lançto))
                        Else
                            MySql = MySql & " where nfiscal='" & SqlTexto(NotaFiscalEntrada.NotaFiscal.Text) & "' and codfor=" & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and coditem='" & SqlTexto(Trim(Codpro.Text)) & "'"
                        End If
                        ' ws_erro is reset first because AtualizarItens only ever sets it to 1. On
                        ' success, the parent grid is reloaded for this invoice and supplier and
                        ' the fields are cleared for the next item. On failure the method returns
                        ' with the typed values intact and skips the grid repositioning and the
                        ' closing below.
                        ws_erro = 0
                        Call AtualizarItens(MySql)
                        If ws_erro = 0 Then
                            Call NotaFiscalEntrada.MostrarItens(NotaFiscalEntrada.NotaFiscal.Text, NotaFiscalEntrada.CodFor.Text)
                            Call Limpar.PerformClick()
                            Codpro.Focus()
                        Else
                            Exit Sub
                        End If

                    Else
                        If TipoBcoDados = "SQL" Then
                            MySql = " update itens_in set qte='" & Replace(CDbl(Trim(Quantidade.Text)), ",", ".") & "', unitário='" & SqlTexto(Unitário.Text.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",pericm='" & SqlTexto(Replace(Trim(PercIcms.Text), ",", ".")) & "',peripi='" & SqlTexto(Replace(Trim(PercIPI.Text), ",", ".")) & "',valipi='" & SqlTexto(Trim(ValorIpi.Text).Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",valicms='" & SqlTexto(Trim(ValIcms.Text).Replace(".", "").Replace(",", ".")) & "',avista='" & SqlTexto(Trim(ValorAvista.Text).Replace(".", "").Replace(",", ".")) & "',tabela='" & SqlTexto(Trim(ValorTabela.Text).Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",Promoção='" & SqlTexto(Trim(ValorPromoção.Text).Replace(".", "").Replace(",", ".")) & "',AtacadoQte='" & SqlTexto(Mid(AtacadoQte.Text, 1, 5)) & "',atacadoValor='" & SqlTexto(Trim(AtacadoValor.Text).Replace(".", "").Replace(",", ".")) & "'"

                            MySql = MySql & ",valoricmssubst='" & SqlTexto(Trim(ValorIcmsSubst.Text).ToString.Replace(".", "").Replace(",", ".")) & "',totitem='" & SqlTexto(TotalItem.Text.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",sittributaria2='" & SqlTexto(Trim(SitTribEntrada.Text)) & "'"
                            MySql = MySql & ",cfop='" & SqlTexto(Trim(CfopEntrada.Text)) & "',baseicms='" & SqlTexto((BaseIcms.Text).ToString.Replace(".", "").Replace(",", ".")) & "'"
                            MySql = MySql & ",baseIcmsSubst='" & SqlTexto(Trim(BaseIcmsSubst.Text).ToString.Replace(".", "").Replace(",", ".")) & "' "
                            MySql = MySql & ",classificação='" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ',flag='0' "
                            MySql = MySql & ",un='" & SqlTexto(Trim(TxtUnidade.Text)) & "' "
                            MySql = MySql & ",PercIcmsST='" & SqlTexto(Replace(Trim(PercIcmsSubst.Text), ",", ".")) & "' "
                            MySql = MySql & ",frete='" & SqlTexto(Replace(Trim(Encargos.Text), ",", ".")) & "' "
                            MySql = MySql & ",desconto='" & SqlTexto(Replace(Trim(TxtDesconto.Text), ",", ".")) & "' "
                        Else
                            MySql = " update itens_in set qte='" & CDbl(Trim(Quantidade.Text)) & "', unitário='" & SqlTexto(Trim(Unitário.Text)) & "'"
                            MySql = MySql & ",pericm='" & SqlTexto(Trim(PercIcms.Text)) & "',peripi='" & SqlTexto(Trim(PercIPI.Text)) & "',valipi='" & SqlTexto(Trim(ValorIpi.Text)) & "'"
                            MySql = MySql & ",valicms='" & SqlTexto(Trim(ValIcms.Text)) & "',avista='" & SqlTexto(Trim(ValorAvista.Text)) & "',tabela='" & SqlTexto(Trim(ValorTabela.Text)) & "'"
                            MySql = MySql & ",Promoção='" & SqlTexto(Trim(ValorPromoção.Text)) & "',AtacadoQte='" & SqlTexto(Mid(Trim(AtacadoQte.Text), 1, 5)) & "',atacadoValor='" & SqlTexto(Trim(AtacadoValor.Text)) & "'"

                            MySql = MySql & ",valoricmssubst='" & SqlTexto(Trim(ValorIcmsSubst.Text)) & "',totitem='" & SqlTexto(Trim(TotalItem.Text)) & "'"
                            MySql = MySql & ",sittributaria2='" & SqlTexto(Trim(SitTribEntrada.Text)) & "'"
                            MySql = MySql & ",cfop='" & SqlTexto(Trim(CfopEntrada.Text)) & "',baseicms='" & SqlTexto(Trim(BaseIcms.Text)) & "'"
                            MySql = MySql & ",baseIcmsSubst='" & SqlTexto(Trim(BaseIcmsSubst.Text)) & "' "
                            MySql = MySql & ",classificação='" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ',flag='0' "
                            MySql = MySql & ",un='" & SqlTexto(Trim(TxtUnidade.Text)) & "' "
                            MySql = MySql & ",PercIcmsST='" & SqlTexto(Trim(PercIcmsSubst.Text)) & "' "
                            MySql = MySql & ",frete='" & SqlTexto(Encargos.Text) & "' "
                            MySql = MySql & ",desconto='" & SqlTexto(TxtDesconto.Text) & "' "
                        End If

                        If ws_Vazio = "Vazio" Then
                            MySql = MySql & ",coditem='" & SqlTexto(Trim(Codpro.Text)) & "' "
                            MySql = MySql & " where nfiscal='" & SqlTexto(NotaFiscalEntrada.NotaFiscal.Text) & "' and codfor=" & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and lançamento=" & Val(Trim(ws_lançto))
                        Else
                            MySql = MySql & " where nfiscal='" & SqlTexto(NotaFiscalEntrada.NotaFiscal.Text) & "' and codfor=" & Val(Trim(NotaFiscalEntrada.CodFor.Text)) & " and coditem='" & SqlTexto(Trim(Codpro.Text)) & "'"
                        End If
                        ws_erro = 0
                        Call AtualizarItens(MySql)
                        If ws_erro = 0 Then
                            Call NotaFiscalEntrada.MostrarItens(NotaFiscalEntrada.NotaFiscal.Text, NotaFiscalEntrada.CodFor.Text)
                            Call Limpar.PerformClick()
                            Codpro.Focus()
                        Else
                            Exit Sub
                        End If

                    End If
                Else
                    ' inserir
                    If Conexao.State = ConnectionState.Closed Then
                        Conexao.Open()
                    End If
                    ' When NotaFiscalEntrada/atualizarlancamento is "S", the new line number is
                    ' one more than the highest lançamento in the whole itens_in table, not only
                    ' in this invoice. When Read returns no row it is 1. A failure in this read is
                    ' caught without a message and leaves lançamento at its previous value, while
                    ' Finally closes the reader either way.
                    If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
                        Sql = "Select max(lançamento) as lançamento from itens_in "
                        Try
                            cmd = New OleDb.OleDbCommand(Sql, Conexao)
                            MyDR = cmd.ExecuteReader()
                            If MyDR.Read() Then
                                lançamento = (MyDR.Item("lançamento") + 1)
                            Else
                                lançamento = 1
                            End If
                        Catch ex As Exception
                        Finally
                            If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then MyDR.Close()
                        End Try
                    End If

                    If TipoBcoDados = "SQL" Then
                        MySql = " insert into itens_in (codfor,Nfiscal,coditem,referência,descrição,qte,unitário,classificação,pericm,peripi,valipi,"
                        MySql = MySql & "ValIcms,dataentrada,flag,AVista,Tabela,Promoção,atacadoQte,atacadoValor,Sittributaria2,ValorIcmsSubst,SitTributária,"
                        MySql = MySql & "cfop,BaseIcms,BaseIcmsSubst,totitem,frete,UN,desconto,percicmsst"

                        ' The column list gains lançamento only under the same setting that
                        ' decides the ending of the VALUES list below. Both checks must read the
                        ' same setting, or the column and value counts would differ.
                        If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
                            MySql = MySql & ",lançamento)"
                        Else
                            MySql = MySql & ")"
                        End If

                        ' Values follow the column order. referência gets a single space,
                        ' descrição and classificação a trailing space, dataentrada today's date,
                        ' and flag '0'. Sittributaria2 takes the entry tax situation typed on this
                        ' form, while SitTributária takes the product's own from SitTribPro. Val
                        ' reduces the supplier code to a number.
                        MySql = MySql & " values(" & CStr(Val(NotaFiscalEntrada.CodFor.Text)) & ",'" & SqlTexto(Trim(NotaFiscalEntrada.NotaFiscal.Text)) & "','"
                        ' Like the update, this insert drops thousands dots from the money values.
                        ' qte, the percentages and frete only swap the comma, so they must
                        ' arrive without grouping dots: "1234,5" becomes "1234.5".
                        MySql = MySql & SqlTexto(Trim(Codpro.Text)) & "',' ','" & SqlTexto(Trim(Descrição.Text)) & " ','" & SqlTexto((Trim(Quantidade.Text)).Replace(",", ".")) & "','"
                        MySql = MySql & SqlTexto((Trim(Unitário.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ','" & SqlTexto((Trim(PercIcms.Text)).Replace(",", ".")) & "','" & SqlTexto((Trim(PercIPI.Text)).Replace(",", ".")) & "','"
                        MySql = MySql & SqlTexto((Trim(ValorIpi.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto((Trim(ValIcms.Text)).Replace(".", "").Replace(",", ".")) & "',"
                        ' ConverteDataSQL receives today's short date text, and its result is
                        ' written as a quoted literal.
                        MySql = MySql & "'" & ConverteDataSQL(Today.ToShortDateString) & "',"
                        MySql = MySql & "'0','" & SqlTexto((Trim(ValorAvista.Text)).Replace(".", "").Replace(",", ".")) & "','"
                        MySql = MySql & SqlTexto((Trim(ValorTabela.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto((Trim(ValorPromoção.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto(Mid(Trim(AtacadoQte.Text), 1, 5)) & "','" & SqlTexto((Trim(AtacadoValor.Text)).Replace(".", "").Replace(",", ".")) & "','"
                        MySql = MySql & SqlTexto(Trim(SitTribEntrada.Text)) & "','" & SqlTexto(Trim(ValorIcmsSubst.Text).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto(Trim(SitTribPro.Text)) & "','" & SqlTexto(Trim(CfopEntrada.Text)) & "','"
                        MySql = MySql & SqlTexto((Trim(BaseIcms.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto((Trim(BaseIcmsSubst.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto((Trim(TotalItem.Text)).Replace(".", "").Replace(",", ".")) & "','" & SqlTexto((Trim(Encargos.Text)).Replace(",", ".")) & "','"
                        ' The last value is left with its quote open, so one of the two endings
                        ' below can close it and, when numbering is on, append lançamento
                        ' unquoted.
                        MySql = MySql & SqlTexto(TxtUnidade.Text) & "','" & SqlTexto(TxtDesconto.Text.Replace(",", ".")) & "','" & SqlTexto(PercIcmsSubst.Text.Replace(",", "."))

                        If Fu_le_Meuini("NotaFiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
                            MySql = MySql & "'," & CStr(lançamento) & ")"
                        Else
                            MySql = MySql & "')"
                        End If
                    Else
                        ' This insert never writes lançamento, whatever the setting. The number
                        ' computed above is used only when TipoBcoDados is "SQL".
                        MySql = " insert into itens_in (codfor,Nfiscal,coditem,referência,descrição,qte,unitário,classificação,pericm,peripi,valipi,"
                        MySql = MySql & "ValIcms,dataentrada,flag,AVista,Tabela,Promoção,atacadoQte,atacadoValor,Sittributaria2,ValorIcmsSubst,SitTributária,"
                        MySql = MySql & "cfop,BaseIcms,BaseIcmsSubst,totitem,frete,UN,desconto,percicmsst) values(" & CStr(Val(NotaFiscalEntrada.CodFor.Text)) & ",'" & SqlTexto(Trim(NotaFiscalEntrada.NotaFiscal.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(Codpro.Text)) & "',' ','" & SqlTexto(Trim(Descrição.Text)) & " ','" & SqlTexto(Trim(Quantidade.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(Unitário.Text)) & "','" & SqlTexto(Trim(ClassFiscalPro.Text)) & " ','" & SqlTexto(Trim(PercIcms.Text)) & "','" & SqlTexto(Trim(PercIPI.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(ValorIpi.Text)) & "','" & SqlTexto(Trim(ValIcms.Text)) & "',"
                        ' The Access date literal is Today in month/day/year form between # signs.
                        ' SQL Server goes through ConverteDataSQL instead.
                        MySql = MySql & "#" & Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,"
                        MySql = MySql & "'0','" & SqlTexto(Trim(ValorAvista.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(ValorTabela.Text)) & "','" & SqlTexto(Trim(ValorPromoção.Text)) & "','" & SqlTexto(Mid(Trim(AtacadoQte.Text), 1, 5)) & "','" & SqlTexto(Trim(AtacadoValor.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(SitTribEntrada.Text)) & "','" & SqlTexto(Trim(ValorIcmsSubst.Text)) & "','" & SqlTexto(Trim(SitTribPro.Text)) & "','" & SqlTexto(Trim(CfopEntrada.Text)) & "','"
                        MySql = MySql & SqlTexto(Trim(BaseIcms.Text)) & "','" & SqlTexto(Trim(BaseIcmsSubst.Text)) & "','" & SqlTexto(Trim(TotalItem.Text)) & "','" & SqlTexto(Trim(Encargos.Text)) & "','"
                        ' On this path only desconto has its comma swapped for a dot; every other
                        ' value is sent as typed.
                        MySql = MySql & SqlTexto(TxtUnidade.Text) & "','" & SqlTexto(TxtDesconto.Text.Replace(",", ".")) & "','" & SqlTexto(PercIcmsSubst.Text) & "')"
                    End If

                    ' Same error handling as the update: a failure in AtualizarItens leaves
                    ' ws_erro at 1, and the method returns before the grid is moved or the form
                    ' closed.
                    ws_erro = 0
                    Call AtualizarItens(MySql)
                    If ws_erro = 0 Then
                        Call NotaFiscalEntrada.MostrarItens(NotaFiscalEntrada.NotaFiscal.Text, NotaFiscalEntrada.CodFor.Text)
                        Call Limpar.PerformClick()
                        Codpro.Focus()
                    Else
                        Exit Sub
                    End If
                End If
            Catch ex As Exception
                ' Any exception from the existence check or from building the statements ends
                ' here. It is shown, then logged together with the last MySql text, and execution
                ' continues to the grid positioning and the optional close below.
                MsgBox("Erro Durante Leitura da Tabela Itens_in. " & Err.Description, MsgBoxStyle.Critical)
                MeuLog.log(String.Format("{0}", Now & " - Erro Durante Leitura da Tabela Itens_in  " & Trim(Notafiscal.Text) & " - " & MySql), App_Path() & "LOGWALLEG.dat")
            End Try
            ' Moves the invoice grid's current cell back near the item being worked on. When
            ' ws_ItemAtual is larger than the row count the last row is chosen, and 0 selects the
            ' first row. Any other value selects row ws_ItemAtual - 1, so ws_ItemAtual 3 selects
            ' the third row.
            If NotaFiscalEntrada.DataGridView1.RowCount < ws_ItemAtual Then
                NotaFiscalEntrada.DataGridView1.CurrentCell = NotaFiscalEntrada.DataGridView1.Rows(NotaFiscalEntrada.DataGridView1.RowCount - 1).Cells(0)
            Else
                If ws_ItemAtual = 0 Then
                    NotaFiscalEntrada.DataGridView1.CurrentCell = NotaFiscalEntrada.DataGridView1.Rows(ws_ItemAtual).Cells(0)
                Else
                    If ws_ItemAtual - 1 < 1 Then
                        NotaFiscalEntrada.DataGridView1.CurrentCell = NotaFiscalEntrada.DataGridView1.Rows(ws_ItemAtual - 1).Cells(0)
                    Else
                        NotaFiscalEntrada.DataGridView1.CurrentCell = NotaFiscalEntrada.DataGridView1.Rows(ws_ItemAtual - 1).Cells(0)
                    End If
                End If
            End If
            ' Empties the pack size so the next product starts without one until Codpro_KeyPress
            ' fills it again.
            TxtPacote.Text = ""

            If CheckAbrirItens.Checked = False Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs one statement on the shared Conexao, which must already be open; Button3 reopens it
    ''' after the existence reader closed it. On any error it shows a message, appends a line to the
    ''' log file under App_Path() and sets ws_erro to 1. It never sets ws_erro to 0, so callers do
    ''' that first. The logged text is the shared MySql, which here is the same string passed in as
    ''' sql.
    ''' </summary>
    Private Sub AtualizarItens(ByVal sql As String)
        cmd = New OleDb.OleDbCommand(sql, Conexao)
        Try
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro Durante Atualização do Item. " & Err.Description, MsgBoxStyle.Critical)
            MeuLog.log(String.Format("{0}", Now & " - Erro Durante Leitura da Tabela Itens_in  " & Trim(Notafiscal.Text) & " - " & MySql), App_Path() & "LOGWALLEG.dat")
            ws_erro = 1
        End Try

    End Sub

    ''' <summary>
    ''' Shows the product search as a modal dialog, returns focus to Codpro afterwards and then
    ''' calls Close on the dialog. F2 reaches this handler through ItensNota_KeyDown.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        procuraprodutos.ShowDialog()
        Codpro.Focus()
        procuraprodutos.Close()
    End Sub

    ''' <summary>
    ''' Enter acts like Tab, and setting Handled stops the Enter character from reaching the box.
    ''' The other KeyPress handlers that only send Tab follow the same pattern.
    ''' </summary>
    Private Sub AtacadoValor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtacadoValor.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub TextBox6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtacadoValor.TextChanged

    End Sub

    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label25.Click

    End Sub

    ''' <summary>
    ''' Enter in the product box loads the product. A code shorter than six characters is padded to
    ''' five digits, so 123 becomes 00123, and is looked up as a product code. Six or more
    ''' characters are treated as a barcode. The found product's code then replaces the box text, so
    ''' a scanned barcode ends up as the code Button3 checks. Blank input returns without marking
    ''' the key as handled.
    ''' </summary>
    Private Sub Codpro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Codpro.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(Codpro.Text) = "" Then
                Exit Sub
            End If
            If Codpro.TextLength < 6 Then
                ws_CodPro = (Codpro.Text)
                Codpro.Text = ws_CodPro.ToString("00000")
            End If
            e.Handled = True
            ws_erro = 0

            If Codpro.TextLength < 6 Then
                LerProduto = OProdutos.ConsultarProdutoPorCódigo(Codpro.Text)
            Else
                LerProduto = OProdutos.ConsultarProdutoPorcodBarras(Codpro.Text)
            End If

            If LerProduto Is Nothing Then
                MsgBox("Produto Não Localizado. ", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Stock is the opening balance plus entries minus exits, shown with no decimals: 10 +
            ' 5 - 3 gives 12. When the product's NCM is blank, ClassFiscalPro falls back to
            ' ws_NCM.
            Codpro.Text = LerProduto.estoque_codigo
            Descrição.Text = LerProduto.estoque_descrição
            Estoque.Text = FormatNumber((LerProduto.Estoque_Anterior + LerProduto.entradas) - LerProduto.Saídas, 0)
            SitTribPro.Text = LerProduto.SubstTributária
            SitTribPro.Text = LerProduto.SitTributária
            If Trim(LerProduto.NCM) = "" Then
                ClassFiscalPro.Text = ws_NCM
            Else
                ClassFiscalPro.Text = LerProduto.NCM
            End If
            ' With TipoBcoDados "SQL", prices are formatted to two decimals and the wholesale
            ' value also loses its grouping dots. Otherwise the stored values are shown
            ' unformatted. In both cases AtacadoQte comes from estoque_ultqte and the pack size
            ' from the product.
            If TipoBcoDados = "SQL" Then
                AliqIcmsPro.Text = FormatNumber(LerProduto.estoque_icms, 2)
                AtacadoQte.Text = LerProduto.estoque_ultqte
                AtacadoValor.Text = FormatNumber(LerProduto.estoque_desconto, 2).Replace(".", "")
                ValorAvista.Text = FormatNumber(LerProduto.estoque_avista, 2)
                ValorTabela.Text = FormatNumber(LerProduto.estoque_tabela, 2)
                ValorPromoção.Text = FormatNumber(LerProduto.estoque_promocao, 2)
                CustoAtual.Text = FormatNumber(LerProduto.estoque_custoMédio, 2)
                TxtUnidade.Text = LerProduto.estoque_unidade
                TxtPacote.Text = LerProduto.pacote
            Else
                AliqIcmsPro.Text = FormatNumber(LerProduto.estoque_icms, 2)
                AtacadoQte.Text = LerProduto.estoque_ultqte
                AtacadoValor.Text = (LerProduto.estoque_desconto)
                ValorAvista.Text = (LerProduto.estoque_avista)
                ValorTabela.Text = (LerProduto.estoque_tabela)
                ValorPromoção.Text = (LerProduto.estoque_promocao)
                CustoAtual.Text = (LerProduto.estoque_custoMédio)
                TxtUnidade.Text = LerProduto.estoque_unidade
                TxtPacote.Text = LerProduto.pacote
            End If
            Quantidade.Focus()
            ' When NotaFiscal/CodigoOriginalPacotes is "S", a pack size stored with this
            ' supplier's code for the product replaces the product's own. Button3 then offers to
            ' multiply the quantity by it.
            If UCase(Trim(Fu_le_Meuini("NotaFiscal", "CodigoOriginalPacotes", 3))) = "S" Then
                CodOriginalFor = oCodOriginalFor.ConsultarCodOriginalFornecedor(NotaFiscalEntrada.CodFor.Text, Codpro.Text)
                If Not CodOriginalFor Is Nothing Then
                    TxtPacote.Text = CodOriginalFor.Pacote
                End If
            End If
        End If

    End Sub

    Private Sub Codpro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Codpro.TextChanged

    End Sub

    Private Sub Estoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Estoque.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Estoque_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Estoque.TextChanged

    End Sub

    Private Sub SitTribPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SitTribPro.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub SitTribPro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SitTribPro.TextChanged

    End Sub

    Private Sub AliqIcmsPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AliqIcmsPro.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub AliqIcmsPro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AliqIcmsPro.TextChanged

    End Sub

    Private Sub ClassFiscalPro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ClassFiscalPro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AtacadoQte_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AtacadoQte.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub AtacadoQte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AtacadoQte.TextChanged

    End Sub

    Private Sub ValorAvista_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorAvista.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ValorAvista_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValorAvista.TextChanged

    End Sub

    Private Sub ValorTabela_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorTabela.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ValorTabela_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValorTabela.TextChanged

    End Sub

    Private Sub ValorPromoção_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorPromoção.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ValorPromoção_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValorPromoção.TextChanged

    End Sub

    Private Sub CustoAtual_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CustoAtual.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CustoAtual_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustoAtual.TextChanged

    End Sub

    ''' <summary>
    ''' With Produtos/AtualizarLojas set to "S", Enter saves the item at once through Button3 and
    ''' Handled stays false. Otherwise blank boxes become 0, and when quantity and unit price are
    ''' both positive the total is their product to two decimals, so 4 times 12,50 gives 50,00.
    ''' Focus then moves to Unitário.
    ''' </summary>
    Private Sub Quantidade_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Quantidade.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
                Button3.PerformClick()
            Else
                e.Handled = True
                If Trim(Unitário.Text) = "" Then
                    Unitário.Text = 0
                End If
                If Trim(Quantidade.Text) = "" Then
                    Quantidade.Text = 0
                End If
                If CDbl(Quantidade.Text) > 0 And CDbl(Unitário.Text) > 0 Then
                    TotalItem.Text = FormatNumber(CDbl(Unitário.Text) * CDbl(Quantidade.Text), 2)
                End If
                Unitário.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the total, then the taxes from it, when quantity and unit price are both
    ''' positive. A total of 50,00 with 18 percent ICMS sets the ICMS base to 50,00 and its value to
    ''' 9,00; with 10 percent IPI the IPI value is 5,00. A zero rate leaves that tax's boxes
    ''' unchanged. Focus then moves to TotalItem.
    ''' </summary>
    Private Sub Unitário_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Unitário.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Trim(Unitário.Text) = "" Then
                Unitário.Text = 0
            End If
            If Trim(Quantidade.Text) = "" Then
                Quantidade.Text = 0
            End If
            If CDbl(Quantidade.Text) > 0 And CDbl(Unitário.Text) > 0 Then
                If PercIcms.Text = "" Then
                    PercIcms.Text = 0
                End If
                If PercIPI.Text = "" Then
                    PercIPI.Text = 0
                End If
                TotalItem.Text = FormatNumber(CDbl(Unitário.Text) * CDbl(Quantidade.Text), 2)
                If CDbl(PercIcms.Text) > 0 Then
                    BaseIcms.Text = FormatNumber(TotalItem.Text, 2)
                    ValIcms.Text = FormatNumber(CDbl(TotalItem.Text) * CDbl(PercIcms.Text) / 100, 2)
                End If
                If CDbl(PercIPI.Text) > 0 Then
                    ValorIpi.Text = FormatNumber(CDbl(TotalItem.Text) * CDbl(PercIPI.Text) / 100, 2)
                End If

            End If
            TotalItem.Focus()

        End If

    End Sub

    Private Sub TotalItem_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TotalItem.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The ICMS base is filled from the item total only while it reads as zero, so a base typed
    ''' earlier is kept.
    ''' </summary>
    Private Sub PercIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PercIcms.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Trim(PercIcms.Text) = "" Then
                PercIcms.Text = 0
            End If
            If CDbl(PercIcms.Text) > 0 Then
                If Val(BaseIcms.Text) = 0 Then
                    BaseIcms.Text = FormatNumber(TotalItem.Text, 2)
                End If
            End If

            BaseIcms.Focus()

        End If

    End Sub

    ''' <summary>
    ''' The ICMS value is base times rate over 100, to two decimals: base 200,00 at 12 percent gives
    ''' 24,00. If either the base or the rate is zero, the value is set to "0,00".
    ''' </summary>
    Private Sub BaseIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BaseIcms.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Trim(BaseIcms.Text) = "" Then
                BaseIcms.Text = 0
            End If
            If Trim(PercIcms.Text) = "" Then
                PercIcms.Text = 0
            End If
            If CDbl(BaseIcms.Text) > 0 And CDbl(PercIcms.Text) > 0 Then
                ValIcms.Text = FormatNumber(CDbl(BaseIcms.Text) * CDbl(PercIcms.Text) / 100, 2)
            Else
                ValIcms.Text = "0,00"
            End If

            ValIcms.Focus()

        End If
    End Sub

    Private Sub BaseIcms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseIcms.TextChanged

    End Sub

    Private Sub ValIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValIcms.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")

        End If

    End Sub

    Private Sub ValIcms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValIcms.TextChanged

    End Sub

    ''' <summary>
    ''' IPI is computed on the ICMS base, not on the item total: base 200,00 at 5 percent gives
    ''' 10,00. It is recalculated on every Enter, so a zero rate sets the value to 0,00.
    ''' </summary>
    Private Sub PercIPI_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PercIPI.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(BaseIcms.Text) = "" Then
                BaseIcms.Text = 0
            End If
            If Trim(PercIPI.Text) = "" Then
                PercIPI.Text = 0
            End If
            ValorIpi.Text = FormatNumber(CDbl(PercIPI.Text) * CDbl(BaseIcms.Text) / 100, 2)
            SendKeys.Send("{TAB}")

        End If

    End Sub

    Private Sub PercIPI_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PercIPI.TextChanged

    End Sub

    Private Sub ValorIpi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorIpi.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorIpi_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValorIpi.TextChanged

    End Sub

    ''' <summary>
    ''' Enter on the substitution rate copies the ICMS base, formatted to two decimals, into the
    ''' substitution base as a starting value that the next box can change.
    ''' </summary>
    Private Sub PercIcmsSubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PercIcmsSubst.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            BaseIcmsSubst.Text = FormatNumber(BaseIcms.Text, 2)
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub PercIcmsSubst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PercIcmsSubst.TextChanged

    End Sub

    ''' <summary>
    ''' With a positive substitution rate, the value is base times rate over 100 and the base is
    ''' reformatted, so base 100,00 at 12 percent gives 12,00. Otherwise both the value and the base
    ''' are set to 0.
    ''' </summary>
    Private Sub BaseIcmsSubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BaseIcmsSubst.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Trim(BaseIcmsSubst.Text) = "" Then
                BaseIcmsSubst.Text = 0
            End If
            If Val(PercIcmsSubst.Text) > 0 Then
                ValorIcmsSubst.Text = FormatNumber(CDbl(BaseIcmsSubst.Text) * CDbl(PercIcmsSubst.Text) / 100, 2)
                BaseIcmsSubst.Text = FormatNumber(BaseIcmsSubst.Text, 2)
            Else
                ValorIcmsSubst.Text = 0
                BaseIcmsSubst.Text = 0
            End If
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub BaserIcmsSubst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BaseIcmsSubst.TextChanged

    End Sub

    ''' <summary>
    ''' A blank value becomes 0, and the value is reformatted to two decimals before focus moves on.
    ''' </summary>
    Private Sub ValorIcmsSubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorIcmsSubst.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Trim(ValorIcmsSubst.Text) = "" Then
                ValorIcmsSubst.Text = 0
            End If
            ValorIcmsSubst.Text = FormatNumber(ValorIcmsSubst.Text, 2)
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorIcmsSubst_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ValorIcmsSubst.TextChanged

    End Sub

    Private Sub CfopEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CfopEntrada.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub CfopEntrada_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CfopEntrada.TextChanged

    End Sub

    Private Sub SitTribEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SitTribEntrada.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub SitTribEntrada_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SitTribEntrada.TextChanged

    End Sub

    Private Sub Encargos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Encargos.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Encargos_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Encargos.TextChanged

    End Sub

    ''' <summary>
    ''' Ticking or unticking IpiSobreIcms only moves focus to the IPI rate. None of the calculations
    ''' on this form read the check state.
    ''' </summary>
    Private Sub IpiSobreIcms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IpiSobreIcms.CheckedChanged
        PercIPI.Focus()

    End Sub

    Private Sub IpiSobreIcms_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IpiSobreIcms.Click

    End Sub

    Private Sub IpiSobreIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles IpiSobreIcms.KeyPress

    End Sub

    ''' <summary>
    ''' F2 opens the product search, F3 saves the item and F4 clears the fields, each by clicking
    ''' the matching button.
    ''' </summary>
    Private Sub ItensNota_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            Button1.PerformClick()
        End If
        If e.KeyCode = Keys.F3 Then
            Button3.PerformClick()
        End If
        If e.KeyCode = Keys.F4 Then
            Limpar.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Fills in the product details when the caller has already put a code in Codpro; otherwise
    ''' focus goes to Codpro.
    ''' </summary>
    Private Sub ItensNota_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        VerificarProduto()

        If Codpro.Enabled Then Codpro.Focus()

    End Sub

    ''' <summary>
    ''' With an empty, enabled Codpro it only focuses the box. Otherwise it loads the product by
    ''' code and fills the stock, tax and price boxes, and a missing product shows a message and
    ''' sets ws_erro to 1. Unlike Codpro_KeyPress, it does not fill ClassFiscalPro or TxtUnidade.
    ''' </summary>
    Private Sub VerificarProduto()
        If Trim(Codpro.Text) = "" Then
            If Codpro.Enabled Then
                Codpro.Focus()
                Exit Sub
            End If
        End If

        produtos = OProdutos.ConsultarProdutoPorCódigo(Codpro.Text.Trim)

        If produtos Is Nothing Then
            MsgBox("Produto não encontrado.", MsgBoxStyle.Critical)
            ws_erro = 1
        Else
            Estoque.Text = (produtos.Estoque_Anterior + produtos.entradas) - produtos.Saídas
            SitTribPro.Text = produtos.SitTributária
            AliqIcmsPro.Text = FormatNumber(produtos.estoque_icms, 2)
            AtacadoQte.Text = (produtos.estoque_ultqte)
            If TipoBcoDados = "SQL" Then
                ' The number of decimals for the prices comes from Sistema/DecimalValor. With
                ' TipoBcoDados "SQL", any dot in that setting is changed to a comma before
                ' FormatNumber converts it to a digit count.
                AtacadoValor.Text = FormatNumber(produtos.estoque_desconto, Replace(Fu_le_Meuini("Sistema", "DecimalValor", 10), ".", ","))
                ValorAvista.Text = FormatNumber(produtos.estoque_avista, Replace(Fu_le_Meuini("Sistema", "DecimalValor", 10), ".", ","))
                ValorTabela.Text = FormatNumber(produtos.estoque_tabela, Replace(Fu_le_Meuini("Sistema", "DecimalValor", 10), ".", ","))
                ValorPromoção.Text = FormatNumber(produtos.estoque_promocao, Replace(Fu_le_Meuini("Sistema", "DecimalValor", 10), ".", ","))
                CustoAtual.Text = FormatNumber(produtos.estoque_custoMédio, Replace(Fu_le_Meuini("Sistema", "DecimalValor", 10), ".", ","))
            Else
                AtacadoValor.Text = FormatNumber(produtos.estoque_desconto, Fu_le_Meuini("Sistema", "DecimalValor", 10))
                ValorAvista.Text = FormatNumber(produtos.estoque_avista, Fu_le_Meuini("Sistema", "DecimalValor", 10))
                ValorTabela.Text = FormatNumber(produtos.estoque_tabela, Fu_le_Meuini("Sistema", "DecimalValor", 10))
                ValorPromoção.Text = FormatNumber(produtos.estoque_promocao, Fu_le_Meuini("Sistema", "DecimalValor", 10))
                CustoAtual.Text = FormatNumber(produtos.estoque_custoMédio, Fu_le_Meuini("Sistema", "DecimalValor", 10))
            End If
            SitTribPro.Text = produtos.SitTributária
            TxtPacote.Text = Trim(produtos.pacote)
            Descrição.Text = Trim(produtos.estoque_descrição)

        End If

    End Sub

    ''' <summary>
    ''' Replaces the classification code in ClassFiscalPro with its description from syneza,
    ''' using a bound parameter for the code. Runs only when a product code is present.
    ''' </summary>
    Sub VerificarSyneza()
        If Trim(Codpro.Text) <> "" Then
            MySql = "select * from syneza where codigo=?"
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            ' OleDb binds ? markers by position, so the name "?" passed to AddWithValue plays no
            ' part in matching. The trimmed classification code is the only parameter.
            cmd.Parameters.AddWithValue("?", Trim(ClassFiscalPro.Text))
            Try
                MydrSyneza = cmd.ExecuteReader()
                If MydrSyneza.Read() Then
                    ClassFiscalPro.Text = Trim(MydrSyneza.Item("descricao"))
                Else
                    ' A code with no match only shows an information message and leaves
                    ' ClassFiscalPro unchanged.
                    MsgBox("Classificação Fiscal Não catalogada. " & Err.Description, MsgBoxStyle.Information, "Garmevio")
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Syneza. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                ' Closing in Finally releases the reader after a match, after no match and after
                ' an error alike, so the shared Conexao is free for the next command.
                If MydrSyneza IsNot Nothing AndAlso Not MydrSyneza.IsClosed Then MydrSyneza.Close()
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Same lookup as VerificarSyneza, but without the product-code check and without trimming
    ''' the code.
    ''' </summary>
    Public Sub LocalizarProduto()

        MySql = "select * from syneza where codigo=?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", ClassFiscalPro.Text)
        Try
            MydrSyneza = cmd.ExecuteReader()
            If MydrSyneza.Read() Then
                ClassFiscalPro.Text = Trim(MydrSyneza.Item("descricao"))
            Else
                ' A code with no match leaves ClassFiscalPro exactly as typed.
                MsgBox("Erro Durante Leitura da Tabela Syneza." & Err.Description, MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Syneza. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If MydrSyneza IsNot Nothing AndAlso Not MydrSyneza.IsClosed Then MydrSyneza.Close()
        End Try

    End Sub


    Private Sub ClassFiscalPro_KeyPress1(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ClassFiscalPro.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ClassFiscalPro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassFiscalPro.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Resets the item fields. Text boxes become empty and numeric ones 0, except PercIcms, which
    ''' is emptied. Codpro and Descrição are re-enabled and Codpro gets focus. AtacadoValor,
    ''' TxtUnidade, TxtDesconto, TxtPacote and TxtCodOrigFor keep their values; Button3 empties
    ''' TxtPacote itself after a successful save.
    ''' </summary>
    Private Sub limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
        Codpro.Text = ""
        Descrição.Text = ""
        AliqIcmsPro.Text = ""
        ClassFiscalPro.Text = ""
        CustoAtual.Text = ""
        Estoque.Text = ""
        SitTribPro.Text = ""
        AtacadoQte.Text = ""
        ValorAvista.Text = ""
        ValorPromoção.Text = ""
        ValorTabela.Text = ""
        Quantidade.Text = 0
        Unitário.Text = 0
        TotalItem.Text = 0
        PercIcms.Text = ""
        BaseIcms.Text = 0
        ValIcms.Text = 0
        PercIPI.Text = 0
        ValorIpi.Text = 0
        BaseIcmsSubst.Text = 0

        ValorIcmsSubst.Text = 0
        CfopEntrada.Text = ""
        SitTribEntrada.Text = ""
        PercIcmsSubst.Text = 0
        Encargos.Text = 0
        Codpro.Enabled = True
        Descrição.Enabled = True
        Codpro.Focus()
    End Sub


    Private Sub PercIcms_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PercIcms.TextChanged

    End Sub

    Private Sub Unitário_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Unitário.TextChanged

    End Sub

    Private Sub Quantidade_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Quantidade.TextChanged

    End Sub

    ''' <summary>
    ''' Whatever is typed here is stored as desconto. The inserts swap its comma for a dot under
    ''' both database types, while the update for the other database type sends it as typed.
    ''' </summary>
    Private Sub TxtDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDesconto.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtDesconto_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDesconto.TextChanged

    End Sub

    Private Sub Codpro_KeyDown(sender As Object, e As KeyEventArgs) Handles Codpro.KeyDown

    End Sub
End Class
