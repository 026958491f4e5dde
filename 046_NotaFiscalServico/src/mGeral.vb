' Holds the program's shared data-access state: connection strings, OleDb connections, commands,
' readers and global data objects that other code reads and replaces. Setup runs as a chain.
' IniciaEmpresa points a connection at empresa.mdb beside the executable. IniciaNFSe derives
' PastaLocal from the company's database path. IniciaEmp01 reads estoque.ini to choose between SQL
' Server and a Jet emp01.mdb. INI values are read through Fu_le_Meuini and written through
' EscreveIni, which both wrap the Windows profile-string API on the same file.
Imports System.Data.OleDb

Module mGeral

    ''' <summary>
    ''' Each string pairs with a connection below (main database, company file, NFSe file), and each
    ''' Inicia routine builds one string and a new, unopened connection from it.
    ''' </summary>
    Public ConnectionString As String
    Public ConnectionStringEmpresa As String
    Public ConnectionStringNFSe As String
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoNFSe As OleDbConnection
    ''' <summary>
    ''' These commands, readers and the adapter are module-wide, so any code that assigns one
    ''' replaces whatever another caller left there.
    ''' </summary>
    Public Sql As String
    Public Sql1 As String
    Public Cmd As OleDbCommand
    Public Cmd1 As OleDbCommand

    Public Mydr As OleDbDataReader
    Public Mydr1 As OleDbDataReader

    Public dt As DataTable
    Public da As OleDbDataAdapter

    Public Empresa As New cEmpresa_Variaveis
    Public Clientes As New cCliente_Variaveis
    Public PosicaoNota As New cPosicaoNota_Variaveis
    Public ServicosNota As New List(Of cServicos_Variaveis)
    Public Enderecos As New cEnderecosCli_Variaveis
    Public NotaServico As New cNotaServico_Variaveis
    Public Pedidos As New cPedido_Variaveis
    Public DiscriminacaoNota As New List(Of cDiscriminacao_Variaveis)

    Public PastaLocal As String
    Public vEmail As String
    Public ArquivoIni As String

    Public configControll As New cConfig_controll
    Public carregaBancosControll As New cCarregaBancos_controll
    Public StartForm As New cCarrega_FrmNFSe_Home_view

    Public serialCertDigital As String = String.Empty
    Public wsHomologacao As String = String.Empty

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    Sub IniciaEmpresa()
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb"
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
    End Sub

    Sub IniciaNFSe()
        ' Strips the file name and keeps its folder, so "C:\Dados\emp01.mdb" becomes "C:\Dados\".
        ' The Jet path for the main database depends on PastaLocal, so this must run before
        ' IniciaEmp01.
        PastaLocal = Replace(Empresa.BancoDeDados, "emp01.mdb", "", , , CompareMethod.Text)
        ConnectionStringNFSe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaLocal & "\NFSe.mdb"
        ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)
    End Sub

    Sub IniciaEmp01()

        ' This is the same path that Fu_le_Meuini rebuilds on every call.
        ArquivoIni = App_Path() & "estoque.ini"

        ' Each read passes its own buffer size, so a value longer than that size comes back cut to
        ' fit.
        NFSe.Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NFSe.NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        NFSe.UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        NFSe.senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        NFSe.TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        NFSe.TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        ' A blank server forces the type to blank, so the Jet branch below is taken even if the
        ' INI names SQL.
        If Trim(NFSe.Servidor) = "" Then NFSe.TipoBcoDados = ""

        ' Only the first three characters are tested. "SQLSERVER" or "SQL2008" selects SQLOLEDB
        ' with the INI's user, password, catalog and server. Any other value, including blank,
        ' falls to emp01.mdb in PastaLocal.
        If Mid$(NFSe.TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & NFSe.UsuarioSql & _
                ";Password=" & NFSe.senhaSQL & _
                ";Initial Catalog=" & NFSe.NomeDoBanco & _
                ";Data Source=" & NFSe.Servidor
            Conexao = New OleDbConnection(ConnectionString)
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaLocal & "\emp01.mdb"
            Conexao = New OleDbConnection(ConnectionString)
        End If

    End Sub

    Sub rolarBarra()
        'com esse procedimento podemos rolar a barra de rolagem até o final, para efetuar a leitura do conteúdo.
        frmNFSe_Home.rTxtRetorno.SelectionStart = frmNFSe_Home.rTxtRetorno.Text.Length
        frmNFSe_Home.rTxtRetorno.ScrollToCaret()
    End Sub

    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        'Função para ler qualquer tipo de "entrada" do ARQUIVO INI do Windows
        ArquivoIni = App_Path() & "estoque.ini"

        ' If any step fails, the handler at L0 sets the result to the empty default, and Resume
        ' Next continues at the statement after the failing one.
        On Error GoTo L0

        Dim VL_Retorna As String
        Dim VL_Valor As String
        Dim VL_Default As String
        Dim VL_String As String
        Dim VL_Tamanho As Integer
        Dim VL_Arquivo As String

        VL_Default = ""
        ' The buffer is filled with VL_Size spaces so the API has room to write into, and its
        ' length is what gets passed as nSize.
        VL_Valor = Space(VL_Size)
        VL_Tamanho = Len(VL_Valor)
        VL_Arquivo = ArquivoIni

        VL_String = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Valor, VL_Tamanho, VL_Arquivo)

        ' The API returns the count of characters it wrote, so Left$ keeps just the value. With
        ' size 100 and a stored "SQL2005", the return is 7 and the 93 padding spaces are dropped.
        VL_Retorna = Left$(VL_Valor, VL_String)

        Return VL_Retorna
L0:
        VL_Retorna = VL_Default
        Resume Next
    End Function

    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String

        Dim caminhoIni As String
        ' Reads and writes use the same file in the application folder.
        caminhoIni = App_Path() & "estoque.ini"
        ' The API's integer result, nonzero on success and zero on failure, is returned converted
        ' to text.
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, caminhoIni)

    End Function

    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or Unicode entry point, while the two declarations below
    ''' are bound to the ANSI versions by their aliases.
    ''' </summary>
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" Alias "GetPrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" Alias "WritePrivateProfileString" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

End Module
