''' <summary>
''' Turns numeric rejection and alert codes from the fiscal device into Portuguese messages for
''' display, using two shared lookup functions that keep no state between calls.
''' ExceptionMessageValidate covers codes met when a sale document is validated, and
''' ExcepctionMessageCancel covers codes met when a cancellation is requested. Callers must pick the
''' function that matches the operation that failed, because the two catalogues differ: the
''' CNPJ-of-software-house text is 1224 in one and 1454 in the other, while 1258 and 1999 read the
''' same in both. Every catalogued message begins with its own code followed by " - ", so the code
''' is visible even when wording repeats.
''' </summary>
Public Class TratamentoException

    ''' <summary>
    ''' Returns the message for a validation code passed as text. A code that is not listed falls
    ''' through to Case Else, so any input that gets through the comparisons yields a non-empty
    ''' message.
    ''' </summary>
    Public Shared Function ExceptionMessageValidate(ByVal codErro As String) As String
        ' Every branch, Case Else included, overwrites this empty starting value, so it never
        ' reaches the caller of this function.
        Dim returnValue As String = ""
        ' The case labels are Integer literals while codErro is a String, so implicit conversion
        ' makes each comparison numeric and the string "1002" matches Case 1002. Text that cannot
        ' be converted to a number raises a conversion error at the first comparison instead of
        ' reaching Case Else.
        Select Case codErro
            ' The cases are not in numeric order. No value repeats, so the order has no effect on
            ' which message is chosen, and a new code can be added anywhere as one Case line with
            ' its text.
            Case 1002
                returnValue = "1002 - Código da UF não confere com a Tabela do IBGE"
            Case 1003
                returnValue = "1003 - Código da UF diferente da UF registrada no SAT"
            Case 1004
                returnValue = "1004 - Rejeição: Versão do leiaute do arquivo de entrada do SAT não é válida"
            Case 1005
                returnValue = "1005 - Alerta: Versão do leiaute do arquivo de entrada do SAT não é a mais atual"
            Case 1226
                returnValue = "1226 - Rejeição: Código da UF do Emitente diverge da UF receptora"
            Case 1450
                returnValue = "1450 - Rejeição: Código de modelo de documento fiscal diferente de 59"
            Case 1258
                returnValue = "1258 - Rejeição: Data/hora inválida. Problemas com o relógio interno do SAT-CF-e"
            Case 1224
                returnValue = "1224 - Rejeição: CNPJ da Software House inválido"
            Case 1222
                returnValue = "1222 - Rejeição: Assinatura do Aplicativo Comercial não é válida ( val. 31/12/2015 )"
            Case 1207
                returnValue = "1207 - Rejeição: CNPJ do emitente inválido"
            Case 1203
                returnValue = "1203 - Rejeição: Emitente não autorizado para uso do SAT."
            Case 1229
                returnValue = "1229 - Rejeição: IE do emitente não informada"
            Case 1230
                returnValue = "1230 - Rejeição: IE do emitente diferente da IE do contribuinte autorizado para uso do SAT"
            Case 1457
                returnValue = "1457 - Rejeição: Código de Natureza da Operação para ISSQN inválido"
            Case 1507
                returnValue = "1507 - Rejeição: Indicador de rateio para ISSQN inválido"
            Case 1235
                returnValue = "1235 - Rejeição: CNPJ do destinatário inválido"
            Case 1237
                returnValue = "1237 - Rejeição: CPF do destinatário inválido"
            Case 1234
                returnValue = "1234 - Alerta: Razão Social/Nome do destinatário em branco"
            Case 1019
                returnValue = "1019 - Rejeição: numeração dos itens não é sequencial crescente"
            Case 1459
                returnValue = "1459 - Rejeição: Código do produto ou serviço em branco"
            ' The "(N)" in this and the other item messages is returned literally. Nothing here
            ' replaces it with the item number, so a caller that wants the number must insert it
            ' itself.
            Case 1460
                returnValue = "1460 - Rejeição: GTIN do item (N) inválido (Validação do digito verificador)"
            Case 1461
                returnValue = "1461 - Rejeição: Descrição do produto ou serviço em branco"
            Case 1462
                returnValue = "1462 - Rejeição: CFOP não é de Operação de saída prevista para CF-e-SAT"
            Case 1463
                returnValue = "1463 - Rejeição: Unidade Comercia do produto ou serviço em branco"
            Case 1464
                returnValue = "1464 - Rejeição: Quantidade Comercial do item (N) inválido."
            Case 1465
                returnValue = "1465 - Rejeição: Valor Unitário do item (N) inválido"
            ' Doubled quote characters inside the literal produce single quote marks, so the user
            ' sees the letters A and T in quotes.
            Case 1467
                returnValue = "1467 - Rejeição: Regra de cálculo do Item (N) inválido (diferente de ""A"" e ""T"")"
            Case 1468
                returnValue = "1468 - Rejeição: Valor do Desconto do item (N) inválido."
            Case 1469
                returnValue = "1469 - Rejeição: Valor de outras despesas acessórias do item (N) inválido."
            Case 1535
                returnValue = "1535 - Rejeição: código da credenciadora de cartão de débito ou crédito inválido "
            Case 1220
                returnValue = "1220 - Rejeição: Valor do rateio do desconto sobre subtotal do item (N) inválido."
            Case 1228
                returnValue = "1228 - Rejeição: Valor do rateio do acréscimo sobre subtotal do item (N) inválido."
            Case 1751
                returnValue = "1751 - Rejeição: não informado código do produto. ( A partir de 01.01.17 )"
            Case 1752
                returnValue = "1752 - Rejeição: código de produto informado fora do padrão ANP."
            Case 1534
                returnValue = "1534 - Rejeição: Valor aproximado dos tributos do produto negativo."
            Case 1533
                returnValue = "1533 - Rejeição: Valor aproximado dos tributos do CF-e_SAT negativo."
            Case 1471
                returnValue = "1471 - Rejeição:Origem da mercadoria do Item (N) inválido (diferente de 0, 1 , 2, 3, 4, 5, 6, 7, 8)"
            Case 1472
                returnValue = "1472 - Rejeição:CST do Item (N) inválido (diferente de 00, 20, 90)"
            Case 1473
                returnValue = "1473 - Rejeição: Alíquota efetiva do ICMS do item (N) não é maior ou igual a zero."
            Case 1475
                returnValue = "1475 - Rejeição:CST do Item (N) inválido (diferente de 40 e 41 e 50 e 60)"
            Case 1476
                returnValue = "1476 - Rejeição:Código de situação da operação - Simples Nacional - do Item (N) inválido (diferente de 102, 300 e 500)"
            Case 1477
                returnValue = "1477 - Rejeição:Código de situação da operação - Simples Nacional - do Item (N) inválido (diferente de 900)"
            Case 1478
                returnValue = "1478 - Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 01, 02 e 05) "
            Case 1479
                returnValue = "1479 - Rejeição: Base de cálculo do PIS do item (N) inválido"
            Case 1480
                returnValue = "1480 - Rejeição: Alíquota do PIS do item (N) não é maior ou igual a zero."
            Case 1482
                returnValue = "1482 - Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 03)"
            Case 1483
                returnValue = "1483 - Rejeição: Qtde Vendida do item (N) não é maior ou igual a zero."
            Case 1484
                returnValue = "1484 - Rejeição: Alíquota do PIS em R$ do item (N) não é maior ou igual a zero."
            Case 1486
                returnValue = "1486 - Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 04, 06, 07, 08 e 09)"
            Case 1487
                returnValue = "1487 - Rejeição: Código de Situação Tributária do PIS inválido (diferente de 49)"
            Case 1488
                returnValue = "1488 - Rejeição: Código de Situação Tributária do PIS Inválido (diferente de 99)"
            Case 1490
                returnValue = "1490 - Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 01, 02 e 05)"
            Case 1491
                returnValue = "1491 - Rejeição: Base de cálculo do COFINS do item (N) inválido"
            Case 1492
                returnValue = "1492 - Rejeição: Alíquota da COFINS do item (N) não é maior ou igual a zero."
            Case 1494
                returnValue = "1494 - Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 03)"
            Case 1496
                returnValue = "1496 - Rejeição: Alíquota da COFINS em R$ do item (N) não é maior ou igual a zero."
            Case 1498
                returnValue = "1498 - Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 04, 06, 07, 08 e 09)"
            Case 1499
                returnValue = "1499 - Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 49)"
            Case 1500
                returnValue = "1500 - Rejeição: Código de Situação Tributária da COFINS Inválido (diferente de 99)"
            Case 1501
                returnValue = "1501 - Rejeição: Operação com tributação de ISSQN sem informar a Inscrição Municipal"
            Case 1503
                returnValue = "1503 - Rejeição: Valor das deduções para o ISSQN do item (N) não é maior ou igual a zero."
            Case 1505
                returnValue = "1505 - Rejeição: Alíquota efetiva do ISSQN do item (N) não é maior ou igual a 2,00 (2%) e menor ou igual a 5,00 (5%)."
            Case 1287
                returnValue = "1287 - Rejeição: Código Município do FG - ISSQN: dígito inválido. Exceto os códigos descritos no Anexo 2 que apresentam dígito inválido."
            Case 1509
                returnValue = "1509 - Rejeição:Código municipal de Tributação do ISSQN do Item (N) em branco."
            ' Code 1510 carries the same wording as 1457. Only the leading code in the returned
            ' text tells the two rejections apart.
            Case 1510
                returnValue = "1510 - Rejeição: Código de Natureza da Operação para ISSQN inválido"
            Case 1511
                returnValue = "1511 - Rejeição: Indicador de Incentivo  Fiscal do ISSQN do item (N) inválido (diferente de 1 e 2)"
            Case 1527
                returnValue = "1527 - Rejeição: Código do Meio de Pagamento inválido"
            Case 1528
                returnValue = "1528 - Rejeição: Valor do Meio de Pagamento inválido."
            Case 1408
                returnValue = "1408 - Rejeição: Valor total do CF-e-SAT maior que o somatório dos valores de Meio de Pagamento empregados em seu pagamento."
            Case 1409
                returnValue = "1409 - Rejeição: Valor total do CF-e-SAT supera o máximo permitido no arquivo de Parametrização de Uso"
            Case 1073
                returnValue = "1073 - Rejeição: Valor de Desconto sobre total não é maior ou igual a zero."
            Case 1074
                returnValue = "1074 - Rejeição: Valor de Acréscimo sobre total não é maior ou igual a zero."
            Case 1084
                returnValue = "1084 - Formatação do Certificado não é válido."
            Case 1085
                returnValue = "1085 - Assinatura do Aplicativo Comercial não confere com o registro do SAT"
            Case 1998
                returnValue = "1998 - Rejeição: Não é possível gerar o cupom com os dados de entrada informados, pois resultam valores negativos."
            Case 1999
                returnValue = "1999 - Rejeição: Erro não identificado"
            ' Unknown codes get a fixed prefix with the raw input appended. For example, "9999"
            ' passes every numeric comparison without a match and returns "Erro não catalogado no
            ' sistema 9999". Both operands are strings, so + concatenates here rather than adding.
            Case Else
                returnValue = "Erro não catalogado no sistema " + codErro
        End Select
        ' This is the single exit point. The value is always one of the catalogued texts or the
        ' Case Else text built from the input.
        Return returnValue
    End Function

    ''' <summary>
    ''' Same lookup for cancellation codes: op is text compared numerically against Integer labels,
    ''' exactly as in ExceptionMessageValidate. There is no Case Else, so an uncatalogued code
    ''' yields an empty string. A validation-only code such as 1002 also gives an empty string here.
    ''' </summary>
    Public Shared Function ExcepctionMessageCancel(ByVal op As String) As String
        ' Unlike in the validation function, this empty value is the actual result whenever no
        ' case matches. An empty return therefore means the code is not in this cancellation list.
        Dim returnValue As String = ""
        Select Case op
            Case 1270
                returnValue = "1270 - Rejeição: Chave de acesso do CFe a ser cancelado inválido"
            Case 1412
                returnValue = "1412 - Rejeição: CFe de cancelamento não corresponde a um CFe  nos 30 minutos anteriores ao pedido de cancelamento"
            ' Codes 1258 and 1999 repeat the validation catalogue word for word, so either
            ' function gives the same text for them.
            Case 1258
                returnValue = "1258 - Rejeição: Data/hora inválida. Problemas com o relógio interno do SAT-CF-e"
            Case 1210
                ' This message differs from 1412 only in its cause. 1412 rejects a cancellation
                ' that matches no recent document, while 1210 rejects one whose time gap from the
                ' original emission is too long.
                returnValue = "1210 - Rej. Rejeição: Intervalo de tempo entre a emissão do CF-e a ser cancelado e a emissão do respectivo CF-e de cancelamento é maior que 30 (trinta) minutos."
            ' 1454 carries the text that the validation catalogue returns under 1224. The same
            ' check has a different code depending on the operation, which is why the two
            ' functions cannot share one table.
            Case 1454
                returnValue = "1454 - Rejeição: CNPJ da Software House inválido"
            Case 1232
                returnValue = "1232 - Rejeição: CNPJ do destinatário do CF-e de cancelamento diferente daquele do CF-e a ser cancelado."
            Case 1233
                returnValue = "1233 - Rejeição: CPF do destinatário do CF-e de cancelamento diferente daquele do CF-e a ser cancelado."
            ' Unlike most entries, this message has no "Rejeição" label after the code. The text
            ' is returned exactly as written.
            Case 1218
                returnValue = "1218 - Chave de acesso do CF-e-SAT já consta como cancelado"
            Case 1999
                returnValue = "1999 - Rejeição: Erro não identificado"
        End Select
        ' Returns either a catalogued message or the untouched empty string. Callers display it
        ' directly or test it for emptiness.
        Return returnValue
    End Function

End Class
