' Holds the program-wide state that screens and data classes read and write: connection strings
' and connections, one shared command, readers and SQL text, company, user and terminal data,
' estoque.ini flags, and order, discount-split and print fields. These are module fields, so a
' query on one screen overwrites cmd, MySql or MyDR for every other, and a reader must be used up
' before the next query starts. Main shows the login form and pumps messages itself. The helpers
' read and write estoque.ini, transform passwords, dates, numbers and text, and find the next
' lançamento of a table.
Imports System.Data.OleDb

''' <summary>
''' The order program's shared state: connections, readers and SQL text, the company and user, the
''' terminal, the estoque.ini flags, the print fields and the helpers the screens share. Sub Main
''' opens the terminal choice and keeps the program running while a screen is open.
''' </summary>
Module ModuloPedidos

    ''' <summary>
    ''' Win32 calls for INI files and the Windows folder. The Auto declarations pick the string form
    ''' for the platform; GetWindowsDirectory is bound to its ANSI form.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

#Region "Conexões"
    Public ConnectionString As String
    Public ConnectionStringEmpresa As String
    Public ConnectionStringWped As String
    Public ConnectionStringTransporte As String
    Public ConnectionStringLog As String
    Public ConnectionStringNFe As String
    Public ConnectionStringPedidosWelranex As String
    Public Conexao As New OleDbConnection
    Public ConexaoGarmevio As New OleDbConnection
    Public ConexaoWped As New OleDbConnection
    Public ConexaoEmpresa As New OleDbConnection
    Public ConexaoTransporte As OleDbConnection
    Public ConexaoLog As OleDbConnection
    Public ConexaoNFe As OleDbConnection
    Public ConexaoPedidosWelranex As OleDbConnection
    Public cmd As OleDbCommand
    Public MyDR, MyDr1, MyDrEmpresa, MydrLocal As OleDbDataReader
    Public Sql, MySql As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dt As DataTable
#End Region

#Region "Empresa, usuário e terminal"
    ''' <summary>
    ''' Evaluated when the module is first used, before any form sets the other fields.
    ''' </summary>
    Public winDir As String = PastaDoWindows()
    ''' <summary>
    ''' Empty by default, which makes the work file name wped.mdb (see frmTelaPedidos_Load).
    ''' </summary>
    Public Terminal As String = ""
    Public ArquivoIni As String
    Public CódigoDaEmpresa As String
    Public CodEmpresa As String
    Public CódigoDoUsuário As String
    Public NomeDoUsuário As String
    Public BancoDeDados As String
    Public NomeDoBancoDados As String
    Public PastaSistema As String
    Public TipoBcoDados As String
    Public TipoDataSQL As String
    Public PermissãoParaAlterar As Boolean
    Public PermissãoAbrirPedido As String
    Public SenhaMaster As String
#End Region

#Region "Pedido"
    Public UltimoPedido1 As String
    Public UltimoOrçamento1 As String
    Public Lançamento As Integer
    Public ws_erro As String
    Public ws_troca As String
    Public ws_VendedorTroca As String
    Public ws_Tabela As String
    Public ws_opção As String
    Public ws_ordem As String
    Public ws_ordemPedido As String
    Public ws_Classificação As String
    Public ws_valorAux As Decimal
    Public ws_peso As Decimal
    Public Comanda As String
    Public NumComanda As String
    Public LimparTela As Boolean
    Public carregaCombo As Boolean
    Public CodOperaçãoRetira As Integer = 4
    Public CodigoVendedorTB1, CodigoTransportadoraTB1, CondigoCondicaoPagtoTB1 As String
    Public ComissaoVendedor, ComissaRepresetante, CodigoDoRepresetante As String
    Public TotaldeFaltas, TotalFaturados, TotalFaturar As Decimal
    Public TotalVolumes As Integer
    Public TabelaTabela1 As String
    Public Contador As Integer
    Public Situação As Integer
    Public SitCliente As String
    Public CliTransp As String
    Public CliCondicao As String
    Public AbaTabelaPedido As String
    Public Desconto1, SubTotal1, ValorProduto1 As Decimal
    Public PerICMS1, PerIPI1, ValICMS1, ValIPI1 As Decimal
