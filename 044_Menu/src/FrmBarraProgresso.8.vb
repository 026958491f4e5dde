' Builds an INSERT statement for the Fatura table from one DataRow and leaves the finished text in
' MySql, which this code only assigns and never runs. Text columns pass through TextoSql, which
' quotes them safely for the literal, while numeric columns are concatenated directly. Dates
' become #MM/dd/yyyy# literals written with the invariant culture. Many optional numeric columns
' fall back to zero when the row holds DBNull.
Imports System.Globalization
Imports Tulpep.NotificationWindow

Partial Public Class FrmBarraProgresso
    Inherits Form

    ''' <summary>
    ''' Registro must contain every column named below, or the indexer throws. Emissão and Saída are
    ''' converted with CDate and have no null guard, so a DBNull in either makes the call fail
    ''' before MySql is complete.
    ''' </summary>
    Private Sub InserirFatura(ByVal Registro As DataRow)
        ' The column list and the VALUES list are matched only by position. Adding, removing or
        ' reordering a column here needs the same change in the concatenation that follows.
        MySql = "INSERT INTO Fatura (Número,Controle,Emissão,Saída,Cliente,Transportadora,Estado,Natureza,Quantidade,BaseIcms,ValorIcms,BaseSubst,IcmSubst,TotalProdutos,Frete,Seguro"
        MySql &= ",Despesa,BaseIpi,ValorIpi,IcmsIsento,IcmsOutras,IpiIsento,IpiOutras,TotalNota,Obs,flag,Pedido,vendedor,Endereço,Bairro,Cidade,Cep,Fone,tipo,TipoFrete,TranspPlaca"
        MySql &= ",TranspUf,TotalPis,TotalCofins,QteVolume,EspécieVolume,MarcaVolume,NúmeroVolume,PesoBruto,IcmsSubstTrib,Serviços,ValServiço,valiss,valir,Desconto,Condição,Chave"
        MySql &= ",Recibo,Status,Motivo,Protocolo,vTotTrib,ConsumidorFinal,CompradorPresente,FormaPagto,Sinal,Saldo,DifIcms,vBCUFDest,pFCPUFDest,pICMSInter,pDifAliqICMS"
        MySql &= ",pICMSInterPart,vFCPUFDest,vICMSTotalUFDest,vICMSUFDest,vICMSUFRemet,SeuPedido,PesoLiquido,Impresso,Email,ObsAuto,Finalidade,Modelo,FormaDePagamento,ValIcmsAprov"
        MySql &= ",VIPIDevolvido,Boleto,DataPagto,ValorPago,DocumentoPago,OrdemCompra,serie,vBCFCPSTRet,vFCPSTRet,vBCFCPST,vFCPST,GNRE,IntermediadorCNPJ,Credenciadora,Autorização) "
        ' The invariant-culture format keeps month before day whatever the machine locale is. For
        ' example, day 5 of month 3 is written as #03/05/…#. Cliente and Transportadora are
        ' inserted without quotes, as bare values.
        MySql &= " VALUES('" & TextoSql(Registro("número")) & "','" & TextoSql(Registro("controle")) & "',#" & CDate(Registro("Emissão")).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#,#" & CDate(Registro("Saída")).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#," & Registro("Cliente") & ","
        ' From here on most numeric values sit inside quotes, using the default string form of
        ' each value. A few, such as Pedido, vendedor and Condição, are left bare.
        MySql &= "" & Registro("Transportadora") & ",'" & TextoSql(Registro("Estado")) & "','" & TextoSql(Registro("Natureza")) & "','" & Registro("Quantidade") & "','" & Registro("BaseIcms") & "','"
        MySql &= "" & Registro("ValorIcms") & "','" & Registro("BaseSubst") & "','" & Registro("IcmSubst") & "','" & Registro("TotalProdutos") & "','" & Registro("Frete") & "','"
        MySql &= "" & Registro("Seguro") & "','" & Registro("Despesa") & "','" & Registro("BaseIpi") & "','" & Registro("ValorIpi") & "','" & Registro("IcmsIsento") & "','"
        MySql &= "" & Registro("IcmsOutras") & "','" & Registro("IpiIsento") & "','" & Registro("IpiOutras") & "','" & Registro("TotalNota") & "','" & TextoSql(Registro("Obs")) & "','"
        MySql &= "" & TextoSql(Registro("flag")) & "'," & Registro("Pedido") & "," & Registro("vendedor") & ",'" & TextoSql(Registro("Endereço")) & "','" & TextoSql(Registro("Bairro")) & "','" & TextoSql(Registro("Cidade")) & "','"
        MySql &= "" & TextoSql(Registro("Cep")) & "','" & TextoSql(Registro("Fone")) & "','" & TextoSql(Registro("tipo")) & "','" & TextoSql(Registro("TipoFrete")) & "','" & TextoSql(Registro("TranspPlaca")) & "','" & TextoSql(Registro("TranspUf")) & "','"
        ' IIf evaluates both of its branches, which is harmless here because each branch only
        ' reads the row. A DBNull TotalPis or TotalCofins therefore becomes '0'.
        MySql &= "" & IIf(IsDBNull(Registro("TotalPis")) = True, 0, Registro("TotalPis")) & "','" & IIf(IsDBNull(Registro("TotalCofins")) = True, 0, Registro("TotalCofins")) & "','" & Registro("QteVolume") & "','" & TextoSql(Registro("EspécieVolume")) & "','" & TextoSql(Registro("MarcaVolume")) & "','"
        MySql &= "" & TextoSql(Registro("NúmeroVolume")) & "','" & Registro("PesoBruto") & "','" & IIf(IsDBNull(Registro("IcmsSubstTrib")) = True, "0", Registro("IcmsSubstTrib")) & "','" & TextoSql(Registro("Serviços")) & "','" & IIf(IsDBNull(Registro("ValServiço")) = True, 0, Registro("ValServiço")) & "','"
        ' Condição, like FormaPagto below, is unquoted, so its DBNull fallback is the bare text 0.
        MySql &= "" & IIf(IsDBNull(Registro("valiss")) = True, 0, Registro("valiss")) & "','" & IIf(IsDBNull(Registro("valir")) = True, 0, Registro("valir")) & "','" & Registro("Desconto") & "'," & IIf(IsDBNull(Registro("Condição")) = True, "0", Registro("Condição")) & ",'" & TextoSql(Registro("Chave")) & "','" & TextoSql(Registro("Recibo")) & "','"
        MySql &= "" & TextoSql(Registro("Status")) & "','" & TextoSql(Registro("Motivo")) & "','" & TextoSql(Registro("Protocolo")) & "','" & IIf(IsDBNull(Registro("vTotTrib")) = True, 0, Registro("vTotTrib")) & "'," & Registro("ConsumidorFinal") & ","
        MySql &= "" & Registro("CompradorPresente") & "," & IIf(IsDBNull(Registro("FormaPagto")) = True, "0", Registro("FormaPagto")) & ",'" & IIf(IsDBNull(Registro("Sinal")) = True, "0", Registro("Sinal")) & "','" & IIf(IsDBNull(Registro("Saldo")) = True, "0", Registro("Saldo")) & "','" & IIf(IsDBNull(Registro("DifIcms")) = True, "0", Registro("DifIcms")) & "','"
        MySql &= "" & IIf(IsDBNull(Registro("vBCUFDest")) = True, "0", Registro("vBCUFDest")) & "','" & IIf(IsDBNull(Registro("pFCPUFDest")) = True, "0", Registro("pFCPUFDest")) & "','" & IIf(IsDBNull(Registro("pICMSInter")) = True, "0", Registro("pICMSInter")) & "','"
        MySql &= "" & IIf(IsDBNull(Registro("pDifAliqICMS")) = True, "0", Registro("pDifAliqICMS")) & "','" & IIf(IsDBNull(Registro("pICMSInterPart")) = True, "0", Registro("pICMSInterPart")) & "','" & IIf(IsDBNull(Registro("vFCPUFDest")) = True, "0", Registro("vFCPUFDest")) & "','" & IIf(IsDBNull(Registro("vICMSTotalUFDest")) = True, "0", Registro("vICMSTotalUFDest")) & "','" & IIf(IsDBNull(Registro("vICMSUFDest")) = True, "0", Registro("vICMSUFDest")) & "','"
        ' Impresso and Email are concatenated unquoted, using the default string form of whatever
        ' value the row holds.
        MySql &= "" & IIf(IsDBNull(Registro("vICMSUFRemet")) = True, "0", Registro("vICMSUFRemet")) & "','" & TextoSql(Registro("SeuPedido")) & "','" & Registro("PesoLiquido") & "'," & Registro("Impresso") & "," & Registro("Email") & ",'"
        MySql &= "" & TextoSql(Registro("ObsAuto")) & "','" & TextoSql(Registro("Finalidade")) & "','" & TextoSql(Registro("Modelo")) & "','" & TextoSql(Registro("FormaDePagamento")) & "','" & IIf(IsDBNull(Registro("ValIcmsAprov")) = True, 0, Registro("ValIcmsAprov")) & "','" & Registro("VIPIDevolvido") & "'," & Registro("Boleto") & ","
        ' The short-circuit If is needed here because it evaluates CDate only when DataPagto is
        ' not DBNull. With IIf, CDate(DBNull) would run anyway and throw. A missing date becomes
        ' the SQL keyword Null rather than a quoted value.
        MySql &= "" & If(IsDBNull(Registro("DataPagto")) = True, "Null", "#" & CDate(Registro("DataPagto")).ToString("MM/dd/yyyy", CultureInfo.InvariantCulture) & "#") & ",'" & IIf(IsDBNull(Registro("ValorPago")) = True, 0, Registro("ValorPago")) & "','" & TextoSql(Registro("DocumentoPago")) & "','" & TextoSql(Registro("OrdemCompra")) & "','" & TextoSql(Registro("serie")) & "','"
        MySql &= "" & IIf(IsDBNull(Registro("vBCFCPSTRet")) = True, 0, Registro("vBCFCPSTRet")) & "','" & IIf(IsDBNull(Registro("vFCPSTRet")) = True, 0, Registro("vFCPSTRet")) & "','" & IIf(IsDBNull(Registro("vBCFCPST")) = True, 0, Registro("vBCFCPST")) & "','" & IIf(IsDBNull(Registro("vFCPST")) = True, 0, Registro("vFCPST")) & "','"
        ' The closing parenthesis ends the VALUES list. The last four columns are text, so each
        ' one passes through TextoSql.
        MySql &= "" & TextoSql(Registro("GNRE")) & "','" & TextoSql(Registro("IntermediadorCNPJ")) & "','" & TextoSql(Registro("Credenciadora")) & "','" & TextoSql(Registro("Autorização")) & "')"
    End Sub

    ''' <summary>
    ''' Produces the body of a single-quoted SQL string literal; the caller supplies the surrounding
    ''' quotes.
    ''' </summary>
    Private Function TextoSql(ByVal Valor As Object) As String
        ' DBNull and Nothing both map to an empty string, so a missing text column is stored as ''
        ' and never as Null.
        Dim Texto As String = If(IsDBNull(Valor) OrElse Valor Is Nothing, String.Empty, CStr(Valor))
        ' Doubling each apostrophe keeps the literal intact. For example, a'b becomes a''b, which
        ' the database reads back as a'b.
        Return Texto.Replace("'", "''")
    End Function

End Class
