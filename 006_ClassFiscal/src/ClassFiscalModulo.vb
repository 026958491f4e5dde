Imports System.Data.OleDb
Partial Module ClassFiscalModulo
    ''' <summary>
    ''' Built by defineConnectionString from the conexao settings or from the company record. Every
    ''' SyneZa query opens a new connection with it, so it must be set before the grid loads.
    ''' </summary>
    Public ConnectionString As String
    Public ConnectionStringEmpresa As String
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    ''' <summary>
    ''' During printing this holds the SyneZa reader that Begin_Print opens. Each page reads from
    ''' it until End_Print, so reusing it in between loses the report's position.
    ''' </summary>
    Public MyDR As OleDbDataReader
    Public MyDR2 As OleDbDataReader
    Public da As OleDbDataAdapter
    Public MySql As String
    Public Mysql2 As String
    Public CnnBancoEmpresa As String       'Armazena string de conexão com o Banco Empresa.mdb
    Public NomeDoBancoEmpresa As String    'Armazena Endereço do Banco Empresa.mdb
    Public Pathempresa As String
    Public ds As DataSet                   'Datasets são basicamente bancos de dados na memória
    Public dr As DataRow                   'Responssável por inserir as linhas da Datagrid
    ''' <summary>
    ''' Set to "Novo" or "Editar" just before CadClassFiscal is shown.
    ''' </summary>
    Public Tela As String
    Public CNPJCPF As String
    Public CriterioRelatorio As String
    Public ConfirmaExclusao As String
    Public RelatorioTitulo As String
    Public CodEmpresa As String
    Public cnpj As String
    Public Banco As String
    Public NomeDoBanco As String
    Public Servidor As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public INIPrincipal As String
    Public INIPrincipal2 As String
    Public PastaSistema As String
    Public PastaSistemaEmpresa As String

    'Para montar ConnectionString
    Public Path As String
    Public BancoDeDados As String
    Public IdDoUsario As String
    Public IdEmpresa As String
    Public Empresa As String
    Public CnpjEmpresa As String
    Public dtContaBaixa As String
    Public dtLancBaixa As String
    Public TipoDataSql As String
    Public NomeDoBancoDados As String
    Public TipoBancoDados As String
    Public TipoBcoDados As String

    'Operação Sistema
    Public MensagemNovaOperacao As String
    ''' <summary>
    ''' Reset to 1 in Begin_Print and advanced once per printed page.
    ''' </summary>
    Public paginaAtual As Integer
    Public CodigoClassFiscal As String
    Public DescricaoClassFiscal As String
    Public PathSistema As String

    ''' <summary>
    ''' These hold the current record's rates as text while a report page is drawn, and each record
    ''' overwrites them.
    ''' </summary>
    Public IPI As String
    Public IVA As String
    Public AC As String
    Public AL As String
    Public AM As String
    Public AP As String
    Public BA As String
    Public CE As String
    Public DF As String
    Public ES As String
    Public GO As String
    Public MA As String
    Public MG As String
    Public MS As String
    Public MT As String
    Public [PA] As String
    Public PB As String
    Public PE As String
    Public PI As String
    Public PR As String
    Public RJ As String
    Public RN As String
    Public RO As String
    Public RR As String
    Public RS As String
    Public SC As String
    Public [SE] As String
    Public SP As String
    ''' <summary>
    ''' To is a Visual Basic keyword, so this field must stay bracketed wherever it is used.
    ''' </summary>
    Public [TO] As String

    'Relatorios
    Public EmpresaRPT As String

    'Para Fechar sistema em outra casa.
    Public ComparaClassFiscal As String
    Public ComparaCodigo As String
    Public ComparaIPI As String
    Public ComparaIVA As String
    Public ComparaAC As String
    Public ComparaAL As String
    Public ComparaAM As String
    Public ComparaAP As String
    Public ComparaBA As String
    Public ComparaCE As String
    Public ComparaDF As String
    Public ComparaES As String
    Public ComparaGO As String
    Public ComparaMA As String
    Public ComparaMG As String
    Public ComparaMS As String
    Public ComparaMT As String
    Public ComparaPA As String
    Public ComparaPB As String
    Public ComparaPE As String
    Public ComparaPI As String
    Public ComparaPR As String
    Public ComparaRJ As String
    Public ComparaRN As String
    Public ComparaRO As String
    Public ComparaRR As String
    Public ComparaRS As String
    Public ComparaSC As String
    Public ComparaSE As String
    Public ComparaSP As String
    Public ComparaTO As String


End Module
