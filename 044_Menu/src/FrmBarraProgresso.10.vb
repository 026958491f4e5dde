Imports System.Data.OleDb
Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    Private Sub AlterarProdutos(Registro As DataRow)

        MySql = " Update produtos SET "
        MySql = MySql & " estoque_referência = '" & Registro("estoque_referência") & "'"

        MySql = MySql & ", estoque_descrição = '" & Registro("estoque_descrição") & "'"

        MySql = MySql & ", estoque_descrição2 = '" & Registro("estoque_descrição2") & "'"

        MySql = MySql & ", estoque_DescrReduzida = '" & Registro("estoque_DescrReduzida") & "'"

        MySql = MySql & ", estoque_CodBarras ='" & Registro("estoque_CodBarras") & "'"

        MySql = MySql & ", estoque_reserva ='" & IIf(IsDBNull(Registro("estoque_reserva")), 0, Registro("estoque_reserva")) & "'"

        MySql = MySql & ", estoque_minimo ='" & IIf(IsDBNull(Registro("estoque_minimo")), 0, Registro("estoque_minimo")) & "'"

        MySql = MySql & ", estoque_pedido ='" & IIf(IsDBNull(Registro("estoque_pedido")), 0, Registro("estoque_pedido")) & "'"

        MySql = MySql & ", estoque_custoMédio ='" & IIf(IsDBNull(Registro("estoque_custoMédio")), 0, Registro("estoque_custoMédio")) & "'"

        MySql = MySql & ", estoque_CustoReposição ='" & IIf(IsDBNull(Registro("estoque_CustoReposição")), 0, Registro("estoque_CustoReposição")) & "'"

        MySql = MySql & ", estoque_avista ='" & IIf(IsDBNull(Registro("estoque_avista")), 0, Registro("estoque_avista")) & "'"

        MySql = MySql & ", estoque_tabela ='" & IIf(IsDBNull(Registro("estoque_tabela")), 0, Registro("estoque_tabela")) & "'"

        MySql = MySql & ", estoque_promocao ='" & IIf(IsDBNull(Registro("estoque_promocao")), 0, Registro("estoque_promocao")) & "'"

        MySql = MySql & ", estoque_desconto ='" & IIf(IsDBNull(Registro("estoque_desconto")), 0, Registro("estoque_desconto")) & "'"

        MySql = MySql & ", estoque_syneza ='" & Registro("estoque_syneza") & "'"

        MySql = MySql & ", estoque_pesoliq ='" & IIf(IsDBNull(Registro("estoque_pesoliq")), 0, Registro("estoque_pesoliq")) & "'"

        MySql = MySql & ", estoque_pesobru ='" & 0 & "'"

        MySql = MySql & ", estoque_unidade ='" & Registro("estoque_unidade") & "'"

        MySql = MySql & ", estoque_codfor ='" & Registro("estoque_codfor") & "'"
        If IsDBNull(Registro("estoque_ultdata")) Then
            MySql = MySql & ", estoque_ultdata =NULL"
        Else
            MySql = MySql & ", estoque_ultdata =#" & Registro("estoque_ultdata") & "#"
        End If

        If IsDBNull(Registro("estoque_UltVenda")) Then
            MySql = MySql & ", estoque_UltVenda =NULL"
        Else
            MySql = MySql & ", estoque_UltVenda =#" & Registro("estoque_UltVenda") & "#"
        End If

        If IsDBNull(Registro("estoque_Cadastro")) Then
            MySql = MySql & ", estoque_Cadastro =NULL"
        Else
            MySql = MySql & ", estoque_Cadastro =#" & Registro("estoque_Cadastro") & "#"
        End If
        MySql = MySql & ", estoque_ultqte ='" & Registro("estoque_ultqte") & "'"

        MySql = MySql & ", estoque_ultcusto ='" & IIf(IsDBNull(Registro("estoque_ultcusto")), 0, Registro("estoque_ultcusto")) & "'"

        MySql = MySql & ", estoque_ultprazo ='" & Registro("estoque_ultprazo") & "'"

        MySql = MySql & ", estoque_linha =" & Registro("estoque_linha") & ""

        MySql = MySql & ", estoque_setor =" & Registro("estoque_setor") & ""

        MySql = MySql & ", estoque_figura ='" & Registro("estoque_figura") & "'"

        MySql = MySql & ", estoque_memo ='" & Registro("estoque_memo") & "'"

        MySql = MySql & ", estoque_icms ='" & IIf(IsDBNull(Registro("estoque_icms")), 0, Registro("estoque_icms")) & "'"

        MySql = MySql & ", estoque_margem ='" & IIf(IsDBNull(Registro("estoque_margem")), 0, Registro("estoque_margem")) & "'"
        MySql = MySql & ", estoque_margem2 ='" & IIf(IsDBNull(Registro("estoque_margem2")), 0, Registro("estoque_margem2")) & "'"
        MySql = MySql & ", estoque_margem3 ='" & IIf(IsDBNull(Registro("estoque_margem3")), 0, Registro("estoque_margem3")) & "'"
        MySql = MySql & ", estoque_marca =" & Registro("estoque_marca") & ""

        MySql = MySql & ", estoque_grade ='" & IIf(Registro("estoque_grade") = True, "1", "0") & "'"

        MySql = MySql & ", estoque_ativo ='" & IIf(Registro("estoque_ativo") = True, "1", "0") & "'"

        MySql = MySql & ", comissionar ='" & IIf(Registro("comissionar") = True, "1", "0") & "'"

        MySql = MySql & ", BaixaEstoque ='" & IIf(Registro("BaixaEstoque") = True, "1", "0") & "'"

        MySql = MySql & ", TipoValidade ='" & IIf(Registro("TipoValidade") = True, "1", "0") & "'"

        MySql = MySql & ", SubstTributária ='" & IIf(Registro("SubstTributária") = True, "1", "0") & "'"

        MySql = MySql & ", estoque_local =" & IIf(IsDBNull(Registro("estoque_local")), 0, Registro("estoque_local"))

        MySql = MySql & ", TipoProduto =" & IIf(IsDBNull(Registro("TipoProduto")), 0, Registro("TipoProduto"))

        MySql = MySql & ", SitTributária ='" & Registro("SitTributária") & " '"

        MySql = MySql & ", decimais ='" & Registro("decimais") & " '"

        MySql = MySql & ", Percomissao ='" & IIf(IsDBNull(Registro("Percomissao")), 0, Registro("Percomissao")) & "'"

        MySql = MySql & ", MOQ ='" & IIf(IsDBNull(Registro("MOQ")), 0, Registro("MOQ")) & "'"

        MySql = MySql & ", IcmsBaseCalc ='" & IIf(IsDBNull(Registro("IcmsBaseCalc")), 0, Registro("IcmsBaseCalc")) & "'"

        MySql = MySql & ", IcmsSubsTTrib ='" & IIf(IsDBNull(Registro("IcmsSubsTTrib")), 0, Registro("IcmsSubsTTrib")) & "'"

        MySql = MySql & ", CodSubstTributária ='" & Registro("CodSubstTributária") & "'"

        MySql = MySql & ", SubstMargem ='" & Registro("SubstMargem") & "'"

        MySql = MySql & ", SitTribIpi ='" & Registro("SitTribIpi") & " '"

        MySql = MySql & ", CodEnquadIPi ='" & Registro("CodEnquadIPi") & "'"

        MySql = MySql & ", ModalBCIcms ='" & Registro("ModalBCIcms") & "'"

        MySql = MySql & ", ModalBCIcmsSubst ='" & Registro("ModalBCIcmsSubst") & "'"

        MySql = MySql & ", cfop ='" & Registro("cfop") & "'"

        MySql = MySql & ", NCM ='" & Registro("NCM") & "'"

        MySql = MySql & ", Tributo ='" & IIf(IsDBNull(Registro("Tributo")), 0, Registro("Tributo")) & "'"

        MySql = MySql & ", TributoST ='" & IIf(IsDBNull(Registro("TributoST")), 0, Registro("TributoST")) & "'"

        MySql = MySql & ", Comprar ='" & IIf(IsDBNull(Registro("Comprar")), 0, Registro("Comprar")) & "'"

        MySql = MySql & ", CEST ='" & Registro("CEST") & "'"

        MySql = MySql & ", Pacote ='" & IIf(IsDBNull(Registro("pacote")), 0, Registro("pacote")) & "'"

        MySql = MySql & ", Combustível ='" & Registro("Combustível") & "'"

        MySql = MySql & ", Cubagem ='" & IIf(IsDBNull(Registro("cubagem")), 0, Registro("cubagem")) & "'"

        MySql = MySql & ", ValidadeDias ='" & Registro("ValidadeDias") & "'"

        MySql = MySql & ", TempoReposição ='" & Registro("TempoReposição") & "'"

        MySql = MySql & ", cor ='" & Registro("cOr") & "'"

        MySql = MySql & ", Tamanho ='" & Registro("Tamanho") & "'"

        MySql = MySql & ", DescANP ='" & Registro("DescANP") & "'"

        MySql = MySql & ", Largura ='" & IIf(IsDBNull(Registro("largura")), 0, Registro("largura")) & "'"

        MySql = MySql & ", Altura ='" & IIf(IsDBNull(Registro("altura")), 0, Registro("altura")) & "'"

        MySql = MySql & ", Comprimento ='" & IIf(IsDBNull(Registro("comprimento")), 0, Registro("comprimento")) & "'"

        MySql = MySql & ", DesctoMaximo ='" & IIf(IsDBNull(Registro("DesctoMaximo")), 0, Registro("DesctoMaximo")) & "'"

        MySql = MySql & ", CodBarrasCaixa ='" & Registro("CodBarrasCaixa") & "'"

        MySql = MySql & ", CodBarrasCaixaQtde ='" & IIf(IsDBNull(Registro("CodBarrasCaixaQtde")), 0, Registro("CodBarrasCaixaQtde")) & "'"

        MySql = MySql & ", CSTPis ='" & Registro("CSTPis") & "'"

        MySql = MySql & ", CSTCofins ='" & Registro("CSTCofins") & "'"

        MySql = MySql & ", ICMSCompra ='" & IIf(IsDBNull(Registro("ICMSCompra")), 0, Registro("ICMSCompra")) & "'"

        MySql = MySql & ", SKU ='" & Registro("SKU") & "'"

        MySql = MySql & ", CódigoSite ='" & Registro("CódigoSite") & "'"

        MySql = MySql & ", Modelo ='" & Registro("Modelo") & "'"

        MySql = MySql & ", Composição ='" & Registro("Composição") & "'"

        MySql = MySql & ", Validade ='" & Registro("Validade") & "'"

        MySql = MySql & ", PreçoSite ='" & IIf(IsDBNull(Registro("PreçoSite")), 0, Registro("PreçoSite")) & "'"

        MySql = MySql & ", estoque_anterior = '" & IIf(IsDBNull(Registro("estoque_anterior")), 0, Registro("estoque_anterior")) & "'"

        MySql = MySql & ", entradas = '" & IIf(IsDBNull(Registro("entradas")), 0, Registro("entradas")) & "'"

        MySql = MySql & ", saídas = '" & IIf(IsDBNull(Registro("saídas")), 0, Registro("saídas")) & "'"

        MySql = MySql & " WHERE estoque_codigo ='" & Registro("estoque_codigo") & "'"

    End Sub

End Class
