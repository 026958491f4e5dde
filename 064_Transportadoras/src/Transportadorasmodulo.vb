' Shared module holding the program's global state as public fields: OLE DB connection strings for
' Jet .mdb files, connections, commands, readers and report layout settings. Each connection
' string field is built at module initialization by calling App_Path, so its path follows the
' application's base directory. CripSenha transforms a password character by character.
' Fu_le_Meuini reads one INI value through the Windows profile API declared at the top.
Imports System.Data.OleDb

Module TransportadorasModulo

    ''' <summary>
    ''' Copies a key's value into the caller-supplied buffer and returns the number of characters
    ''' written; Fu_le_Meuini relies on that count.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
#Region " ****** Conexão para Usar o Banco como SQL pelo OleDb*************************"
    Public ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " + Transportadoras.TransportadorasModulo.App_Path + "\emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringEmpresa2 As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Transportadoras.TransportadorasModulo.App_Path + "\empresa.mdb;User Id=admin;Password=;"

    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

#End Region


#Region " ******Empresa***********************************************"
    Public ConnectionStringIbge As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Transportadoras.TransportadorasModulo.App_Path + "\ibge.mdb;User Id=admin;Password=;"
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Transportadoras.TransportadorasModulo.App_Path + "\empresa.mdb;User Id=admin;Password=;"
    Public PathSistema As String
    Public Pathempresa As String
    Public ArquivoIni As String
    Public Botao As String
    Public Tela As String
    Public GravaInscricao As String
    Public Ramo As String
    Public RamoAtividade As String

    Public TiraPontosBarras As String
    Public TirarEspacosCNPJ As String
    Public TirarEspacosCPF As String
    Public TirarEspacosIE As String
    Public TirarEspacosCEP As String
    Public TirarEspacosTel1 As String
    Public TirarEspacosTel2 As String
    Public TirarEspacosCel As String
    Public TirarEspacosFax As String
    Public TipoTelefone As String

    ''' <summary>
    ''' These are single shared instances, so any code that reassigns or closes one changes it for
    ''' every other user of the module.
    ''' </summary>
    Public Conexao, _
    ConexaoIbge, _
    ConexaoAtividade, _
    ConexaoPagamentos, _
    ConexaoNotaFiscal As OleDbConnection

    Public cmd, cmd2 As OleDbCommand
    Public Sql, SqlAtividade, MySql, MySqlIBGE, MySql2, MySqlFicha, MySqlNota, MySqlValorFicha As String
    Public MyDR, MyDRIBGE, MyDR2, MyDRFicha, MyDRNota As OleDbDataReader
    Public OrdemCombo As String

#Region " ******Estados******************************************************************"
    Public Situação As String
#End Region

#End Region


#Region "Conexões com MDBs"

    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public ConexaoEmpresa As OleDbConnection
    Public CodEmpresa As String
    Public Empresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public LinhasPorPagina As Integer
    'Define qual linha será impressa
    '  Define o número da linha impressa
    Public LinhaAtual As Integer
    Public PosicaoDaLinha As Integer
    Public fonteTitulo As Font
    Public fonteRodape As Font
    Public fonteNormal As Font
    Public margemEsq As Single
    Public margemSup As Single
    Public margemDir As Single
    Public margemInf As Single
    Public RelatorioTitulo As String
    Public EmpresaRPT As String
    Public SeguimentoRPT As String
    Public SituaçãoRPT As String
    Public OrdemRPT As String
    Public FiltroLinha As String
    Public FiltrosRelatorio1 As String
    Public FiltrosRelatorio2 As String

    Public CódigoDaEmpresa As String
    Public TipoBcoDados As String
    Public CNPJCPF As String

#End Region
    Public paginaAtual As Integer = 1

    Function App_Path() As String
        'Path Sistema com \
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function


    ''' <summary>
    ''' XORs each character code of the trimmed password with twice its 1-based position. Example:
    ''' "AB" gives 65 Xor 2 = 67 ("C") and 66 Xor 4 = 70 ("F"), so the result is "CF". An empty
    ''' input never enters the loop and returns Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        strSenha = Trim(strSenha)

        'Define as variáveis
        Dim strLetra, strCriptografada As String
        Dim intCont As Integer

        'Faz o loop através do comprimento da senha
        For intCont = 1 To Len(strSenha)

            'Obtém o caractere de posição atual
            strLetra = Asc(Mid(strSenha, intCont, 1))

            'Calcula o novo valor ASCII
            strLetra = Chr(CInt(Trim(Str(CLng(Val(strLetra)) Xor (intCont * 2)))))

            'Incrementa a string criptografada
            strCriptografada = strCriptografada & strLetra
        Next

        Return (strCriptografada)
    End Function

    ''' <summary>
    ''' Reads key VL_Key of section VL_Sec from estoque.ini in the base directory. The file name is
    ''' joined with no separator, so the path depends on App_Path ending in a backslash.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim Str As String
        Dim VL_Arquivo As String = String.Concat(Transportadoras.TransportadorasModulo.App_Path, "estoque.ini")
        Dim Lenght As Integer
        Dim Reslt As Integer
        Const ckc = ""
        ' The value is written into a buffer of VL_Size spaces, so longer values come back cut to
        ' fit. A missing key yields the empty default.
        Str = Space(VL_Size)
        Lenght = Len(Str)
        Reslt = GetPrivateProfileString(VL_Sec, VL_Key, ckc, Str, Lenght, VL_Arquivo)
        ' Reslt is the count of characters copied, so Left drops the unused space padding.
        Fu_le_Meuini = Left(Str, Reslt)
        Exit Function
' On any error the result falls back to the empty default, and execution resumes after the failing
' statement.
L0:
        Fu_le_Meuini = ckc
        Resume Next
    End Function

End Module
