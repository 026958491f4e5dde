' Shared helpers and process-wide globals. Settings are read from and written to estoque.ini in
' the application's base folder through the Win32 profile-string API. The string helpers reorder a
' date text, XOR-transform a password, strip accents and keep only digits. Every public field is a
' global, so all callers share one connection, command, reader and set of freight working values.
' TipoDataSql must be set before ConverteDataSQL is called to get a layout other than the default.
Imports System.Data.OleDb
Module Modulo
    ''' <summary>
    ''' Auto uses the platform's native character set and lets the API fill the pre-sized
    ''' lpReturnedString. The return value is the count of characters copied, not counting the
    ''' terminating null.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' For a 10-character text ab/cd/efgh, code "103" and any unlisted code return efgh/ab/cd,
    ''' while "101" returns efgh/cd/ab. With no As clause the result is an Object.
    ''' </summary>
    Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSql
            Case "103"
                ConverteDataSQL = Mid(data, 7, 4) + "/" + Mid(data, 1, 2) + "/" + Mid(data, 4, 2)
            Case "101"
                ConverteDataSQL = Mid(data, 7, 4) + "/" + Mid(data, 4, 2) + "/" + Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) + "/" + Mid(data, 1, 2) + "/" + Mid(data, 4, 2)
        End Select
    End Function


    ''' <summary>
    ''' XORs the code of each trimmed character with twice its 1-based position, so A becomes C at
    ''' position 1 (65 Xor 2 = 67) and E at position 2 (65 Xor 4 = 69). An empty input returns
    ''' Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim strAux As String
        Dim in1 As Integer, str1 As String, str2 As String
        strSenha = Trim(strSenha)
        For in1 = 1 To Len(strSenha)
            str1 = Asc(Mid(strSenha, in1, 1))
            str1 = Chr(CInt(Trim(Str(CLng(Val(str1)) Xor (in1 * 2)))))
            strAux = strAux & str1
        Next
        str2 = strAux
        CripSenha = str2
    End Function
    ''' <summary>
    ''' Each of 24 characters is replaced in both lower and upper case, so Ação becomes Acao and º
    ''' becomes a space.
    ''' </summary>
    Function SubstituiAcentos(ByVal strEntrada As String) As String
        Dim In2 As Integer
        Dim Subst(2, 24) As Object

        Subst(1, 1) = "á"
        Subst(2, 1) = "a"
        Subst(1, 2) = "é"
        Subst(2, 2) = "e"
        Subst(1, 3) = "í"
        Subst(2, 3) = "i"
        Subst(1, 4) = "ó"
        Subst(2, 4) = "o"
        Subst(1, 5) = "ú"
        Subst(2, 5) = "u"
        Subst(1, 6) = "à"
        Subst(2, 6) = "a"
        Subst(1, 7) = "è"
        Subst(2, 7) = "e"
        Subst(1, 8) = "ì"
        Subst(2, 8) = "i"
        Subst(1, 9) = "ò"
        Subst(2, 9) = "o"
        Subst(1, 10) = "ù"
        Subst(2, 10) = "u"
        Subst(1, 11) = "ã"
        Subst(2, 11) = "a"
        Subst(1, 12) = "õ"
        Subst(2, 12) = "o"
        Subst(1, 13) = "â"
        Subst(2, 13) = "a"
        Subst(1, 14) = "ê"
        Subst(2, 14) = "e"
        Subst(1, 15) = "î"
        Subst(2, 15) = "i"
        Subst(1, 16) = "ô"
        Subst(2, 16) = "o"
        Subst(1, 17) = "û"
        Subst(2, 17) = "u"
        Subst(1, 18) = "ä"
        Subst(2, 18) = "a"
        Subst(1, 19) = "ë"
        Subst(2, 19) = "e"
        Subst(1, 20) = "ï"
        Subst(2, 20) = "i"
        Subst(1, 21) = "ö"
        Subst(2, 21) = "o"
        Subst(1, 22) = "ü"
        Subst(2, 22) = "u"
        Subst(1, 23) = "ç"
        Subst(2, 23) = "c"
        Subst(1, 24) = "º"
        Subst(2, 24) = " "

        For In2 = 1 To UBound(Subst, 2)
            strEntrada = Replace(strEntrada, Subst(1, In2), Subst(2, In2))
            strEntrada = Replace(strEntrada, UCase(Subst(1, In2)), UCase(Subst(2, In2)))
        Next
        SubstituiAcentos = strEntrada
    End Function
    Public connectionString As String
    Public ConnectionStringTransporte As String
    ''' <summary>
    ''' Set once, when the module is first used; it holds only a file path to empresa.mdb under the
    ''' base folder.
    ''' </summary>
    Public connectionStringEmpresa As String = App_Path() + "\empresa.mdb"
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoTransporte As OleDbConnection
    Public cmd As OleDbCommand
    Public mydr As OleDbDataReader
    Public MydrTransporte As OleDbDataReader
    Public ArquivoIni As String
    Public CódigoDaEmpresa As String
    Public CodigoDoUsuario As String
    Public PathSistema As String
    Public Pathempresa As String
    Public mysql As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public TipoBcoDados As String
    ''' <summary>
    ''' In a VB.NET list the trailing As type applies to every name, so all three are Double, and
    ''' each name on the next lines is Decimal.
    ''' </summary>
    Public Cubagem, Fator1, Fator2 As Double
    Public FreteKilo, FreteIcms, FreteMargem, FreteValor, PesoCúbico As Decimal
    Public FreteParcial, TaxaSobreNfe, TxDespacho, TaxaGris, TaxaPedágio, TaxaTAS, TaxaTRT As Decimal
    Public TaxaICMS, ValorICms, ValorFaturar, ValorFaturarAdicional, ws_calculo, ws_pesoAdicional As Decimal
    Public ws_pesoAdicionalInteiro As Integer
    Public ValorDoFrete, MinimoTonelada, ValorDaEmbalagem As Decimal
    Public TipoDestino As String
    Public TipoDataSql As String
    Public ws_Prazo As String
    Public CodigoFormatoInt As Integer
    Public ComprimentoDecimal, AlturaDecimal, LarguraDecimal, DiametroDecimal, ValorDeclaradoDecimal As Decimal
    Public TipoEnvio, CepOrigem, cepDestino As String
    Public Peso As Decimal
    Public MaoPropria, AvisoRecebimento As String
    Public PesoTotal, CompSobreNfe, CompICMS As Decimal
    Public Região As String
    Public TipoEmbalagem As String
    Public TipoTransporte As String
    Public Volumes As Integer

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function
    ''' <summary>
    ''' Fills a buffer of VL_Size spaces and keeps the first VL_Ret characters, so reading a key
    ''' whose value is abc with size 50 returns abc. A missing key returns the empty default, and
    ''' longer values are cut to VL_Size - 1 characters.
    ''' </summary>
    Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo trata_erro

        Dim Retorno_Fu_le_Ini, vl_Arquivo_Ini As String
        Dim VL_Buffer, Valor_Default As String
        Dim VL_Size_Buffer As Integer
        Dim VL_Ret As Integer

        vl_Arquivo_Ini = App_Path() & "estoque.ini"

        VL_Buffer = Space(VL_Size)

        VL_Size_Buffer = Len(VL_Buffer)

        Valor_Default = ""

        VL_Ret = GetPrivateProfileString(VL_Sec, VL_Key, Valor_Default, VL_Buffer, VL_Size_Buffer, vl_Arquivo_Ini)

        Retorno_Fu_le_Ini = Left(VL_Buffer, VL_Ret)

        Fu_le_Meuini = Retorno_Fu_le_Ini

        Exit Function
' On error the result becomes Valor_Default, and Resume Next continues after the failing
' statement, so later lines can still overwrite that result.
trata_erro:
        Fu_le_Meuini = Valor_Default
        Resume Next


    End Function
    ''' <summary>
    ''' The Integer result is converted to a String on return, so a failure yields "0".
    ''' </summary>
    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String

        Dim VL_Arquivo_Ini As String
        Dim Resultado As Integer

        VL_Arquivo_Ini = App_Path() + "\estoque.ini"

        Resultado = WritePrivateProfileString(seção, chave, Valor, VL_Arquivo_Ini)

        EscreveIni = Resultado

    End Function
    ''' <summary>
    ''' Keeps only the characters IsNumeric accepts one at a time, so 1.2/3-4 becomes 1234 and an
    ''' empty input returns an empty String.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)
        Dim strAux As String
        Dim i As Integer
        Dim str1 As String
        Dim str2 As String
        texto = Trim(texto)
        strAux = ""

        For i = 1 To Len(texto)
            str1 = Mid(texto, i, 1)
            If IsNumeric(str1) Then
                strAux = strAux & str1
            End If
        Next

        str2 = strAux
        EliminaPontoseBarras = str2

    End Function
End Module
