' Holds the process-wide state and helpers that the rest of the program shares: report drawing
' objects, company and user settings, connection strings, and a string error flag.
' getStrConnection finds the working database by reading the Empresa.mdb file in the application
' folder. Fu_le_Meuini and EscreveIni read and write keys in estoque.ini, which is where XMLEvento
' gets its folder path. The two text helpers clean numbers typed with Brazilian formatting before
' they are used as plain numbers.
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.Common
Imports GerarPdfNFe.Model

Module GeraPDFModulo
    ''' <summary>
    ''' Win32 INI-file API; the caller supplies the buffer that receives the value, and the function
    ''' returns the number of characters written into it.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Public LinhaLateral, LinhaHorizontal, AumentaLinhaValores As Double
    Public report As Root.Reports.Report
    Public TipoFonte As Root.Reports.FontDef
    Public page As Root.Reports.Page
    Public CodBarra, Logo As Root.Reports.RepImageMM
    Public LinhaPreta, LinhaAzulEscuro As Root.Reports.PenPropMM
    Public FonteMenor, FonteMédiaPequena, FonteMédia, FonteGrande, FonteGrandeNegrito As Root.Reports.FontProp
    ''' <summary>
    ''' These run once, when the module is first used, and read values saved with SaveSetting under
    ''' the "Garmevio" application; a value that was never saved comes back empty.
    ''' </summary>
    Public CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
    Public CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
    Public PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
    Public Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
    Public ArquivoIni As String = App_Path() & "\estoque.ini"
    Public Empresas As New Empresas
    Public Nfe As New Nfe
    Public Natureza As New Natureza
    Public yLinhaBaixoCaixa, yLinhaCimaCaixa, LinhaNumeros, LinhaValores As Double
    Public Tela As String
    Public TotaldeItens, TotaldePaginas As Int32
    Public LinhaFatura As String
    Public ContadorDadosAdicionais As Int32
    Public ConnectionStringEmpresa, ConnectionString, ConnectionStringReceber01, ConnectionStringMovto01, ConnectionStringNFE As String
    Public Conexao As OleDbConnection
    Public cmd As OleDbCommand
    Public MySql As String
    Public MyDR As OleDbDataReader
    ''' <summary>
    ''' ws_erro is shared across classes as a success or failure flag: code sets it to 1 on failure
    ''' and checks it before going on.
    ''' </summary>
    Public ws_Retorno As String
    Public ws_erro As String
    Public ConexaoEmpresa As OleDbConnection
    Public cmd2 As OleDbCommand
    Public MySql2 As String
    Public MyDR2 As OleDbDataReader
    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function


    ''' <summary>
    ''' Returns a Jet connection string built from the BancoDeDados column of the first Empresa row.
    ''' It returns Nothing if the table is empty, the column is null, or opening or reading fails;
    ''' in those cases it shows a message box instead of throwing.
    ''' </summary>
    Public Function getStrConnection() As String
        Dim strConnection As String = Nothing

        Dim sqlEmpresa As String = "Select BancoDeDados From Empresa"
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb" & ";User Id=admin;Password=;"
        Dim conEmpresa As New OleDbConnection(ConnectionStringEmpresa)
        Dim cmdEmpresa As New OleDbCommand(sqlEmpresa, conEmpresa)
        Dim reader As OleDbDataReader = Nothing
        Try
            conEmpresa.Open()
            reader = cmdEmpresa.ExecuteReader(CommandBehavior.CloseConnection)

            If reader.Read() Then
                If Not IsDBNull(reader("BancoDeDados")) Then
                    Dim ConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & reader("BancoDeDados") & ";User Id=admin;Password=;"
                    strConnection = ConnectionString
                Else
                    MsgBox("Não Foi Possível Localizar a Connection String, Verificar o arquivo Empresa.mdb")
                End If
            End If
        Catch ex As Exception
            MsgBox("(Get Emp Connection) | Erro" & ex.Message, 64, "Garmevio !")
        Finally
            ' The reader was opened with CloseConnection, so closing it also closes conEmpresa;
            ' the connection is closed directly only when no reader was created.
            If reader IsNot Nothing Then
                reader.Close()
            Else
                conEmpresa.Close()
            End If
        End Try

        Return strConnection
    End Function
    ''' <summary>
    ''' Reads VL_Sec/VL_Key from estoque.ini into a buffer of VL_Size spaces and keeps only the
    ''' number of characters the API reports. A longer value is cut to fit the buffer.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Erro
        Dim retorno As Integer, VL_Temp2 As String, VL_Temp1 As String = "", VL_Tamanho As Integer, VL_Arqv As String
        VL_Temp2 = Space(VL_Size)
        VL_Tamanho = Len(VL_Temp2)
        VL_Arqv = ArquivoIni
        retorno = GetPrivateProfileString(VL_Sec, VL_Key, VL_Temp1, VL_Temp2, VL_Tamanho, VL_Arqv)
        Fu_le_Meuini = Left(VL_Temp2, retorno)
        Exit Function
' On any error the default value given to the API is returned.
Erro:   Fu_le_Meuini = VL_Temp1
        Resume Next
    End Function

    ''' <summary>
    ''' Writes to the same estoque.ini that Fu_le_Meuini reads. The API's nonzero-on-success result
    ''' is returned converted to String.
    ''' </summary>
    Public Function EscreveIni(ByVal seo As String, ByVal chave As String, ByVal Valor As String) As String
        Dim ret As Int32
        Dim stAux As String = App_Path() & "\estoque.ini"

        ret = WritePrivateProfileString(seo, chave, Valor, stAux)
        Return ret

    End Function

    ''' <summary>
    ''' Turns Brazilian decimal text into dot-decimal text by dropping thousands dots and turning
    ''' commas into dots, e.g. "1.234,56" gives "1234.56".
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)
        Dim pontovirgula As String = ""
        Dim i As Integer

        ' For exactly "0,00" it exits before any value is assigned, so the result is Nothing, not
        ' a string.
        If texto = "0,00" Then
            Exit Function
        End If

        TrocaPontoVirgula = ""

        For i = 1 To Len(texto)
            If Mid(texto, i, 1) = "," Then
                pontovirgula = pontovirgula & "."
            Else
                If Mid(texto, i, 1) = "." Then
                Else
                    pontovirgula = pontovirgula & Mid(texto, i, 1)
                End If
            End If
        Next
        TrocaPontoVirgula = pontovirgula
    End Function

    ''' <summary>
    ''' Keeps only the characters that IsNumeric accepts one at a time, e.g. "AB12C3" gives "123".
    ''' If nothing matches, novo is never assigned and the result is Nothing.
    ''' </summary>
    Function RetornaNúmero(ByVal Campo As String)
        Dim novo As String
        Dim i As Integer
        For i = 1 To Len(Campo)
            If IsNumeric(Mid(Campo, i, 1)) Then
                novo = novo & Mid(Campo, i, 1)
            End If
        Next
        RetornaNúmero = novo
    End Function
End Module
