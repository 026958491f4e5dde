' Applies one batch UPDATE to every product matched by the current filter, building the SET list
' from whichever option checkboxes are ticked on the form. Each ticked option adds a
' "column=value" fragment to the shared string ws_opção, and the finished list is joined with the
' shared filter ws_filtro into a single statement. Two options work differently: barcode
' generation and barcode verification walk the grid rows and then leave the method before the
' batch UPDATE runs. Quoted text values pass through ParaLiteralSql, and the database type in
' TipoBcoDados decides how numbers and dates are written into the SQL.
Imports Produtos.ModuloProduto
Imports System.Data.OleDb
Imports NFe.Danfe
Imports Produtos.ModuloFormatar
Imports Produtos.Model
Imports Produtos.DAO
Imports System.Net.Http

Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole batch edit. Each ticked checkbox appends one assignment to ws_opção, with a
    ''' comma only when the string already holds something. Stock zeroing is checked first because
    ''' it needs two confirmations and a master password before anything else is built.
    ''' </summary>
    Private Sub btProcessar_Click(sender As Object, e As EventArgs) Handles btProcessar.Click
        ' y counts the barcode UPDATE commands that ran without error.
        Dim i, y As Integer
        Dim CodBarras As String
        Dim Codigo As Integer
        Dim acha As Integer
        Dim Soma, Digito As Integer
        ' ws_opção is not declared here, so it keeps its value between clicks and must be cleared
        ' before each run.
        ws_opção = ""

        If CheckZerarEstoque.Checked = True Then
            If MsgBox("Atenção! esta opção zera a quantidade em estoque, de todos os produtos filtrados, confirma ?", vbQuestion + vbYesNo) = vbNo Then
                CheckZerarEstoque.Checked = False
                Exit Sub
            End If
            ' Empresas is loaded here so the confirmation can show the store name. The final log
            ' line also reads Empresas.Empresa.
            Empresas = Oempresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

            If MsgBox("Confirma zerar estoque da loja: " & Empresas.Empresa & " ?", vbQuestion + vbYesNo) = vbNo Then
                CheckZerarEstoque.Checked = False
                Exit Sub
            End If

            ' The password form is modal, and its outcome is read afterwards from senhadesconto.
            FrmSenhaMaster.ShowDialog()

            If senhadesconto <> True Then
                MsgBox("Usuário não autorizado.", vbInformation)
                FrmSenhaMaster.Close()
                CheckZerarEstoque.Checked = False
                Exit Sub
            Else
                btProcessar.Enabled = True
                ' This is the first possible fragment and ws_opção was just cleared, so no leading
                ' comma is needed. The three stock columns are set to '0' together.
                ws_opção = ws_opção + " estoque_anterior='0', saídas='0',entradas='0' "

                ' The user name is padded to 20 characters so log columns line up. For "ana",
                ' Space gets 17. Math.Max stops Space from getting a negative count for names
                ' longer than 20.
                MeuLog.log(String.Format("{0}", Now & " - Zerar estoque selecionado - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & Empresas.Empresa), PastaSistema & "LOGWALLEG.dat")
            End If
        End If

        If PermissãoParaAlterar <> True Then
            MsgBox("Usuário Não tem Permissão Para Alterar.", vbCritical)
            Exit Sub
        End If

        ' The grid only acts as a gate that proves a filter was run. The rows actually updated are
        ' the ones matched by ws_filtro, not the grid contents.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecionar filtro.", vbInformation)
            Exit Sub
        End If

        If CheckAtualizarCest.Checked Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ' Quotes inside the typed text are doubled by ParaLiteralSql so they stay inside the
            ' SQL string literal.
            ws_opção = ws_opção & " cest='" & ParaLiteralSql(Trim(txtCest.Text.Trim)) & "'"

        End If

        If CheckCSTPIS.Checked Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " cstpis='" & ParaLiteralSql(Trim(txtCSTPIS.Text.Trim)) & "'"
        End If

        If CheckCSTCOFINS.Checked Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " cstcofins='" & ParaLiteralSql(Trim(txtCSTCOFINS.Text.Trim)) & "'"
        End If

        If CheckCSTIPI.Checked Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " sittribipi='" & ParaLiteralSql(Trim(txtCSTIPI.Text.Trim)) & "'"
        End If

        If CheckEstoqueMinimo.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " estoque_minimo='" & ParaLiteralSql(Trim(txtEstoqueMinimo.Text)) & "'"
        End If

        If CheckICMS.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " estoque_icms='" & ParaLiteralSql(Trim(txtICMS.Text)) & "'"
        End If

        If CheckClassFiscal.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ' The lookup is called with a table name, the typed text and two column names. The
            ' value written to the column is whatever ws_codigocombo holds after the call.
            VerificarCombos("syneza", txtClassFiscal.Text, "descricao", "codigo")

            ws_opção = ws_opção & " estoque_syneza='" & ws_codigocombo & "'"
        End If

        If CheckUnidade.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " estoque_unidade='" & ParaLiteralSql(txtUnidade.Text) & "'"
        End If

        If CheckMoeda.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            VerificarCombos("moedas", txtMoeda.Text, "descrição", "código")

            ' Unlike estoque_syneza, the looked-up code for moeda, linha, setor, marca and local
            ' is written without quotes, so it goes into the SQL as a bare value.
            ws_opção = ws_opção & " moeda=" & ws_codigocombo
        End If

        If CheckSitTrib.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " sittributária='" & ParaLiteralSql(Trim(txtSitTrib.Text)) & "'"
        End If


        If CheckIVA.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " SubstMargem='" & ParaLiteralSql(Trim(txtIVA.Text)) & "'"
        End If

        If CheckCodSitTrib.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " codsubsttributária='" & ParaLiteralSql(Trim(txtCodSitTrib.Text)) & "'"
        End If

        If CheckClassFiscalNfe.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " NCM='" & ParaLiteralSql(Trim(txtClassFiscalNfe.Text)) & "'"
        End If

        If ChkEcfAliquota.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " cfop='" & ParaLiteralSql(Trim(TxtEcfAliquota.Text)) & "'"

        End If

        If CheckLinha.Checked = True Then

            VerificarCombos("linha", ComboLinha.Text, "linha_descricao", "linha_codigo")

            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " estoque_linha=" & ws_codigocombo & " "

        End If

        If CheckSetor.Checked = True Then

            VerificarCombos("setor", ComboSetor.Text, "setor_descricao", "setor_codigo")
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " estoque_setor=" & ws_codigocombo & " "

        End If

        If CheckMarca.Checked = True Then

            VerificarCombos("marca", ComboMarca.Text, "marca", "código")
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " estoque_marca=" & ws_codigocombo & " "

        End If

        If CheckLocal.Checked = True Then

            VerificarCombos("localização", ComboLocal.Text, "descrição", "código")

            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ws_opção = ws_opção & " estoque_local=" & ws_codigocombo & " "
        End If

        ' One confirmation covers all three margin options. Answering No aborts the whole run
        ' before any SQL is executed.
        If CheckMargemAvista.Checked = True Or CheckMargemTabela.Checked = True Or CheckMargemPromoção.Checked = True Then
            If MsgBox("Atenção! esta opção irá recalcular os preços, baseados no custo médio dos produtos, gerando novos valores de acordo com a margem informada, para todos os produtos filtrados, esta operação é irreversivel, confirma ?", vbQuestion + vbYesNo) = vbNo Then
                Exit Sub
            End If
        End If

        If CheckMargemAvista.Checked = True Then

            ' An empty margin aborts the whole method. Nothing has been written yet, so the
            ' options gathered so far are simply dropped.
            If txtMargemAvista.Text.Trim = "" Then
                MsgBox("Verificar Margem a Vista.", vbInformation)
                txtMargemAvista.Focus()
                Exit Sub
            Else
                If Trim(ws_opção) <> "" Then
                    ws_opção = ws_opção & ","
                End If
                If TipoBcoDados = "SQL" Then
                    ' Sets the price to cost plus a percentage: a margin of 30 becomes 0.3, so a
                    ' cost of 10 gives 13. Dividing text by 100 converts it to Double using the
                    ' current culture, and non-numeric text raises an error that is not caught
                    ' here. On SQL the decimal comma in a result like "0,3" is replaced with a
                    ' period.
                    ws_opção = ws_opção & " estoque_avista=estoque_customédio + estoque_customédio * '" & Replace((txtMargemAvista.Text / 100), ",", ".") & "' "
                Else
                    ' On the other database type the quotient is inserted as the current culture
                    ' formats it, with no comma replacement.
                    ws_opção = ws_opção & " estoque_avista=estoque_customédio + estoque_customédio * '" & (txtMargemAvista.Text / 100) & "' "
                End If

            End If
        End If

        If CheckMargemTabela.Checked = True Then

            If txtMargemTabela.Text.Trim = "" Then
                MsgBox("Verificar Margem de tabela.", vbInformation)
                txtMargemTabela.Focus()
                Exit Sub
            Else
                If Trim(ws_opção) <> "" Then
                    ws_opção = ws_opção & ","
                End If
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_tabela=estoque_customédio + estoque_customédio * '" & Replace((txtMargemTabela.Text / 100), ",", ".") & "' "
                Else
                    ws_opção = ws_opção & " estoque_tabela=estoque_customédio + estoque_customédio * '" & (txtMargemTabela.Text / 100) & "' "
                End If

            End If
        End If

        If CheckMargemPromoção.Checked = True Then

            If txtMargemPromoção.Text.Trim = "" Then
                MsgBox("Verificar Margem Promoção.", vbInformation)
                txtMargemPromoção.Focus()
                Exit Sub
            Else
                If Trim(ws_opção) <> "" Then
                    ws_opção = ws_opção & ","
                End If
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_promocao=estoque_customédio + estoque_customédio * '" & Replace((txtMargemPromoção.Text / 100), ",", ".") & "' "
                Else
                    ws_opção = ws_opção & " estoque_promocao=estoque_customédio + estoque_customédio * '" & (txtMargemPromoção.Text / 100) & "' "
                End If

            End If
        End If


        If CheckPeso.Checked = True Then

            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            If TipoBcoDados = "SQL" Then
                ' Only the SQL path swaps a decimal comma for a period in the typed weight.
                ws_opção = ws_opção & " estoque_pesoliq='" & ParaLiteralSql(Trim(txtPeso.Text.Replace(",", "."))) & "'"
            Else
                ws_opção = ws_opção & " estoque_pesoliq='" & ParaLiteralSql(Trim(txtPeso.Text)) & "'"
            End If

        End If


        If CheckCustoMedio.Checked = True Then

            If Trim(txtCustoMedio.Text) = "" Then
                ' A blank field becomes 0, so a percentage change leaves the cost unchanged and a
                ' fixed value sets it to zero.
                txtCustoMedio.Text = 0
            End If
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If


            ' CheckPorValor is shared by all the price and quantity options below. When ticked,
            ' the typed number replaces the column; otherwise it is a percentage added to the
            ' current value.
            If CheckPorValor.Checked = True Then

                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_customédio='" & ParaLiteralSql(Trim(txtCustoMedio.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_customédio='" & ParaLiteralSql(Trim(txtCustoMedio.Text)) & "'"
                End If

            Else
                If TipoBcoDados = "SQL" Then
                    ' On SQL the division by 100 happens inside the statement: 10 on a cost of 20
                    ' gives 20 + 20*10/100 = 22.
                    ws_opção = ws_opção & " estoque_customédio=estoque_customédio + (estoque_customédio * '" & ParaLiteralSql(txtCustoMedio.Text.Replace(",", ".")) & "') / 100 "
                Else
                    ' On the other database type the division happens in VB before the value is
                    ' inserted, so the statement has no "/ 100".
                    ws_opção = ws_opção & " estoque_customédio=estoque_customédio + (estoque_customédio * '" & (txtCustoMedio.Text / 100) & "')"
                End If
            End If
        End If


        ' PREÇO À VISTA

        If CheckPrecoAVista.Checked = True Then

            If Trim(txtPrecoAVista.Text) = "" Then
                txtPrecoAVista.Text = 0
            End If

            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            If CheckPorValor.Checked = True Then
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_avista='" & ParaLiteralSql(Trim(txtPrecoAVista.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_avista='" & ParaLiteralSql(Trim(txtPrecoAVista.Text)) & "'"
                End If
            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_avista=estoque_avista + (estoque_avista * '" & ParaLiteralSql(Trim(txtPrecoAVista.Text.Replace(",", "."))) & "') / 100 "
                Else
                    ws_opção = ws_opção & " estoque_avista=estoque_avista + (estoque_avista * '" & (txtPrecoAVista.Text / 100) & "')"
                End If
            End If

        End If


        If CheckPrecoPromocao.Checked = True Then

            If Trim(txtPrecoPromocao.Text) = "" Then
                txtPrecoPromocao.Text = 0
            End If


            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If


            If CheckPorValor.Checked = True Then

                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_promocao='" & ParaLiteralSql(Trim(txtPrecoPromocao.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_promocao='" & ParaLiteralSql(Trim(txtPrecoPromocao.Text)) & "'"
                End If
            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_promocao=estoque_promocao + (estoque_promocao * '" & ParaLiteralSql(Trim(txtPrecoPromocao.Text.Replace(",", "."))) & "') / 100 "
                Else
                    ws_opção = ws_opção & " estoque_promocao=estoque_promocao + (estoque_promocao * '" & (txtPrecoPromocao.Text / 100) & "')"
                End If
            End If

        End If


        ' PREÇO DE TABELLA 
        If CheckPrecoTabela.Checked = True Then

            If Trim(txtPrecoTabela.Text) = "" Then
                txtPrecoTabela.Text = 0
            End If
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If


            If CheckPorValor.Checked = True Then
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_tabela='" & ParaLiteralSql(Trim(txtPrecoTabela.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_tabela='" & ParaLiteralSql(Trim(txtPrecoTabela.Text)) & "'"
                End If

            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_tabela=estoque_tabela +  ( estoque_tabela * '" & ParaLiteralSql(Trim(txtPrecoTabela.Text.Replace(",", "."))) & "') / 100 "
                Else
                    ' This non-SQL branch divides by 100 inside the statement and escapes the
                    ' text, unlike the matching branches for the other prices.
                    ws_opção = ws_opção & " estoque_tabela=estoque_tabela +  ( estoque_tabela * '" & ParaLiteralSql(txtPrecoTabela.Text) & "') / 100 "
                End If
            End If

        End If


        ' PREÇO DE SITE 
        If CheckPrecoSite.Checked = True Then

            If Trim(txtPrecoSite.Text) = "" Then
                txtPrecoSite.Text = 0
            End If
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            If CheckPorValor.Checked = True Then
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " preçoSite='" & ParaLiteralSql(Trim(txtPrecoSite.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " preçosite='" & ParaLiteralSql(Trim(txtPrecoSite.Text)) & "'"
                End If
            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " preçoSite=preçoSite + (preçoSite * '" & ParaLiteralSql(Trim(txtPrecoSite.Text.Replace(",", "."))) & "') / 100 "
                Else
                    ws_opção = ws_opção & " preçoSite=preçoSite + (preçoSite * '" & (txtPrecoSite.Text / 100) & "')"
                End If
            End If
        End If

        ' PREçO DE ATACADO

        If ChkPrecoAtacado.Checked = True Then

            If Trim(TxtPrecoAtacado.Text) = "" Then
                TxtPrecoAtacado.Text = 0
            End If
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            If CheckPorValor.Checked = True Then
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_desconto='" & ParaLiteralSql(Trim(TxtPrecoAtacado.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_desconto='" & ParaLiteralSql(Trim(TxtPrecoAtacado.Text)) & "'"
                End If
            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_desconto=estoque_desconto + (estoque_desconto * '" & ParaLiteralSql(TxtPrecoAtacado.Text.Replace(",", ".")) & "') / 100 "
                Else
                    ws_opção = ws_opção & " estoque_desconto=estoque_desconto + (estoque_desconto * '" & (TxtPrecoAtacado.Text / 100) & "')"
                End If
            End If

        End If

        ' Qte Atacado

        If CheckQteAtacado.Checked = True Then

            If Trim(TxtQtdeAtacado.Text) = "" Then
                TxtQtdeAtacado.Text = 0
            End If
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            If CheckPorValor.Checked = True Then
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_ultqte='" & ParaLiteralSql(Trim(TxtQtdeAtacado.Text.Replace(",", "."))) & "'"
                Else
                    ws_opção = ws_opção & " estoque_ultqte='" & ParaLiteralSql(Trim(TxtQtdeAtacado.Text)) & "'"

                End If
            Else
                If TipoBcoDados = "SQL" Then
                    ws_opção = ws_opção & " estoque_ultqte=estoque_ultqte + (estoque_ultqte * '" & ParaLiteralSql(TxtQtdeAtacado.Text.Replace(",", ".")) & "') / 100 "
                Else
                    ws_opção = ws_opção & " estoque_ultqte=estoque_ultqte + (estoque_ultqte * '" & (TxtQtdeAtacado.Text / 100) & "')"
                End If
            End If

        End If

        ' The package value is stored as typed text, with no decimal handling.
        If ChkPacote.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If

            ws_opção = ws_opção & " pacote='" & ParaLiteralSql(Trim(TxtPacote.Text)) & "'"

        End If

        If ProdutoInativo.Checked = True Then
            If Trim(ws_opção) <> "" Then
                ws_opção = ws_opção & ","
            End If
            ' Ticking chkInativo writes estoque_ativo='1'; leaving it clear writes '0'.
            If chkInativo.Checked = True Then
                ws_opção = ws_opção & " estoque_ativo='1'"
            Else
                ws_opção = ws_opção & " estoque_ativo='0'"
            End If

        End If

        ' Barcode generation uses its own per-row UPDATE and exits afterwards. Every other option
        ' gathered in ws_opção is therefore not applied when this is ticked.
        If CheckGerarCodBarras.Checked = True Then


            Conexao = New OleDbConnection(ConnectionString)

            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If

            ' Rows are read in order, and the loop stops at the first row whose first cell is
            ' empty or Nothing.
            For i = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(i).Cells(0).Value Is Nothing Then
                    Exit For
                End If
                If Trim(DataGridView1.Rows(i).Cells(0).Value.ToString) = "" Then Exit For

                ' Builds 12 digits: a fixed leading "2" followed by the product code padded with
                ' zeros to 11 characters. Code 123 becomes "200000000123".
                CodBarras = "2" & Trim(DataGridView1.Rows(i).Cells(0).Value.ToString).PadLeft(11, "0"c)
                ' Odd positions are weighted 1 and even positions 3. For "200000000123" the sum is
                ' 2 + 1*3 + 2 + 3*3 = 16. The largest possible sum is 6*9 + 6*27 = 216.
                Soma = (Mid(CodBarras, 1, 1) * 1) 'Pares
                Soma = (Mid(CodBarras, 2, 1) * 3) + Soma 'Impares
                Soma = (Mid(CodBarras, 3, 1) * 1) + Soma 'Pares
                Soma = (Mid(CodBarras, 4, 1) * 3) + Soma 'Impares
                Soma = (Mid(CodBarras, 5, 1) * 1) + Soma 'Pares
                Soma = (Mid(CodBarras, 6, 1) * 3) + Soma 'Impares
                Soma = (Mid(CodBarras, 7, 1) * 1) + Soma 'Pares
                Soma = (Mid(CodBarras, 8, 1) * 3) + Soma 'Impares
                Soma = (Mid(CodBarras, 9, 1) * 1) + Soma 'Pares
                Soma = (Mid(CodBarras, 10, 1) * 3) + Soma 'Impares
                Soma = (Mid(CodBarras, 11, 1) * 1) + Soma 'Pares
                Soma = (Mid(CodBarras, 12, 1) * 3) + Soma 'Impares


                ' Counts down through multiples of ten from 300, which is above any possible sum.
                ' It stops at the first multiple less than ten above the sum. For 16 the multiple
                ' is 20, so the check digit is 4. An exact multiple gives 10, which becomes 0.
                For acha = 300 To 10 Step -10
                    Digito = acha - Soma
                    If Digito = 10 Then
                        Digito = 0
                        Exit For
                    End If
                    If Digito < 10 Then Exit For
                Next
                ' Str puts a leading space before a positive number, so Trim is needed before the
                ' digit is appended. The example above gives "2000000001234".
                CodBarras = CodBarras & Trim(Str(Digito))
                Codigo = Mid(CodBarras, 13, 1)

                Try

                    ' The empty-barcode condition means products that already have a barcode are
                    ' not overwritten.
                    MySql = " update produtos set estoque_codbarras=? where estoque_codigo=? and estoque_codbarras='' "

                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("@codbarras", CodBarras)
                    cmd.Parameters.AddWithValue("@codigo", DataGridView1.Rows(i).Cells(0).Value.ToString)
                    Registros = cmd.ExecuteNonQuery()
                    ' y counts every command that ran, including ones that matched no row because
                    ' the product already had a barcode.
                    y = y + 1


                Catch ex As Exception
                    ' A failure on one row is reported and the loop moves on to the next row.
                    MsgBox("Erro durante atualização do código de barras do produto: " & DataGridView1.Rows(i).Cells(0).Value.ToString & " " & Err.Description)
                End Try
            Next i
            Conexao.Close()

            MsgBox("Foram gerados " & y & " código de barras.", vbInformation)
            Exit Sub

        End If

        ' Verification only reports problems and never changes data. Its result is a text file,
        ' and the method exits without running the batch UPDATE.
        If CheckVerificarCodBarras.Checked = True Then

            Msg = ""
            Me.Cursor = Cursors.WaitCursor
            For i = 0 To DataGridView1.Rows.Count - 1
                If Trim(DataGridView1.Rows(i).Cells("estoque_codBarras").Value.ToString) <> "" Then
                    ' Barcodes longer than 12 characters go through Ean13. Shorter, non-empty ones
                    ' are reported without checking. Empty ones are skipped.
                    If Len(DataGridView1.Rows(i).Cells("estoque_codBarras").Value.ToString) > 12 Then

                        If Ean13(Trim(DataGridView1.Rows(i).Cells("estoque_codBarras").Value.ToString)) <> True Then
                            Msg = Msg & " Código de Barras do produto: " & DataGridView1.Rows(i).Cells("código").Value.ToString & ", Não Confere: " & DataGridView1.Rows(i).Cells("estoque_codBarras").Value.ToString & vbCrLf
                        End If
                    Else
                        Msg = Msg & " Código de Barras do produto: " & DataGridView1.Rows(i).Cells("código").Value.ToString & ", Não Confere: " & DataGridView1.Rows(i).Cells("estoque_codBarras").Value.ToString & vbCrLf
                    End If
                End If

            Next i

            If Not IO.Directory.Exists(App_Path() & "\arquivos") Then
                IO.Directory.CreateDirectory(App_Path() & "\arquivos")
            End If
            ' The report is named by today's date, with slashes replaced because they cannot
            ' appear in file names.
            Dim Arquivo As String = (App_Path() & "\arquivos\CodBarras-Inconsistências-" & Replace(Today, "/", "-") & ".txt")
            Dim grava As System.IO.StreamWriter
            grava = Nothing
            ' Opening the writer with only a path replaces any existing report of the same day.
            grava = New System.IO.StreamWriter(Arquivo)
            grava.Write(Msg)
            grava.Flush()
            grava.Close()
            Me.Cursor = Cursors.Default
            ' Opens the report with whatever program the system associates with .txt files.
            Process.Start(Arquivo)
            Exit Sub
        End If


        ' Reached only when neither barcode option was ticked. An empty option list means nothing
        ' was selected.
        If Trim(ws_opção) = "" Then
            MsgBox("Nenhuma das opções Foram Selecionadas.", vbInformation, "Garmevio")

            Exit Sub

        Else
            ' Every batch update also stamps estoque_cadastro with today's date. On SQL the date
            ' is written as a quoted short date in the current culture.
            If TipoBcoDados = "SQL" Then
                MySql = " update produtos set estoque_cadastro='" & Today.ToShortDateString _
                                   & "'," & ws_opção & ws_filtro

            Else
                ' The other database type gets a #yyyy-MM-dd# literal built with the invariant
                ' culture, so the machine's date format does not change it.
                MySql = " update produtos set estoque_cadastro=#" & Today.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) _
                & "#," & ws_opção & ws_filtro
            End If

            ' When the settings entry AtualizarLojas reads "S", the statement is passed to
            ' CatalogoProdutos.AtualizarFilial_Lote. The exception is stock zeroing, which always
            ' runs only on the local connection.
            If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper() = "S" Then
                If CheckZerarEstoque.Checked = True Then
                    Conexao = New OleDbConnection(ConnectionString)

                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Connection.Open()

                    Registros = cmd.ExecuteNonQuery()
                    Conexao.Close()
                Else
                    CatalogoProdutos.AtualizarFilial_Lote(MySql)
                End If
            Else
                ' With store updates off, the statement runs once on the local connection, and
                ' Registros receives the affected row count.
                Conexao = New OleDbConnection(ConnectionString)

                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()

                Registros = cmd.ExecuteNonQuery()
                Conexao.Close()
            End If

            MsgBox("Operação Concluída: " & Registros & " Processados.", vbInformation, "Garmevio")

            ' The log records the full option list and filter, so the exact change can be read
            ' back later.
            MeuLog.log(String.Format("{0}", Now & " - Alteracao Produtos em lote - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & Empresas.Empresa & " " & ws_opção & " " & ws_filtro), PastaSistema & "LOGWALLEG.dat")
        End If

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal: a'b becomes
    ''' a''b. Nothing becomes an empty string.
    ''' </summary>
    Private Shared Function ParaLiteralSql(valor As String) As String
        If valor Is Nothing Then Return ""
        Return valor.Replace("'", "''")
    End Function

End Class