#End Region

#Region "Rateio"
    Public DESCONTO_RATEIO, VALOR_SUBTOTAL, TOTAL_RT, PorcentagemRT, ValorRT, TotalDescontoRT, PorcentagemTotalRT, SomaDesconto_Recalculo As Decimal
    Public ProdutoRT As String
#End Region

#Region "Estoque.ini"
    Public PermitirRegravar, ResetarOperaçãoVenda, FaturarParcial, Recalcular As Boolean
    Public FonteGridTela, AlturaGridTela As Integer
    Public AgruparItensINI, DigitarValorINI, PorcentagemMaximoDescontoINI, RatearDescontoINI, ComissaoNoPedidoINI As String
    Public BaixarEstoquePedidoINI, ImprimirClienteINI, ImprimirTransportadora, ImprimirTelefoneINI, ImprimeVendedorINI As String
    Public ImprimirEnderecoINI, ImprimirReferênciaINI, PerguntarImprimirINI, ExibirPedidoNaTelaINI, ExibirNúmeroPedidoNaTelaINI As String
    Public LimparCampoDescontoINI, LimparVendedorINI, ImprimirCopiaINI, ImprimirINI, SenhaDescontoINI, ImprimirA4, SelecionarImpressora As String
    Public DefaultImpressoraPedidos As String
#End Region

#Region "Impressão"
    Public PosicaoDaLinha As Single
    Public paginaAtual As Integer
    Public xXx As Integer
    Public TCompra, TDesconto, DescontoTotal As Decimal
    Public VerificarIni As String
    Public NomeArquivoImp As String
    Public Cliente As Object
    Public Vendedor, Produto, Referencia, Descrição As String
    Public Qte, Unitário, Desconto As Decimal
    ' Read straight from the readers (the prints test them with IsDBNull).
    Public iCodCliente, iRazaoSocial, iRua, iNumero, iComplemento, iBairro, iCidade, iEstado, iCEP As Object
    Public iTelefone, iEmail, iContato, iCgcCpf, iRgInscr, iData, iCvendedor, iVendedorNome As Object
    Public CódigoCliente, IcodRepresentante, NomeRepresentante, PedidoCliente, ObsPedido, StatusPedido, DataEntregaOrçamento As Object
#End Region

#Region "SAT (LerLog)"
    Public ws_ok As Boolean
    Public rejeição As Boolean
    Public Xmotivo, ws_chave, ws_função, NomearquivoSAT, NomearquivoSATcancel As String
#End Region

    ''' <summary>The program's start: the terminal choice, then the order screen until it closes.</summary>
    Public Sub Main()
        ' FrmLogin is shown modeless, so this loop keeps the program alive. Each pass handles
        ' pending messages and sleeps 10 ms to avoid spinning. The loop returns, ending the
        ' program, once no form remains open.
        Application.EnableVisualStyles()
        FrmLogin.Show()
        Do While Application.OpenForms.Count > 0
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Private Function PastaDoWindows() As String
        Dim buffer As String = Space(260)
        ' The API writes the folder into the 260-space buffer and returns its length, which Left
        ' uses to drop the unused spaces.
        Dim tamanho As Long = GetWindowsDirectory(buffer, 260)
        Return Left(buffer, tamanho)
    End Function

    ''' <summary>Reads a key of estoque.ini in the program folder; empty when missing.</summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo trata_erro
        ' VL_Size is the most characters returned. The API fills the buffer and returns the count
        ' copied, so Left drops the padding. A missing key yields the empty default, and any error
        ' also gives empty.
        Dim VL_Buffer As String = Space(VL_Size)
        Dim VL_Ret As Integer = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_Buffer, Len(VL_Buffer), App_Path() & "estoque.ini")
        Fu_le_Meuini = Left(VL_Buffer, VL_Ret)
        Exit Function
