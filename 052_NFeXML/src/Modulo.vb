' Global state and small helpers for a console program that builds NF-e XML from order data.
' CarregaEmpresa opens empresa.mdb in the program folder and reads its first row to build the Jet
' connection strings for the main database, Nfe01.mdb and IBGE.mdb. Its Finally block then calls
' VerificarNomeDoBancoDados, which splits BancoDeDados into the folder and the file name. The INI
' readers and writer wrap the Win32 profile-string functions. The string helpers strip accents,
' keep digits, swap decimal separators and check e-mail addresses. Every field is module-level, so
' a value stored by one routine is what later routines read, and it stays until something
' overwrites it.
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.IO
Imports System.Net.Mail
Imports NFe_XML.BLL
Imports System.Text.RegularExpressions


Module Modulo

#Region "VARIÁVEIS PÚBLICAS"
    Public ArquivoIni As String
    Public PathSaiNfe As String
    Public PathEntNfe As String
    Public PathLog As String
    Public PathLogs As String
    Public PathResposta As String
    Public PathDpec As String
    Public PathSaiBoleto As String
    Public PathEntBoleto As String
    Public PathBoleto As String
    Public PathTitulos As String
    Public ConexaoGarmevio As OleDbConnection
#End Region
#Region "Variáveis_Conexões"
    Public connectionStringGarmevio As String
    Public ConexaoPedidos As OleDbConnection
#End Region


#Region "VARIÁVEIS PRIVADAS"
    ''' <summary>
    ''' Created once when the module is loaded and shared by every caller, so each Fill into ds adds
    ''' to or refreshes tables in the same DataSet instance.
    ''' </summary>
    Public da As OleDbDataAdapter = New OleDbDataAdapter
    Public ds As DataSet = New DataSet

    Public Mailmsg As MailMessage = New MailMessage

#End Region

#Region "Variáveis_Dims"
    Public Conexao, ConexaoIbge, ConexaoNfe As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoFenraNo As OleDbConnection
    Public connectionStringPedidos As String
    Public connectionStringIbge As String
    Public connectionStringMovto As String
    ''' <summary>
    ''' In VB.NET each name in a multi-name As New declaration gets its own instance, so cmd and
    ''' cmd2 start as two separate commands. CarregaEmpresa later replaces cmd with a new command.
    ''' </summary>
    Public cmd, cmd2 As New OleDbCommand
    Public ConnectionStringEmpresa As String
    Public ConnectionStringNfe As String
    Public ConnectionStringFenraNo As String
    Public PastaSistema As String
    Public BancoDeDados As String
    Public NomeDoBancoDados As String
    Public PathAcBrNfeMonitor As String
    ''' <summary>
    ''' App_Path returns the base directory with its trailing separator, so the file name is
    ''' appended directly. Fu_le_Meuini rebuilds this same value on every call.
    ''' </summary>
    Public VF_Inifile As String = App_Path() & "estoque.ini"
#End Region


#Region "Variáveis_Controles de Digitação"
    Public rejeitado As Boolean
    Public emailInválido As Boolean
    Public SemEmail As Boolean
#End Region

#Region "Variáveis_Conexão_Banco_Dados"
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public cTextoIni As String
    Public mysql As String
    Public registros As Integer
    Public Chave As String
    Public ws_status As String
    Public notafiscal As String
    Public ws_chave As String
    Public ws_ok As Boolean
    Public Xmotivo As String
    Public Recibo As String
    Public Rejeição As Boolean
    Public Autorizado As Boolean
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
    ''' These decimal accumulators start at zero and, being module-level, keep whatever was last
    ''' assigned until code resets them.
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
    Public dac As Integer
    Public NumeroBoleto As Integer
    Public ws_CodIbge As String
    Public CódigoOriginal As String
    Public DataRegistro As String
    Public CodigoEvento As String
    Public DescricaoEvento As String
    Public PróximoEvento As String
    Public CódigoNuméricoNFe As Integer
#End Region

#Region "Variáveis_Conexões_Datareaders"
    Public mydr2 As OleDb.OleDbDataReader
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
    Public MydrIBGE As OleDb.OleDbDataReader
    Public MydrStatus As OleDb.OleDbDataReader
    Public MydrOriginal As OleDb.OleDbDataReader
    Public MydrOcorrencias As OleDb.OleDbDataReader
    Public MydrNfe As OleDb.OleDbDataReader
    Public MydrPedidosGarmevio As OleDb.OleDbDataReader
    Public MydrPedidos As OleDb.OleDbDataReader

