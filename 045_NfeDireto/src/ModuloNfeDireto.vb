''' <summary>
''' Holds the program-wide state for issuing NF-e documents, plus a set of text, INI, check-digit
''' and email helpers, and a small TXT holder class. Connections, data readers, BLL/Model object
''' pairs, invoice defaults, tax accumulators and folder paths are all public module fields, so
''' every form and class shares the same instances, and nothing in this module resets them. The INI
''' readers go through the Windows profile API and depend on path fields such as ArquivoIni being
''' assigned first. EnviaEmail takes its SMTP settings from the email section of ArquivoIni and
''' reports its outcome through ws_erro. GerarDacNossoNúmero returns its result in the dac field
''' rather than as a return value.
''' </summary>
Module ModuloNfeDireto
    ''' <summary>
    ''' Shared OleDb connections. Each is only declared here, so whatever code uses one must create
    ''' and open it first.
    ''' </summary>
    Public ConexaoGarmevio As OleDb.OleDbConnection
    Public ConexaoReceber As OleDb.OleDbConnection
    Public ConexaoMovto As OleDb.OleDbConnection
    Public Conexao2 As OleDb.OleDbConnection
    Public ConexaoIbge As OleDb.OleDbConnection

    ''' <summary>
    ''' Connection strings for the connections above. The module gives them no value, so they stay
    ''' Nothing until set elsewhere.
    ''' </summary>
    Public connectionStringGarmevio As String
    Public connectionStringReceber As String
    Public connectionStringMovto As String
    Public connectionStringIbge As String


    ''' <summary>
    ''' A single DataSet and adapter shared by all callers, so a fill done by one routine is visible
    ''' to, and can be overwritten by, the next.
    ''' </summary>
    Public ds As New DataSet
    Public da As New OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Business-layer objects paired with the Model instances they load or save. The pairs are
    ''' created once, when the module is first touched, and are then reused for every document.
    ''' </summary>
    Public OPedido As New BLL.Pedidos
    Public PedidoGarmevio As New Model.Pedidos
    Public PedidosGarmevio As New List(Of Model.Pedidos)

    Public OCliente As New BLL.Clientes
    Public Cliente As New Model.Clientes

    Public OEndereço As New BLL.Endereços
    Public Endereço As New Model.Endereços

    Public OIbge As New BLL.IBGE
    Public IBGE As New Model.IBGE

    Public OTelefone As New BLL.Telefone
    Public Telefone As New Model.Telefone

    Public OTransportadora As New BLL.Transportadora
    Public Transportadora As New Model.Transportadora

    Public OEstados As New BLL.Estados
    Public Estados As New Model.Estados

    Public OEmpresa As New BLL.Empresa
    Public Empresa As New Model.Empresa

    Public ONaturezas As New BLL.Natureza
    Public Natureza As New Model.Natureza

    Public OProdutos As New BLL.Produtos
    Public Produto As New Model.Produtos

    Public ORecebimento As New BLL.Recebimento
    Public Recebimento As New Model.Recebimento
    Public ListaRecebimento As New List(Of Model.Recebimento)

    Public OFatura As New BLL.Fatura
    Public Fatura As New Model.Fatura

    Public OStatus As New BLL.Status
    Public StatusGarmevio As New Model.Status

    Public OItensNota As New BLL.ItensNota
    Public ItensNota As New Model.ItensNota
    Public ListaItensNota As New List(Of Model.ItensNota)

    ''' <summary>
    ''' Shared data readers. Only one open reader per connection is normally allowed in OleDb, so a
    ''' reader left open here can block the next command on the same connection.
    ''' </summary>
    Public MyDrFatura As OleDb.OleDbDataReader
    Public MyDrItens As OleDb.OleDbDataReader
    Public MyDrCliente As OleDb.OleDbDataReader
    Public MyDrTelefone As OleDb.OleDbDataReader
    Public MyDrRegras As OleDb.OleDbDataReader
    Public MyDrNatur As OleDb.OleDbDataReader
    Public MyDrEmpresa As OleDb.OleDbDataReader
    Public MyDr As OleDb.OleDbDataReader
    Public MydrReceber As OleDb.OleDbDataReader
    Public MydrEndereço As OleDb.OleDbDataReader
    Public MydrStatus As OleDb.OleDbDataReader
    Public MydrOriginal As OleDb.OleDbDataReader
    Public MydrOcorrencias As OleDb.OleDbDataReader
    Public MydrNfe As OleDb.OleDbDataReader

    Public objLogFile As System.IO.StreamWriter
    Public cmd As New OleDb.OleDbCommand

    ''' <summary>
    ''' Defaults for the NF-e header. Modelo "55" is the NF-e model, and Versão is the layout
    ''' version. Several of these fields are Strings initialised from numeric literals, so they hold
    ''' text such as "0" or "1".
    ''' </summary>
    Public Série As String = "1"
    Public Modelo As String = "55"
    Public IndIEDest As String = "1"
    Public idDest As String = "1"
    Public tpEmis As String = "1"
    Public EX_TIPI As String = ""
    Public Versão As String = "3.10"
    Public IndPag As String = 0
    Public IndFinal As String = "1"
    Public ProcEmi As String = 0
    Public versaoProc As String = "1.0.8"
    Public FormatoDanfe As String = 1
    Public FormaEmissao As String = 1
    Public Finalidade As String = 1
    Public Processo As String = 3
    Public ws_CompoeTotalNf As String = "1"
    Public TpNf As String = 1
    Public NotaReferênciada As String = ""
    Public NaturOperação As String = ""
    ''' <summary>
    ''' Running tax and total accumulators. As module fields they keep their values between
    ''' invoices, so code that builds a new invoice has to zero them before it adds items.
    ''' </summary>
    Public ws_baseicms As Decimal = 0
    Public ws_qte As Decimal = 0
    Public ws_ValIcms As Decimal = 0
    Public ws_BaseSubst As Decimal = 0
    Public ws_IcmsSubst As Decimal = 0
    Public ws_TotalProdutos As Decimal = 0
    Public ws_ValorFrete As Decimal = 0
    Public ws_Seguro As Decimal = 0
    Public ws_Despesas As Decimal = 0
    Public ws_BaseIpi As Decimal = 0
    Public ws_ValIpi As Decimal = 0
    Public ws_TotalNota As Decimal = 0
    Public ws_Frete As Decimal = 0
    Public ws_PBruto As Decimal = 0
    Public ws_desconto As Decimal = 0
    Public ws_ipi As Decimal = 0
    Public ws_icm As Decimal = 0
    Public ws_Vipi As Decimal = 0
    Public ws_BIpi As Decimal = 0
    Public ws_baseIcmsSubst As Decimal = 0
    Public ws_valorIcmsSubst As Decimal = 0
    Public ws_PercIcmsSubst As Decimal = 0
    Public ws_IcmsOPPropria As Decimal = 0
    Public ws_Pis As Decimal = 0
    Public ws_Cofins As Decimal = 0
    Public ws_TotPis As Decimal = 0
    Public ws_TotCofins As Decimal = 0
    Public ws_bicm As Decimal = 0
    Public ws_tot As Decimal = 0
    Public DifAliquota As Decimal = 0
    Public ws_PercIcms As Decimal = 0
    Public ws_uni As Decimal = 0
    Public cobraripi As String = ""
    Public ws_ValIcmsAprov As Decimal = 0
    Public ws_PercRpa As Decimal
    Public Linha As String
    Public Presente As Boolean
    Public IndPres As String
    Public Ambiente As String
    Public DataSaida As String
    Public DataEmissão As String
    Public PercPis As Decimal
    Public PercCofins As Decimal
    Public ws_ValorPis As Decimal
    Public ws_ValorCofins As Decimal
    Public PercIcms As Decimal
    Public ws_descBrinde As Decimal
    Public ws_PLiquido As Decimal
    Public ws_presente As Boolean
    Public CobrarIcms As String
    Public NotaFiscal As String
    Public Cfop As String
    Public ws_nomeCli As String
    Public EstadoOrigem As String
    Public ws_sitTribNfe As String
    Public Ws_impostoIBPT As Decimal
    Public Ws_TotalimpostoIBPT As Decimal
    Public RateioFrete As Decimal
    Public ValFrete As Decimal
    Public RateioDesconto As Decimal
    Public ValDesconto As Decimal
    Public ws_codpro As String
    Public ws_barras As String
    Public CodOrig As String
    Public ws_obs As String
    Public ws_msgerro As String
    Public ws_natur As String
    Public ws_uf As String
    ''' <summary>
    ''' Win32 INI readers and writers in Kernel32. With Auto, the marshaller picks the Unicode entry
    ''' point on modern Windows.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Variável As String
    Public Reimpressao As Boolean
    Public banco As String
    Public agencia As String
    Public conta As String
    Public BancoDeDados As String
    ''' <summary>
    ''' Path of the INI file read by the three-argument Fu_le_Meuini. It must be assigned before
    ''' that overload is called.
    ''' </summary>
    Public ArquivoIni As String
    Public ArquivoLog As String
    Public ArquivoIniACBR As String
    Public VL_FileNameACBR As String
    Public PathSaiNfe As String
    Public PathEntNfe As String
    Public PathLog As String
    Public PathLogs As String
    Public PathResposta As String
    Public PathAcBrNfeMonitor As String
    Public PathDpec As String
    Public PathCCe As String
    Public PathCan As String
    Public PathEvento As String
    Public PathPDF As String
    Public PathSaiBoleto As String
    Public PathEntBoleto As String
    Public PathBoleto As String
    Public PathTitulos As String
    Public cTextoIni As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public mysql As String



    Public registros As Integer
    Public ConexaoNfe As OleDb.OleDbConnection
    Public Chave As String
    Public ws_status As String
    Public ws_nota As String
    Public ws_chave As String
    Public ws_ok As Boolean
    Public Xmotivo As String
    Public Recibo As String
    Public Rejeição As Boolean
    Public Autorizado As Boolean
    Public Conexao As OleDb.OleDbConnection
    Public ConexaoEmpresa As OleDb.OleDbConnection
    Public ConnectionStringEmpresa As String
    Public ConnectionString As String
    Public ConnectionStringNfe As String
    Public contador As Integer
    Public Protocolo As String
    Public Status As String
    Public Consulta As Boolean
    Public mensagem As String
    Public ws_erro As String
    Public ws_cliente As Integer
    Public ws_função As String
    Public ws_linha As String
    ''' <summary>
    ''' Output of GerarDacNossoNúmero, which writes the check digit here instead of returning it.
    ''' </summary>
    Public dac As Integer
    Public NumeroBoleto As Double
    Public ws_CodIbge As String
    Public CódigoOriginal As String
    Public DataRegistro As String
    Public CodigoEvento As String
    Public DescricaoEvento As String
    Public PróximoEvento As String
    Public CódigoNuméricoNFe As Integer
    Public NossoNúmero As String


    ''' <summary>
    ''' Reads the value of key VL_Key in section VL_Sec of the file named by ArquivoIni. The buffer
    ''' holds VL_Size characters including the terminating null, so a value with 100 or more
    ''' characters is cut to 99 when VL_Size is 100. The function returns "" when the key is
    ''' missing.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0
        Dim BUFFER As String, Boof As String, VL_Tam As Integer, VL_Retorno As Integer
        Dim VL_Valor As String = "", VL_NArq As String
        Boof = Space(VL_Size)
        VL_Tam = Len(Boof)
        VL_NArq = ArquivoIni
        ' The API fills Boof in place and returns how many characters it copied. Left then drops
        ' the padding spaces, so a value "smtp.x" in a 100-space buffer comes back as 6
        ' characters.
        VL_Retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Valor, Boof, VL_Tam, VL_NArq)
        BUFFER = Left(Boof, VL_Retorno)
        Return BUFFER