trata_erro:
        Fu_le_Meuini = ""
    End Function

    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        ' Returns the API's Integer result as text, nonzero on success.
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, App_Path() & "estoque.ini")
    End Function

    ''' <summary>
    ''' Trims, then XORs each character's code with twice its 1-based position. For "ab", 97 Xor 2
    ''' gives "c" and 98 Xor 4 gives "f", so the result is "cf". Applying it twice returns the
    ''' trimmed input.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim strAux As String = ""
        strSenha = Trim(strSenha)
        For in1 As Integer = 1 To Len(strSenha)
            strAux = strAux & Chr(Asc(Mid(strSenha, in1, 1)) Xor (in1 * 2))
        Next
        CripSenha = strAux
    End Function

    ''' <summary>
    ''' Expects the year in characters 7 to 10 and the other two parts in characters 1-2 and 4-5.
    ''' With TipoDataSQL "101" the result is year/chars 4-5/chars 1-2, so day-first input comes out
    ''' year/month/day. Any other setting gives year/chars 1-2/chars 4-5, so it expects month-first
    ''' input.
    ''' </summary>
    Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSQL
            Case "101"
                ConverteDataSQL = Mid(data, 7, 4) + "/" + Mid(data, 4, 2) + "/" + Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) + "/" + Mid(data, 1, 2) + "/" + Mid(data, 4, 2)
        End Select
    End Function

    ''' <summary>"1.234,50" becomes "1234.50", for SQL Server.</summary>
    Function TrocaPontoVirgula(ByVal texto As String)
        ' Drops every dot and turns every comma into a dot, so "12,5" becomes "12.5". Input must
        ' therefore use the comma as its decimal mark: "12.5" would give "125".
        Dim valor As String = ""
        For cont As Integer = 1 To Len(texto)
            If Mid(texto, cont, 1) = "," Then
                valor &= "."
            ElseIf Mid(texto, cont, 1) <> "." Then
                valor &= Mid(texto, cont, 1)
            End If
        Next
        Return valor
    End Function

    Function SubstituiAcentos(ByVal strEntrada As String) As String
        ' The two strings pair up by position, each accented letter with its plain one. Each pair
        ' is replaced in lower and upper case, so "Ação" becomes "Acao", and º then turns into a
        ' space.
        Dim acentos As String = "áéíóúàèìòùãõâêîôûäëïöüç"
        Dim letras As String = "aeiouaeiouaoaeiouaeiouc"
        For i As Integer = 1 To Len(acentos)
            strEntrada = Replace(strEntrada, Mid(acentos, i, 1), Mid(letras, i, 1))
            strEntrada = Replace(strEntrada, UCase(Mid(acentos, i, 1)), UCase(Mid(letras, i, 1)))
        Next
        Return Replace(strEntrada, "º", " ")
    End Function

    Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim strAux As String = ""
        ' Keeps only the characters that IsNumeric accepts one at a time, the digits, so
        ' "12.345-6" becomes "123456".
        texto = Trim(texto)
        For i As Integer = 1 To Len(texto)
            If IsNumeric(Mid(texto, i, 1)) Then strAux &= Mid(texto, i, 1)
        Next
        Return strAux
    End Function

    ''' <summary>Sets Lançamento to the next lançamento of a table of the company's database.</summary>
    Sub VerificarLançamentoTabela(ByVal tabela As String)
        Lançamento = VerificarLançamentoTabelaCampo(tabela, "lançamento")
    End Sub

    ''' <summary>The highest value of a field of a table of the company's database plus 1, or 1 when empty.</summary>
    Function VerificarLançamentoTabelaCampo(ByVal tabela As String, ByVal campo As String) As Integer
        Dim conexãoLançamento As New OleDbConnection(ConnectionString)
        Try
            conexãoLançamento.Open()
            ' Table and field are joined into the SQL text, so they must be real names. An empty
            ' table makes max return NULL, giving 1, and a highest value of 41 gives 42. On error
            ' the message is shown and 1 is returned as well.
            Dim valor As Object = New OleDbCommand("select max(" & campo & ") from " & tabela, conexãoLançamento).ExecuteScalar()
            If IsDBNull(valor) OrElse valor Is Nothing Then Return 1
            Return CInt(valor) + 1
        Catch ex As Exception
            MsgBox("Erro Verificando Lançamento em " & tabela & ". " & Err.Description, vbOKOnly)
            Return 1
        Finally
            ' Finally closes the connection on every path, including the early returns.
            conexãoLançamento.Close()
        End Try
    End Function

End Module