#End Region

#Region "Variáveis Ipi"
    Public ws_PercRpa As Decimal
    Public Linha As String
    Public Presente As Boolean
    Public PercIcms As Decimal
    Public ws_descBrinde As Decimal
    Public ws_PLiquido As Decimal
    Public ws_presente As Boolean
    Public CobrarIcms As String
    Public Cfop As String
    Public Obs As String
    Public EstadoOrigem As String
    Public ws_sitTribNfe As String
    Public Ws_impostoIBPT As Decimal
    Public Ws_TotalimpostoIBPT As Decimal
    Public RateioFrete As Decimal
    Public ValFrete As Decimal
    Public RateioDesconto As Decimal
    Public ValDesconto As Decimal
    Public ws_codpro, ws_barras, CodOrig As String
    Public email, chaveNfe As String

#End Region

    Public objLogFile As StreamWriter
    Public NumPedido As String

#Region "Variáveis Ini"
#Region "Tags do IDE"
    ''' <summary>
    ''' Default tag values used until other code assigns them. They are kept as strings because they
    ''' are written into the XML as text.
    ''' </summary>
    Public Série As String = "1"
    Public Modelo As String = "55"
    Public IndPres As String
    Public Ambiente As String
    Public DataSaida As String
    Public DataEmissão As String
    Public IndIEDest As String = "1"
    Public idDest As String = "1"
    Public tpEmis As String = "1"
    Public EX_TIPI As String = ""