' On a runtime error, BUFFER is set to the empty default and Resume Next continues after the
' failing statement, so the function still reaches Return instead of raising.
L0:
        BUFFER = VL_Valor
        Resume Next
    End Function
    ''' <summary>
    ''' Same reader as Fu_le_Meuini, but it reads from the file named by ArquivoIniACBR.
    ''' </summary>
    Public Function Fu_le_MeuiniACBR(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0
        Dim BUFFER As String, Boof As String, VL_Tam As Integer, VL_Retorno As Integer
        Dim VL_Valor As String = "", VL_NArq As String
        Boof = Space(VL_Size)
        VL_Tam = Len(Boof)
        VL_NArq = ArquivoIniACBR
        VL_Retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Valor, Boof, VL_Tam, VL_NArq)
        BUFFER = Left(Boof, VL_Retorno)
        Return BUFFER
L0:
        BUFFER = VL_Valor
        Resume Next
    End Function
    ''' <summary>
    ''' Same reader again, but the file name comes from PathLog, so that field must hold a full INI
    ''' file path and not a folder.
    ''' </summary>
    Public Function Fu_le_MeuiniLog(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0
        Dim BUFFER As String, Boof As String, VL_Tam As Integer, VL_Retorno As Integer
        Dim VL_Valor As String = "", VL_NArq As String
        Boof = Space(VL_Size)
        VL_Tam = Len(Boof)
        VL_NArq = PathLog
        VL_Retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Valor, Boof, VL_Tam, VL_NArq)
        BUFFER = Left(Boof, VL_Retorno)
        Return BUFFER
L0:
        BUFFER = VL_Valor
        Resume Next
    End Function
    ''' <summary>
    ''' Replaces accented vowels and ç with their plain letters, in both lower and upper case, and
    ''' turns º and commas into spaces. For example, "Ação, Já" becomes "Acao  Ja": the comma
    ''' becomes a space next to the existing one.
    ''' </summary>
    Public Function SubstituiAcentos(ByVal strEntrada As String) As String
        ' Row 1 holds the characters to find and row 2 their replacements, matched by column 1 to
        ' 25. Index 0 in both dimensions is never used.
        Dim acentos(2, 25) As Object
        'Caracteres com Acento
        acentos(1, 1) = "á"
        acentos(1, 2) = "é"
        acentos(1, 3) = "í"
        acentos(1, 4) = "ó"
        acentos(1, 5) = "ú"
        acentos(1, 6) = "à"
        acentos(1, 7) = "è"
        acentos(1, 8) = "ì"
        acentos(1, 9) = "ò"
        acentos(1, 10) = "ù"
        acentos(1, 11) = "ã"
        acentos(1, 12) = "õ"
        acentos(1, 13) = "â"
        acentos(1, 14) = "ê"
        acentos(1, 15) = "î"
        acentos(1, 16) = "ô"
        acentos(1, 17) = "û"
        acentos(1, 18) = "ä"
        acentos(1, 19) = "ë"
        acentos(1, 20) = "ï"
        acentos(1, 21) = "ö"
        acentos(1, 22) = "ü"
        acentos(1, 23) = "ç"
        acentos(1, 24) = "º"
        acentos(1, 25) = ","


        'Caracteres sem Acento
        acentos(2, 1) = "a"
        acentos(2, 2) = "e"
        acentos(2, 3) = "i"
        acentos(2, 4) = "o"
        acentos(2, 5) = "u"
        acentos(2, 6) = "a"
        acentos(2, 7) = "e"
        acentos(2, 8) = "i"
        acentos(2, 9) = "o"
        acentos(2, 10) = "u"
        acentos(2, 11) = "a"
        acentos(2, 12) = "o"
        acentos(2, 13) = "a"
        acentos(2, 14) = "e"
        acentos(2, 15) = "i"
        acentos(2, 16) = "o"
        acentos(2, 17) = "u"
        acentos(2, 18) = "a"
        acentos(2, 19) = "e"
        acentos(2, 20) = "i"
        acentos(2, 21) = "o"
        acentos(2, 22) = "u"
        acentos(2, 23) = "c"
        acentos(2, 24) = " "
        acentos(2, 25) = " "

        Dim a As Integer
        For a = 1 To UBound(acentos, 2)
            strEntrada = Replace(strEntrada, acentos(1, a), acentos(2, a))
            ' A second pass with UCase on both sides covers capitals such as Á and Ç without
            ' listing them in the table.
            strEntrada = Replace(strEntrada, UCase(acentos(1, a)), UCase(acentos(2, a)))
        Next
        Return strEntrada
    End Function
    ''' <summary>
    ''' Trims the text, then keeps only the characters that IsNumeric accepts one at a time. For
    ''' example, "12/34-5" becomes "12345", and text with no digits gives "".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String


        Dim Cod As String
        Dim i As Integer

        Cod = Trim(texto)

        texto = ""

        For i = 1 To Len(Cod)


            If IsNumeric(Mid(Cod, i, 1)) Then
                texto = texto & Mid(Cod, i, 1)
            End If

        Next
        Return texto
    End Function

    ''' <summary>
    ''' AppDomain.BaseDirectory normally ends with a backslash.
    ''' </summary>
    Public Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function

    ''' <summary>
    ''' Overload that reads from the INI path passed by the caller. Its parameter shadows the module
    ''' field ArquivoIni, so the field is not used here.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal ArquivoIni As String, ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0
        Dim BUFFER As String, Boof As String, VL_Tam As Integer, VL_Retorno As Integer
        Dim VL_Valor As String = "", VL_NArq As String
        Boof = Space(VL_Size)
        VL_Tam = Len(Boof)
        VL_NArq = ArquivoIni
        VL_Retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Valor, Boof, VL_Tam, VL_NArq)
        BUFFER = Left(Boof, VL_Retorno)
        Return BUFFER
L0:
        BUFFER = VL_Valor
        Resume Next
    End Function

    ''' <summary>
    ''' Writes a key to estoque.ini in the application folder and returns the API result as a
    ''' string: nonzero on success, "0" on failure. This does not use ArquivoIni, so Fu_le_Meuini
    ''' only sees the change when ArquivoIni names this same file.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim local As String
        Dim i As Integer

        local = App_Path() & "\estoque.ini"
        i = WritePrivateProfileString(seção, chave, Valor, local)
        Return i
    End Function
    ''' <summary>
    ''' Writes to a fixed monitor INI path rather than to ArquivoIniACBR, so Fu_le_MeuiniACBR only
    ''' sees the change when both paths agree.
    ''' </summary>
    Public Function EscreveIniACBR(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim local As String
        Dim i As Integer

        local = "C:\ACBrNFeMonitor\ACBrNFeMonitor.ini"
        i = WritePrivateProfileString(seção, chave, Valor, local)
        Return i
    End Function
    ''' <summary>
    ''' Computes a mod-10 check digit from the first 13 characters of numero, which must all be
    ''' digits. A shorter or non-numeric value makes the conversions fail.
    ''' </summary>
    Public Sub GerarDacNossoNúmero(numero)
        Dim dig As Integer = 1
        Dim temp As Integer
        Dim soma As Integer
        Dim somax As Decimal
        ' The loop walks from character 13 back to 1, so the rightmost digit gets weight 2, the
        ' next gets 1, and so on alternately.
        Dim Sequencia As Integer = 13

        'Sendo numero o tamanho do Nosso Numero sem o DAC.
        'No caso acima seria 13

        Do
            'Multiplicador será 2 e 1 intercalado
            If dig = 1 Then
                dig = 2
            Else
                dig = 1
            End If

            ' A product above 9 has its two digits added together. For example, 9 × 2 = 18 counts
            ' as 1 + 8 = 9.
            If CDbl(Mid(numero, Sequencia, 1) * dig) > 9 Then
                '-----------------------------
                'Se o resultado for maior que 9, soma o primeiro numero do resultado com o segundo
                'Exemplo:
                'Caso a multiplicação do primeiro numero seja 16:
                'Será 1+6 = 7
                '-----------------------------

                '-----------------------------------------------
                '                                       DIG
                'Pega o primeiro digito 243658799 * 2 =   48 = 4
                temp = Mid(Mid(numero, Sequencia, 1) * dig, 1, 1)
                '                                                                       DIG
                'Pega o segundo digito  234568799 * 2 =   48 = 8
                temp = temp + Mid(Mid(numero, Sequencia, 1) * dig, 2, 1)
                ' Worked example: "0000000000009" gives 9 × 2 = 18, which counts as 9, so soma is
                ' 9 and the final check digit is 10 − 9 = 1.
                soma = soma + temp
            Else
                '-----------------------------
                'Multiplica e soma sem mais nenhum cálculo
                '-----------------------------
                soma = soma + Mid(numero, Sequencia, 1) * dig
            End If

            ' Each pass handles the next digit to the left, and the loop stops after character 1.
            Sequencia = Sequencia - 1
        Loop While Sequencia >= 1


        '---------------
        'Segundo Calculo para gerar o digito verificador ( utilizado para conta corrente )
        '---------------

        'Divide o resultado acima por 10
        somax = soma / 10

        'Subtrai o resultado acima pela parte inteira
        'Ou seja 123.4 menos 123 = 0.4
        somax = soma / 10 - Int(soma / 10)

        'Multiplica por 10
        'Ou seja 0.4 * 10 = 4
        somax = somax * 10

        'Subtrai 10 do valor acima
        'Ou seja 10 - 4 = 6 | Caso resultar em 10 o digito será 0
        dac = CInt(10 - somax)

        ' A sum ending in 0, such as 40, leaves 10 − 0 = 10, which maps to check digit 0.
        If dac = 10 Then
            dac = 0
        End If

    End Sub

    ''' <summary>
    ''' Concatenates every character that IsNumeric accepts, without trimming first. The accumulator
    ''' starts as Nothing, so an input with no digits returns Nothing rather than "".
    ''' </summary>
    Public Function RetornaNúmero(ByVal Campo As String)
        Dim ws_cnpj As String
        Dim i As Integer
        For i = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, i, 1)) Then
                ws_cnpj = ws_cnpj & Mid(Campo, i, 1)
            End If
        Next
        Return ws_cnpj
    End Function
    ''' <summary>
    ''' Converts Brazilian-formatted numbers to dot-decimal text by turning commas into points and
    ''' dropping the thousands dots. For example, "1.234,56" becomes "1234.56".
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)
        Dim p As String
        Dim i As Integer
        p = ""

        ' For exactly "0,00" the function exits before assigning a result, so it returns Nothing.
        ' An empty input returns "".
        If texto = "0,00" Then Exit Function

        TrocaPontoVirgula = ""

        For i = 1 To Len(texto)

            If Mid(texto, i, 1) = "," Then
                p = p & "."
            Else
                If Mid(texto, i, 1) = "." Then
                    Continue For

                Else

                    p = p & Mid(texto, i, 1)
                End If

            End If

        Next

        TrocaPontoVirgula = p

    End Function
    ''' <summary>
    ''' Builds and sends a plain-text email through SMTP, using the server, sender, optional blind
    ''' copy, credentials, port and timeout stored in the email section of ArquivoIni. On success
    ''' ws_erro becomes 0 and the recipient is logged. On a send failure ws_erro becomes 1, and the
    ''' error is logged and appended to the Obs box on the NfeDireto form.
    ''' </summary>
    Sub EnviaEmail(ByVal vDestinatario As String, _
                   ByVal vAssunto As String, _
                   ByVal vCorpo As String, _
                   ByVal vSMTP As String, _
                   ByVal vPrioridade As System.Net.Mail.MailPriority, _
                   Optional ByVal vAnexo As String = "",
                   Optional ByVal EmailCópia As String = "",
                   Optional ByVal NúmeroDaNota As String = "")

        ' Parâmetros:
        ' vDestinatário = Destinatário
        ' vAssunto = Assunto do Email
        ' vCorpo = Corpo do Email
        ' vSMTP = Endereço do Servidor SMTP
        ' Prioridade = Prioridade do email
        ' [vAnexo] = Endereço do arquivo para anexo

        'Para informação sobre as classes utilizadas 
        'consulte o MSDN

        'Informa a porta padrão de conexão
        Dim PORTASMTP As Integer = 0

        Dim ServidorSMTP As String, Remetente As String 'Criando variável para dados do remetente
        ServidorSMTP = Fu_le_Meuini("email", "smtp", 100) 'Carregando dados do remetente
        Remetente = Fu_le_Meuini("email", "email", 100) 'do arquivo de configuração
        ' A missing server or sender only shows a message box and returns. ws_erro is left
        ' untouched, so it still holds the result of the previous call.
        If ServidorSMTP = "" Then
            MsgBox("Informe o nome do servidor SMTP ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If
        If Remetente = "" Then
            MsgBox("Informe o endereço de Email de Origem ...!!!", MsgBoxStyle.Information, "Envia Email")
            Exit Sub
        End If

        'Cria uma nova instância da classe MailMessage()
        Dim ConfiguraEmail As New System.Net.Mail.MailMessage

        'Atribuí o destinatário do Email
        ConfiguraEmail.To.Add(New System.Net.Mail.MailAddress(vDestinatario)) '<-- destinatário

        If Trim(EmailCópia) <> "" Then
            ConfiguraEmail.CC.Add(New System.Net.Mail.MailAddress(EmailCópia))
        End If


        If Trim(Fu_le_Meuini("email", "emailCopia", 100)) <> "" Then
            ConfiguraEmail.Bcc.Add(New System.Net.Mail.MailAddress(Fu_le_Meuini("email", "emailCopia", 100)))
        End If

        'Informa o remetente do Email
        ConfiguraEmail.From = New System.Net.Mail.MailAddress(Remetente)  '<-- E - mail a ser utilizado para envio

        'Informa se o Email possui tags de formatação HTML
        ConfiguraEmail.IsBodyHtml = False

        ConfiguraEmail.Subject = vAssunto       'Atribui o assunto

        If Trim(vAnexo) <> "" Then
            ConfiguraEmail.Attachments.Add(New System.Net.Mail.Attachment(vAnexo)) 'Caso quiser mandar anexo
        End If

        ConfiguraEmail.Body = vCorpo 'Corpo do email informado no parâmetro

        Try
            Using SmtpEnvio As New System.Net.Mail.SmtpClient(ServidorSMTP)

            SmtpEnvio.Credentials = New System.Net.NetworkCredential(Fu_le_Meuini("email", "usuario", 100), Fu_le_Meuini("email", "senha", 100))

            ' The autenticar key only switches EnableSsl. Credentials are always set from usuario
            ' and senha, even when those are empty.
            If Val(Fu_le_Meuini("email", "autenticar", 3)) = 0 Then
                SmtpEnvio.EnableSsl = False
            Else
                SmtpEnvio.EnableSsl = True
            End If

            ' The port string is converted implicitly, so an empty or non-numeric porta raises.
            ' That exception is caught below and reported as a send failure.
            SmtpEnvio.Port = Fu_le_Meuini("email", "porta", 100)
            SmtpEnvio.Timeout = Val(Fu_le_Meuini("email", "timeout", 100))
            ' Blocks the calling thread, which may be the UI thread, for three seconds before
            ' every send.
            System.Threading.Thread.Sleep(3000)
            SmtpEnvio.Send(ConfiguraEmail)
            ws_erro = 0
            End Using

        Catch ex As Exception
            MeuLog.log(Now & " - " & "Erro Durante Envio de Email, Nota Fiscal: " & NúmeroDaNota & Err.Description, "LogNFeXML.dat")
            My.Forms.NfeDireto.Obs.Text = My.Forms.NfeDireto.Obs.Text & "- " & "Erro Durante Envio de Email, Nota Fiscal: " & NúmeroDaNota & Err.Description & vbCrLf
            ws_erro = 1
        Finally

        End Try

        If ws_erro = 0 Then
            MeuLog.log(Now & " - " & "Email Enviado: " & vDestinatario, "LogNFeXML.dat")
        End If

        ' Disposing the message releases the attachment's file handle. The SmtpClient is already
        ' disposed by Using.
        ConfiguraEmail.Dispose()
        ConfiguraEmail = Nothing

    End Sub

    ''' <summary>
    ''' Filters a keystroke code. The key is first uppercased, then returned if it is in the allowed
    ''' letters, digits and comma, and 0 otherwise. Backspace (8) and space (32) always pass. For
    ''' example, 97 ("a") returns 65 ("A"), and 46 (".") returns 0.
    ''' </summary>
    Public Function SoLETRAS(ByVal KeyAscii As Integer) As Integer
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If InStr("AÃÁBCÇDEÉÊFGHIÍJKLMNOPQRSTUÚVWXYZ1234567890,", Chr(KeyAscii)) = 0 Then
            SoLETRAS = 0
        Else
            SoLETRAS = KeyAscii
        End If

        If KeyAscii = 8 Then
            SoLETRAS = KeyAscii
        End If

        If KeyAscii = 32 Then
            SoLETRAS = KeyAscii
        End If

    End Function
End Module

''' <summary>
''' Holds a numbered block of text as rows of string fields.
''' </summary>
Public Class TXT
    Property número As Long
    ''' <summary>
    ''' Initialised to an empty list, so callers can Add rows without checking for Nothing.
    ''' </summary>
    Property linhas As List(Of List(Of String)) = New List(Of List(Of String))
End Class
