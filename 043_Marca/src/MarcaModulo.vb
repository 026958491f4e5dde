' Holds Marca's shared state and helpers: connection settings read from estoque.ini, the Access
' connection string for empresa.mdb and the ADO objects reused across calls. Fu_le_Meuini wraps
' the Win32 GetPrivateProfileString to read ini keys, VerificarLançamento computes the next
' sequence number of a table, and AtualizarFilial runs one SQL command against every active
' company database, passing stored passwords through CripSenha.
Imports System.Data.OleDb

Module MarcaModulo

    Public CódigoDaEmpresa As Integer
    Public CódigoDoUsuário As String
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String
    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public BancoDeDados As String
    Public ComparaMarca As String
    Public ConnectionString As String
    Public ConnectionString2 As String
    Public ConnectionStringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ArquivoIni As String = App_Path() & "estoque.ini"

    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
    (ByVal lpAppName As String, ByVal lpKeyName As String,
    ByVal lpDefault As String, ByVal lpReturnedString As String,
    ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' The buffer holds VL_Size spaces; the API returns the number of characters copied, so Left
    ''' keeps just the value. A missing key yields 0 and thus the empty default; a longer value is
    ''' cut to VL_Size - 1 characters.
    ''' </summary>
    Function Fu_le_Meuini(VL_Sec As String, VL_Key As String, VL_Size As Integer) As String

        On Error GoTo Fim_de_sub
        Dim VL_Default, VL_IniString As String
        Dim VL_Len, VL_RetLen As Integer
        VL_Default = ""
        VL_IniString = Space(VL_Size)
        VL_Len = Len(VL_IniString)
        VL_RetLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Default,
        VL_IniString, VL_Len, ArquivoIni)
        Fu_le_Meuini = Left(VL_IniString, VL_RetLen)

        Exit Function
' Any runtime error sets the empty default and resumes after the failing statement.
Fim_de_sub:
        Fu_le_Meuini = VL_Default
        Resume Next

    End Function

    Function App_Path() As String

        Return AppDomain.CurrentDomain.BaseDirectory

    End Function

    Function CripSenha(ByVal strSenha As String) As String

        Dim strAux As String
        Dim strAux2 As String
        Dim I As Integer

        strSenha = Trim(strSenha)

        For I = 1 To Len(strSenha)

            strAux2 = Asc(Mid(strSenha, I, 1))

            strAux2 = Chr(Trim(Str(Val(strAux2) Xor (I * 2))))

            strAux = strAux & strAux2

        Next

        CripSenha = strAux

    End Function

    ''' <summary>
    ''' Returns MAX(campo) + 1, so 41 gives 42; an empty table yields NULL and thus 1. Errors are
    ''' swallowed, leaving the result at 0.
    ''' </summary>
    Public Function VerificarLançamento(ByVal campo As String, ByVal tabela As String) As Integer
        Sql = "Select max(" & campo & ") as lançamento from " & _
        tabela
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Try
            ' se existir pegar o último registro
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()
            If MyDR.Read AndAlso Not IsDBNull(MyDR("lançamento")) Then
                VerificarLançamento = (MyDR("lançamento") + 1)
            Else
                VerificarLançamento = 1
            End If
            MyDR.Close()
        Catch ex As Exception
        End Try
    End Function

    ' Executa o comando em todas as empresas (filiais) cadastradas em Empresa.mdb.
    Public Sub AtualizarFilial(SQL As String)
        Dim Empresas As New DataTable
        Dim ConexaoFilial As OleDbConnection

        ' Rows with ativo NULL or S count as active; every other value is skipped.
        da = New OleDbDataAdapter("select * from Empresa where ativo is NULL or ativo ='S' ", ConnectionStringEmpresa)
        da.Fill(Empresas)

        If Empresas.Rows.Count = 0 Then
            MsgBox("Empresas não localizadas, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        For Each Filial As DataRow In Empresas.Rows
            ' Concatenating an empty string turns a NULL column into text, so the comparison and
            ' CripSenha always get a string.
            If Filial("TipoBcoDados") & "" = "SQL" Then
                ' A 10-second connect timeout keeps an unreachable branch from holding up the loop
                ' for long.
                ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & Filial("Usuario") & ";Password=" & CripSenha(Filial("Senha") & "") & ";Initial Catalog=" & Filial("NomeDoBanco") & ";Data Source=" & Filial("Servidor")
            Else
                ConnectionString2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Filial("BancoDeDados")
            End If
            Try
                ConexaoFilial = New OleDbConnection(ConnectionString2)
                ConexaoFilial.Open()
                cmd = New OleDbCommand(SQL, ConexaoFilial)
                cmd.ExecuteNonQuery()
                ConexaoFilial.Close()
            Catch ex As Exception
                ' A failure is reported for that company only, and the loop moves on to the next
                ' one.
                MsgBox("Filial: " & Filial("Empresa") & " não esta on-Line. " & ex.Message, MsgBoxStyle.Critical)
            End Try
        Next
    End Sub

End Module
