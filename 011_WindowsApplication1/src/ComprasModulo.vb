' Holds the program-wide shared state and helpers: public connection, command, reader, tax and
' print-layout variables that any caller reads and writes directly, connection-string properties
' that fall back to a Jet database, INI access through the Kernel32 profile functions, a
' per-character XOR routine for passwords, and zero-padding helpers. Everything is a public module
' member, so a value set once (ArquivoIni, PastaSistema, NomeDoBancoDados, the connection strings)
' is what every later call sees. Those values must therefore be assigned before the functions that
' depend on them run.
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports Reports
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D


Module ComprasModulo


    ''' <summary>
    ''' Variavel usada para Procurar e Definir o caminho do executável
    ''' Do programa
    ''' </summary>
    ''' <remarks></remarks>
    Public PathSistema As String

    'Variavel Empresa
    Public NomeDaEmpresa, NomeDoUsuário, CodigoDaEmpresa, CodigoDoUsuario,
        AtualizaPedido, BancoDeDados, Pathempresa As String


    Public WS_Opção, WS_CodLinha, WS_CodSetor, WS_CodMarca As String
    Public WS_CodigoCombo As String
    Public PastaSistema, NomeDoBancoDados As String
    Public CodEmpresa As String
    Public ConexaoEmpresa As OleDbConnection
    Public lançamento As Double

    ''' <summary>
    ''' Shared connections and commands: the code here neither opens nor disposes them, so whoever
    ''' opens one owns closing it.
    ''' </summary>
    Public Conexao, ConexaoSQL, Conexao2 As OleDbConnection
    Public cmd, cmd2 As OleDbCommand

    Public MyDrCombo As OleDbDataReader

#Region "Configurações para impressão"
    'Obtem qtd max de linhas por pagina
    Public LinhasPorPagina As Integer
    Public LinhaAtual As Integer
    ' Determina a posição do objeto na página
    Public PosicaoDaLinha As Int32
    ' Fontes para impressao
    Public fonteTitulo As Font
    Public fonteRodape As Font
    Public fonteNormal As Font
    ' Defini as margens do relatório
    Public margemEsq As Single
    Public margemSup As Single
    Public margemDir As Single
    Public margemInf As Single

    'Titulo do Relatório
    Public RelatorioTitulo As String


#End Region

    Public TirarEspacosCodPro As String
    Public TiraPontosCodPro As String
    Public ws_CodPro As String
    Public Sql, Sql2 As String
    Public MySql, MySql2, Ws_Filtro As String
    Public MyDR, MyDR2 As OleDbDataReader
    Public PermissãoParaAlterar, PermissãoParaExcluir, PermissãoParaConsultar As Boolean
    Public Tela, OrdemCombo, Botao As String
    Public LogoUsuário, CódigoDaEmpresa, CódigoDoUsuário As String
    Public linha, linha_aux, Contador As Integer
    Public Servidor, caminho, NomeDoBanco As String
    Public UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados, ws_tipo, ws_erro As String
    Public ws_PercIcms, ws_PercIcmsST, ws_ValorIcmsST, ws_IVA, ws_PerIPI, ws_ValIPI, ws_aux1, ws_aux2, ws_aux3 As Decimal
    Public ws_icmsOrigem, ws_IvaAjustado As Decimal
    Public ArquivoIni, ws_TipoFornecedor As String

    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView


    ''' <summary>
    ''' Auto lets the runtime choose the Unicode or ANSI entry point; the function returns nonzero
    ''' on success and zero on failure.
    ''' </summary>
    Public Declare Auto Function _
         WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
             ByVal lpKeyName As String, ByVal lpString As String, _
               ByVal lpFileName As String) As Int32


    ''' <summary>
    ''' Copies the value into lpReturnedString, at most nSize characters, and returns how many
    ''' characters were copied; when the key is missing, lpDefault is copied instead.
    ''' </summary>
    Public Declare Auto Function _
         GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
             ByVal lpKeyName As String, ByVal lpDefault As String, _
             ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal _
             lpFileName As String) As Int32


    ''' <summary>
    ''' Typed Object and left Nothing until assigned, so any value set through the properties is
    ''' returned unchanged.
    ''' </summary>
    Private mConnectionString As Object
    Private mConnectionString2 As Object

    Public Property ConnectionString As Object
        Get
            ' PastaSistema and NomeDoBancoDados are joined with no separator, so PastaSistema must
            ' end with a path separator.
            If mConnectionString Is Nothing Then Return "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Return mConnectionString
        End Get
        Set(ByVal value As Object)
            mConnectionString = value
        End Set
    End Property

    Public Property ConnectionString2 As Object
        Get
            ' Uses the same fallback as ConnectionString, so both point at one database until
            ' either is assigned.
            If mConnectionString2 Is Nothing Then Return "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Return mConnectionString2
        End Get
        Set(ByVal value As Object)
            mConnectionString2 = value
        End Set
    End Property
    ''' <summary>
    ''' Built once at module initialization from App_Path, independent of PastaSistema.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "\empresa.mdb;User Id=admin;Password=;"

    'Variáveis para controlar o número de paginas impressas
    Public pagina As Int32 = 1
    ''' <summary>
    ''' Page counters start at 1, not 0.
    ''' </summary>
    Public paginaAtual As Int32 = 1

    Function App_Path() As String

        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Always writes to estoque.ini in the application folder, whereas Fu_le_Meuini reads whatever
    ''' file ArquivoIni names. The Win32 return code is returned as a string, "0" on failure.
    ''' </summary>
    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Return WritePrivateProfileString(seção, chave, Valor, _
                            App_Path() & "\estoque.ini")
    End Function

    ''' <summary>
    ''' Reads one INI value from the file in ArquivoIni, which must be set first. VL_Size caps the
    ''' returned length, and a missing key returns the empty default.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim ret, Buffer As String
        Dim VL_Padrao As String = ""
        Dim ll_size As Integer
        Dim ll_Retsize As Integer

        ' Pre-sizes the buffer with spaces so the API has room to write; ll_size tells it the
        ' capacity.
        Buffer = Space(VL_Size)
        ll_size = Len(Buffer)
        ArquivoIni = ArquivoIni
        ll_Retsize = GetPrivateProfileString(VL_Sec, VL_Key, VL_Padrao, Buffer, ll_size, ArquivoIni)

        ' Keeps only the characters the API reported, dropping the unused trailing spaces.
        ret = Left(Buffer, ll_Retsize)
        Return ret
L0:
        ret = VL_Padrao
        Resume Next
        Return ret
    End Function

    'Função para descriptografar a Senha
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim bytInx As Integer
        Dim c As String

        strSenha = Trim(strSenha)
        For bytInx = 1 To Len(strSenha)

            c = Asc(Mid$(strSenha, bytInx, 1))
            c = Chr(Trim(Str(Val(c) Xor (bytInx * 2))))
            CripSenha = CripSenha & c
        Next bytInx
    End Function

    ''' <summary>
    ''' Responsável Pela Formatação 
    ''' </summary>
    ''' <param name="cod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function formataNumerosValor20(ByVal cod As String) As String

        ' Left-pads with zeros to exactly 20 characters. For example, "123" gets Zeros(17) for a
        ' length of 20. Empty input (length 0) and inputs of 20 or more characters are returned
        ' unchanged.
        If Len(cod) < 20 Then
            If Len(cod) = 1 Then
                cod = Zeros(19) & cod
            ElseIf Len(cod) = 2 Then
                cod = Zeros(18) & cod
            ElseIf Len(cod) = 3 Then
                cod = Zeros(17) & cod
            ElseIf Len(cod) = 4 Then
                cod = Zeros(16) & cod
            ElseIf Len(cod) = 5 Then
                cod = Zeros(15) & cod
            ElseIf Len(cod) = 6 Then
                cod = Zeros(14) & cod
            ElseIf Len(cod) = 7 Then
                cod = Zeros(13) & cod
            ElseIf Len(cod) = 8 Then
                cod = Zeros(12) & cod
            ElseIf Len(cod) = 9 Then
                cod = Zeros(11) & cod
            ElseIf Len(cod) = 10 Then
                cod = Zeros(10) & cod
            ElseIf Len(cod) = 11 Then
                cod = Zeros(9) & cod
            ElseIf Len(cod) = 12 Then
                cod = Zeros(8) & cod
            ElseIf Len(cod) = 13 Then
                cod = Zeros(7) & cod
            ElseIf Len(cod) = 14 Then
                cod = Zeros(6) & cod
            ElseIf Len(cod) = 15 Then
                cod = Zeros(5) & cod
            ElseIf Len(cod) = 16 Then
                cod = Zeros(4) & cod
            ElseIf Len(cod) = 17 Then
                cod = Zeros(3) & cod
            ElseIf Len(cod) = 18 Then
                cod = Zeros(2) & cod
            ElseIf Len(cod) = 19 Then
                cod = Zeros(1) & cod
            End If
        End If
        Return cod
    End Function

    Public Function formataNumerosValor15(ByVal cod As String) As String

        ' Same padding as formataNumerosValor20 but to 15 characters; for example, "42" becomes
        ' thirteen zeros then "42".
        If Len(cod) < 15 Then
            If Len(cod) = 1 Then
                cod = Zeros(14) & cod
            ElseIf Len(cod) = 2 Then
                cod = Zeros(13) & cod
            ElseIf Len(cod) = 3 Then
                cod = Zeros(12) & cod
            ElseIf Len(cod) = 4 Then
                cod = Zeros(11) & cod
            ElseIf Len(cod) = 5 Then
                cod = Zeros(10) & cod
            ElseIf Len(cod) = 6 Then
                cod = Zeros(9) & cod
            ElseIf Len(cod) = 7 Then
                cod = Zeros(8) & cod
            ElseIf Len(cod) = 8 Then
                cod = Zeros(7) & cod
            ElseIf Len(cod) = 9 Then
                cod = Zeros(6) & cod
            ElseIf Len(cod) = 10 Then
                cod = Zeros(5) & cod
            ElseIf Len(cod) = 11 Then
                cod = Zeros(4) & cod
            ElseIf Len(cod) = 12 Then
                cod = Zeros(3) & cod
            ElseIf Len(cod) = 13 Then
                cod = Zeros(2) & cod
            ElseIf Len(cod) = 14 Then
                cod = Zeros(1) & cod
            End If
        End If

        Return cod
    End Function

    ''' <summary>
    ''' Metodo que preenche com zeros campos com 5 digitos 
    ''' </summary>
    ''' <param name="cod"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function formataNumerosValor5(ByVal cod As String) As String

        ' Pads to 5 characters; for example, "7" becomes "00007". Inputs of length 0 or at least 5
        ' are returned as given.
        If Len(cod) < 5 Then
            If Len(cod) = 1 Then
                cod = Zeros(4) & cod
            ElseIf Len(cod) = 2 Then
                cod = Zeros(3) & cod
            ElseIf Len(cod) = 3 Then
                cod = Zeros(2) & cod
            ElseIf Len(cod) = 4 Then
                cod = Zeros(1) & cod
            End If
        End If

        Return cod
    End Function

    ''' <summary>
    ''' Metodo para formatar e concatenar zeras nos codigos
    ''' </summary>
    ''' <param name="qtdZeros"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Zeros(ByVal qtdZeros As Integer) As String
        Dim y As String
        Dim i As Integer

        ' When qtdZeros is 0 or negative the loop never runs and y stays Nothing, which
        ' concatenation treats as an empty string.
        For i = 1 To qtdZeros
            y = y & "0"
        Next

        Return y
    End Function

End Module
