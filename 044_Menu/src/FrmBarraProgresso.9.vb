' Builds INSERT statements that copy one DataRow into the Pagamento, Recebimento or CodOriginal
' table. Each routine overwrites the shared MySql field by plain string concatenation and runs
' nothing itself, so the text must be used before the next routine is called. Text and most
' numeric values are wrapped in single quotes, and dates are written as literals between # signs.
' DBNull is mapped column by column to either Null or 0.
Partial Public Class FrmBarraProgresso
    Inherits Form

    ''' <summary>
    ''' Emissao and Vencimento keep only their first 10 characters through Mid, which drops any time
    ''' part that follows a 10-character date in the row's text. A DBNull Pagamento or
    ''' ValidadeDesconto becomes Null. A DBNull Desconto, Acrescimo or ValorPago becomes '0', and
    ''' Agendado and Autorizado become an unquoted 0.
    ''' </summary>
    Private Sub InserirPagamento(Registro As DataRow)
        MySql = "INSERT INTO Pagamento(NumeroTitulo,IdFornecedor,Tipo,Emissao,Valor,Vencimento,Pagamento,Desconto,ValidadeDesconto,Acrescimo,Obs,CCusto,Numtitulo,banco,Agencia,conta,cheque"
        MySql = MySql & " ,NotaFiscal,Parcela,NumBanco,Bordero,CodBarras,Referência,ValorPago,ContaContabil,DocTedFin,TipoPagamento,FormaDePagamento,dcAgencia,dcConta,TipoDespesa,Agendado	,Autorizado)"
        MySql = MySql & " VALUES('" & Registro("NumeroTitulo") & "'," & Registro("IdFornecedor")
        MySql = MySql & ",'" & Registro("Tipo") & "',#" & Mid(Registro("Emissao"), 1, 10) & "#,'" & Registro("Valor")
        MySql = MySql & "',#" & Mid(Registro("Vencimento"), 1, 10) & "#," & IIf(IsDBNull(Registro("Pagamento")), "Null", "#" & Registro("Pagamento") & "#") & ",'" & IIf(IsDBNull(Registro("Desconto")), "0", Registro("Desconto")) & "',"
        MySql = MySql & IIf(IsDBNull(Registro("ValidadeDesconto")), "null", "#" & Registro("ValidadeDesconto") & "#") & ",'" & IIf(IsDBNull(Registro("Acrescimo")), "0", Registro("Acrescimo")) & "','" & Registro("Obs") & "','" & Registro("CCusto") & "','"
        ' banco, Agencia, conta and cheque each get a space before the closing quote, so the
        ' stored text ends with that space.
        MySql = MySql & Registro("Numtitulo") & "','" & Registro("banco") & " ','" & Registro("Agencia") & " ','" & Registro("conta") & " ','" & Registro("cheque") & " ','" & Registro("NotaFiscal") & "','"
        MySql = MySql & Registro("Parcela") & "','" & Registro("NumBanco") & "','" & Registro("Bordero") & "','" & Registro("CodBarras") & "','" & Registro("Referência") & "','" & IIf(IsDBNull(Registro("ValorPago")), "0", Registro("ValorPago")) & "','"
        MySql = MySql & Registro("ContaContabil") & "','" & Registro("DocTedFin") & "','" & Registro("tipoPagamento") & "','" & Registro("FormaDePagamento") & "','" & Registro("dcAgencia") & "','"
        MySql = MySql & Registro("dcConta") & "','" & Registro("TipoDespesa") & "'," & IIf(IsDBNull(Registro("Agendado")), "0", Registro("Agendado")) & "," & IIf(IsDBNull(Registro("Autorizado")), "0", Registro("Autorizado")) & ")"
    End Sub

    ''' <summary>
    ''' Pagamento is always written as Null here, whatever the row holds. A DBNull Desconto or
    ''' Acrescimo becomes null rather than the '0' used for payments.
    ''' </summary>
    Private Sub InserirRecebimento(Registro As DataRow)
        MySql = "INSERT INTO Recebimento(NumeroTitulo,IdCliente,Tipo,Emissao,Valor,Vencimento,Pagamento,Desconto,ValidadeDesconto,Acrescimo,Obs,banco,agencia,conta,vendedor,numbanco,numorigem"
        MySql = MySql & ",flag,custo,contabil,bordero,codrepres,comissRepres,comissVend,CCusto,NotaFiscal,Parcela,contábil,boleto,CodBarras,valorpago) "
        MySql = MySql & " VALUES('" & Registro("NumeroTitulo") & "'," & Registro("IdCliente") & ",'" & Registro("Tipo") & "',#" & Mid(Registro("Emissao"), 1, 10) & "#,'" & Registro("Valor") & "',#"
        MySql = MySql & Mid(Registro("Vencimento"), 1, 10) & "#,Null," & IIf(IsDBNull(Registro("Desconto")), "null", "'" & Registro("Desconto") & "'") & ","

        MySql = MySql & IIf(IsDBNull(Registro("ValidadeDesconto")), "null", "#" & Registro("ValidadeDesconto") & "#") & "," _
                      & IIf(IsDBNull(Registro("Acrescimo")), "null", "'" & Registro("Acrescimo") & "'") & ",'" _
                      & Registro("Obs") & "','"

        ' banco, agencia, conta and numbanco get a space before the closing quote, so the stored
        ' text ends with that space; vendedor and numorigem do not.
        MySql = MySql & Registro("banco") & " ','" & Registro("agencia") & " ','" _
                      & Registro("conta") & " ','" & Registro("vendedor") & "','" _
                      & Registro("numbanco") & " ','" & Registro("numorigem") & "','"

        ' flag also gets a space before its closing quote. A DBNull comissRepres becomes '0'.
        MySql = MySql & Registro("flag") & " ','" & Registro("custo") & "','" _
                      & Registro("contabil") & "','" & Registro("bordero") & "','" _
                      & Registro("codrepres") & "','" _
                      & IIf(IsDBNull(Registro("comissRepres")), "0", Registro("comissRepres")) & "','"

        ' boleto is the one value in this group written without quotes, and a DBNull boleto
        ' becomes 0.
        MySql = MySql & IIf(IsDBNull(Registro("comissVend")), "0", Registro("comissVend")) & "','" _
                      & Registro("CCusto") & "','" _
                      & Registro("NotaFiscal") & "','" _
                      & Registro("Parcela") & "','" _
                      & Registro("contábil") & "'," _
                      & IIf(IsDBNull(Registro("boleto")), "0", Registro("boleto")) & ",'"

        ' CDbl turns valorpago into a Double before it is written back as text inside quotes. A
        ' DBNull valorpago becomes '0'.
        MySql = MySql & Registro("CodBarras") & "','" & IIf(IsDBNull(Registro("valorpago")), "0", CDbl(Registro("valorpago"))) & "')"
    End Sub

    ''' <summary>
    ''' All three values are quoted as they stand, with no DBNull handling.
    ''' </summary>
    Private Sub InserirCodOriginal(Registro As DataRow)
        MySql = " INSERT INTO CodOriginal(CodCli,CodPro,CodOriginal) VALUES	('" & Registro("CodCli") & "','" & Registro("CodPro") & "','" & Registro("CodOriginal") & "')"
    End Sub
End Class
