' Form code for an incoming supplier invoice that reverses an item's stock entry, saves the
' invoice header and builds a fixed-width summary line for an item. The reversal and the header
' save share the form-level connection Conexao, the MySql/cmd variables and the ws_erro flag,
' which ends at 1 after a failed step. The item routines read the line selected by IndexItendaNota
' in listaItensNota, together with the invoice number and supplier code typed on the form. SQL
' text differs by TipoBcoDados: "SQL" gets SQL Server date and DELETE syntax and dot decimals,
' other values get the Access forms.
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reverses one item: the product must exist first, then the stock decrease, the item flag
    ''' reset, a negative movement row and removal of the invoice's payments run in one transaction,
    ''' so either all four apply or none do.
    ''' </summary>
    Private Sub EstornarEstoque(ByVal codpro As String)


        ' Verificando se o produto existe nos registros
        MySql = "select * from produtos where estoque_codigo = ?"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' OleDb binds parameters by position, not by name, so each AddWithValue must follow the
        ' order of the ? marks.
        cmd.Parameters.AddWithValue("@codpro", Trim(codpro))

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            MyDrPro = cmd.ExecuteReader()

            If MyDrPro.Read Then
                ' The transaction starts only once the product is found, so a missing product
                ' changes nothing and only shows a message.
                Dim transaction As OleDbTransaction = Conexao.BeginTransaction
                Dim cmdEstoque As OleDbCommand = Conexao.CreateCommand()

                cmdEstoque.Transaction = transaction
                Try


                    ' The quantity is taken from the current list item, so IndexItendaNota must
                    ' point at the item being reversed when this runs.
                    cmdEstoque.CommandText = " update produtos set entradas=entradas-'" & listaItensNota(IndexItendaNota).qte & "' where estoque_codigo=?"
                    cmdEstoque.Parameters.AddWithValue("@codpro", codpro)
                    cmdEstoque.ExecuteNonQuery()

                    '  Alterando o Status do Item para Estornado
                    cmdEstoque.Parameters.Clear()
                    ' Clearing flag to a blank marks the item as reversed for this invoice,
                    ' supplier and item code.
                    cmdEstoque.CommandText = "update itens_in set flag=' ' where nfiscal=? and codfor=? and coditem=?"
                    cmdEstoque.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
                    cmdEstoque.Parameters.AddWithValue("@codfor", Trim(CodFor.Text))
                    cmdEstoque.Parameters.AddWithValue("@coditem", codpro)
                    cmdEstoque.ExecuteNonQuery()

                    ' Lançando no movimantação o estorno
                    MySql = "insert into movimento (CodPro,Data,referência,tipo,CliFor,NumDoc,qte,Custo,ValUnitário,desconto,acrescimo,atualizado,vendedor,Hora,cliente) "
                    ' Type 'E' with the quantity multiplied by -1 records the reversal as a
                    ' negative entry; for example, 5 units become -5.
                    MySql = MySql & " values('" & codpro & "','" & Today & "',' ','E','" & Trim(CodFor.Text) & "','" & Trim(NotaFiscal.Text) & "','" & listaItensNota(IndexItendaNota).qte * -1 & "',"

                    ' Custo and ValUnitário both receive the item's unit value, or '0' when it is
                    ' DBNull.
                    If IsDBNull(listaItensNota(IndexItendaNota).unitário) Then
                        MySql = MySql & "'0',"
                    Else
                        MySql = MySql & "'" & listaItensNota(IndexItendaNota).unitário & "',"
                    End If

                    If IsDBNull(listaItensNota(IndexItendaNota).unitário) Then
                        MySql = MySql & "'0',"
                    Else

                        MySql = MySql & "'" & listaItensNota(IndexItendaNota).unitário & "',"
                    End If

                    ' Single quotes in the supplier name are doubled so the name can sit inside
                    ' the quoted literal.
                    MySql = MySql & "'0','0','S','0','" & FormatDateTime(TimeOfDay, DateFormat.LongTime) & "','" & Replace(NomeFor.Text, "'", "''") & "')"
                    cmdEstoque.Parameters.Clear()
                    cmdEstoque.CommandText = MySql
                    cmdEstoque.ExecuteNonQuery()

                    cmdEstoque.Parameters.Clear()
                    If TipoBcoDados = "SQL" Then
                        ' Removes every payment row for this supplier whose title number equals
                        ' the invoice number, inside the same transaction.
                        cmdEstoque.CommandText = " delete  from pagamento  WHERE idfornecedor=?  and Numtitulo=?"
                    Else
                        cmdEstoque.CommandText = " delete * from pagamento  WHERE idfornecedor=?  and Numtitulo=?"
                    End If
                    cmdEstoque.Parameters.AddWithValue("@idfornecedor", Trim(CodFor.Text))
                    cmdEstoque.Parameters.AddWithValue("@numtitulo", Trim(NotaFiscal.Text))

                    cmdEstoque.ExecuteNonQuery()

                    transaction.Commit()


                    ws_erro = 0

                Catch x As Exception
                    ' Rolling back undoes the stock, flag and movement changes made before the
                    ' failing statement.
                    transaction.Rollback()
                    MsgBox("Erro Durante Estorno Da Nota Fiscal. " & Err.Description, MsgBoxStyle.Critical)
                    ws_erro = 1
                End Try
            Else
                MsgBox("Código de Produto Não Localizado: " & codpro, vbInformation, "Garmevio")
                ws_erro = 1

            End If
        Catch ex As Exception
            MsgBox("Erro Durante Estorno do Item: " & codpro & Err.Description, vbCritical)
            ws_erro = 1

        Finally
            ' Closing the reader in Finally frees it on success, on a missing product and on
            ' error.
            If MyDrPro IsNot Nothing Then MyDrPro.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Builds a semicolon-separated line for the current item, with each number right-aligned by
    ''' padding with Space(width minus formatted length).
    ''' </summary>
    Private Sub AtualizarMovimento()
        Dim TotNota As Double
        Dim TotPro As Double

        Dim strLinha As String

        If UCase(Trim(Fu_le_Meuini("produtos", "LogEntrada", 3))) = "S" Then
        End If


        ' The description is cut to 30 characters and padded back to 30, so the following columns
        ' line up.
        strLinha = Trim(listaItensNota(IndexItendaNota).coditem) & "; " & Trim(Mid(listaItensNota(IndexItendaNota).descrição, 1, 30))
        strLinha = strLinha & Space(30 - Len(Trim(Mid(listaItensNota(IndexItendaNota).descrição, 1, 30)))) & ";"

        strLinha = strLinha & Space(19 - Len(Format(TotNota, "##########.0"))) & Format(TotNota, "##########.0") & ";"

        strLinha = strLinha & Space(14 - Len(Format(listaItensNota(IndexItendaNota).qte, "#########0.0"))) & Format(listaItensNota(IndexItendaNota).qte, "#########0.0") & ";"
        strLinha = strLinha & Space(17 - Len(Format(produtos.estoque_custoMédio, "####,##.00"))) & Format(produtos.estoque_custoMédio, "####,##.00") & ";"

        ' Unit cost is TotPro divided by the item quantity.
        strLinha = strLinha & Space(19 - Len(Format(TotPro / listaItensNota(IndexItendaNota).qte, "###,##0.00"))) & Format(TotPro / listaItensNota(IndexItendaNota).qte, "###,##0.00") & ";"

        If produtos.estoque_custoMédio > 0 Then
            ' Percent difference between unit cost and average cost; for example, unit cost 11
            ' with average 10 gives (11/10 - 1) * 100 = 10.00.
            strLinha = strLinha & Space(18 - Len(Format(((TotPro / listaItensNota(IndexItendaNota).qte / produtos.estoque_custoMédio) - 1) * 100, "###,##0.00"))) & Format(((TotPro / listaItensNota(IndexItendaNota).qte / produtos.estoque_custoMédio) - 1) * 100, "###,##0.00") & ";"
        Else
            ' With no positive average cost there is nothing to compare against, so this column
            ' repeats the unit cost.
            strLinha = strLinha & Space(18 - Len(Format(TotPro / listaItensNota(IndexItendaNota).qte, "###,##0.00"))) & Format(TotPro / listaItensNota(IndexItendaNota).qte, "###,##0.00") & ";"
        End If

        If listaItensNota(IndexItendaNota).unitário > 0 Then
            ' Verificandose o produto tem preco definido
            strLinha = strLinha & Space(21 - Len(Format(produtos.estoque_tabela, "###,##0.00"))) & Format(produtos.estoque_tabela, "###,##0.00") & ";"
        Else
            ' When the item has no positive unit value, the table price is written twice, in a
            ' 21-wide column and a 12-wide column.
            strLinha = strLinha & Space(21 - Len(Format(produtos.estoque_tabela, "###,##0.00"))) & Format(produtos.estoque_tabela, "###,##0.00") & ";"
            strLinha = strLinha & Space(12 - Len(Format(produtos.estoque_tabela, "###,##0.00"))) & Format(produtos.estoque_tabela, "###,##0.00") & ";"
        End If
        ' The ICMS and ICMS substitution values close the line, each 12 wide.
        strLinha = strLinha & Space(12 - Len(Format(listaItensNota(IndexItendaNota).ValIcms, "###,##0.00"))) & Format(listaItensNota(IndexItendaNota).ValIcms, "###,##0.00") & ";"
        strLinha = strLinha & Space(12 - Len(Format(listaItensNota(IndexItendaNota).ValorIcmsSubst, "###,##0.00"))) & Format(listaItensNota(IndexItendaNota).ValorIcmsSubst, "###,##0.00") & ";"


    End Sub


    ''' <summary>
    ''' Runs AtualizarNota only for users allowed to alter and only once both key fields are filled,
    ''' then goes back to the first tab.
    ''' </summary>
    Private Sub Atualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Atualizar.Click


        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para alterar.", vbCritical)
            Exit Sub
        End If

        If NotaFiscal.Text.Trim = "" Or CodFor.Text.Trim = "" Then
            MsgBox("Informar número da nota e código do Fornecedor.", vbCritical)
            Exit Sub
        End If

        AtualizarNota()
        TabControl1.SelectTab(0)


    End Sub

    ''' <summary>
    ''' Saves the invoice header fields to the entradas row for this supplier and invoice number,
    ''' after permission, key-field and confirmation checks.
    ''' </summary>
    Private Sub Gravar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Gravar.Click


        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para Alterar.", vbCritical)
            Exit Sub
        End If

        ' While BtSair is True, empty key fields end the save without a message.
        If BtSair = True Then
            If NotaFiscal.Text.Trim = "" Or CodFor.Text.Trim = "" Then
                Exit Sub
            End If
        Else
            If NotaFiscal.Text.Trim = "" Or CodFor.Text.Trim = "" Then
                MsgBox("Informar número da nota e código do Fornecedor.", vbCritical)
                Exit Sub
            End If
        End If


        If MsgBox("Deseja Salvar as Alterações Referentes a Esta Nota Fiscal?", vbYesNo + vbQuestion) = vbNo Then
            Exit Sub
        End If

        If Trim(NotaFiscal.Text) = "" Or Trim(CodFor.Text) = "" Then
            Exit Sub
        End If

        ' Blank numeric boxes become 0, so every parameter sent below holds a number rather than
        ' an empty string.
        If Trim(Frete.Text) = "" Then
            Frete.Text = 0
        End If
        If Trim(TotalNota.Text) = "" Then
            TotalNota.Text = 0
        End If

        If Trim(BaseIpi.Text) = "" Then
            BaseIpi.Text = 0
        End If

        If Trim(ValorIpi.Text) = "" Then
            ValorIpi.Text = 0
        End If
        If Trim(Desconto.Text) = "" Then
            Desconto.Text = 0
        End If

        If Trim(BaseIcmsSubst.Text) = "" Then
            BaseIcmsSubst.Text = 0
        End If

        If Trim(ValorIcmsSubst.Text) = "" Then
            ValorIcmsSubst.Text = 0
        End If

        If Trim(BaseIcms.Text) = "" Then
            BaseIcms.Text = 0
        End If

        If Trim(ValorIcms.Text) = "" Then
            ValorIcms.Text = 0
        End If

        'Verificar se existe parcelas (pagamento)

        If DataGridView2.Rows.Count = 0 Then
            ' A missing payment only triggers a warning and the save still goes ahead.
            MsgBox("Atenção! Nota Fiscal Não Possui Pagamentos, Verificar", vbCritical)
        Else
            If Trim(DataGridView2.Rows(0).Cells(0).Value) = "" Then
                MsgBox("Atenção! Nota Fiscal Não Possui Pagamentos, Verificar", vbCritical)
            End If
        End If


        MySql = " update entradas set "

        If TipoBcoDados = "SQL" Then
            ' The SQL branch passes dates through ConverteDataSQL, while the other branch writes
            ' the short-date text of the pickers.
            MySql = MySql & " natur =?, emissão = '" & ConverteDataSQL(Me.Emissão.Value.ToShortDateString()) & "',DataEntrada ='" & ConverteDataSQL(Me.DataEntrada.Value) & "'"
        Else
            MySql = MySql & " natur =?, emissão = '" & FormatDateTime(Me.Emissão.Value, DateFormat.ShortDate) & "',DataEntrada ='" & FormatDateTime(Me.DataEntrada.Value, DateFormat.ShortDate) & "'"
        End If
        MySql = MySql & ",Valor =?,baseicm =?,valicm =?"
        MySql = MySql & ",baseipi =?,valipi =?,descontos =?"
        ' Several fields are fixed literals, so this save overwrites icmisento, ipiisento,
        ' ipioutros, qte, uf, vendedor, transp and obs with zero or blank each time.
        MySql = MySql & ",encargos =?,icmisento ='0',icmoutros =?,ipiisento ='0'"
        MySql = MySql & ",ipioutros ='0',qte ='0',uf =' ',vendedor =' ',transp =' ',obs =' ',FormaPagto =?"
        MySql = MySql & ",baseIcmsSubst =?,valoricmssubst =?,pedido=? "
        MySql = MySql & " where codfor=? and Nfiscal =?"

        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        ' The trailing space appended to the text fields keeps each value from being empty.
        cmd.Parameters.AddWithValue("@natur", Cfop.Text & " ")
        cmd.Parameters.AddWithValue("@valor", ValorCampo(TotalNota))
        cmd.Parameters.AddWithValue("@baseicm", ValorCampo(BaseIcms))
        cmd.Parameters.AddWithValue("@valicm", ValorCampo(ValorIcms))
        cmd.Parameters.AddWithValue("@baseipi", ValorCampo(BaseIpi))
        cmd.Parameters.AddWithValue("@valipi", ValorCampo(ValorIpi))
        cmd.Parameters.AddWithValue("@descontos", ValorCampo(Desconto))
        cmd.Parameters.AddWithValue("@encargos", ValorCampo(Frete))
        ' icmoutros is filled from the ICMS substitution value box, the same box used for
        ' valoricmssubst.
        cmd.Parameters.AddWithValue("@icmoutros", ValorCampo(ValorIcmsSubst))
        cmd.Parameters.AddWithValue("@formapagto", Condição.Text & " ")
        cmd.Parameters.AddWithValue("@baseicmssubst", ValorCampo(BaseIcmsSubst))
        cmd.Parameters.AddWithValue("@valoricmssubst", ValorCampo(ValorIcmsSubst))
        cmd.Parameters.AddWithValue("@pedido", txtPedidoCompra.Text.Trim & " ")
        cmd.Parameters.AddWithValue("@codfor", CodFor.Text)
        cmd.Parameters.AddWithValue("@nfiscal", NotaFiscal.Text)

        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        Try
            cmd.ExecuteNonQuery()

            MsgBox("Nota Fiscal Gravada Com Sucesso.", vbInformation)

        Catch ex As Exception
            MsgBox("Erro Durante Atualização Da Nota Fiscal. " & Err.Description, vbCritical)
            ' Only the failure path sets ws_erro, and a successful save leaves it unchanged.
            ws_erro = 1
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Returns the box text for a numeric parameter, with commas turned into dots when TipoBcoDados
    ''' is "SQL"; for example, "12,50" becomes "12.50", while other databases get the text as typed.
    ''' </summary>
    Private Function ValorCampo(ByVal campo As System.Windows.Forms.TextBox) As String
        If TipoBcoDados = "SQL" Then
            Return campo.Text.Replace(",", ".")
        End If
        Return campo.Text
    End Function

End Class
