' Starts the cash desk and holds its shared state. Main shows the splash form, then runs the
' default Caixa instance, whose closing ends the application. The Win32 profile calls read and
' write keys of the file named by ArquivoIni, so ArquivoIni must be set first. CripSenha's
' position-dependent XOR is what VerificarSenhaMaster compares against; the remaining helpers
' reorder dates, strip or filter characters, append to logs, prune old files and switch the
' default printer.
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The cash desk's globals: connections and readers shared by the forms and DAOs, the session read at start-up,
''' the state of the order being received and of the coupon being issued, and the INI helpers.
''' </summary>
Module CaixaModulo

    ''' <summary>The splash shows while Caixa_Load runs, which closes it; the default instance is the main form.</summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        FrmAbertura.Show()
        FrmAbertura.Refresh()
        ' Application.Run keeps the message loop going until the Caixa form closes.
        Application.Run(My.Forms.Caixa)
    End Sub

    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' SetDefaultPrinter changes the Windows default printer for the current user.
    ''' </summary>
    Public Declare Auto Function SetDefaultPrinter Lib "winspool.drv" (ByVal pszPrinter As String) As Boolean

    'Banco de dados
    Public Conexao As New OleDbConnection
    Public ConexaoEmpresa As New OleDbConnection(ConnectionStringEmpresa)
    Public conexaoNfe As OleDbConnection
    Public cmd As OleDbCommand
    Public da As OleDbDataAdapter
    Public dt As DataTable
    Public MyDR, MyDr1, MyDrCheque, MyDrCódigo, MyDrPedidos, MyDrVerificar, MydrProdutos As OleDbDataReader
    Public Sql, MySql As String
    Public ConnectionString, ConnectionStringSAT, ConnectionStringNFe, ConnectionStringMovto, ConnectionStringReceber As String
    ''' <summary>
    ''' empresa.mdb is expected beside the executable; BaseDirectory ends with a separator, so the
    ''' name is appended directly.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb;User Id=admin;Password=;"

    'Empresa, usuário e configuração
    Public ArquivoIni As String
    Public CódigoDaEmpresa, CodEmpresa, CodigoDoUsuario, NomeDoUsuário As String
    Public PermissãoParaAlterar, PermissãoParaExcluir, PermissãoParaConsultar As Boolean
    Public PastaSistema, PathSistema, Pathempresa, BancoDeDados, NomeDoBancoDados As String
    Public Servidor, NomeDoBanco, UsuarioSql, senhaSQL, TipoBcoDados, TipoDataSql As String
    Public CodVenda As String
    Public baixaNoPedido, CaixaAberto As Boolean
    Public ImpressoraFiscal As String
    Public senhadesconto, ValidaSenha As Boolean
    Public Contador, ContadorCaixa, ContadorMovimento, contadorSAT As Integer
    Public CriarLançamentosCaixa, CriarLançamentosMovimento, CriarLançamentosSAT As Boolean

    'Pedido em recebimento
    Public UltimoPedido As String = ""
    Public NúmeroDoPedido As String
    Public ListaDePedidosSelecionados As New List(Of String)
    Public NumPedArray As New List(Of String)
    Public NumComanda As String
    Public ImpCpfCnpj As String = ""
    Public EscCNPJ As Boolean
    Public ValorTotalPedidoTelaRecebimento As Double
    Public ValortextboxRecebimento, ValortextboxTotalFixo, ValorParcelado As Decimal
    Public troco, troco2 As Decimal
    Public x, LinhaGrid, VezesParcelasCheque, ObsChx As Integer
    Public LimparAoDoubleClick As Integer = 1
    Public AddPagto1xDIN, AddPagto1xCTC, AddPagto1xCHE, AddPagto1xOUT As Integer
    Public ObsCheque, Condição, OrdemCombo As String
    Public EmiteSatAposReceber As Boolean
    Public FormaPagtoNFC As String
    Public descontos As Integer

    'Cupom fiscal (ECF)
    Public ImpManual As String = "N"
    Public impPedidosManual As String
    Public impPermissao As String = "Sim"
    Public impProduto, impCodProduto, impCodBarras, impDescriçãoProduto, impValor, impICMS, impTipoQuantidade, impTipoDesconto As String
    Public impDesconto, impDescontoPed, impTributo, impTributoST As String
    Public impQuantidade As Decimal
    Public impCasasDecimais As Integer
    Public impSitTrib, impEstICMS As Object

    'SAT / ACBrMonitor
    Public PathAcBrNfeMonitor As String
    Public ws_chave, ws_nota, ws_erro, ws_função, ws_pathCfe, ws_pedido As String
    Public ws_ok As Boolean
    Public ws_totalimposto As Decimal
    Public Xmotivo As String = ""
    Public Rejeição, ValidadeCertificado, Regime_Simples, RetornoEstendidoHabilitado As Boolean
    Public NomeArquivoSat, StatusSat, ChaveIBPT, ChaveCupomCancelado, FlagCancel, RetornoErro As String
    Public ValorCupomCancelado As Decimal
    Public Classe_ImpManual As New cImpressaoManual_CupomFiscal

    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' The API fills the buffer and returns the length copied, so a missing key gives an empty
    ''' string; an error also returns empty.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_STR As String = Space(VL_Size)
        Dim VL_RET As Integer = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_STR, Len(VL_STR), ArquivoIni)
        Fu_le_Meuini = Left(VL_STR, VL_RET)
        Exit Function
