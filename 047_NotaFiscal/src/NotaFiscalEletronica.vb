' Shared state and helper routines for an electronic invoice (NF-e) desktop program. Most of the
' module is public globals that forms and other code read and write, alongside connection setup,
' INI access, text cleanup, check digits, FTP upload and event file copying. AbreBancoDados must
' run after Empresas is loaded: it fills the emitter boxes on the NotaFiscal form, then builds and
' opens OleDb connections either to a SQL Server catalog or to local Jet files, deriving
' PastaSistema through VerificarNomeDoBancoDados. The query helpers replace the shared Conexao,
' cmd and MyDR fields on every call. CopiarXMLEvento works with an external process by writing a
' command to PathEntNfe and polling PathSaiNfe.
#Region "Bibliotecas utilizadas"
Imports System
Imports System.Math
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports NotaFiscal.Model
Imports NotaFiscal.BLL
Imports NotaFiscal.DAL

#End Region


Module NotaFiscalEletronica
#Region "Declarações Variaveis Globais"
    ' variaveis utilizadas no oclientes e Endereços.
    Public Lançamento As Integer
    ''' <summary>
    ''' Bank slip fields shared between forms; this module only declares them.
    ''' </summary>
    Public Banco, Agencia, Conta, dcAgencia, dcConta, carteira, NumeroBoleto As String
    Public VisualizarBoleto As Boolean
    Public CorpoEmail As String
    Public Recriar As Boolean
    Public NomeArquivo, MsgErros As String
    ''' <summary>
    ''' Private model and BLL instances created once when the module initializes, each a single
    ''' instance kept for the whole life of the program.
    ''' </summary>
    Dim Cliente As Model.Clientes = New Model.Clientes
    Dim OClientes As BLL.Clientes = New BLL.Clientes()
    Dim Oendereços As BLL.Endereços = New BLL.Endereços()
    Dim Endereço As Model.Endereços = New Model.Endereços
    Public TrocaValorDuplicatas As Boolean
    Dim Orecebimento As BLL.Recebimento = New BLL.Recebimento()
    Dim Recebimento As List(Of Model.Recebimento) = New List(Of Model.Recebimento)
    ' variaveis utilizadas no menu principal.
    Public NomeDaEmpresa, NomeDoUsuário, CódigoDaEmpresa, CódigoDoUsuário, AtualizaPedido As String
    ''' <summary>
    ''' BancoDeDados holds the full database file path; VerificarNomeDoBancoDados splits it into
    ''' NomeDoBancoDados (the file name) and PastaSistema (the folder, with its trailing backslash).
    ''' </summary>
    Public BancoDeDados, PastaSistema As String
    Public NomeDoBancoDados, CodEmpresa As String
    Public ArquivoIni As String
    Public PathSistema, Pathempresa, ACBRAmbiente As String
    Public NumSeqEvento As Integer
    Public TipoEvento As String
    Dim oempresa As BLL.Empresa = New Global.NotaFiscal.BLL.Empresa()
    Dim empresa As New Model.Empresa
    Public ws_ValidaSenha As Boolean
#End Region

#Region "Declarações Variaveis de conexão"
    ' variaveis de conexão.
    Public Conexao, ConexaoConexao2, ConexaoNota, ConexaoItens, ConexaoIbge, ConexaoPro, ConexaoSyneza, ConexaoNfe, ConexaoWitensNota, ConexaoPedidos As OleDbConnection
    ''' <summary>
    ''' These connections are shared by every form. AbreBancoDados opens ConexaoNfe and ConexaoIbge
    ''' in both modes, but opens ConexaoMovto and ConexaoReceber only in the Jet branch.
    ''' </summary>
    Public Conexaoempresa, ConexaoMovto, ConexaoReceber, ConexaoGarmevio, ConexaoWalleg, ConexaoSAT As OleDbConnection
    Public cmd, cmd2 As OleDbCommand
    Public Sql, MySql As String
    ''' <summary>
    ''' Shared readers. Helpers such as VerificarUltimoRegistro reassign MyDR, so a caller reading
    ''' through MyDR must finish before calling one of them.
    ''' </summary>
    Public MyDR, Mydr2, MyDRNota, MyDRItens, MyDrPro As OleDbDataReader
    Public MyDrCombo, MydrSyneza, MyDrCondições, MydrDuplicatas As OleDbDataReader
    Public MyDRNfe, MydrPedidos, MyDrGLOBAL, MyDrRegras As OleDbDataReader
    Public MyDrOriginal, MyDrCliente, MyDrFatura, MydrReceber, MydrStatus, MydrEndereço As OleDbDataReader
    Public KitPro As ArrayList = New ArrayList()
    ' variáveis de emissão da nota.
#End Region

#Region "Diretórios de gravação e leitura de arquivos"
    Public ListaDeBoletos As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Each DirectoryInfo here is built once at module initialization, and constructing one does
    ''' not create the folder on disk.
    ''' </summary>
    Public DiretorioFonteXML As DirectoryInfo = New DirectoryInfo(App_Path() & "nfe\xml")
    Public DiretorioFonteBoleto As DirectoryInfo = New DirectoryInfo(App_Path() & "\nfe\Boletos")
    ''' <summary>
    ''' The month folder name is a two-digit month, a dash and the year, so month 3 gives a name
    ''' starting with 03-. Because it is computed at startup, it reflects the day the program
    ''' started, not the day a file is moved.
    ''' </summary>
    Public DiretorioDestinoXML As DirectoryInfo = New DirectoryInfo(App_Path() & "nfe\xml\Enviadas\" & Format(Month(Today), "00") & "-" & Year(Today()))
    Public DiretorioDestinoBoleto As DirectoryInfo = New DirectoryInfo(App_Path() & "\nfe\Boletos\Enviados\" & Format(Month(Today), "00") & "-" & Year(Today()))
    Public DiretorioDestinoXMLNãoEnviadas As DirectoryInfo = New DirectoryInfo(App_Path() & "nfe\xml\Não Enviadas")
    Public DiretorioDestinoBoletosNãoEnviados As DirectoryInfo = New DirectoryInfo(App_Path() & "\nfe\Boletos\Não Enviados")
    Public ListaErros As List(Of String) = New List(Of String)
    ''' <summary>
    ''' This is read while the module initializes and again by AbreBancoDados, each time using
    ''' whatever ArquivoIni holds at that moment. Later changes to the INI file are not seen.
    ''' </summary>
    Public PastaWebNfe As String = Fu_le_Meuini("NotaFiscal", "PastaWebNfe", 20)
    Public winDir As String = Environment.GetEnvironmentVariable("windir")
#End Region
    ' variáveis para emissão de nota avulsa.
    Public ws_vendedor As Integer
    Public NCM_NãoLocalizado, ws_protocoloFCP, ws_erro As String
    Public ws_NúmeroDaNota As Double
    Public RegistrosAfetados As Integer
    Public ws_opção, CódigoNatureza As String
    ' variáveis da tabela de impostos.
    Public CobrarIcms, CalcularIcmsST As String
    Public CalcularIBSCBS As Boolean
    Public CobrarIpi As String
    Public VerificarSynezaPro As Boolean
    Public SomenteNContribuinte As Boolean
    Public NatBaseIcms, NatBaseIpi, IcmSobreIpi As String
    Public SomarQtde As Boolean
    Public QuantidadeTotal, BaseIcms, ws_TotIcmsZona, ws_IcmsZona, ws_totaldespesa, ws_totaldesconto As Decimal
    Public ws_botão As String
    Public contador, contadorNotas As Integer
    Public ws_linha As String
    Public chaveNFe As String
    Public IndPres, IndIntermed, Ambiente As String
    Public IdDest As String
    Public IndFinal As String
    Public IndIEDest As String
    Public TpNf As String
    Public IndPag As String
    Public TipoRegra As String
    Public Regravar As Boolean
    Public MsgDifalProtocoloFCP As String
    Public devolução As Boolean
    Public ws_totalDuplicatas As Decimal
    'Pis Cofins
    Public CalcularPisCofins As Boolean
    Public ws_CalcularICMS_ST_Simples As Boolean
    'MOEDA CORRENTE
    Public ws_UtilizarMOedas As Boolean
    Public ws_moeda As Decimal
    Public ZonaFranca, ZonaFrancaPis, ZonaFrancaCofins As String
    Public ws_sittributária As String
    Public ws_TotPis, ws_TotCofins As Decimal
    Public ws_obs As String
    Public MsgIpi As String
    ' variáveis de produtos.
    Public ws_descrição As String
    Public ws_ProdSemSubst As String
    Public ws_rateioDesconto, ws_rateioDespesa As Decimal
    Public PermissãoParaAlterar, PermissãoParaExcluir, PermissãoParaConsultar As Boolean
    Public AcbrAtivo As Boolean
    Public ws_CSTPis, ws_CSTCofins, ws_CSTIPI As String
    Public PercPis, PercCofins, ws_percRpa As Decimal
    Public Cfop, NaturOperação, ws_DataEmissão, ws_DataSaída As String
    Public ChaveAcesso, ws_Obsfisco As String
    Public Modelo, Versão, Série, FormatoDanfe, TpEmis As String
    Public Finalidade, ProcEmi, VersaoProc As String
    Public SomaCubagem, RateioFrete, RateioDesconto As Decimal
    Public ValFrete, ValDesconto As Decimal
    Public ws_barras, ws_pis, ws_Cofins As String
    Public ds As DataSet
    Public dv As DataView
    Public da As OleDbDataAdapter
    Public Linha, ClassifiPedido, Sit, FiltroOrçamento As String
    Public Ws_TotalimpostoIBPT, Ws_impostoIBPT As Decimal
    Public SeuPedido As String
    Public NotaReferênciada As String
    Public ws_dificms, ws_DifIcmsAliq As Decimal
    Private OEmpresas As BLL.Empresa = New Global.NotaFiscal.BLL.Empresa()
    Public Empresas As Model.Empresa = New Model.Empresa()
    Public vBCUFDest, vICMSUFDest, vICMSUFRemet, vFCPUFDest, pFCPUFDest, AliqInterna As Decimal
    Public pICMSInterPart As Decimal
    Public vBCFCPST As Decimal
    Public pFCPST As Decimal
    Public vFCPST As Decimal
    Public ws_icmsImp As Decimal
    Public TotalvBCUFDest, TotalvICMSUFDest, TotalvICMSUFRemet, TotalvFCPUFDest As Decimal
    Public ObsCest As String
    Public TotalvBCUFRet, TotalvICMSUFRet, TotalvBCFCPST, TotalvFCPST As Decimal
    Public vBCFCPSTRet, pFCPSTRet, vFCPSTRet As Decimal
    Public PermissãoParaExcluirPedido As Boolean
    Public CodOrig, CCusto As String
    ' variáveis para controle de pedidos.
    Public FaturarParcial As Boolean
    Public DescriçãoServiços As String
    Public AchouKit As Boolean
    'ACBR
    Public ArquivoIniACBR, VL_FileNameACBR As String
    Public PathSaiNfe, PathEntNfe, PathLog, PathLogs, PathResposta As String
    Public PathAcBrNfeMonitor, PathDpec, PathCCe, PathCan, PathEvento, PathPDF As String
    Public PathSaiBoleto, PathEntBoleto, PathBoleto, PathTitulos As String
    Public ws_função, Xmotivo As String
    ''' <summary>
    ''' ws_ok and Xmotivo are read by CopiarXMLEvento after its wait, to decide whether to show an
    ''' error message.
    ''' </summary>
    Public ws_ok As Boolean
    Public Protocolo, Status As String
    Public Autorizado As Boolean
    Public Rejeição As Boolean
    Public ws_nota, Chave, ws_chave, Recibo, ws_cliente As String
    Public PróximoEvento As String
    Public email As String
    Public consulta As Boolean
    Public DataRegistro As String
    Public CodigoEvento As String
    Public DescricaoEvento As String
    ''' <summary>
    ''' Also receives the result of CalcularDigito_NossoNumero_Bradesco, which writes it as a side
    ''' effect.
    ''' </summary>
    Public NossoNúmero As String
    ''' <summary>
    ''' AbreBancoDados branches on TipoBcoDados being exactly SQL, and ConverteDataSQL picks its
    ''' field order from TipoDataSql.
    ''' </summary>
    Public Servidor, NomeDoBanco, UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados As String
    Public pIBSUF, pIBSMun, pCBS As Decimal
    '' roteiro geral.


    Function App_Path() As String
        ' In a normal desktop launch the returned folder ends with a path separator, so a name
        ' such as nfe\xml can be appended directly.
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' On the read call, the Win32 profile API copies at most nSize - 1 characters into the
    ''' caller's buffer and returns how many it copied. The write call creates the section or key
    ''' when it is absent.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Reads VL_Key in section VL_Sec of the file named by ArquivoIni; the first value given to
    ''' VL_Ini is replaced before use. The buffer is VL_Size spaces, so at most VL_Size - 1
    ''' characters come back (a size of 20 returns up to 19). A missing key or file yields the empty
    ''' default.
    ''' </summary>
    Public Function Fu_le_Meuini(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        ' On any runtime error control jumps to L0, which sets the empty default and resumes at
        ' the statement after the one that failed.
        On Error GoTo L0
        Dim VL_RetVal, VL_Str As String
        Dim VL_Len, VL_RetLen As Integer
        Dim VL_Def, VL_Ini As String
        VL_Ini = App_Path() & "estoque.ini"
        VL_Def = ""
        VL_Str = Space(VL_Size)
        VL_Len = Len(VL_Str)
        VL_Ini = ArquivoIni
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Str, VL_Len, VL_Ini)
        ' Left$ keeps only the VL_RetLen characters the API wrote, dropping the rest of the space
        ' padding.
        VL_RetVal = Left$(VL_Str, VL_RetLen)
        Return VL_RetVal
L0:
        Fu_le_Meuini = VL_Def
        Resume Next
    End Function

    ''' <summary>
    ''' Writes to estoque.ini in the application folder, not to ArquivoIni, so Fu_le_Meuini reads
    ''' these values back only when ArquivoIni names that same file. The API's nonzero-or-zero
    ''' result is returned converted to a String.
    ''' </summary>
    Public Function EscreveIni(seção As String, chave As String, Valor As String) As String
        Dim Ini As String
        Ini = App_Path() & "\estoque.ini"
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, Ini)
    End Function

    ''' <summary>
    ''' Reads section and key values from SAI.TXT under PathAcBrNfeMonitor, treating it as an INI
    ''' file. Buffer and error handling are the same as in Fu_le_Meuini.
    ''' </summary>
    Public Function Fu_le_MeuiniTxtACBR(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_RetVal, VL_Str As String
        Dim VL_Len, VL_RetLen As Integer
        Dim VL_Def, VL_Ini As String
        VL_Ini = PathAcBrNfeMonitor & "\SAI.TXT"
        VL_Def = ""
        VL_Str = Space(VL_Size)
        VL_Len = Len(VL_Str)
        VL_Ini = PathAcBrNfeMonitor & "\SAI.TXT"
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Str, VL_Len, VL_Ini)
        VL_RetVal = Left$(VL_Str, VL_RetLen)
        Return VL_RetVal
L0:
        Fu_le_MeuiniTxtACBR = VL_Def
        Resume Next
    End Function

    ''' <summary>
    ''' These strings are built while the module initializes, before PastaSistema is assigned.
    ''' AbreBancoDados later rebuilds ConnectionString, Movto, Receber, SAT, Nfe and Ibge. The
    ''' Conexao2, OFF, Garmevio, WitensNota and Empresa strings keep these startup values.
    ''' </summary>
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\emp01.mdb"
    Public ConnectionStringConexao2 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "emp01.mdb"
    Public ConnectionStringOFF As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringMovto As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\emp01.mdb"
    Public ConnectionStringReceber As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\emp01.mdb"
    Public ConnectionStringNfe As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\nfe01.mdb"
    Public connectionStringGarmevio As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\emp01.mdb"
    Public connectionStringSAT As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\sat.mdb"
    Public ConnectionStringWitensNota As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\WitensNota2.mdb"
    Public ConnectionStringIbge As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\ibge.mdb"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb"
    ''' <summary>
    ''' Empresas must be loaded first. Its fields fill the emitter boxes and, in SQL mode, supply
    ''' the user, password, catalog and server. Each database open has its own Try, so a missing
    ''' .mdb only shows a message and the remaining opens still run. Only a failure to reach the SQL
    ''' catalog ends the program.
    ''' </summary>
    Public Sub AbreBancoDados(Empresa As String)

        ' Re-reads PastaWebNfe so that a change to ArquivoIni since startup takes effect.
        PastaWebNfe = Fu_le_Meuini("NotaFiscal", "PastaWebNfe", 20)
        My.Forms.NotaFiscal.EmitenteBairro.Text = Empresas.Bairro
        My.Forms.NotaFiscal.EmitenteCep.Text = Empresas.Cep
        My.Forms.NotaFiscal.EmitenteCidade.Text = Empresas.Cidade
        My.Forms.NotaFiscal.EmitenteCNPJ.Text = Empresas.cgc
        My.Forms.NotaFiscal.EmitenteComplemento.Text = Empresas.EndCobrança
        My.Forms.NotaFiscal.EmitenteEndereço.Text = Empresas.Endereço
        My.Forms.NotaFiscal.EmitenteEstado.Text = Empresas.Estado
        My.Forms.NotaFiscal.EmitenteFone.Text = Empresas.Fone
        My.Forms.NotaFiscal.EmitenteIBGE.Text = Empresas.Ibge
        My.Forms.NotaFiscal.EmitenteIE.Text = Empresas.IEstadual
        My.Forms.NotaFiscal.EmitenteNúmero.Text = Empresas.Numero
        My.Forms.NotaFiscal.EmitenteRazão.Text = Empresas.Razão
        If TipoBcoDados = "SQL" Then
            Try
                ' Empresas.Senha is passed through CripSenha before being placed in the string;
                ' the XOR step in CripSenha is its own inverse.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                ' Opening and then closing this connection acts as a reachability check. If the
                ' open throws, the message is shown and End terminates the whole application.
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()
            ' Movto and Receber point at the same SQL catalog as ConnectionString. In this branch
            ' ConexaoMovto is created but left closed, and ConexaoReceber is not created.
            ConnectionStringMovto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            ConnectionStringReceber = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
            connectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\SAT.mdb;User Id=admin;Password=;"
            BancoDeDados = Empresas.BancoDeDados
            ' Sets PastaSistema from Empresas.BancoDeDados; the NFe and IBGE file paths built
            ' below depend on it.
            VerificarNomeDoBancoDados()
            TipoDataSql = Empresas.TipoDataSQL
            Try
                ' A company whose Fantasia contains the given text uses a separate NFe database
                ' file; every other company uses nfe01.mdb.
                If Empresas.Fantasia.Contains("Abastece - ES") Then
                    ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\Abastece_ES.mdb;User Id=admin;Password=;"
                Else
                    ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\nfe01.mdb;User Id=admin;Password=;"
                End If


                ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
                ConexaoNfe.Open()
            Catch ex As Exception
                MsgBox("Arquivo NFE não encontrado.", MsgBoxStyle.Critical)
            End Try
            Try
                ConnectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\ibge.mdb;User Id=admin;Password=;"
                ConexaoIbge = New OleDbConnection(ConnectionStringIbge)
                ConexaoIbge.Open()
            Catch ex As Exception
                MsgBox("Arquivo IBGE não encontrado.", MsgBoxStyle.Critical)
            End Try
            ' When UtilizarOffLine is S (case and surrounding spaces ignored), the progress form
            ' is shown modally. This method waits until it closes, so that form's work finishes
            ' before AbreBancoDados returns.
            If Fu_le_Meuini("NotaFiscal", "UtilizarOffLine", 3).Trim.ToUpper = "S" Then
                Dim Data_do_sistema As String = Today.ToShortDateString
                FrmBarraProgresso.Label1.BackColor = Color.Transparent
                FrmBarraProgresso.Label1.Text = "Atualizando Notas OFF-Line, aguarde..."
                FrmBarraProgresso.Refresh()
                FrmBarraProgresso.ShowDialog()
            End If

        Else
            ' Jet mode uses Empresas.BancoDeDados itself as the database file.
            ' VerificarNomeDoBancoDados must run before the SAT, NFe and IBGE strings are built so
            ' they resolve beside that file.
            BancoDeDados = Empresas.BancoDeDados
            VerificarNomeDoBancoDados()
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            ' Conexao is created here but not opened; the query helpers below create and open
            ' their own Conexao.
            Conexao = New OleDbConnection(ConnectionString)

            ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            connectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\SAT.mdb;User Id=admin;Password=;"
            Try
                ConexaoMovto = New OleDbConnection(ConnectionStringMovto)
                ConexaoMovto.Open()
            Catch ex As Exception
                MsgBox("Erro na Abertura de Movimento.", MsgBoxStyle.Critical)
            End Try
            Try
                ConexaoReceber = New OleDbConnection(ConnectionStringReceber)
                ConexaoReceber.Open()
            Catch ex As Exception
                MsgBox("Erro na abertura Recebimento.", MsgBoxStyle.Critical)
            End Try

            Try
                ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "\nfe01.mdb;User Id=admin;Password=;"
                ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
                ConexaoNfe.Open()
            Catch ex As Exception
                MsgBox("Arquivo NFE não encontrado.", MsgBoxStyle.Critical)
            End Try
            Try
                ConnectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\ibge.mdb;User Id=admin;Password=;"
                ConexaoIbge = New OleDbConnection(ConnectionStringIbge)
                ConexaoIbge.Open()
            Catch ex As Exception
                MsgBox("Arquivo IBGE não encontrado.", MsgBoxStyle.Critical)
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Walks BancoDeDados from the last character back to the nearest backslash, prepending each
    ''' character to NomeDoBancoDados. For C:\Dados\emp01.mdb the loop stops at position 9, giving
    ''' emp01.mdb and PastaSistema C:\Dados\. With no backslash the loop ends with Contador at 0, so
    ''' the whole path becomes the name and PastaSistema is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        ' rotina para determinar o nome do Banco de dados na hora de associar os diretórios de gravação de arquivos .
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim Contador As Integer
        For Contador = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, Contador, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, Contador, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, Contador)
    End Sub
    ''' <summary>
    ''' Number format string with two decimal places.
    ''' </summary>
    Public Decimais As String = "0.00"
    ''' <summary>
    ''' Two-digit credit note type codes mapped to display text that repeats the code. Lookups need
    ''' the zero-padded key, such as 01.
    ''' </summary>
    Public listaTpNfCredito As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {"01", "01 - Multa e juros"},
        {"02", "02 - Apropriação crédito presumido"},
        {"03", "03 - Retorno por recusa/não localização"},
        {"06", "06 - Estorno de crédito indevido"}}
    ''' <summary>
    ''' Same layout for debit note types, with codes 01 to 08.
    ''' </summary>
    Public listaTpNfDebito As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
        {"01", "01 - Transferência créditos para Cooperativas"},
        {"02", "02 - Anulação Crédito por Saídas Imunes/Isentas"},
        {"03", "03 - Débitos de NF não processadas na apuração"},
        {"04", "04 - Multa e juros"},
        {"05", "05 - Transferência crédito na sucessão"},
        {"06", "06 - Pagamento antecipado"},
        {"07", "07 - Perda em estoque"},
        {"08", "08 - Desenquadramento do SN"}}
    ''' <summary>
    ''' Turns pt-BR number text into dot-decimal text by dropping dots and turning commas into dots,
    ''' so 1.234,56 becomes 1234.56. Input of exactly 0,00 exits before any assignment, so the
    ''' function returns Nothing rather than text.
    ''' </summary>
    Function TrocaPontoVirgula(texto As String)
        Dim Pontuação As String = ""
        If texto = "0,00" Then Exit Function
        TrocaPontoVirgula = ""
        For Contador As Integer = 1 To Len(texto)
            If Mid(texto, Contador, 1) = "," Then
                Pontuação = Pontuação & "."
            ElseIf Mid(texto, Contador, 1) <> "." Then
                Pontuação = Pontuação & Mid(texto, Contador, 1)
            End If
        Next
        Return Pontuação
    End Function

    ''' <summary>
    ''' Keeps only the characters IsNumeric accepts one at a time, so 12.345-6 gives 123456. Campo_R
    ''' starts as Nothing, so empty input, or input without digits, returns Nothing.
    ''' </summary>
    Function RetornaNúmero(Campo As String)
        Dim Campo_R As String
        For Contador As Integer = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, Contador, 1)) Then Campo_R = Campo_R & Mid(Campo, Contador, 1)
        Next
        Return Campo_R
    End Function
    ''' <summary>
    ''' Row 1 of aq holds accented characters and row 2 their plain replacements; index 0 in both
    ''' dimensions is unused and the loop runs 1 to 24. Each pair is applied in lowercase and
    ''' uppercase, so Ação becomes Acao and º becomes a space.
    ''' </summary>
    Function SubstituiAcentos(ByVal strEntrada As String) As String
        Dim aq(2, 24) As Object
        aq(1, 1) = "á"
        aq(2, 1) = "a"
        aq(1, 2) = "é"
        aq(2, 2) = "e"
        aq(1, 3) = "í"
        aq(2, 3) = "i"
        aq(1, 4) = "ó"
        aq(2, 4) = "o"
        aq(1, 5) = "ú"
        aq(2, 5) = "u"
        aq(1, 6) = "à"
        aq(2, 6) = "a"
        aq(1, 7) = "è"
        aq(2, 7) = "e"
        aq(1, 8) = "ì"
        aq(2, 8) = "i"
        aq(1, 9) = "ò"
        aq(2, 9) = "o"
        aq(1, 10) = "ù"
        aq(2, 10) = "u"
        aq(1, 11) = "ã"
        aq(2, 11) = "a"
        aq(1, 12) = "õ"
        aq(2, 12) = "o"
        aq(1, 13) = "â"
        aq(2, 13) = "a"
        aq(1, 14) = "ê"
        aq(2, 14) = "e"
        aq(1, 15) = "î"
        aq(2, 15) = "i"
        aq(1, 16) = "ô"
        aq(2, 16) = "o"
        aq(1, 17) = "û"
        aq(2, 17) = "u"
        aq(1, 18) = "ä"
        aq(2, 18) = "a"
        aq(1, 19) = "ë"
        aq(2, 19) = "e"
        aq(1, 20) = "ï"
        aq(2, 20) = "i"
        aq(1, 21) = "ö"
        aq(2, 21) = "o"
        aq(1, 22) = "ü"
        aq(2, 22) = "u"
        aq(1, 23) = "ç"
        aq(2, 23) = "c"
        aq(1, 24) = "º"
        aq(2, 24) = " "

        Dim i As Integer
        For i = 1 To UBound(aq, 2)
            strEntrada = Replace(strEntrada, aq(1, i), aq(2, i))
            strEntrada = Replace(strEntrada, UCase(aq(1, i)), UCase(aq(2, i)))
        Next
        SubstituiAcentos = strEntrada
    End Function

    ''' <summary>
    ''' Trims first, then keeps only digits, so AB-12/3 becomes 123. Unlike RetornaNúmero, input
    ''' without digits returns an empty string.
    ''' </summary>
    Function EliminaPontoseBarras(texto As String)
        ' purga qualquer valor que não seja numérico .
        texto = Trim(texto)
        Dim Campo_R As String = ""
        For Contador As Integer = 1 To Len(texto)
            If IsNumeric(Mid(texto, Contador, 1)) Then Campo_R = Campo_R & Mid(texto, Contador, 1)
        Next
        EliminaPontoseBarras = Campo_R
    End Function
    ''' <summary>
    ''' Same read as Fu_le_Meuini but against the file named by ArquivoIniACBR. An unset path or
    ''' missing key yields the empty default.
    ''' </summary>
    Public Function Fu_le_MeuiniACBR(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_RetVal, VL_Str As String
        Dim VL_Len, VL_RetLen As Integer
        Dim VL_Def, VL_Ini As String
        VL_Def = ""
        VL_Str = Space(VL_Size)
        VL_Len = Len(VL_Str)
        VL_Ini = ArquivoIniACBR
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Str, VL_Len, VL_Ini)
        VL_RetVal = Left$(VL_Str, VL_RetLen)
        Return VL_RetVal
L0:
        Fu_le_MeuiniACBR = VL_Def
        Resume Next
    End Function

    ''' <summary>
    ''' Same read, against the INI-format file whose full path is PathLog.
    ''' </summary>
    Public Function Fu_le_MeuiniLog(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Def, VL_RetVal, VL_Str, VL_Ini As String
        Dim VL_RetLen, VL_Len As Integer

        VL_Def = ""
        VL_Str = Space(VL_Size)
        VL_Len = Len(VL_Str)
        VL_Ini = PathLog
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Str, VL_Len, VL_Ini)
        VL_RetVal = Left$(VL_Str, VL_RetLen)
        Return VL_RetVal
