' Holds the program's shared state in module-level globals, along with a few helpers.
' AbreBancoDeDados looks up the company whose code is in CódigoDaEmpresa in empresa.mdb and fills
' NomeDaEmpresa, caminhoDoEmp01, connectionString and ArquivoIni. Fu_le_Meuini reads INI values
' from ArquivoIni, so AbreBancoDeDados has to run first. ConverteDataSQL reorders a date string
' according to TipoDataSql.
Imports System.Data.OleDb

Module mVariaveis

    Public Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' AbreBancoDeDados overwrites sql, cmd and myDr, so any other code that is still using them
    ''' loses its earlier command and reader.
    ''' </summary>
    Public caminhoDoEmp01, connectionString, sql, mySql As String
    Public myDr, myDr1, myDrPedido As OleDbDataReader
    Public cmd As OleDbCommand

    ''' <summary>
    ''' The path is built once, when the module initializes, from the application's base directory,
    ''' so empresa.mdb must sit beside the executable.
    ''' </summary>
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + App_Path() & "empresa.mdb;User Id=admin;Password=;"
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
     (ByVal lpAppName As String, ByVal lpKeyName As String,
      ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Int32,
      ByVal lpFileName As String) As Int32

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" _
      (ByVal lpAppName As String, ByVal lpKeyName As String,
       ByVal lpString As String,
       ByVal lpFileName As String) As Int32


    Public MenorPedido As Integer
    Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" _
(ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Declare Function GetWindowsDirectory Lib "kernel32" _
      Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
      ByVal nSize As Integer) As Integer
    Public ArquivoIni As String

    Public conexao As New OleDbConnection
    Public conexaoPedidos As New OleDbConnection
    Public conexaoEmpresa As New OleDbConnection

    Public Linhas As Integer

    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public PermissãoParaAlterar As Boolean
    Public PermissãoParaExcluir As Boolean
    Public PermissãoParaConsultar As Boolean


    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String


    Public TipoBcoDados As String
    Public NomeDaEmpresa As String
    Public BancoDeDados As String
    Public PastaSistema As String

    ''' <summary>
    ''' Both values come from the per-user VB settings store and are empty strings if the keys are
    ''' missing. With no As clause they are typed Object.
    ''' </summary>
    Public PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
    Public Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")

    Public NomeDoBancoDados As String
    Public numPed, formaPagto, data As String
    Public codProduto, descricaoProd As String
    Public qte, ValProd, descontoProd As Decimal
    Public tQte, tValorProd, tDescontoProd As Decimal

    Public contaPagina As Integer


    Public Sub AbreBancoDeDados()

        conexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        If conexaoEmpresa.State = ConnectionState.Closed Then
            conexaoEmpresa.Open()
        End If

        sql = "select código,empresa,bancodedados from empresa where código=?"

        cmd = New OleDbCommand(sql, conexaoEmpresa)
        ' OleDb binds parameters by position to the ? placeholders, so the order of this value
        ' counts, not its name.
        cmd.Parameters.AddWithValue("@codigo", CódigoDaEmpresa)
        myDr = cmd.ExecuteReader
        ' If no company matches, none of the globals below change, and they keep whatever values
        ' they held before.
        If myDr.Read Then
            NomeDaEmpresa = myDr.Item("empresa")
            caminhoDoEmp01 = myDr.Item("bancodedados")

            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & caminhoDoEmp01 & ";User Id=admin;Password=;"

            ' Replace is case-sensitive here. For example, "C:\Dados\emp01.mdb" becomes
            ' "C:\Dados\\estoque.ini", while a path written as "EMP01.MDB" is left as it is.
            ArquivoIni = Replace(caminhoDoEmp01, "emp01.mdb", "\estoque.ini", 1)


        End If


    End Sub
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim vRetorno As Int32
        Dim VL_Resultad As String
        Dim VL_Default As String
        Dim VL_NomeDoArq As String
        Dim VL_Tamanho As Int32
        Dim VL_ArqIni As String

        VL_Default = ""
        ' The buffer holds VL_Size spaces. The API copies the value into it and returns the number
        ' of characters written. For example, with VL_Size 255 and a stored value of "SQL", it
        ' returns 3 and Left gives "SQL". A missing key copies the empty default and returns 0.
        VL_Resultad = Space(VL_Size)
        VL_Tamanho = Len(VL_Resultad)
        VL_ArqIni = ArquivoIni
        vRetorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default, VL_Resultad, VL_Tamanho, VL_ArqIni)

        Fu_le_Meuini = Left(VL_Resultad, vRetorno)
        Exit Function
' Any runtime error while reading yields the empty default, not an exception.
L0:
        Fu_le_Meuini = VL_Default
    End Function
    ''' <summary>
    ''' Takes characters at fixed positions, with the year at 7–10. For "AB/CD/EFGH", style "103"
    ''' gives "EFGH/AB/CD", while "101" and any other value give "EFGH/CD/AB". The return type is
    ''' Object.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)

        Select Case TipoDataSql
            Case "103"
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select

    End Function
End Module
