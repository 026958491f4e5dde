' Holds shared data-access state and helper routines for the return-file reading program. Jet OLE
' DB connection strings point at three .mdb files in the application's base directory, beside
' shared connection, command and reader variables and settings such as TipoDataSql. Fu_le_Meuini
' reads values from the INI file named in ArquivoIni, so that path must be set before it is
' called. formataCodigo relies on separaLetra through the module fields letra and numeros, which
' it clears before each call. Other helpers style grids, reorder date strings for SQL and
' transform passwords character by character.
Imports System.Data.OleDb
Namespace Model
    ''' <summary>
    ''' Plain record of company data together with its database connection settings (server, bank
    ''' name, user, password, date type, port), all kept as strings.
    ''' </summary>
    Public Class Empresa
        Public Código As String
        Public RazaoSocial As String
        Public cgc As String
        Public IEstadual As String
        Public Endereço As String
        Public Numero As String
        Public Bairro As String
        Public Cidade As String
        Public Estado As String
        Public Cep As String
        Public Contato As String
        Public Fone As String
        Public Fax As String
        Public EndCobrança As String
        Public EndEntrega As String
        Public Atualiza_Pedido As String
        Public Ibge As String
        Public Fantasia As String
        Public CodMunicipio As String
        Public Regime As String
        Public BancoDeDados As String
        Public NomeDoUsuario As String
        Public Servidor As String
        Public NomeDoBanco As String
        Public Usuario As String
        Public Senha As String
        Public TipoDataSQL As String
        Public TipoBcoDados As String
        Public Porta As String
    End Class
End Namespace

Module ModuloRetorno
    ''' <summary>
    ''' These strings are built once when the module is initialized, using App_Path, so each .mdb
    ''' file must sit in the application's base directory.
    ''' </summary>
    Public ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb;User Id=admin;Password=;"
    Public ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
    Public ConnectionStringBanco = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\bancos.mdb;User Id=admin;Password=;"
    Public conexaoempresa As OleDb.OleDbConnection
    Public cmd As OleDb.OleDbCommand
    Public mydr As OleDb.OleDbDataReader
    Public DescriçãoRejeição As String
    Public Servidor, NomeDoBanco, UsuarioSql, senhaSQL, TipoDataSql, TipoBcoDados As String
    Public ArquivoIni, mysql, Retorno As String
    Public CódigoDaEmpresa, CodigoDoUsuario, PathSistema, Pathempresa, valorpagolog, valortitulolog, dataOcorrenciaFormatada As String
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Created from ConnectionStringBanco at module initialization; it is not opened here.
    ''' </summary>
    Public conOcorrencia As New OleDb.OleDbConnection(ConnectionStringBanco)
    Public clientesErro, titulosErro As New ArrayList

    ''' <summary>
    ''' Fills a buffer of VL_Size spaces, lets the API write into it, then keeps only the returned
    ''' length. Any error yields the empty default.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_Buffer As String, VL_Len As Integer, VL_Def As String, VL_ReturnLen As Integer
        VL_Def = ""
        VL_Buffer = Space$(VL_Size)
        VL_Len = Len(VL_Buffer)
        VL_ReturnLen = GetPrivateProfileString(VL_Sec, VL_Key, VL_Def, VL_Buffer, VL_Len, ArquivoIni)
        Fu_le_Meuini = Left$(VL_Buffer, VL_ReturnLen)
        Exit Function
L0:
        Fu_le_Meuini = VL_Def
        Resume Next

    End Function
    Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' When cod is Nothing, the number is looked up through the bank number. If that lookup is
    ''' blank, the user is warned and the function returns Nothing. Otherwise digits are left-padded
    ''' to eight with zeros and letters moved to the end, e.g. "12A" gives "00000012A".
    ''' </summary>
    Function formataCodigo(ByVal cod As String, ByVal numerobanco As String, ByVal codocorrencia As String) As String
        If cod Is Nothing Then
            cod = frmRetorno.getBuscaNumBanco(numerobanco)
            If cod.Trim = "" Then
                MsgBox("Atenção!!! Título Não Possui Número de Documento: " & numerobanco & ", Ocorrência: " & codocorrencia & " Este Título não poderá ser baixado.", MsgBoxStyle.Critical)
                Exit Function
            End If
        End If
        ' separaLetra appends to these module fields, so they must be emptied first or earlier
        ' codes would leak into this one.
        letra = ""
        numeros = ""
        cod = separaLetra(cod)
        ' With eight or more digits the value from separaLetra is returned unpadded, still digits
        ' first and letters last.
        If Len(numeros) < 8 Then
            If Len(numeros) = 1 Then
                cod = "0000000" & Mid(numeros, 1, 1) & letra
            ElseIf Len(numeros) = 2 Then
                cod = "000000" & Mid(numeros, 1, 2) & letra
            ElseIf Len(numeros) = 3 Then
                cod = "00000" & Mid(numeros, 1, 3) & letra
            ElseIf Len(numeros) = 4 Then
                cod = "0000" & Mid(numeros, 1, 4) & letra
            ElseIf Len(numeros) = 5 Then
                cod = "000" & Mid(numeros, 1, 5) & letra
            ElseIf Len(numeros) = 6 Then
                cod = "00" & Mid(numeros, 1, 6) & letra
            ElseIf Len(numeros) = 7 Then
                cod = "0" & Mid(numeros, 1, 7) & letra
            End If
        End If
        Return cod
    End Function
    Public letra As String = ""
    Public numeros As String = ""
    ''' <summary>
    ''' Any character that is not a letter, including punctuation, goes into numeros. The result
    ''' puts those characters first and letters after, e.g. "A1-2" gives "1-2A".
    ''' </summary>
    Public Function separaLetra(ByVal cod As String) As String
        Dim i As Integer
        For i = 0 To cod.Length - 1
            If Char.IsLetter(cod(i)) Then
                letra += cod(i)
            Else
                numeros += cod(i)
            End If
        Next
        separaLetra = numeros & letra
        Return separaLetra
    End Function
    ''' <summary>
    ''' Gives a grid a read-only, full-row-selection look with alternating Bisque and Beige rows and
    ''' green/yellow selection.
    ''' </summary>
    Sub colorirGrid(ByRef datagrid As DataGridView)
        datagrid.CellBorderStyle = DataGridViewCellBorderStyle.None
        datagrid.BackgroundColor = Color.LightGray
        datagrid.DefaultCellStyle.SelectionBackColor = Color.Green
        datagrid.DefaultCellStyle.SelectionForeColor = Color.Yellow
        datagrid.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        datagrid.ForeColor = Color.Black
        datagrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        datagrid.AllowUserToResizeColumns = False
        datagrid.RowsDefaultCellStyle.BackColor = Color.Bisque
        datagrid.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        datagrid.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Expects a ten-character value with two-character fields at positions 1 and 4 and the year at
    ''' 7. It returns year/field/field, swapping the two short fields only for "101". The "103" case
    ''' and the fallback build the same string.
    ''' </summary>
    Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSql
            Case "103"  '--- brasil ----
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101" '--- usa ----
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else '--- alemanha ----
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
        End Select


    End Function
    ''' <summary>
    ''' Each character code is XORed with twice its 1-based position, e.g. "A" (65) at position 1
    ''' becomes 65 Xor 2 = 67, "C". Leading and trailing spaces are trimmed first.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim X As Integer
        Dim iValor As String
        Dim strAux As String
        strSenha = Trim(strSenha)
        For X = 1 To Len(strSenha)
            iValor = Asc(Mid(strSenha, X, 1))
            iValor = Chr(Trim(Str(CLng(Val(iValor)) Xor (X * 2))))
            strAux = strAux & iValor
        Next
        CripSenha = strAux
        Return CripSenha
    End Function

End Module