L0:
        Fu_le_Meuini = ""
    End Function

    ''' <summary>
    ''' Returns the API's Integer result converted to text: nonzero on success, '0' on failure.
    ''' </summary>
    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Return WritePrivateProfileString(seção, chave, Valor, ArquivoIni)
    End Function

    ''' <summary>
    ''' Each character's code is XORed with twice its 1-based position: 'A' (65) at position 1
    ''' becomes 65 Xor 2 = 67, 'C'. Since XOR undoes itself, scrambling the result again restores
    ''' the input as long as trimming removes nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim i As Integer
        Dim c As String
        CripSenha = ""
        strSenha = Trim(strSenha)
        For i = 1 To Len(strSenha)
            ' c holds the code as text; Val turns it back into a number and Str adds a leading
            ' space that Trim removes.
            c = Asc(Mid(strSenha, i, 1))
            c = Chr(Trim(Str(Val(c) Xor (i * 2))))
            CripSenha = CripSenha & c
        Next i
    End Function

    ''' <summary>
    ''' Reorders a 10-character date text by position: for 'AB/CD/EFGH', type 103 gives 'EFGH/AB/CD'
    ''' and any other type 'EFGH/CD/AB'.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)
        'TipoDataSql = 101 = MMDDAA
        'TipoDataSql = 103 = DDMMAA
        Select Case TipoDataSql
            Case "103"
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case Else
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select
    End Function

    ''' <summary>
    ''' Keeps the characters IsNumeric accepts one at a time, so '12/34' returns '1234'.
    ''' </summary>
    Function EliminaPontoseBarras(ByVal texto As String)
        Dim result As String = Trim(texto)
        texto = ""
        For ContDat As Integer = 1 To Len(result)
            If IsNumeric(Mid(result, ContDat, 1)) Then texto = texto & Mid(result, ContDat, 1)
        Next
        Return texto
    End Function

    ''' <summary>
    ''' Returns the key code when it is a digit or one of . / - , and 0 otherwise; backspace (8),
    ''' Enter (13) and space (32) always pass.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890./-,", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8, 13, 32
                SoNumeros = Keyascii
        End Select
    End Function

    ''' <summary>
    ''' Lets only backspace, Enter and space through; every other key becomes 0.
    ''' </summary>
    Public Function Sonada(ByVal tecla As Short) As Short
        Sonada = 0
        Select Case tecla
            Case 8, 13, 32
                Sonada = tecla
        End Select
    End Function

    Public Sub TextBoxMoeda(ByVal txt As TextBox)
        Utils.TextBoxMoeda(txt)
    End Sub

    ''' <summary>Appends a line to a log file (LogCaixa-MYYYY.dat, logCaixa.txt...).</summary>
    Public Sub log(ByVal msg As String, ByVal nomearquivo As String)
        ' Failures are swallowed so logging never interrupts the caller.
        Try
            File.AppendAllText(nomearquivo, msg & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' ValidaSenha is the result and starts False. The stored password is passed through CripSenha
    ''' and compared, trimmed, with the typed one; appending an empty string turns a null password
    ''' into empty text.
    ''' </summary>
    Public Sub VerificarSenhaMaster(ByVal Usuário As String, ByVal Senha As String)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select idusuario,usuario,senha from usuario where usuario=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Usuário)
        ValidaSenha = False
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If Trim(CripSenha(MyDR("senha") & "")) = Trim(Senha) Then
                    ValidaSenha = True
                Else
                    MsgBox("Senha Não Confere.", MsgBoxStyle.Information)
                End If
            Else
                MsgBox("Usuário Não Encontrado.", MsgBoxStyle.Critical)
            End If
        Catch ex As Exception
            ' Err.Description inside a Catch reports the caught exception's message.
            MsgBox("Erro Durante Leitura da Tabela Senhas: " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub

    ''' <summary>Deletes the files of a folder last written more than two months ago.</summary>
    Public Sub DeletarArquivosAntigos(ByVal pasta As String, ByVal extensão As String)
        ' A missing folder is ignored; extensão is a search pattern such as '*.dat'.
        If Not Directory.Exists(pasta) Then Exit Sub
        For Each Arquivo As String In Directory.GetFiles(pasta, extensão)
            ' The cutoff is two months before now, taken again for each file.
            If New FileInfo(Arquivo).LastWriteTime < Now.AddMonths(-2) Then File.Delete(Arquivo)
        Next
    End Sub

    ''' <summary>Makes a printer the default one, keeping the current default in Caixa.ImpressoraPadrão.</summary>
    Public Sub SetPrinterDefault(ByVal impressora As String)
        ' A new PrinterSettings starts on the current default printer, whose name is saved before
        ' the switch.
        Caixa.ImpressoraPadrão = New Printing.PrinterSettings().PrinterName
        SetDefaultPrinter(impressora)
    End Sub

End Module