#End Region

    Public Versão As String = "3.10"
    ''' <summary>
    ''' Numeric literals assigned to String fields are converted implicitly, so IndPag starts as "0"
    ''' and FormatoDanfe, FormaEmissao, Finalidade, TpNf and Processo start as "1", "1", "1", "1"
    ''' and "3".
    ''' </summary>
    Public IndPag As String = 0
    Public IndFinal As String = "1"
    Public ProcEmi As String = 0
    Public versaoProc As String = "1.0.8"
    Public FormatoDanfe As String = 1
    Public FormaEmissao As String = 1
    Public Finalidade As String = 1
    Public Processo As String = 3
    Public ws_CompoeTotalNf As String = "1"
#End Region

    Public TpNf As String = 1
    Public NotaReferênciada As String = ""
    Public NaturOperação As String = ""

#Region "Variáveis do PIS/COFINS"
    Public ws_ValorPis As Decimal
    Public ws_ValorCofins As Decimal
#End Region

#Region "Empresas"


    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
#End Region

#Region "INI_ACBR"
    Public CodEmpresa As String
    Public PathSistema As String
    Public Pathempresa As String
#End Region

#Region "Api windows"
    ''' <summary>
    ''' Declare Auto lets the runtime choose the ANSI or Unicode entry point. The function fills
    ''' lpReturnedString in place and returns the number of characters copied, not counting the
    ''' terminating null, which the INI readers use to cut the padded buffer.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' These two bind explicitly to the ANSI entry points, unlike the Auto declarations above.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

#End Region


#Region "Objetos Pedidos Garmevio"
    ''' <summary>
    ''' Each region pairs an instance from the imported BLL namespace with a Model instance of the
    ''' matching type. All of them are created when the module loads and are shared program-wide.
    ''' </summary>
    Public OPedido As New Pedidos
    Public PedidoGarmevio As New Model.Pedidos
    Public PedidosGarmevio As New List(Of Model.Pedidos)
#End Region


#Region "Objeto Cliente"
    Public OCliente As New Clientes
    Public Cliente As New Model.Clientes

#End Region
#Region "Objeto Endereços"
    Public OEndereço As New Endereços
    Public Endereço As New Model.Endereços
#End Region
#Region "IBGE"
    Public OIbge As New IBGE
    Public IBGE As New Model.IBGE
#End Region
#Region "Objeto Telefone"
    Public OTelefone As New Telefone
    Public Telefone As New Model.Telefone
#End Region

#Region "Objetos Transportadoras"
    Public OTransportadora As New Transportadora
    Public Transportadora As New Model.Transportadora
#End Region
#Region "Objeto Estados"
    Public OEstados As New Estados
    Public Estados As New Model.Estados

#End Region

#Region "Objeto Empresa"
    Public OEmpresa As New Empresa
    Public Empresa As New Model.Empresa

#End Region

#Region "PIS/COFINS"
    Public PercPis As Decimal
    Public PercCofins As Decimal
#End Region


#Region "Objeto Naturezas"
    Public ONaturezas As New Natureza
    Public Natureza As New Model.Natureza
#End Region


#Region "Objeto Produtos"
    Public OProdutos As New Produtos
    Public Produto As New Model.Produtos
#End Region

#Region "Objeto Recebimento"
    Public ORecebimento As New Recebimento
    Public Recebimento As New Model.Recebimento
    Public ListaRecebimento As New List(Of Model.Recebimento)
#End Region
#Region "Objetos Fatura"
    Public OFatura As New Fatura
    Public Fatura As New Model.Fatura
#End Region

#Region "Objetos Status"
    Public OStatus As New Status
    Public StatusGarmevio As New Model.Status
#End Region

#Region "Objetos Itens"
    Public OItensNota As New ItensNota
    Public ItensNota As New Model.ItensNota
    Public ListaItensNota As New List(Of Model.ItensNota)
#End Region


    Public NossoNúmero As String
    Public imagem As Integer
    Public ws_empresa As String
    Public Emissao As Date

#Region "Arquivo Empresa"
    ''' <summary>
    ''' Jet 4.0 connection to emp01.mdb in the program folder, built once at module load.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "emp01.mdb"
#End Region


#Region "Leitura do Arquivo Empresa"
    ''' <summary>
    ''' Reads only the first row of the empresa table. Open and ExecuteReader run before the Try, so
    ''' a missing empresa.mdb or table raises to the caller and VerificarNomeDoBancoDados is then
    ''' not called.
    ''' </summary>
    Private Sub CarregaEmpresa()
        Console.WriteLine("Verificando Banco de Dados...")
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        ConexaoEmpresa.Open()

        mysql = "select * from empresa"
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        MyDrEmpresa = cmd.ExecuteReader

        Try
            ' With no rows, none of the connection strings or EstadoOrigem are set, and Finally
            ' still runs the path split on the current BancoDeDados.
            If MyDrEmpresa.Read() Then
                ' A null path prints a warning and waits for Enter, but execution then continues
                ' into the lines below.
                If IsDBNull(MyDrEmpresa.Item("BancoDeDados")) Then
                    Console.WriteLine("Atenção!, Informar Endereço do Banco de Dados no Arquivo Empresa.")
                    Console.ReadLine()
                End If
                ' The Data Source is taken verbatim from the BancoDeDados column. Nfe01.mdb and
                ' IBGE.mdb, by contrast, are always expected in the program folder.
                connectionStringGarmevio = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & MyDrEmpresa.Item("BancoDeDados") & ";User Id=admin;Password=;"
                ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "Nfe01.mdb;User Id=admin;Password=;"

                connectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "IBGE.mdb;User Id=admin;Password=;"
                EstadoOrigem = MyDrEmpresa.Item("estado")
                BancoDeDados = MyDrEmpresa.Item("BancoDeDados")
            End If


        Catch ex As Exception
            ' Any failure while reading the row is printed and waits for Enter. Processing then
            ' goes on to Finally rather than stopping.
            Console.WriteLine("Erro Lendo Empresas. " & Err.Description)
            Console.ReadLine()
        Finally
            ' Always runs after the read, so NomeDoBancoDados and PastaSistema follow whatever
            ' BancoDeDados held, even after an error.
            VerificarNomeDoBancoDados()
        End Try

    End Sub
    ''' <summary>
    ''' Scans BancoDeDados from the end back to the last backslash. For "C:\Dados\vendas.mdb" (19
    ''' characters) the loop stops at i = 9, giving NomeDoBancoDados "vendas.mdb" and PastaSistema
    ''' "C:\Dados\". With no backslash, i ends at 0, the whole string becomes the name and the
    ''' folder is empty. An empty path leaves both empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        'verifica o nome do banco de dados
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        For i = Len(BancoDeDados) To 1 Step -1
            'pega o próximo bloco de letras. Para quando encontrar uma barra
            If Mid(BancoDeDados, i, 1) = "\" Then
                Exit For
            End If
            'concatena na string o caracter
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        ' i still holds the backslash position (or 0), so the folder keeps its trailing separator.
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub
#End Region

    ''' <summary>
    ''' Builds a buffer of VL_Size spaces, lets GetPrivateProfileString fill it from estoque.ini,
    ''' then keeps only the returned character count. A value "SRV01" read with size 50 returns 5
    ''' characters, "SRV01". A missing key returns "", and values longer than VL_Size - 1 characters
    ''' come back truncated.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Default As String
        Dim VL_ReturnedString As String
        Dim VL_Rtn As Integer
        Dim VL_nSize As Integer
        Dim VL_Inifile As String
        VF_Inifile = App_Path() & "estoque.ini"
        VL_Default = ""
        VL_ReturnedString = Space(VL_Size)
        VL_nSize = Len(VL_ReturnedString)
        VL_Inifile = VF_Inifile
        VL_Rtn = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_ReturnedString, VL_nSize, VL_Inifile)
        Fu_le_Meuini = Left(VL_ReturnedString, VL_Rtn)
        Exit Function
