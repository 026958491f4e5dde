Imports System.Data.OleDb
Module Excel_Importar

    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConnectionString As String = ""
    Public ConnectionStringEmpresa As String = ""
    Public cmd As OleDbCommand
    Public MyDR As OleDbDataReader
    Public MyDRlafiscalPro As OleDbDataReader
    Public ArquivoIni, Mysql As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public dt As DataTable
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public ws_opção As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public PathSistema As String
    Public Pathempresa As String

    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function


    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        'this will read single value from ini

        On Error GoTo OnError
        Dim lp_return_string As String = ""
        Dim VL_Var As String
        Dim Lg_Var As Integer
        Dim VL_Arquivo As String
        Dim VL_Ret As Integer

        ' The buffer of VL_Size spaces receives the value; at most VL_Size minus one characters
        ' come back, so longer values are cut short.
        VL_Var = Space(VL_Size)
        Lg_Var = Len(VL_Var)
        VL_Arquivo = ArquivoIni

        ' ArquivoIni must be set first. A missing section or key gives the empty default, so
        ' callers get "" rather than an error.
        VL_Ret = GetPrivateProfileString(VL_Sec, VL_Key, lp_return_string, VL_Var, Lg_Var, VL_Arquivo)
        ' VL_Ret counts only the characters written, which drops the unused space padding.
        Fu_le_Meuini = Left(VL_Var, VL_Ret)
        Exit Function

OnError:
        Fu_le_Meuini = lp_return_string
        Resume Next

        'O lpAppName é o nome da seção (entre colchetes) onde o valor será lido. Se for passado uma string nula retorna em lpReturnedString a lista com os nomes das seções.

        'O lpKeyName é o nome da chave cujo valor deve ser lido. Passando uma string nula, a função irá retornar em lpReturnedString a lista de chaves e valores em formato = e separados por um caracter nulo

    End Function

    ''' <summary>
    ''' Keeps only digit characters, e.g. " 12.345/0001-6 " becomes "1234500016"; empty or
    ''' all-punctuation input gives "".
    ''' </summary>
    Function EliminaPontoseBarras(ByVal texto As String)
        'Elimina tudo o que não é número !!

        Dim texto2 = Trim(texto)

        texto = ""

        For x = 1 To Len(texto2)
            If IsNumeric(Mid(texto2, x, 1)) Then
                texto = texto & Mid(texto2, x, 1)
            End If
        Next
        Return texto


    End Function

    ''' <summary>
    ''' Kernel32 fills the passed String buffer in place, which Fu_le_Meuini relies on.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

End Module
