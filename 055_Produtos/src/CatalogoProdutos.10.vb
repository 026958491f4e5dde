Imports System
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarProduto()

        VerificarCombosProdutos()


        If Trim(txtObservacoes.Text) = "" Then txtObservacoes.Text = "-"

        If ws_opção = "Incluir" Then

            MySql = " INSERT INTO Produtos (estoque_codigo, estoque_referência,estoque_descrição,estoque_descrição2,estoque_DescrReduzida,estoque_CodBarras,Estoque_Anterior,"
            MySql = MySql & "Entradas,Saídas,estoque_reserva,estoque_minimo,estoque_pedido,estoque_custoMédio,estoque_CustoReposição,estoque_avista,estoque_tabela,estoque_promocao,"
            MySql = MySql & "estoque_desconto,estoque_syneza,estoque_pesoliq,estoque_pesobru,estoque_unidade,estoque_codfor,estoque_ultqte,estoque_ultcusto,"
            MySql = MySql & "pacote,estoque_linha,estoque_setor,estoque_figura,estoque_memo,estoque_icms,estoque_Cadastro,estoque_margem,estoque_margem2,"
            MySql = MySql & "estoque_margem3,estoque_marca,estoque_ativo,Moeda,estoque_local,TipoProduto,SitTributária,decimais,comissionar,BaixaEstoque,IcmsBaseCalc,"
            MySql = MySql & "SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,IcmsSubsTTrib,cfop,NCM,tributo,tributoST,percomissao,"
            MySql = MySql & "cest,combustível,cubagem,TipoValidade,ValidadeDias,TempoReposição,estoque_grade,comprar,descANP,Altura,Largura,Comprimento,DesctoMaximo,CodBarrasCaixa,"
            MySql = MySql & "CodBarrasCaixaQtde,cstpis,cstCofins,icmsCompra,sku,códigoSite,MOdelo,composição,validade,cor,tamanho,PreçoSite)"

    MySql += " Values ('" & Trim(txtCodigo.Text) & "','" & Trim(txtReferencia.Text) & " ','" & Trim(txtDescricao.Text) & "','" & Trim(txtComplemento.Text) & "','"
    MySql += Trim(txtReduzida.Text) & "','" & Trim(txtCodBarras.Text) & "','0','0','0','0','" & Trim(txtMinimo.Text) & "','0','"
    If TipoBcoDados = "SQL" Then

    MySql += txtCustoMedio.Text.Replace(".", "").Replace(",", ".") & "','" & txtCustoCompra.Text.Replace(".", "").Replace(",", ".") & "','"
    MySql += txtAVista.Text.Replace(".", "").Replace(",", ".") & "','" & txtTabela.Text.Replace(".", "").Replace(",", ".") & "','" & txtPromocao.Text.Replace(".", "").Replace(",", ".") & "','" & txtAtacado.Text.Replace(".", "").Replace(",", ".") & "','" & ws_CodSyneza & "','"
    MySql += txtPeso.Text.Replace(",", ".") & "','0','" & Trim(txtUnidade.Text) & "','" & Trim(txtBaixarEstoque.Text) & "','" & Trim(txtQteMin.Text).Replace(",", ".") & "','"
    MySql += txtCustoMedio.Text.Replace(".", "").Replace(",", ".") & "','" & Trim(txtPacote.Text).Replace(",", ".") & "'," & ws_codLinha & "," & ws_codSetor & ",'"
    MySql += Trim(txtFigura.Text) & "','" & Trim(txtObservacoes.Text) & "  ','" & txtICMS.Text.Replace(",", ".") & "','" & ConverteDataSQL(Today) & "','" & txtMargemAVista.Text.Replace(",", ".") & "','" & txtMargemTabela.Text.Replace(",", ".") & "','"
    MySql += txtMargemPromocao.Text.Replace(",", ".") & "'," & ws_CodMarca & ",1," & ws_codMoeda & "," & ws_codLocal & ","

    Else
    MySql += txtCustoMedio.Text & "','" & txtCustoCompra.Text & "','"
    MySql += txtAVista.Text & "','" & txtTabela.Text & "','" & txtPromocao.Text & "','" & txtAtacado.Text & "','" & ws_CodSyneza & "','"
    MySql += txtPeso.Text & "','0','" & Trim(txtUnidade.Text) & "','" & Trim(txtBaixarEstoque.Text) & "','" & Trim(txtQteMin.Text) & "','"
    MySql += txtÚltimoCusto.Text & "','" & Trim(txtPacote.Text) & "'," & ws_codLinha & "," & ws_codSetor & ",'"
    MySql += Trim(txtFigura.Text) & "','" & Trim(txtObservacoes.Text) & "  ','" & txtICMS.Text & "','" & Today & "','" & txtMargemAVista.Text & "','" & txtMargemTabela.Text & "','"
    MySql += txtMargemPromocao.Text & "'," & ws_CodMarca & ",1," & ws_codMoeda & "," & ws_codLocal & ","

    End If
    MySql += ws_codTipoProduto & ",'" & Trim(txtSitTributaria.Text) & " ' ,'0'," & ws_codComissionar & ",1,'0',"
    If CheckSubstTrib.Checked = True Then
        MySql += "'1',"
    Else
        MySql += "'0',"
    End If
    MySql += "'" & TxtCodSubstTrib.Text & " ','0','0',' ','" & txtCSTIPI.Text.Trim & " ',' ','" & "0" & "','" & txtECF.Text & "','" & Trim(txtNCM.Text) & "','"
    If TipoBcoDados = "SQL" Then
    MySql += Trim(Tributo.Text).Replace(".", "").Replace(",", ".") & "','" & Trim(TributoST.Text).Replace(".", "").Replace(",", ".") & "','" & txtComissao.Text & "','" & txtCest.Text & "','" & TxtCombustível.Text & "','"
    MySql += Trim(TxtCubagem.Text).Replace(",", ".") & "',"
    Else
    MySql += Trim(Tributo.Text) & "','" & Trim(TributoST.Text) & "','" & txtComissao.Text & "','" & txtCest.Text & "','" & TxtCombustível.Text & "','"
    MySql += Trim(TxtCubagem.Text) & "',"
    End If

    If ComboTipoValidade.Text = "Garantia" Then
        MySql += "'0','"
    Else
        MySql += "'1','"
    End If
    MySql += TxtDiasValidade.Text & "','" & TxtTempoReposição.Text & "','" & IIf(CheckGrade.Checked = True, "1", "0") & "','" & txtComprar.Text & "','" & TxtDescANP.Text.Trim & "'"
    MySql += ",'" & TxtAltura.Text & "','" & TxtLargura.Text & "','" & TxtComprimento.Text & "','" & txtDescMaximo.Text & "','" & txtBarrasCaixa.Text.Trim & "','" & txtBarrasCaixaQtde.Text.Trim & "','" & txtCstPis.Text.Trim & "','" & txtCstCofins.Text.Trim & "','" & txtICMSCompra.Text.Trim & "','"
    MySql += txtSKU.Text.Trim & "',' ','" & txtModelo.Text.Trim & "','" & txtComposição.Text.Trim & "','" & txtValidade.Text.Trim & "','" & txtCor.Text & "','" & txtTamanho.Text & "','"

    If TipoBcoDados = "SQL" Then
        MySql += txtPreçoSite.Text.Replace(".", "").Replace(",", ".") & "')"
    Else
    MySql += txtPreçoSite.Text & "')"
    End If

        ElseIf ws_opção = "Alterar" Then

            MySql = "  UPDATE Produtos Set estoque_referência ='" & Trim(txtReferencia.Text) & " ',estoque_descrição ='" & Trim(txtDescricao.Text) & "',estoque_descrição2 ='" & Trim(txtComplemento.Text) & " ',"
    MySql += "estoque_DescrReduzida ='" & Trim(txtReduzida.Text) & "',estoque_CodBarras ='" & Trim(txtCodBarras.Text) & "',"

    If TipoBcoDados = "SQL" Then

        MySql += "estoque_minimo='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMinimo.Text)) & "',"
            If VerificarPermissão("Alteração de Preços") = False Then
            Else

        MySql += "estoque_custoMédio ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtCustoMedio.Text)) & "',"
        MySql += "estoque_custoReposição ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtCustoCompra.Text)) & "',"
        MySql += "estoque_ultcusto ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtÚltimoCusto.Text)) & "',"
        MySql += "estoque_avista='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtAVista.Text)) & "',"
        MySql += "estoque_tabela ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtTabela.Text)) & "',"
        MySql += "estoque_promocao ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPromocao.Text)) & "',"
        MySql += "estoque_desconto='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtAtacado.Text)) & "',"
        MySql += "preçoSite='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPreçoSite.Text)) & "',"
            End If

        MySql += "estoque_pesoliq='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPeso.Text)) & "',"
        MySql += "estoque_pesobru='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPeso.Text)) & "',"
        MySql += "pacote='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtPacote.Text)) & "',"
        MySql += "estoque_ultqte='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtQteMin.Text)) & "',"
        MySql += "estoque_margem='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemAVista.Text)) & "',"
        MySql += "estoque_margem2='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemTabela.Text)) & "',"
        MySql += "estoque_margem3='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtMargemPromocao.Text)) & "',"
        MySql += "tributo='" & Tributo.Text.Replace(".", "").Replace(",", ".") & "',"
        MySql += "tributoST='" & TributoST.Text.Replace(".", "").Replace(",", ".") & "',"
        MySql += "percomissao='" & TrocaPontoVirgula(txtComissao.Text) & "',"
        MySql += "estoque_icms ='" & TrocaPontoVirgula(Microsoft.VisualBasic.Trim(txtICMS.Text)) & "',"
        MySql += "IcmsBaseCalc ='" & TrocaPontoVirgula(TxtBaseCalculo.Text) & "',"
        MySql += "estoque_cadastro='" & ConverteDataSQL(Today.ToShortDateString) & "',"
        MySql += "cest='" & txtCest.Text & "',"
    Else

        MySql += "estoque_minimo='" & Trim(txtMinimo.Text) & "',"
        If VerificarPermissão("Alteração de Preços") = False Then
        Else
        MySql += "estoque_avista='" & Trim(txtAVista.Text) & "',"
        MySql += "estoque_custoMédio ='" & Trim(txtCustoMedio.Text) & "',"
        MySql += "estoque_custoReposição ='" & Trim(txtCustoCompra.Text) & "',"
        MySql += "estoque_ultcusto ='" & Trim(txtÚltimoCusto.Text) & "',"
        MySql += "estoque_tabela ='" & Trim(txtTabela.Text) & "',"
        MySql += "estoque_promocao ='" & Trim(txtPromocao.Text) & "',"
        MySql += "estoque_desconto ='" & Trim(txtAtacado.Text) & "',"
        MySql += "PreçoSite ='" & Trim(txtPreçoSite.Text) & "',"
        End If
        MySql += "estoque_pesoliq='" & Trim(txtPeso.Text) & "',"
        MySql += "estoque_pesobru='" & Trim(txtPeso.Text) & "',"
        MySql += "pacote='" & Trim(txtPacote.Text) & "',"
        MySql += "estoque_ultqte='" & Trim(txtQteMin.Text) & "',"
        MySql += "estoque_margem='" & Trim(txtMargemAVista.Text) & "',"
        MySql += "estoque_margem2='" & Trim(txtMargemTabela.Text) & "',"
        MySql += "estoque_margem3='" & Trim(txtMargemPromocao.Text) & "',"
        MySql += "tributo='" & Tributo.Text.Replace(".", "") & "',"
        MySql += "tributoST='" & TributoST.Text.Replace(".", "") & "',"
        MySql += "percomissao='" & txtComissao.Text & "',"
        MySql += "estoque_icms ='" & Trim(txtICMS.Text) & "',"
        MySql += "IcmsBaseCalc ='" & TxtBaseCalculo.Text & "',"
        MySql += "estoque_cadastro='" & Today & "',"
        MySql += "cest='" & txtCest.Text & " ',"
    End If

    MySql += "estoque_syneza ='" & ws_CodSyneza & "',"
    MySql += "estoque_unidade ='" & Trim(txtUnidade.Text) & "',estoque_codfor ='" & Trim(txtBaixarEstoque.Text) & "',"
    MySql += "estoque_linha =" & ws_codLinha & ",estoque_setor =" & ws_codSetor & ","
    MySql += "estoque_figura ='" & Trim(txtFigura.Text) & " ',"
    MySql += "estoque_memo ='" & Trim(txtObservacoes.Text) & "  ',"
    MySql += "estoque_marca = " & ws_CodMarca & ",estoque_ativo =" & ws_CodAtivo & ",Moeda =" & ws_codMoeda & ",estoque_local = " & ws_codLocal & ","
    MySql += "TipoProduto =" & ws_codTipoProduto & ",comissionar =" & ws_codComissionar & ",BaixaEstoque =1,"
    MySql += "sitTributária  ='" & Trim(txtSitTributaria.Text) & " ',"
    If CheckSubstTrib.Checked = True Then
        MySql += "SubstTributária  ='1',"
    Else
        MySql += "SubstTributária  ='0',"
    End If

    MySql += "CodSubstTributária ='" & TxtCodSubstTrib.Text & " ',SubstMargem ='" & txtLucroIVA.Text & "',"
    MySql += "ModalBCIcms ='0',ModalBCIcmsSubst ='0',SitTribIpi ='" & txtCSTIPI.Text.Trim & " ',CodEnquadIPi ='0',IcmsSubsTTrib ='" & Trim(txtSubstTributaria.Text) & "',"

    MySql += "cfop ='" & Trim(txtECF.Text) & "',NCM ='" & Trim(txtNCM.Text) & " ' "
    MySql += ",combustível='" & TxtCombustível.Text & "' "
    MySql += ",descANP='" & TxtDescANP.Text.Trim & "' "
    MySql += ",cubagem='" & TxtCubagem.Text & "'"
    If ComboTipoValidade.Text = "Garantia" Then
        MySql += ",TipoValidade='0'"
    Else
        MySql += ",TipoValidade='1'"
    End If
    MySql += ",ValidadeDias='" & TxtDiasValidade.Text & "'"
    MySql += ",TempoReposição='" & TxtTempoReposição.Text & "'"
    MySql += ",comprar='" & txtComprar.Text & "'"
    If TipoBcoDados = "SQL" Then
        MySql += ",Altura='" & TxtAltura.Text.Replace(".", "").Replace(",", ".") & "'"
        MySql += ",Largura='" & TxtLargura.Text.Replace(".", "").Replace(",", ".") & "'"
        MySql += ",Comprimento='" & TxtComprimento.Text.Replace(".", "").Replace(",", ".") & "'"
    Else
        MySql += ",Altura='" & TxtAltura.Text & "'"
        MySql += ",Largura='" & TxtLargura.Text & "'"
        MySql += ",Comprimento='" & TxtComprimento.Text & "'"
    End If
    MySql += ",DesctoMaximo='" & txtDescMaximo.Text & "'"
    MySql += ",codBarrasCaixa='" & txtBarrasCaixa.Text.Trim & "'"
    MySql += ",codBarrasCaixaQtde='" & txtBarrasCaixaQtde.Text.Trim & "'"
    MySql += ",cstPis='" & txtCstPis.Text.Trim & "'"
    MySql += ",cstCofins='" & txtCstCofins.Text.Trim & "'"
    MySql += ",icmscompra='" & txtICMSCompra.Text.Trim & "'"
    MySql += ",sku='" & txtSKU.Text.Trim & "'"
    MySql += ",cor='" & txtCor.Text.Trim & "'"
    MySql += ",tamanho='" & txtTamanho.Text.Trim & "'"
    MySql += ",modelo='" & txtModelo.Text.Trim & "'"
    MySql += ",composição='" & txtComposição.Text.Trim & "'"
    MySql += ",validade='" & txtValidade.Text.Trim & "'"

    MySql += ",estoque_grade='" & IIf(CheckGrade.Checked = True, "1", "0") & "'"
    MySql += ",códigoSite='" & txtCódigoSite.Text.Trim & "'"
    MySql += " where estoque_codigo='" & Trim(txtCodigo.Text) & "'"
    End If

        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            AtualizarFilial(MySql)
        Else

            Try
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                cmd.CommandTimeout = 0
                cmd.ExecuteNonQuery()
            Catch ex As Exception

                MsgBox("Erro incluindo/alterando produto: " & Err.Description)
                Exit Sub
            End Try

        End If

        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
        Else
            MsgBox("Registro Atualizado.", MsgBoxStyle.Information, "Garmevio")
            MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql), PastaSistema & "LOGWALLEG.dat")
        End If

        'LIMPAR TELAS
        If UCase(Fu_le_Meuini("Produtos", "LimparTela", 3)) = "S" Then
            LimparCampos()
        End If

    End Sub

End Class