' A runtime error sets the result to the empty default and resumes at the statement after the
' failing one.
L0:
        Fu_le_Meuini = VL_Default
        Resume Next
    End Function
    ''' <summary>
    ''' Same buffer technique, but reads from the file named in PathLog, which must be set before
    ''' calling.
    ''' </summary>
    Public Function Fu_le_MeuiniLog(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Default As String
        Dim VL_ReturnedString As String
        Dim VL_Rtn As Integer
        Dim VL_nSize As Integer
        Dim VL_Inifile As String
        VL_Default = ""
        VL_ReturnedString = Space(VL_Size)
        VL_nSize = Len(VL_ReturnedString)
        VL_Inifile = PathLog
        VL_Rtn = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_ReturnedString, VL_nSize, VL_Inifile)
        Fu_le_MeuiniLog = Left(VL_ReturnedString, VL_Rtn)
        Exit Function
L0:
        Fu_le_MeuiniLog = VL_Default
        Resume Next
    End Function

    ''' <summary>
    ''' The array is declared with upper bounds 2 and 25, so only indices 1..2 and 1..25 are used.
    ''' Row 1 holds the accented character and row 2 its replacement.
    ''' </summary>
    Public Function SubstituiAcentos(ByVal strEntrada As String) As String
        ' variáveis usadas nas contas internas
        Dim i As Integer
        ' variável de matriz que armazena até 25 pares de caracteres acentuados e não acentuados
        Dim mAcentos(2, 25)
        ' mantém os caracteres acentuados
        mAcentos(1, 1) = "á"
        mAcentos(2, 1) = "a"
        mAcentos(1, 2) = "é"
        mAcentos(2, 2) = "e"
        mAcentos(1, 3) = "í"
        mAcentos(2, 3) = "i"
        mAcentos(1, 4) = "ó"
        mAcentos(2, 4) = "o"
        mAcentos(1, 5) = "ú"
        mAcentos(2, 5) = "u"
        mAcentos(1, 6) = "à"
        mAcentos(2, 6) = "a"
        mAcentos(1, 7) = "è"
        mAcentos(2, 7) = "e"
        mAcentos(1, 8) = "ì"
        mAcentos(2, 8) = "i"
        mAcentos(1, 9) = "ò"
        mAcentos(2, 9) = "o"
        mAcentos(1, 10) = "ù"
        mAcentos(2, 10) = "u"
        mAcentos(1, 11) = "ã"
        mAcentos(2, 11) = "a"
        mAcentos(1, 12) = "õ"
        mAcentos(2, 12) = "o"
        mAcentos(1, 13) = "â"
        mAcentos(2, 13) = "a"
        mAcentos(1, 14) = "ê"
        mAcentos(2, 14) = "e"
        mAcentos(1, 15) = "î"
        mAcentos(2, 15) = "i"
        mAcentos(1, 16) = "ô"
        mAcentos(2, 16) = "o"
        mAcentos(1, 17) = "û"
        mAcentos(2, 17) = "u"
        mAcentos(1, 18) = "ä"
        mAcentos(2, 18) = "a"
        mAcentos(1, 19) = "ë"
        mAcentos(2, 19) = "e"
        mAcentos(1, 20) = "ï"
        mAcentos(2, 20) = "i"
        mAcentos(1, 21) = "ö"
        mAcentos(2, 21) = "o"
        mAcentos(1, 22) = "ü"
        mAcentos(2, 22) = "u"
        mAcentos(1, 23) = "ç"
        mAcentos(2, 23) = "c"
        ' The ordinal sign and the apostrophe are turned into spaces rather than removed, so the
        ' string length is kept.
        mAcentos(1, 24) = "º"
        mAcentos(2, 24) = " "
        mAcentos(1, 25) = "'"
        mAcentos(2, 25) = " "

        ' loop de substituição
        For i = 1 To UBound(mAcentos, 2)
            strEntrada = Replace(strEntrada, mAcentos(1, i), mAcentos(2, i))
            strEntrada = Replace(strEntrada, UCase(mAcentos(1, i)), UCase(mAcentos(2, i)))
        Next
        ' resultado da função
        SubstituiAcentos = strEntrada
    End Function
    ''' <summary>
    ''' Keeps only the characters that pass IsNumeric one at a time, so letters and spaces are
    ''' dropped along with punctuation. For example, "12.345.678/0001-90" becomes "12345678000190".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        'Retirar todos os caracteres '.' e '/'  e '-' da string
        Dim i As Integer
        Dim Campo As String

        Campo = Trim(texto)
        texto = ""
        For i = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, i, 1)) Then
                texto = texto + Mid(Campo, i, 1)
            End If
        Next
        Return texto
    End Function
    ''' <summary>
    ''' Returns the executable's base directory. Every path built in this module appends the file
    ''' name directly after it.
    ''' </summary>
    Public Function App_Path() As String
        Return (System.AppDomain.CurrentDomain.BaseDirectory)
    End Function

    ''' <summary>
    ''' Overload that takes the INI file path explicitly. The reading and error behaviour are the
    ''' same as the estoque.ini version.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal ArquivoIni As String, ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Default As String
        Dim VL_ReturnedString As String
        Dim VL_Rtn As Integer
        Dim VL_nSize As Integer
        Dim VL_Inifile As String
        VL_Default = ""
        VL_ReturnedString = Space(VL_Size)
        VL_nSize = Len(VL_ReturnedString)
        VL_Inifile = ArquivoIni
        VL_Rtn = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_ReturnedString, VL_nSize, VL_Inifile)
        Fu_le_Meuini = Left(VL_ReturnedString, VL_Rtn)
        Exit Function