L0:
        Fu_le_MeuiniLog = VL_Def
        Resume Next
    End Function

    ''' <summary>
    ''' Prefixes carteira, weights the 13 characters 2 to 7 cyclically from the rightmost, and
    ''' subtracts the sum modulo 11 from 11; 10 becomes P and 11 becomes 0. The first two characters
    ''' are then dropped, which fits a 2-character carteira and an 11-character Numero. Example:
    ''' carteira 09 and Numero 00000000001 give sum 1*2 + 9*7 = 65; 65 mod 11 = 10, so the digit is
    ''' 1 and the result is 000000000011.
    ''' </summary>
    Function CalcularDigito_NossoNumero_Bradesco(Numero As String, carteira As String)
        Dim Multiplicador As Integer = 2
        Dim Soma As Integer
        Dim Resto As Double
        Dim Digito As Double
        Numero = carteira + Numero
        For Contador As Integer = 13 To 1 Step -1
            Soma += Multiplicador * CDbl(Mid(Numero, Contador, 1))
            Multiplicador = Multiplicador + 1
            If Multiplicador > 7 Then Multiplicador = 2

        Next

        Resto = Soma Mod 11
        Digito = 11 - Resto

        If Digito = 10 Then
            NossoNúmero = Mid(Numero, 3, 11) + "P"
        ElseIf Digito = 11 Then
            NossoNúmero = Mid(Numero, 3, 11) + "0"
        Else
            NossoNúmero = Mid(Numero, 3, 11) & Digito
        End If
        Return NossoNúmero
    End Function

    ''' <summary>
    ''' Key filter that uppercases the code and returns it when it is in the allowed list of
    ''' capitals, some accented capitals, digits and comma. Backspace (8) and space (32) also pass,
    ''' and anything else returns 0. Lowercase a (97) returns 65.
    ''' </summary>
    Public Function SoLETRAS(KeyAscii As Integer) As Integer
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

    ''' <summary>
    ''' Streams a local file to an FTP URI in 2 KB binary chunks, with no keep-alive and a 20 second
    ''' timeout. Errors from the request stream or the copy are shown in a message box and not
    ''' rethrown. Opening the local file happens before the Try, so a failure there reaches the
    ''' caller.
    ''' </summary>
    Public Sub UploadFile(ByVal _FileName As String, ByVal _UploadPath As String, ByVal _FTPUser As String, ByVal _FTPPass As String)
        Dim _FileInfo As New System.IO.FileInfo(_FileName)

        ' Create FtpWebRequest object from the Uri provided
        Dim _FtpWebRequest As System.Net.FtpWebRequest = DirectCast(System.Net.FtpWebRequest.Create(New Uri(_UploadPath)), System.Net.FtpWebRequest)

        ' Provide the WebRequestMethods.Ftp.UploadFile credentials
        _FtpWebRequest.Credentials = New System.Net.NetworkCredential(_FTPUser, _FTPPass)

        ' By default KeepAlive is true, where the control connection is 
        ' not closed after a command is executed.
        _FtpWebRequest.KeepAlive = False
        _FtpWebRequest.Timeout = 20000
        ' Specify the command to be executed.
        _FtpWebRequest.Method = System.Net.WebRequestMethods.Ftp.UploadFile

        ' Specify the data transfer type.
        _FtpWebRequest.UseBinary = True

        ' Notify the server about the size of the uploaded file
        _FtpWebRequest.ContentLength = _FileInfo.Length

        ' The buffer size is set to 2kb
        Dim buffLength As Integer = 2048
        Dim buff(buffLength - 1) As Byte

        ' Opens a file stream (System.IO.FileStream) to read the file to be uploaded
        Dim _FileStream As System.IO.FileStream = _FileInfo.OpenRead()
        Dim _Stream As System.IO.Stream = Nothing

        Try
            ' Stream to which the file to be uploaded is written
            _Stream = _FtpWebRequest.GetRequestStream()

            ' Read from the file stream 2kb at a time
            Dim contentLen As Integer = _FileStream.Read(buff, 0, buffLength)

            ' Till Stream content ends
            Do While contentLen <> 0
                ' Write Content from the file stream to the FTP Upload Stream
                _Stream.Write(buff, 0, contentLen)
                contentLen = _FileStream.Read(buff, 0, buffLength)
            Loop

            ' Close the file stream and the Request Stream
            _Stream.Close()
            _Stream.Dispose()
            _FileStream.Close()
            _FileStream.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Upload Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            _FileStream.Dispose()
            If _Stream IsNot Nothing Then _Stream.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns MAX of column Chave in Tabela; both names are concatenated into the SQL, so they
    ''' must be plain identifiers. An empty table yields a DBNull result, and an exception shows a
    ''' message and returns Nothing. Replaces the shared Conexao, cmd, MyDR and MySql.
    ''' </summary>
    Public Function VerificarUltimoRegistro(Chave As String, Tabela As String)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select max(" + Chave + ") as UltimoRegistro from " + Tabela
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return MyDR("UltimoRegistro")
            Else
                MsgBox("Erro Durante Leitura da Tabela " + Tabela, MsgBoxStyle.Critical)
                Return 0
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela : " + Tabela + " " + Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    Public Function VerificarSeExisteRegistro(Tabela As String, Chave As String, Campo As String)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from " + Tabela + " where " + Chave + "=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@Campo", If(Campo, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela. " + " " + Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    ''' <summary>
    ''' Copies an event XML into Eventos when its name starts with 110110 (Carta de Correção in
    ''' Verificar_escrição_Evento), otherwise into Canceladas. It then writes the
    ''' NFE.ImprimirEventoPDF command to PathEntNfe, waits for PathSaiNfe, and copies and opens the
    ''' PDF. The name may carry either extension, since Replace rewrites every lowercase occurrence
    ''' before each copy. Copy failures are only logged.
    ''' </summary>
    Public Function CopiarXMLEvento(ArquivoXML As String)
        Dim PastaDestino As String = ""
        If Mid(ArquivoXML, 1, 6) = "110110" Then
            PastaDestino = PastaSistema & "\NFE\Xml\Eventos\"
        Else
            PastaDestino = PastaSistema & "\NFE\Xml\Canceladas\"
        End If
        Try
            ArquivoXML = Replace(ArquivoXML, "pdf", "xml")
            FileCopy(PathEvento & "\" & ArquivoXML, PastaDestino & ArquivoXML)
            MeuLogObs.log(Now & " - Arquivo Evento Copiado para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        Catch ex As Exception
            MeuLogObs.log(Now & " - Erro ao copiar arquivo Evento para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        End Try
        MeuLog.log("NFE.ImprimirEventoPDF(" & PathEvento & "\" & ArquivoXML & ")", PathEntNfe)
        ' This polls once a second until a file appears at PathSaiNfe, asking every 30 seconds
        ' whether to keep waiting; the calling thread and the UI are blocked meanwhile.
        Dim espera As Integer = 0
        Do While Dir(PathSaiNfe, FileAttribute.Normal) = ""
            System.Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Function
            End If
        Loop
        MeuLogObs.log(ws_nota, PathSaiNfe)
        ' This routine does not set ws_ok or Xmotivo; they hold whatever was last assigned to them
        ' elsewhere.
        If Not ws_ok Then
            MsgBox("Erro: " & Xmotivo)
        End If
        System.Threading.Thread.Sleep(2000)
        If Mid(ArquivoXML, 1, 6) = "110110" Then
            PastaDestino = PastaSistema & "\NFE\PDF\Eventos\"
        Else
            PastaDestino = PastaSistema & "\NFE\PDF\Canceladas\"
        End If
        Try
            ArquivoXML = Replace(ArquivoXML, "xml", "pdf")
            FileCopy(PathPDF & "\" & ArquivoXML, PastaDestino & ArquivoXML)
            MeuLogObs.log(Now & " - Arquivo Evento PDF Copiado para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        Catch ex As Exception
            MeuLogObs.log(Now & " - Erro ao copiar arquivo Evento PDF para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        End Try
        ' Opens the PDF with the application the shell associates with .pdf, and only if the file
        ' exists.
        If File.Exists(PathPDF & "\" & ArquivoXML) Then
            Process.Start(PathPDF & "\" & ArquivoXML)
        End If
    End Function

    ''' <summary>
    ''' Copies the event XML and PDF into the month folders under NFE\Xml and NFE\Pdf, named as
    ''' two-digit month, dash, year. Unlike CopiarXMLEvento it sends no command and does not wait.
    ''' FileCopy does not create folders, so a missing month folder only produces the logged error.
    ''' </summary>
    Public Function CopiarXMLEventoNFeDireto(ArquivoXML As String)
        Dim PastaDestino As String = PastaSistema & "\NFE\Xml\" & Format(Month(Today), "00") & "-" & Year(Today) & "\"
        Try
            ArquivoXML = Replace(ArquivoXML, "pdf", "xml")
            FileCopy(PathEvento & "\" & ArquivoXML, PastaDestino & ArquivoXML)
            MeuLogObs.log(Now & " - Arquivo Evento Copiado para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        Catch ex As Exception
            MeuLogObs.log(Now & " - Erro ao copiar arquivo Evento para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        End Try
        PastaDestino = PastaSistema & "\NFE\Pdf\" & Format(Month(Today), "00") & "-" & Year(Today) & "\"
        Try
            ArquivoXML = Replace(ArquivoXML, "xml", "pdf")
            FileCopy(PathPDF & "\" & ArquivoXML, PastaDestino & ArquivoXML)
            MeuLogObs.log(Now & " - Arquivo Evento PDF Copiado para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        Catch ex As Exception
            MeuLogObs.log(Now & " - Erro ao copiar arquivo Evento PDF para a pasta Enviadas.", App_Path() & "LogPedidosServer.dat")
        End Try
    End Function

    ''' <summary>
    ''' Weights the first 12 digits 1,3,1,3 and steps down from 300 in tens until the gap to the sum
    ''' is below 10; a gap of exactly 10 means 0. For 000000000001 the sum is 3, giving 7. Compares
    ''' against the 13th character, or the 12th for 12-character input, and returns the text True or
    ''' False. Fewer than 12 characters make CDbl fail.
    ''' </summary>
    Public Function Ean13(NUM As String) As String
        Dim Soma As Integer = CDbl(Mid(NUM, 1, 1)) * 1
        Soma = CDbl(Mid(NUM, 2, 1)) * 3 + Soma
        Soma = CDbl(Mid(NUM, 3, 1)) * 1 + Soma
        Soma = CDbl(Mid(NUM, 4, 1)) * 3 + Soma
        Soma = CDbl(Mid(NUM, 5, 1)) * 1 + Soma
        Soma = CDbl(Mid(NUM, 6, 1)) * 3 + Soma
        Soma = CDbl(Mid(NUM, 7, 1)) * 1 + Soma
        Soma = CDbl(Mid(NUM, 8, 1)) * 3 + Soma
        Soma = CDbl(Mid(NUM, 9, 1)) * 1 + Soma
        Soma = CDbl(Mid(NUM, 10, 1)) * 3 + Soma
        Soma = CDbl(Mid(NUM, 11, 1)) * 1 + Soma
        Soma = CDbl(Mid(NUM, 12, 1)) * 3 + Soma
        Dim Digito, Verificador As Integer
        For Dezena As Integer = 300 To 10 Step -10
            Digito = Dezena - Soma
            If Digito = 10 Then
                Digito = 0
                Exit For
            End If
            If Digito < 10 Then Exit For
        Next
        If NUM.Length = 13 Then
            Verificador = CInt(Mid(NUM, 13, 1))
        ElseIf NUM.Length = 12 Then
            Verificador = CInt(Mid(NUM, 12, 1))
        End If
        If Str(Verificador) <> Str(Digito) Then
            Ean13 = False
        Else
            Ean13 = True
        End If
    End Function

    ''' <summary>
    ''' Maps a six-digit event type code to a Portuguese description; any unlisted code returns não
    ''' catalogado.
    ''' </summary>
    Public Function Verificar_escrição_Evento(código As String)
        Dim Descrição As String
        Select Case código
            Case "110110"
                Descrição = "Carta de Correção"
            Case "110111"
                Descrição = "Cancelamento"
            Case "110112"
                Descrição = "Encerramento Homologado"
            Case "110113"
                Descrição = "EPEC CT-e"
            Case "110114"
                Descrição = "Inclusão de Condutor"
            Case "110140"
                Descrição = "EPEC NF-e"
            Case "110160"
                Descrição = "Registro Multimodal"
            Case "210200"
                Descrição = "Confirmação da Operação"
            Case "210210"
                Descrição = "Ciência da Operação"
            Case "210220"
                Descrição = "Desconhecimento da Operação"
            Case "210240"
                Descrição = "Operação não Realizada"
            Case "310620"
                Descrição = "Registro de Passagem"
            Case "510620"
                Descrição = "Registro de Passagem BRID"
            Case "610600"
                Descrição = "CT-e Autorizado para NF-e"
            Case "610501"
                Descrição = "Registro de Passagem para NF-e Cancelado"
            Case "610550"
                Descrição = "Registro de Passagem para NF-e RFID"
            Case "610601"
                Descrição = "CT-e Cancelado"
            Case "610611"
                Descrição = "MDF-e Cancelado"
            Case "990900"
                Descrição = "Vistoria Suframa"
            Case Else
                Descrição = "não catalogado"
        End Select
        Return Descrição
    End Function

    ''' <summary>
    ''' Trims, then XORs each character code with twice its 1-based position (multiplication binds
    ''' before Xor). A at position 1 gives 65 Xor 2 = 67 (C) and B at position 2 gives 66 Xor 4 = 70
    ''' (F), so AB becomes CF; running it again restores AB. Empty input returns Nothing.
    ''' </summary>
    Public Function CripSenha(strSenha As String) As String
        strSenha = Trim(strSenha)
        Dim Caractere, SenhaCriptografada As String
        For Posição As Integer = 1 To Len(strSenha)
            Caractere = Asc(Mid(strSenha, Posição, 1))
            Caractere = Chr(Trim(Str(Val(Caractere) Xor Posição * 2)))
            SenhaCriptografada = SenhaCriptografada & Caractere
        Next
        Return SenhaCriptografada
    End Function

    ''' <summary>
    ''' Reorders 10-character date text with separators at positions 3 and 6, putting the year
    ''' first. For AA/BB/CCCC, code 103 yields CCCC/AA/BB, while 101 and any other value yield
    ''' CCCC/BB/AA.
    ''' </summary>
    Public Function ConverteDataSQL(data As String)
        Select Case TipoDataSql
            Case "103"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select
    End Function

    ''' <summary>
    ''' Stores MAX of campo in tabela into the global Lançamento and returns it. Lançamento is
    ''' zeroed first and the function's default result is 0. An empty table (whose DBNull cannot go
    ''' into the Integer) and any other error inside the Try both give 0 without a message. The open
    ''' sits outside the Try, so a connection failure reaches the caller.
    ''' </summary>
    Public Function VerificarLançamento(campo As String, tabela As String) As Integer
        Lançamento = 0
        Sql = "Select max(" + campo + ") as lançamento from " + tabela
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                Lançamento = MyDR("lançamento")
            Else
                Lançamento = 0
            End If
            Return Lançamento
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' extensão is a GetFiles search pattern such as *.xml, matched only in the nfe folder itself,
    ''' not its subfolders. Files last written more than two months before now are deleted and each
    ''' is logged to the console. A file that cannot be deleted makes Delete throw out of this
    ''' method.
    ''' </summary>
    Public Sub DeletarArquivosAntigos(extensão As String)
        Dim arquivos() As String
        Dim proxarquivo As FileInfo

        arquivos = Directory.GetFiles(NotaFiscalEletronica.App_Path() & "\nfe\", extensão)
        For Each Arquivo As String In arquivos
            proxarquivo = New FileInfo(Arquivo)
            If proxarquivo.LastWriteTime < System.DateTime.Now.AddMonths(-2) Then
                Console.WriteLine("excluindo arquivo temporário: " & proxarquivo.Name)
                proxarquivo.Delete()
            End If
        Next
    End Sub

End Module
