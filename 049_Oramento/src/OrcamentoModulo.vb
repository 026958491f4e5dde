Imports System.Data.OleDb

''' <summary>
''' The quote program's shared state: connections (company database and empresa.mdb), the reader and command the
''' DAO classes share, the quote in hand and the tax figures of the ICMS-ST estimate, and the INI/log helpers.
''' </summary>
Module OrcamentoModulo
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public Conexao, Conexao2, ConexaoNfe, ConexaoEmpresa As OleDbConnection
    ''' <summary>The company's database, set by Orcamento_Load from its Empresa row.</summary>
    Public ConnectionString As String
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & App_Path() & "empresa.mdb"
    Public cmd As OleDbCommand
    Public sql, MySql As String
    Public MyDR, MyDRPro, MydrEndereço As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public OrdemCombo As String
    Public TipoBcoDados As String
    Public CódigoDaEmpresa, CódigoDoUsuário As String
    Public ws_erro As Integer
    Public ws_vendedor As Integer
    ''' <summary>The quote's situation (Em Aberto, Aprovado, Atualizado, Não Aprovado).</summary>
    Public situacao As String
    Public maximo As Integer
    Public ws_NumOrçamento As Double
    ' ICMS-ST and DIFAL of the item being estimated.
    Public ws_PercIcms, ws_rpa, ws_rateioFrete, ws_ICMSOrigem As Decimal
    Public ws_baseIcmsSubst, ws_valorIcmsSubst, ws_TotalvalorIcmsSubst As Decimal
    Public pFCPUFDest, vFCPUFDest As Decimal
    Public ws_sitTribNfe As String

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>Reads a key of estoque.ini in the program folder; a missing key gives "".</summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        Dim VL_Buffer As String = Space(VL_Size)
        Dim VL_Ret As Integer = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_Buffer, Len(VL_Buffer), App_Path() & "estoque.ini")
        Return Left(VL_Buffer, VL_Ret)
    End Function

    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Return WritePrivateProfileString(seção, chave, Valor, App_Path() & "estoque.ini")
    End Function

    ''' <summary>XORs each character with twice its position; applied twice it gives the text back.</summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim strAux As String = ""
        strSenha = Trim(strSenha)
        For in1 As Integer = 1 To Len(strSenha)
            strAux = strAux & Chr(Asc(Mid(strSenha, in1, 1)) Xor (in1 * 2))
        Next
        Return strAux
    End Function

    ''' <summary>Keeps the digits only: "01.234/5-6" gives "0123456".</summary>
    Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim strAux As String = ""
        For Each c As Char In Trim(texto)
            If IsNumeric(c) Then strAux = strAux & c
        Next
        Return strAux
    End Function

    ''' <summary>Each statement that changes the data, with the user and the machine, in LogOrcamento.dat.</summary>
    Public Sub LogAlteracao(ByVal sql As String)
        Kit.MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CódigoDoUsuário & " - " & sql, App_Path() & "LogOrcamento.dat")
    End Sub

    Public Sub LogErro(ByVal msg As String)
        Kit.MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CódigoDoUsuário & " - Erro: " & msg, App_Path() & "LogOrcamento.dat")
    End Sub

End Module
