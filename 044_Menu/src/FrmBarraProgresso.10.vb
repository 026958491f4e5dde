' Builds a parameterised UPDATE for one row of the produtos table from a DataRow and leaves it in
' the shared cmd field without running it. Each column is added in two steps: a "?" placeholder
' goes onto the MySql string, and its value goes onto cmd.Parameters. OleDb binds "?" placeholders
' by position, not by name, so the order of the parameters must match the order of the
' placeholders exactly. The caller must run cmd afterwards, while ConexaoGarmevio is open.
Imports System.Data.OleDb
Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the source row and writes its values over the product whose estoque_codigo matches
    ''' the row's own estoque_codigo. The method ends with cmd.CommandText set but never executed.
    ''' Both cmd and MySql are shared fields, so another call in between would replace this
    ''' statement.
    ''' </summary>
    Private Sub AlterarProdutos(Registro As DataRow)

        ' Each call starts a new command on ConexaoGarmevio with empty text, so no parameters are
        ' left over from an earlier call. The text is filled in only at the end, once the whole
        ' SET list has been built.
        cmd = New OleDbCommand("", ConexaoGarmevio)
        ' Assigning rather than appending resets the shared MySql string. This stops an earlier
        ' statement from leading this one.
        MySql = " Update produtos SET "
        MySql = MySql & " estoque_referência = ?"
        ' Every parameter is named "?" because OleDb ignores the names and binds by position. This
        ' first value fills the first placeholder of the SET list.
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_referência")))

        MySql = MySql & ", estoque_descrição = ?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_descrição")))

        MySql = MySql & ", estoque_descrição2 = ?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_descrição2")))

        MySql = MySql & ", estoque_DescrReduzida = ?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_DescrReduzida")))

        MySql = MySql & ", estoque_CodBarras =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_CodBarras")))

        MySql = MySql & ", estoque_reserva =?"
        ' For numeric columns, DBNull is replaced by 0 before binding, so the column is never set
        ' to NULL here. For example, a reserva of DBNull is sent as 0, and a reserva of 5 is sent
        ' as 5.
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_reserva")), 0, Registro("estoque_reserva")))

        MySql = MySql & ", estoque_minimo =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_minimo")), 0, Registro("estoque_minimo")))

        MySql = MySql & ", estoque_pedido =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_pedido")), 0, Registro("estoque_pedido")))

        MySql = MySql & ", estoque_custoMédio =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_custoMédio")), 0, Registro("estoque_custoMédio")))

        MySql = MySql & ", estoque_CustoReposição =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_CustoReposição")), 0, Registro("estoque_CustoReposição")))

        MySql = MySql & ", estoque_avista =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_avista")), 0, Registro("estoque_avista")))

        MySql = MySql & ", estoque_tabela =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_tabela")), 0, Registro("estoque_tabela")))

        MySql = MySql & ", estoque_promocao =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_promocao")), 0, Registro("estoque_promocao")))

        MySql = MySql & ", estoque_desconto =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_desconto")), 0, Registro("estoque_desconto")))

        MySql = MySql & ", estoque_syneza =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_syneza")))

        MySql = MySql & ", estoque_pesoliq =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_pesoliq")), 0, Registro("estoque_pesoliq")))

        ' The value is written straight into the SQL text with no parameter added. The number of
        ' placeholders and the number of values therefore stay equal without an entry for this
        ' column.
        MySql = MySql & ", estoque_pesobru ='" & 0 & "'"

        MySql = MySql & ", estoque_unidade =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_unidade")))

        MySql = MySql & ", estoque_codfor =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_codfor")))
        ' For the three date columns, a DBNull writes the literal NULL into the SQL and adds no
        ' parameter. Placeholders and values stay aligned this way. For example, if
        ' estoque_ultdata is DBNull, the next value added belongs to estoque_UltVenda.
        If IsDBNull(Registro("estoque_ultdata")) Then
            MySql = MySql & ", estoque_ultdata =NULL"
        Else
            MySql = MySql & ", estoque_ultdata =?"
            ' CDate converts the stored value to a Date, so the provider receives a date value
            ' instead of the raw object.
            cmd.Parameters.AddWithValue("?", CDate(Registro("estoque_ultdata")))
        End If

        If IsDBNull(Registro("estoque_UltVenda")) Then
            MySql = MySql & ", estoque_UltVenda =NULL"
        Else
            MySql = MySql & ", estoque_UltVenda =?"
            cmd.Parameters.AddWithValue("?", CDate(Registro("estoque_UltVenda")))
        End If

        If IsDBNull(Registro("estoque_Cadastro")) Then
            MySql = MySql & ", estoque_Cadastro =NULL"
        Else
            MySql = MySql & ", estoque_Cadastro =?"
            cmd.Parameters.AddWithValue("?", CDate(Registro("estoque_Cadastro")))
        End If
        MySql = MySql & ", estoque_ultqte =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_ultqte")))

        MySql = MySql & ", estoque_ultcusto =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_ultcusto")), 0, Registro("estoque_ultcusto")))

        MySql = MySql & ", estoque_ultprazo =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_ultprazo")))

        MySql = MySql & ", estoque_linha =?"
        ' Linha, setor and marca are passed as they stand, with no DBNull substitution and no
        ' Texto conversion.
        cmd.Parameters.AddWithValue("?", Registro("estoque_linha"))

        MySql = MySql & ", estoque_setor =?"
        cmd.Parameters.AddWithValue("?", Registro("estoque_setor"))

        MySql = MySql & ", estoque_figura =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_figura")))

        MySql = MySql & ", estoque_memo =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_memo")))

        MySql = MySql & ", estoque_icms =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_icms")), 0, Registro("estoque_icms")))

        MySql = MySql & ", estoque_margem =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_margem")), 0, Registro("estoque_margem")))
        MySql = MySql & ", estoque_margem2 =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_margem2")), 0, Registro("estoque_margem2")))
        MySql = MySql & ", estoque_margem3 =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_margem3")), 0, Registro("estoque_margem3")))
        MySql = MySql & ", estoque_marca =?"
        cmd.Parameters.AddWithValue("?", Registro("estoque_marca"))

        MySql = MySql & ", estoque_grade =?"
        ' Flag columns are stored as the strings "1" or "0". A row value of True becomes "1", and
        ' any other value that compares as not True becomes "0".
        cmd.Parameters.AddWithValue("?", IIf(Registro("estoque_grade") = True, "1", "0"))

        MySql = MySql & ", estoque_ativo =?"
        cmd.Parameters.AddWithValue("?", IIf(Registro("estoque_ativo") = True, "1", "0"))

        MySql = MySql & ", comissionar =?"
        cmd.Parameters.AddWithValue("?", IIf(Registro("comissionar") = True, "1", "0"))

        MySql = MySql & ", BaixaEstoque =?"
        cmd.Parameters.AddWithValue("?", IIf(Registro("BaixaEstoque") = True, "1", "0"))

        MySql = MySql & ", TipoValidade =?"
        cmd.Parameters.AddWithValue("?", IIf(Registro("TipoValidade") = True, "1", "0"))

        MySql = MySql & ", SubstTributária =?"
        cmd.Parameters.AddWithValue("?", IIf(Registro("SubstTributária") = True, "1", "0"))

        MySql = MySql & ", estoque_local =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_local")), 0, Registro("estoque_local")))

        MySql = MySql & ", TipoProduto =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("TipoProduto")), 0, Registro("TipoProduto")))

        MySql = MySql & ", SitTributária =?"
        ' Appending a space with & makes the bound value a string that ends in a trailing space.
        ' The same pattern is used for decimais and SitTribIpi.
        cmd.Parameters.AddWithValue("?", Registro("SitTributária") & " ")

        MySql = MySql & ", decimais =?"
        cmd.Parameters.AddWithValue("?", Registro("decimais") & " ")

        MySql = MySql & ", Percomissao =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("Percomissao")), 0, Registro("Percomissao")))

        MySql = MySql & ", MOQ =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("MOQ")), 0, Registro("MOQ")))

        MySql = MySql & ", IcmsBaseCalc =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("IcmsBaseCalc")), 0, Registro("IcmsBaseCalc")))

        MySql = MySql & ", IcmsSubsTTrib =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("IcmsSubsTTrib")), 0, Registro("IcmsSubsTTrib")))

        MySql = MySql & ", CodSubstTributária =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CodSubstTributária")))

        MySql = MySql & ", SubstMargem =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("SubstMargem")))

        MySql = MySql & ", SitTribIpi =?"
        cmd.Parameters.AddWithValue("?", Registro("SitTribIpi") & " ")

        MySql = MySql & ", CodEnquadIPi =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CodEnquadIPi")))

        MySql = MySql & ", ModalBCIcms =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("ModalBCIcms")))

        MySql = MySql & ", ModalBCIcmsSubst =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("ModalBCIcmsSubst")))

        MySql = MySql & ", cfop =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("cfop")))

        MySql = MySql & ", NCM =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("NCM")))

        MySql = MySql & ", Tributo =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("Tributo")), 0, Registro("Tributo")))

        MySql = MySql & ", TributoST =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("TributoST")), 0, Registro("TributoST")))

        MySql = MySql & ", Comprar =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("Comprar")), 0, Registro("Comprar")))

        MySql = MySql & ", CEST =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CEST")))

        MySql = MySql & ", Pacote =?"
        ' The DataRow is read with the column name "pacote" while the SQL says Pacote. A DataRow
        ' lookup by name ignores case when no two columns differ only by case, so both spellings
        ' reach the same column. The same applies to cor/cOr, cubagem, largura, altura and
        ' comprimento.
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("pacote")), 0, Registro("pacote")))

        MySql = MySql & ", Combustível =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("Combustível")))

        MySql = MySql & ", Cubagem =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("cubagem")), 0, Registro("cubagem")))

        MySql = MySql & ", ValidadeDias =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("ValidadeDias")))

        MySql = MySql & ", TempoReposição =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("TempoReposição")))

        MySql = MySql & ", cor =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("cOr")))

        MySql = MySql & ", Tamanho =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("Tamanho")))

        MySql = MySql & ", DescANP =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("DescANP")))

        MySql = MySql & ", Largura =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("largura")), 0, Registro("largura")))

        MySql = MySql & ", Altura =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("altura")), 0, Registro("altura")))

        MySql = MySql & ", Comprimento =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("comprimento")), 0, Registro("comprimento")))

        MySql = MySql & ", DesctoMaximo =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("DesctoMaximo")), 0, Registro("DesctoMaximo")))

        MySql = MySql & ", CodBarrasCaixa =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CodBarrasCaixa")))

        MySql = MySql & ", CodBarrasCaixaQtde =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("CodBarrasCaixaQtde")), 0, Registro("CodBarrasCaixaQtde")))

        MySql = MySql & ", CSTPis =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CSTPis")))

        MySql = MySql & ", CSTCofins =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CSTCofins")))

        MySql = MySql & ", ICMSCompra =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("ICMSCompra")), 0, Registro("ICMSCompra")))

        MySql = MySql & ", SKU =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("SKU")))

        MySql = MySql & ", CódigoSite =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("CódigoSite")))

        MySql = MySql & ", Modelo =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("Modelo")))

        MySql = MySql & ", Composição =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("Composição")))

        MySql = MySql & ", Validade =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("Validade")))

        MySql = MySql & ", PreçoSite =?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("PreçoSite")), 0, Registro("PreçoSite")))

        ' The movement totals (estoque_anterior, entradas, saídas) follow the same rule: DBNull
        ' becomes 0.
        MySql = MySql & ", estoque_anterior = ?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("estoque_anterior")), 0, Registro("estoque_anterior")))

        MySql = MySql & ", entradas = ?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("entradas")), 0, Registro("entradas")))

        MySql = MySql & ", saídas = ?"
        cmd.Parameters.AddWithValue("?", IIf(IsDBNull(Registro("saídas")), 0, Registro("saídas")))

        ' The WHERE placeholder comes last in the SQL, so its value must be the last parameter
        ' added. Adding any SET column after this point would shift the key into the wrong
        ' position.
        MySql = MySql & " WHERE estoque_codigo =?"
        cmd.Parameters.AddWithValue("?", Texto(Registro("estoque_codigo")))
        ' Only now does the finished text go onto the command. Any SET clause appended after this
        ' line would not be included.
        cmd.CommandText = MySql

    End Sub

End Class
