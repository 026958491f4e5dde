' Saves the product shown on the catalog form to the Produtos table, as a new row or as an update
' of the row whose estoque_codigo matches the code field, depending on ws_opção. The statement
' text and its positional OleDb parameters are built side by side: each "?" appended to MySql is
' paired with the AddWithValue call that follows it, in the same order. When TipoBcoDados is
' "SQL", decimal fields typed with Brazilian separators are rewritten to a dot decimal before
' binding; otherwise the raw text is bound. A settings flag decides whether the finished command
' is handed to AtualizarFilial or run here on a new connection. In the local path the save is then
' confirmed and logged, and a second flag decides whether the form is cleared.
Imports System
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds either an INSERT or an UPDATE for the current product, chosen by ws_opção. Both
    ''' branches leave the statement in MySql and the matching values in cmdProduto.Parameters, and
    ''' the shared tail executes them.
    ''' </summary>
    Private Sub AtualizarProduto()

        ' A fresh command per save, so parameters from an earlier call do not carry over. Its
        ' parameter list grows in the same order as the placeholders appended to MySql.
        Dim cmdProduto As New OleDbCommand
        ' Runs before any ws_ code is concatenated into the statement below.
        VerificarCombosProdutos()


        ' A blank or whitespace-only observation is replaced by "-". The memo is later saved with
        ' two spaces appended, so a blank box ends up as "-" followed by two spaces.
        If Trim(txtObservacoes.Text) = "" Then txtObservacoes.Text = "-"

        If ws_opção = "Incluir" Then

            ' Column list for a new row. The values list built after it must follow this exact
            ' column order, mixing "?" placeholders with literals such as '0' for the stock
            ' counters and 1 for estoque_ativo.
            MySql = " INSERT INTO Produtos (estoque_codigo, estoque_referência,estoque_descrição,estoque_descrição2,estoque_DescrReduzida,estoque_CodBarras,Estoque_Anterior,"
            MySql = MySql & "Entradas,Saídas,estoque_reserva,estoque_minimo,estoque_pedido,estoque_custoMédio,estoque_CustoReposição,estoque_avista,estoque_tabela,estoque_promocao,"
            MySql = MySql & "estoque_desconto,estoque_syneza,estoque_pesoliq,estoque_pesobru,estoque_unidade,estoque_codfor,estoque_ultqte,estoque_ultcusto,"
            MySql = MySql & "pacote,estoque_linha,estoque_setor,estoque_figura,estoque_memo,estoque_icms,estoque_Cadastro,estoque_margem,estoque_margem2,"
            MySql = MySql & "estoque_margem3,estoque_marca,estoque_ativo,Moeda,estoque_local,TipoProduto,SitTributária,decimais,comissionar,BaixaEstoque,IcmsBaseCalc,"
            MySql = MySql & "SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,IcmsSubsTTrib,cfop,NCM,tributo,tributoST,percomissao,"
            MySql = MySql & "cest,combustível,cubagem,TipoValidade,ValidadeDias,TempoReposição,estoque_grade,comprar,descANP,Altura,Largura,Comprimento,DesctoMaximo,CodBarrasCaixa,"
            MySql = MySql & "CodBarrasCaixaQtde,cstpis,cstCofins,icmsCompra,sku,códigoSite,MOdelo,composição,validade,cor,tamanho,PreçoSite)"

    ' OleDb binds "?" by position only, so each placeholder is filled by the next AddWithValue
    ' call in sequence. Adding a column means adding both its placeholder and its parameter at the
    ' same relative spot.
    MySql += " Values (?,?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
    ' Trimming and then appending a space stores the reference with exactly one trailing space, so
    ' even an empty box yields a one-character value.
    cmdProduto.Parameters.AddWithValue("?", Trim(txtReferencia.Text) & " ")
    cmdProduto.Parameters.AddWithValue("?", Trim(txtDescricao.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtComplemento.Text))
    ' Binds estoque_DescrReduzida and estoque_CodBarras, zeroes Estoque_Anterior, Entradas, Saídas
    ' and estoque_reserva, binds estoque_minimo and zeroes estoque_pedido.
    MySql += "?,?,'0','0','0','0',?,'0',"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtReduzida.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtCodBarras.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtMinimo.Text))
    ' On SQL the typed numbers are normalised before binding; the Else branch binds the same
    ' fields as raw text.
    If TipoBcoDados = "SQL" Then

    MySql += "?,?,"
    ' Removing dots and then turning commas into dots converts the Brazilian format: "1.234,56"
    ' becomes "1234,56" and then "1234.56". Swapping the two Replace calls would strip the decimal
    ' point as well.
    cmdProduto.Parameters.AddWithValue("?", txtCustoMedio.Text.Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtCustoCompra.Text.Replace(".", "").Replace(",", "."))
    ' estoque_syneza is concatenated from ws_CodSyneza inside quotes, so it adds text but no
    ' parameter. The four placeholders take the à vista, tabela, promoção and atacado prices.
    MySql += "?,?,?,?,'" & ws_CodSyneza & "',"
    cmdProduto.Parameters.AddWithValue("?", txtAVista.Text.Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtTabela.Text.Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtPromocao.Text.Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtAtacado.Text.Replace(".", "").Replace(",", "."))
    MySql += "?,'0',?,?,?,"
    ' Weight only has its comma swapped, so "0,5" becomes "0.5" but a thousands dot stays in
    ' place. On insert estoque_pesobru is fixed at '0'.
    cmdProduto.Parameters.AddWithValue("?", txtPeso.Text.Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtUnidade.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtBaixarEstoque.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtQteMin.Text).Replace(",", "."))
    ' Line and sector codes are written as bare, unquoted values; only estoque_ultcusto and pacote
    ' take parameters here.
    MySql += "?,?," & ws_codLinha & "," & ws_codSetor & ","
    cmdProduto.Parameters.AddWithValue("?", txtCustoMedio.Text.Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtPacote.Text).Replace(",", "."))
    ' The registration date is a quoted literal built through ConverteDataSQL. It sits between the
    ' parameters for figura, memo and ICMS and those for the first two margins.
    MySql += "?,?,?,'" & ConverteDataSQL(Today) & "',?,?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtFigura.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtObservacoes.Text) & "  ")
    cmdProduto.Parameters.AddWithValue("?", txtICMS.Text.Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtMargemAVista.Text.Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtMargemTabela.Text.Replace(",", "."))
    ' For a new product estoque_ativo is fixed at 1, while brand, currency and location come from
    ' ws_ codes. The placeholder before them is estoque_margem3.
    MySql += "?," & ws_CodMarca & ",1," & ws_codMoeda & "," & ws_codLocal & ","
    cmdProduto.Parameters.AddWithValue("?", txtMargemPromocao.Text.Replace(",", "."))

    Else
    ' Same placeholders as the SQL branch, bound with the text exactly as typed.
    MySql += "?,?,"
    cmdProduto.Parameters.AddWithValue("?", txtCustoMedio.Text)
    cmdProduto.Parameters.AddWithValue("?", txtCustoCompra.Text)
    MySql += "?,?,?,?,'" & ws_CodSyneza & "',"
    cmdProduto.Parameters.AddWithValue("?", txtAVista.Text)
    cmdProduto.Parameters.AddWithValue("?", txtTabela.Text)
    cmdProduto.Parameters.AddWithValue("?", txtPromocao.Text)
    cmdProduto.Parameters.AddWithValue("?", txtAtacado.Text)
    MySql += "?,'0',?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", txtPeso.Text)
    cmdProduto.Parameters.AddWithValue("?", Trim(txtUnidade.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtBaixarEstoque.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtQteMin.Text))
    MySql += "?,?," & ws_codLinha & "," & ws_codSetor & ","
    cmdProduto.Parameters.AddWithValue("?", txtÚltimoCusto.Text)
    cmdProduto.Parameters.AddWithValue("?", Trim(txtPacote.Text))
    ' Here the date literal is Today turned into text by string concatenation rather than through
    ' ConverteDataSQL.
    MySql += "?,?,?,'" & Today & "',?,?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtFigura.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtObservacoes.Text) & "  ")
    cmdProduto.Parameters.AddWithValue("?", txtICMS.Text)
    cmdProduto.Parameters.AddWithValue("?", txtMargemAVista.Text)
    cmdProduto.Parameters.AddWithValue("?", txtMargemTabela.Text)
    MySql += "?," & ws_CodMarca & ",1," & ws_codMoeda & "," & ws_codLocal & ","
    cmdProduto.Parameters.AddWithValue("?", txtMargemPromocao.Text)

    End If
    ' Covers TipoProduto through IcmsBaseCalc. The tax situation is the only parameter; decimais
    ' and IcmsBaseCalc are '0' and BaixaEstoque is 1.
    MySql += ws_codTipoProduto & ",? ,'0'," & ws_codComissionar & ",1,'0',"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtSitTributaria.Text) & " ")
    ' SubstTributária is stored as '1' or '0' from the checkbox.
    If CheckSubstTrib.Checked = True Then
        MySql += "'1',"
    Else
        MySql += "'0',"
    End If
    ' Covers codSubstTributária through NCM. SubstMargem and IcmsSubsTTrib are '0', ModalBCIcms is
    ' '0', and ModalBCIcmsSubst and CodEnquadIPi are a single space. The four parameters are the
    ' substitution code, the IPI CST, cfop (taken from txtECF) and NCM.
    MySql += "?,'0','0',' ',?,' ','" & "0" & "',?,?,"
    cmdProduto.Parameters.AddWithValue("?", TxtCodSubstTrib.Text & " ")
    cmdProduto.Parameters.AddWithValue("?", txtCSTIPI.Text.Trim & " ")
    cmdProduto.Parameters.AddWithValue("?", txtECF.Text)
    cmdProduto.Parameters.AddWithValue("?", Trim(txtNCM.Text))
    ' On SQL, tributo and tributoST get the same dot-then-comma conversion as the prices.
    ' Commission, CEST and fuel are bound as typed on both branches, and cubagem only has its
    ' comma swapped.
    If TipoBcoDados = "SQL" Then
    MySql += "?,?,?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(Tributo.Text).Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", Trim(TributoST.Text).Replace(".", "").Replace(",", "."))
    cmdProduto.Parameters.AddWithValue("?", txtComissao.Text)
    cmdProduto.Parameters.AddWithValue("?", txtCest.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtCombustível.Text)
    MySql += "?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(TxtCubagem.Text).Replace(",", "."))
    Else
    MySql += "?,?,?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(Tributo.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(TributoST.Text))
    cmdProduto.Parameters.AddWithValue("?", txtComissao.Text)
    cmdProduto.Parameters.AddWithValue("?", txtCest.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtCombustível.Text)
    MySql += "?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(TxtCubagem.Text))
    End If

    ' TipoValidade is '0' only when the combo reads exactly "Garantia"; any other text, including
    ' empty, stores '1'.
    If ComboTipoValidade.Text = "Garantia" Then
        MySql += "'0',"
    Else
        MySql += "'1',"
    End If
    ' estoque_grade is a '1'/'0' literal from CheckGrade, placed between
    ' ValidadeDias/TempoReposição and comprar/descANP. There is no trailing comma because the next
    ' fragment starts with one.
    MySql += "?,?,'" & IIf(CheckGrade.Checked = True, "1", "0") & "',?,?"
    cmdProduto.Parameters.AddWithValue("?", TxtDiasValidade.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtTempoReposição.Text)
    cmdProduto.Parameters.AddWithValue("?", txtComprar.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtDescANP.Text.Trim)
    ' Nine placeholders for Altura through icmsCompra. On insert the dimensions are bound as typed
    ' for both database types.
    MySql += ",?,?,?,?,?,?,?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", TxtAltura.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtLargura.Text)
    cmdProduto.Parameters.AddWithValue("?", TxtComprimento.Text)
    cmdProduto.Parameters.AddWithValue("?", txtDescMaximo.Text)
    cmdProduto.Parameters.AddWithValue("?", txtBarrasCaixa.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtBarrasCaixaQtde.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtCstPis.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtCstCofins.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtICMSCompra.Text.Trim)
    ' códigoSite gets a blank literal on insert, so only sku, modelo, composição, validade, cor
    ' and tamanho are bound here.
    MySql += "?,' ',?,?,?,?,?,"
    cmdProduto.Parameters.AddWithValue("?", txtSKU.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtModelo.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtComposição.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtValidade.Text.Trim)
    cmdProduto.Parameters.AddWithValue("?", txtCor.Text)
    cmdProduto.Parameters.AddWithValue("?", txtTamanho.Text)

    ' The closing placeholder is PreçoSite, converted like the other prices on SQL.
    If TipoBcoDados = "SQL" Then
        MySql += "?)"
        cmdProduto.Parameters.AddWithValue("?", txtPreçoSite.Text.Replace(".", "").Replace(",", "."))
    Else
    MySql += "?)"
    cmdProduto.Parameters.AddWithValue("?", txtPreçoSite.Text)
    End If

        ElseIf ws_opção = "Alterar" Then

            ' The update sets the editable columns and keys the row by estoque_codigo, which is
            ' not among the SET columns. Its parameter is appended last to match the final "?" in
            ' the WHERE clause.
            MySql = "  UPDATE Produtos Set estoque_referência =?,estoque_descrição =?,estoque_descrição2 =?,"
            cmdProduto.Parameters.AddWithValue("?", Trim(txtReferencia.Text) & " ")
            cmdProduto.Parameters.AddWithValue("?", Trim(txtDescricao.Text))
            cmdProduto.Parameters.AddWithValue("?", Trim(txtComplemento.Text) & " ")
    MySql += "estoque_DescrReduzida =?,estoque_CodBarras =?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtReduzida.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtCodBarras.Text))

    ' On SQL most numeric fields pass through TrocaPontoVirgula, while tributo and tributoST use
    ' the inline Replace pair.
    If TipoBcoDados = "SQL" Then

        MySql += "estoque_minimo=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMinimo.Text)))
            ' Without the "Alteração de Preços" permission, the empty Then branch leaves the cost
            ' and price columns out of the SET list, so their stored values stay as they were.
            If VerificarPermissão("Alteração de Preços") = False Then
            Else

        MySql += "estoque_custoMédio =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtCustoMedio.Text)))
        MySql += "estoque_custoReposição =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtCustoCompra.Text)))
        MySql += "estoque_ultcusto =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtÚltimoCusto.Text)))
        MySql += "estoque_avista=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtAVista.Text)))
        MySql += "estoque_tabela =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtTabela.Text)))
        MySql += "estoque_promocao =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPromocao.Text)))
        MySql += "estoque_desconto=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtAtacado.Text)))
        MySql += "preçoSite=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPreçoSite.Text)))
            End If

        ' Net and gross weight both receive the same txtPeso value on update.
        MySql += "estoque_pesoliq=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPeso.Text)))
        MySql += "estoque_pesobru=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPeso.Text)))
        MySql += "pacote=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPacote.Text)))
        MySql += "estoque_ultqte=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtQteMin.Text)))
        MySql += "estoque_margem=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemAVista.Text)))
        MySql += "estoque_margem2=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemTabela.Text)))
        MySql += "estoque_margem3=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemPromocao.Text)))
        MySql += "tributo=?,"
        cmdProduto.Parameters.AddWithValue("?", Tributo.Text.Replace(".", "").Replace(",", "."))
        MySql += "tributoST=?,"
        cmdProduto.Parameters.AddWithValue("?", TributoST.Text.Replace(".", "").Replace(",", "."))
        MySql += "percomissao=?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(txtComissao.Text))
        MySql += "estoque_icms =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtICMS.Text)))
        MySql += "IcmsBaseCalc =?,"
        cmdProduto.Parameters.AddWithValue("?", TrocaPontoVirgula(TxtBaseCalculo.Text))
        ' Every update rewrites estoque_cadastro to today's date.
        MySql += "estoque_cadastro='" & ConverteDataSQL(Today.ToShortDateString) & "',"
        MySql += "cest=?,"
        cmdProduto.Parameters.AddWithValue("?", txtCest.Text)
    Else

        MySql += "estoque_minimo=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtMinimo.Text))
        ' Same permission gate as the SQL branch. estoque_avista comes first here, but each
        ' placeholder is added together with its parameter, so the order still lines up.
        If VerificarPermissão("Alteração de Preços") = False Then
        Else
        MySql += "estoque_avista=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtAVista.Text))
        MySql += "estoque_custoMédio =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtCustoMedio.Text))
        MySql += "estoque_custoReposição =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtCustoCompra.Text))
        MySql += "estoque_ultcusto =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtÚltimoCusto.Text))
        MySql += "estoque_tabela =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtTabela.Text))
        MySql += "estoque_promocao =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtPromocao.Text))
        MySql += "estoque_desconto =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtAtacado.Text))
        MySql += "PreçoSite =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtPreçoSite.Text))
        End If
        MySql += "estoque_pesoliq=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtPeso.Text))
        MySql += "estoque_pesobru=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtPeso.Text))
        MySql += "pacote=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtPacote.Text))
        MySql += "estoque_ultqte=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtQteMin.Text))
        MySql += "estoque_margem=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtMargemAVista.Text))
        MySql += "estoque_margem2=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtMargemTabela.Text))
        MySql += "estoque_margem3=?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtMargemPromocao.Text))
        MySql += "tributo=?,"
        ' Only thousands dots are removed on this branch, so "1.234,56" is bound as "1234,56" with
        ' its comma kept.
        cmdProduto.Parameters.AddWithValue("?", Tributo.Text.Replace(".", ""))
        MySql += "tributoST=?,"
        cmdProduto.Parameters.AddWithValue("?", TributoST.Text.Replace(".", ""))
        MySql += "percomissao=?,"
        cmdProduto.Parameters.AddWithValue("?", txtComissao.Text)
        MySql += "estoque_icms =?,"
        cmdProduto.Parameters.AddWithValue("?", Trim(txtICMS.Text))
        MySql += "IcmsBaseCalc =?,"
        cmdProduto.Parameters.AddWithValue("?", TxtBaseCalculo.Text)
        MySql += "estoque_cadastro='" & Today & "',"
        MySql += "cest=?,"
        cmdProduto.Parameters.AddWithValue("?", txtCest.Text & " ")
    End If

    ' From here the SET list is shared by both database types.
    MySql += "estoque_syneza ='" & ws_CodSyneza & "',"
    MySql += "estoque_unidade =?,estoque_codfor =?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtUnidade.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtBaixarEstoque.Text))
    MySql += "estoque_linha =" & ws_codLinha & ",estoque_setor =" & ws_codSetor & ","
    MySql += "estoque_figura =?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtFigura.Text) & " ")
    MySql += "estoque_memo =?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtObservacoes.Text) & "  ")
    ' Unlike the insert, estoque_ativo follows ws_CodAtivo instead of being fixed at 1. These ws_
    ' codes are concatenated unquoted.
    MySql += "estoque_marca = " & ws_CodMarca & ",estoque_ativo =" & ws_CodAtivo & ",Moeda =" & ws_codMoeda & ",estoque_local = " & ws_codLocal & ","
    MySql += "TipoProduto =" & ws_codTipoProduto & ",comissionar =" & ws_codComissionar & ",BaixaEstoque =1,"
    MySql += "sitTributária  =?,"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtSitTributaria.Text) & " ")
    If CheckSubstTrib.Checked = True Then
        MySql += "SubstTributária  ='1',"
    Else
        MySql += "SubstTributária  ='0',"
    End If

    ' On update SubstMargem is bound from txtLucroIVA and, just below, IcmsSubsTTrib from
    ' txtSubstTributaria, whereas the insert writes '0' to both.
    MySql += "CodSubstTributária =?,SubstMargem =?,"
    cmdProduto.Parameters.AddWithValue("?", TxtCodSubstTrib.Text & " ")
    cmdProduto.Parameters.AddWithValue("?", txtLucroIVA.Text)
    MySql += "ModalBCIcms ='0',ModalBCIcmsSubst ='0',SitTribIpi =?,CodEnquadIPi ='0',IcmsSubsTTrib =?,"
    cmdProduto.Parameters.AddWithValue("?", txtCSTIPI.Text.Trim & " ")
    cmdProduto.Parameters.AddWithValue("?", Trim(txtSubstTributaria.Text))

    MySql += "cfop =?,NCM =? "
    cmdProduto.Parameters.AddWithValue("?", Trim(txtECF.Text))
    cmdProduto.Parameters.AddWithValue("?", Trim(txtNCM.Text) & " ")
    MySql += ",combustível=? "
    cmdProduto.Parameters.AddWithValue("?", TxtCombustível.Text)
    MySql += ",descANP=? "
    cmdProduto.Parameters.AddWithValue("?", TxtDescANP.Text.Trim)
    MySql += ",cubagem=?"
    cmdProduto.Parameters.AddWithValue("?", TxtCubagem.Text)
    If ComboTipoValidade.Text = "Garantia" Then
        MySql += ",TipoValidade='0'"
    Else
        MySql += ",TipoValidade='1'"
    End If
    MySql += ",ValidadeDias=?"
    cmdProduto.Parameters.AddWithValue("?", TxtDiasValidade.Text)
    MySql += ",TempoReposição=?"
    cmdProduto.Parameters.AddWithValue("?", TxtTempoReposição.Text)
    MySql += ",comprar=?"
    cmdProduto.Parameters.AddWithValue("?", txtComprar.Text)
    ' Dimensions get the dot-then-comma conversion only on SQL.
    If TipoBcoDados = "SQL" Then
        MySql += ",Altura=?"
        cmdProduto.Parameters.AddWithValue("?", TxtAltura.Text.Replace(".", "").Replace(",", "."))
        MySql += ",Largura=?"
        cmdProduto.Parameters.AddWithValue("?", TxtLargura.Text.Replace(".", "").Replace(",", "."))
        MySql += ",Comprimento=?"
        cmdProduto.Parameters.AddWithValue("?", TxtComprimento.Text.Replace(".", "").Replace(",", "."))
    Else
        MySql += ",Altura=?"
        cmdProduto.Parameters.AddWithValue("?", TxtAltura.Text)
        MySql += ",Largura=?"
        cmdProduto.Parameters.AddWithValue("?", TxtLargura.Text)
        MySql += ",Comprimento=?"
        cmdProduto.Parameters.AddWithValue("?", TxtComprimento.Text)
    End If
    MySql += ",DesctoMaximo=?"
    cmdProduto.Parameters.AddWithValue("?", txtDescMaximo.Text)
    MySql += ",codBarrasCaixa=?"
    cmdProduto.Parameters.AddWithValue("?", txtBarrasCaixa.Text.Trim)
    MySql += ",codBarrasCaixaQtde=?"
    cmdProduto.Parameters.AddWithValue("?", txtBarrasCaixaQtde.Text.Trim)
    MySql += ",cstPis=?"
    cmdProduto.Parameters.AddWithValue("?", txtCstPis.Text.Trim)
    MySql += ",cstCofins=?"
    cmdProduto.Parameters.AddWithValue("?", txtCstCofins.Text.Trim)
    MySql += ",icmscompra=?"
    cmdProduto.Parameters.AddWithValue("?", txtICMSCompra.Text.Trim)
    MySql += ",sku=?"
    cmdProduto.Parameters.AddWithValue("?", txtSKU.Text.Trim)
    MySql += ",cor=?"
    cmdProduto.Parameters.AddWithValue("?", txtCor.Text.Trim)
    MySql += ",tamanho=?"
    cmdProduto.Parameters.AddWithValue("?", txtTamanho.Text.Trim)
    MySql += ",modelo=?"
    cmdProduto.Parameters.AddWithValue("?", txtModelo.Text.Trim)
    MySql += ",composição=?"
    cmdProduto.Parameters.AddWithValue("?", txtComposição.Text.Trim)
    MySql += ",validade=?"
    cmdProduto.Parameters.AddWithValue("?", txtValidade.Text.Trim)

    ' estoque_grade is a quoted '1'/'0' literal, and códigoSite is bound from the form, unlike the
    ' insert, which leaves it blank.
    MySql += ",estoque_grade='" & IIf(CheckGrade.Checked = True, "1", "0") & "'"
    MySql += ",códigoSite=?"
    cmdProduto.Parameters.AddWithValue("?", txtCódigoSite.Text.Trim)
    ' This must stay the last parameter, since the WHERE placeholder is the final "?" in the
    ' statement.
    MySql += " where estoque_codigo=?"
    cmdProduto.Parameters.AddWithValue("?", Trim(txtCodigo.Text))
    End If

        ' The statement is complete here; from this point it is either forwarded or executed, not
        ' both.
        cmdProduto.CommandText = MySql
        ' When Fu_le_Meuini returns "S" for AtualizarLojas, ignoring case and surrounding spaces,
        ' the whole command, parameters included, goes to AtualizarFilial instead of local
        ' execution.
        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            AtualizarFilial(cmdProduto)
        Else

            Try
                ' A new connection is opened for this save and assigned to the shared Conexao and
                ' cmd fields.
                Conexao = New OleDbConnection(ConnectionString)
                cmd = cmdProduto
                cmd.Connection = Conexao
                cmd.Connection.Open()
                ' A timeout of 0 lets the statement run with no time limit.
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception

                ' On failure the error is shown and the method returns at once, so no
                ' confirmation, log entry or field clearing happens.
                MsgBox("Erro incluindo/alterando produto: " & Err.Description)
                Exit Sub
            End Try

        End If

        ' The same setting is read again. In the forwarding path no confirmation or log is written
        ' here.
        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
        Else
            MsgBox("Registro Atualizado.", MsgBoxStyle.Information, "Garmevio")
            ' The log line holds a timestamp, the user name padded to 20 characters, the product
            ' code, the SQL text and the parameter values joined with "; ". A 3-letter name gets
            ' Space(17), and Math.Max keeps the count at 0 for names longer than 20.
            MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql & " - " & String.Join("; ", cmdProduto.Parameters.Cast(Of OleDbParameter).Select(Function(p) p.Value))), PastaSistema & "LOGWALLEG.dat")
        End If

        'LIMPAR TELAS
        If UCase(Fu_le_Meuini("Produtos", "LimparTela", 3)) = "S" Then
            ' Clearing runs only when the LimparTela setting is "S". It applies to both paths,
            ' unless local execution failed and returned early.
            LimparCampos()
        End If

    End Sub

End Class
