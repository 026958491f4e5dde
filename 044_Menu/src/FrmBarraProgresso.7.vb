' Builds, from one source product row, the text of an Access-style INSERT into the Produtos table
' and leaves it in the shared MySql field; nothing here executes it. Most values are joined in as
' quoted literals. DBNull is replaced by a default of 0 or 1, some columns get fixed constants,
' and the registration date is today's date. Values are matched to the column list only by
' position, so the two must stay in step.
Imports System.Data.OleDb
Imports System.Data.DataSet
Imports Tulpep.NotificationWindow
Imports System.IO.Ports


Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Registro must contain every column read below by name, because the DataRow indexer raises an
    ''' error for a column the row does not have.
    ''' </summary>
    Private Sub InserirProduto(Registro As DataRow)

        ' Assigning with = discards any text left in MySql by an earlier call; every later line
        ' appends with += or &=.
        MySql = " INSERT INTO Produtos (estoque_codigo, estoque_referência,estoque_descrição,estoque_descrição2,estoque_DescrReduzida,estoque_CodBarras,Estoque_Anterior,"
        MySql += "Entradas,Saídas,estoque_reserva,estoque_minimo,estoque_pedido,estoque_custoMédio,estoque_CustoReposição,estoque_avista,estoque_tabela,estoque_promocao,"
        MySql += "estoque_desconto,estoque_syneza,estoque_pesoliq,estoque_pesobru,estoque_unidade,estoque_codfor,estoque_ultqte,estoque_ultcusto,"
        MySql += "pacote,estoque_linha,estoque_setor,estoque_figura,estoque_memo,estoque_icms,estoque_Cadastro,estoque_margem,estoque_margem2,"
        MySql += "estoque_margem3,estoque_marca,estoque_ativo,Moeda,estoque_local,TipoProduto,SitTributária,decimais,comissionar,BaixaEstoque,IcmsBaseCalc,"
        MySql += "SubstTributária,codSubstTributária,SubstMargem,ModalBCIcms,ModalBCIcmsSubst,SitTribIpi,CodEnquadIPi,IcmsSubsTTrib,cfop,NCM,tributo,tributoST,percomissao,"
        MySql += "cest,combustível,cubagem,TipoValidade,ValidadeDias,TempoReposição,estoque_grade,comprar,descANP,Altura,Largura,Comprimento,DesctoMaximo,CodBarrasCaixa,"
        MySql += "CodBarrasCaixaQtde,cstpis,cstCofins,icmsCompra,sku,códigoSite,MOdelo,composição,validade,cor,tamanho,PreçoSite)"

        ' Each value lands in the column at the same position in the list above, so adding a
        ' column means inserting its value at the same place. Text fields pass through TextoSql,
        ' except the description, which only has its apostrophes removed.
        MySql += " Values ('" & Registro("estoque_codigo") & "','" & TextoSql(Registro("estoque_referência")) & " ','" & Registro("estoque_descrição").replace("'", "") & "','"
        MySql += TextoSql(Registro("estoque_descrição2")) & "','"
        MySql += TextoSql(Registro("estoque_DescrReduzida")) & "','" & TextoSql(Registro("estoque_CodBarras")) & "','" & Registro("estoque_anterior") & "','" & Registro("entradas") & "','"
        ' A null minimum stock becomes 1 (DBNull gives '1', 5 gives '5'), and estoque_pedido is
        ' always written as '0'.
        MySql += Registro("saídas") & "','" & Registro("estoque_reserva") & "','" & IIf(IsDBNull(Registro("estoque_minimo")), 1, Registro("estoque_minimo")) & "','" & "0" & "','"
        If IsDBNull(Registro("estoque_custoMédio")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_custoMédio") & "','"
        End If
        MySql += IIf(IsDBNull(Registro("estoque_custoreposição")), 1, Registro("estoque_custoreposição")) & "','"
        If IsDBNull(Registro("estoque_avista")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_avista") & "','"
        End If
        If IsDBNull(Registro("estoque_tabela")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_tabela") & "','"
        End If
        If IsDBNull(Registro("estoque_promocao")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_promocao") & "','"
        End If
        MySql += IIf(IsDBNull(Registro("estoque_desconto")), 1, Registro("estoque_desconto")) & "','" & Registro("estoque_syneza") & "','"

        If IsDBNull(Registro("estoque_pesoliq")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_pesoliq") & "','"
        End If
        ' The leading '0' fills estoque_pesobru, so gross weight is never copied from the source
        ' row.
        MySql += "0','" & Registro("estoque_unidade") & "','" & Registro("estoque_codfor") & "','" & Registro("estoque_ultqte") & "','"

        If IsDBNull(Registro("estoque_ultcusto")) Then
            MySql += 0 & "','"
        Else
            MySql += Registro("estoque_ultcusto") & "','"
        End If

        ' Pacote defaults to 1. Its value ends without an opening quote for the next value because
        ' estoque_linha and estoque_setor are numeric and written unquoted.
        If IsDBNull(Registro("pacote")) Then
            MySql += 1 & "',"
        Else
            MySql += Registro("pacote") & "',"
        End If
        MySql += IIf(IsDBNull(Registro("estoque_linha")), 0, Registro("estoque_linha")) & "," & IIf(IsDBNull(Registro("estoque_setor")), 0, Registro("estoque_setor")) & ",'"
        MySql += TextoSql(Registro("estoque_figura")) & "','" & TextoSql(Registro("estoque_memo")) & " " & " " & "','" & IIf(IsDBNull(Registro("estoque_icms")), 0, Registro("estoque_icms"))
        ' The # delimiters form an Access date literal. InvariantCulture keeps the MM/dd/yyyy
        ' order on any machine, while numbers joined in elsewhere are converted with the current
        ' culture.
        MySql += "',#" & Today.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture) & "#,'" & IIf(IsDBNull(Registro("estoque_margem")), 0, Registro("estoque_margem"))
        MySql += "','" & IIf(IsDBNull(Registro("estoque_margem2")), 0, Registro("estoque_margem2")) & "','"
        MySql += IIf(IsDBNull(Registro("estoque_margem3")), 0, Registro("estoque_margem3")) & "'," & IIf(IsDBNull(Registro("estoque_marca")), 0, Registro("estoque_marca")) & ","
        ' estoque_ativo is written unquoted as 1 when the row value equals True and 0 otherwise.
        MySql &= IIf(Registro("estoque_ativo") = True, 1, 0)
        MySql += "," & IIf(IsDBNull(Registro("moeda")), 1, Registro("moeda")) & "," & IIf(IsDBNull(Registro("estoque_local")), 1, Registro("estoque_local")) & ","
        ' After SitTributária, the fixed values fill decimais ('0'), comissionar (0), BaixaEstoque
        ' (1) and IcmsBaseCalc (0), and on the next line SubstTributária (0).
        MySql += IIf(IsDBNull(Registro("tipoproduto")), 1, Registro("tipoproduto")) & ",'" & Registro("sittributária") & " ' ,'0',0,1,0,"
        MySql += "0,"
        ' Only SitTribIpi, cfop and NCM come from the row here. The substitution columns and
        ' CodEnquadIPi get a fixed '0' or a blank.
        MySql += "'0','0','0',' ','" & Registro("SitTribIpi") & " ',' ','0','" & Registro("cfop") & "','" & Registro("ncm") & "','"
        MySql += IIf(IsDBNull(Registro("tributo")), 0, Registro("tributo")) & "','" & IIf(IsDBNull(Registro("tributoST")), 0, Registro("tributoST")) & "','0','" & Registro("cest") & "','" & Registro("combustível") & "','"
        If IsDBNull(Registro("cubagem")) Then
            MySql += 0 & "',"
        Else
            MySql += Registro("cubagem") & "',"
        End If
        MySql += "0,'" & Registro("validadedias") & "','" & Registro("temporeposição") & "',0,'0','" & TextoSql(Registro("descanp")) & "','"
        ' Only altura is tested. When it is null all three dimensions become 0, even if largura or
        ' comprimento hold values; otherwise all three are copied as they are.
        If IsDBNull(Registro("altura")) Then
            MySql += 0 & "','0','0','"
        Else
            MySql += Registro("altura") & "','" & Registro("largura") & "','" & Registro("comprimento") & "','"
        End If
        ' The leading 0 fills DesctoMaximo.
        MySql += 0 & "','" & Registro("CodBarrasCaixa") & "','"
        If IsDBNull(Registro("CodBarrasCaixaQtde")) Then
            MySql += "0','"
        Else
            MySql += Registro("CodBarrasCaixaQtde") & "','"
        End If
        MySql += Registro("cstpis") & "','" & Registro("cstcofins") & "','0','"
        ' The blank between sku and modelo fills códigoSite.
        MySql += TextoSql(Registro("sku")) & "',' ','" & TextoSql(Registro("modelo")) & "','" & TextoSql(Registro("composição")) & "','" & TextoSql(Registro("validade")) & "','" & TextoSql(Registro("cor")) & "','" & TextoSql(Registro("tamanho")) & "','"
        If IsDBNull(Registro("PreçoSite")) Then
            MySql += 0 & "'"
        Else
            MySql += Registro("PreçoSite") & "'"
        End If
        ' The statement is complete only after this closing parenthesis ends the Values list.
        MySql += ")"

    End Sub


End Class
