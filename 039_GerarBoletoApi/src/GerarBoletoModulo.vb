' Holds program-wide state shared by every caller: business-layer and model objects, the bank and
' account data for a boleto, and OLE DB connections, commands and readers. It also provides INI
' access through Win32 profile-string imports, the application base folder, digit-only filtering,
' splitting a database path into folder and file name, and a per-character XOR scramble of a
' password. Reading an INI value uses ArquivoIni, so that field must be set before Fu_le_Meuini is
' called. Writing always targets estoque.ini in the application folder.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Module GerarBoletoModulo
    ''' <summary>
    ''' The BLL objects are only declared here, while the Model objects are created when the module
    ''' loads.
    ''' </summary>
    Public OCliente As BLL.Clientes
    Public ORecebimento As BLL.Recebimento
    Private OEmpresa As BLL.Empresa
    Public OEndereço As BLL.Endereços
    Public Cliente As New Model.Clientes
    Public Recebimento As New Model.Recebimento
    Private EMpresa As New Model.Empresa
    Public Endereço As New Model.Endereços
    Public mysql As String
    Public Banco As String
    Public Agencia As String
    Public Conta As String
    Public dcAgencia As String
    Public dcConta As String
    Public carteira As String
    Public VisualizarBoleto As Boolean
    Public NumeroBoleto As String
    ''' <summary>
    ''' Built once, when the module initializes, so it points at empresa.mdb in the application
    ''' folder through the Jet 4.0 provider.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoMovto As OleDbConnection
    Public Conexao2 As OleDbConnection
    Public ds As New DataSet
    Public da As New OleDbDataAdapter
    Public cmd As New OleDbCommand
    Public cmd2 As New OleDbCommand
    Public ArquivoIni As String
    Public TipoBcoDados As String
    Public BancoDeDados As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public Regravar As Boolean
    Public ConexaoIbge As OleDbConnection
    Public connectionString As String
    Public connectionStringMovto As String
    Public connectionStringIbge As String
    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String
    Public MyDr As OleDbDataReader
    Public MyDrStatus As OleDbDataReader


    ''' <summary>
    ''' Returns the Win32 result converted to text, so "0" signals that the write failed.
    ''' </summary>
    Public Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim Local As String
        Dim Ret As Integer


        Local = App_Path() & "\estoque.ini"
        Ret = WritePrivateProfileString(seção, chave, Valor, Local)
        Return Ret

    End Function

    ''' <summary>
    ''' VBByRefStr lets the API write straight into the caller's VB string buffer. The return value
    ''' is the number of characters copied.
    ''' </summary>
    <DllImport("Kernel32", EntryPoint:="GetPrivateProfileString", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function GetPrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)>
           ByRef lpAppName As String, <MarshalAs(UnmanagedType.VBByRefStr)>
     ByRef lpKeyName As String, <MarshalAs(UnmanagedType.VBByRefStr)>
ByRef lpDefault As String, <MarshalAs(UnmanagedType.VBByRefStr)>
 ByRef lpReturnedString As String, ByVal nSize As Integer, <MarshalAs(UnmanagedType.VBByRefStr)>
ByRef lpFileName As String) As Integer
    End Function
    <DllImport("Kernel32", EntryPoint:="WritePrivateProfileString", CharSet:=CharSet.Auto, SetLastError:=True)> Public Function WritePrivateProfileString(<MarshalAs(UnmanagedType.VBByRefStr)>
           ByRef lpAppName As String, <MarshalAs(UnmanagedType.VBByRefStr)>
     ByRef lpKeyName As String, <MarshalAs(UnmanagedType.VBByRefStr)>
ByRef lpString As String, <MarshalAs(UnmanagedType.VBByRefStr)>
ByRef lpFileName As String) As Integer
    End Function
    ''' <summary>
    ''' Allocates a buffer of VL_Size spaces, lets the API fill it, then cuts it to the returned
    ''' length. For example, with VL_Size 255 and a stored value "SQL", the call returns 3 and Left
    ''' yields "SQL". Any error makes the result fall back to RetStr.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, VL_Key As String, VL_Size As Integer) As String
        On Error GoTo L0

        Dim RetStr As String
        Dim TmStr As String
        Dim TmInt As String
        Dim TmLin As Integer
        Dim LocDoIni As String

        RetStr = ""
        ' The API truncates the value to nSize, so the buffer must be sized before the call.
        TmStr = Space(VL_Size)
        TmLin = Len(TmStr)
        LocDoIni = ArquivoIni
        TmInt = GetPrivateProfileString(VL_Sec, VL_Key, RetStr, TmStr, TmLin, LocDoIni)
        Fu_le_Meuini = Left(TmStr, TmInt)
        Exit Function
L0:
        Fu_le_Meuini = RetStr
        Resume Next
    End Function
    ''' <summary>
    ''' Keeps only the characters that IsNumeric accepts one at a time, for example "12/345" becomes
    ''' "12345".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim Auxiliar As String
        Dim contador As Integer

        Auxiliar = Trim(texto)
        texto = ""
        For contador = 1 To Len(Auxiliar)
            If IsNumeric(Mid(Auxiliar, contador, 1)) Then
                texto = texto & Mid(Auxiliar, contador, 1)
            End If
        Next
        EliminaPontoseBarras = texto


    End Function

    Public Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Walks BancoDeDados backwards, collecting characters until the last backslash. For
    ''' "C:\Dados\loja.mdb" the loop stops at position 9, giving NomeDoBancoDados "loja.mdb" and
    ''' PastaSistema "C:\Dados\". With no backslash, Cont ends at 0 and the folder part has zero
    ''' length.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim Cont As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""
        For Cont = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, Cont, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, Cont, 1) + NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, Cont)
    End Sub
    ''' <summary>
    ''' XORs each character code with twice its 1-based position after trimming. For example, "ab"
    ''' gives 97 Xor 2 = 99 and 98 Xor 4 = 102, which is "cf". Running the result through again
    ''' restores the input.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim strCriptografada As String
        Dim Char_strSenha As String
        Dim contador As Integer
        Dim Senha As String
        strSenha = Trim(strSenha)
        For contador = 1 To Len(strSenha)
            Char_strSenha = Asc(Mid(strSenha, contador, 1))
            ' Multiplication binds tighter than Xor, so the mask is position times two. Trim
            ' removes the leading space that Str adds before Chr converts the code back.
            Char_strSenha = Chr(Trim(Str((Val(Char_strSenha) Xor contador * 2))))
            Senha = Senha & Char_strSenha
        Next
        strCriptografada = Senha
        CripSenha = strCriptografada
    End Function

End Module