L0:
        Fu_le_Meuini = VL_Default
        Resume Next
    End Function

    ''' <summary>
    ''' Writes to estoque.ini in the program folder and returns the API result converted to text,
    ''' "0" on failure and a nonzero number otherwise.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim esc As Integer
        Dim VL_Inifile As String
        Dim results As String
        VL_Inifile = App_Path() & "\estoque.ini"


        esc = WritePrivateProfileString(seção, chave, Valor, VL_Inifile)
        results = esc
        Return results
    End Function

    ''' <summary>
    ''' No return type is declared, so the result is an Object that starts as Nothing and grows by
    ''' string concatenation of each digit. "(11) 3456" yields "113456", and input without digits
    ''' returns Nothing.
    ''' </summary>
    Public Function RetornaNúmero(ByVal Campo As String)
        Dim i As Integer


        For i = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, i, 1)) Then
                RetornaNúmero = RetornaNúmero + Mid(Campo, i, 1)
            End If
        Next
    End Function
    ''' <summary>
    ''' Converts Brazilian number text to a dot-decimal form by dropping thousands dots and turning
    ''' commas into dots, so "1.234,56" becomes "1234.56".
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)
        Dim i As Integer
        Dim Campo As String = ""

        ' Exactly "0,00" leaves the function before any assignment, so the Object result is
        ' Nothing rather than a string.
        If texto = "0,00" Then
            Exit Function
        End If

        TrocaPontoVirgula = ""
        For i = 1 To Len(texto)
            If Mid(texto, i, 1) = "," Then
                Campo = Campo + "."
            Else
                If Mid(texto, i, 1) = "." Then
                Else
                    Campo = Campo + Mid(texto, i, 1)
                End If
            End If
        Next

        TrocaPontoVirgula = Campo


    End Function

    Public Function validaEmail(ByVal email As String) As Boolean
        Dim expressao As String
        expressao = "^[-a-zA-Z0-9][-.a-zA-Z0-9]*@[-.a-zA-Z0-9]+(\.[-.a-zA-Z0-9]+)*\.(com|edu|info|gov|int|mil|net|org|biz|name|museum|coop|aero|pro|tv|[a-zA-Z]{2})$"
        Dim Resultado As New Regex(expressao, RegexOptions.IgnorePatternWhitespace)
        Dim booExpressaoPattern As Boolean = False

        If System.String.IsNullOrEmpty(email) Then
            booExpressaoPattern = False
        Else
            booExpressaoPattern = (Resultado.IsMatch(email))
        End If

        validaEmail = booExpressaoPattern

    End Function

End Module
