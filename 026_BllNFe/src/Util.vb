' Shared helpers read settings, reshape text and numbers, and build an access key ending in a
' check digit. LeIniVal points at estoque.ini in the application's base folder and hands it to
' Fu_le_Meuini, which reads through the Windows GetPrivateProfileString API into a space-filled
' buffer. CalculaChaveAcesso joins zero-padded fields, takes only the digits of the cnpj through
' RetornaNúmero, and appends the digit from GerarDigitoModulo11. No fields are kept, so calls need
' no particular order.
Imports System.Runtime.InteropServices

Public Class Util

    Public Shared Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    ' Le arquivo INI
    Public Shared Function LeIniVal(ByVal section As String, ByVal key As String)
        ' Apontar o arquivo de configuracoes para o diretorio de trabalho
        Dim CaminhoIni As String
        ' The path is rebuilt from the base folder on each call, so the file has to sit beside the
        ' application.
        CaminhoIni = AppDomain.CurrentDomain.BaseDirectory & "\estoque.ini"
        ' A 100-character buffer caps the value: the API copies at most 99 characters plus a
        ' terminating null, so longer values come back cut short.
        LeIniVal = Fu_le_Meuini(CaminhoIni, section, key, 100)
    End Function

    ' Classe GetPrivateProfileString
    Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
       Alias "GetPrivateProfileString" _
       (ByVal lpAppName As String, _
       ByVal lpKeyName As String, _
       ByVal lpDefault As String, _
       ByVal lpReturnedString As String, _
       ByVal nSize As Integer, _
       ByVal lpFileName As String) As Integer

    ' Classe WritePrivateProfileString
    Declare Auto Function WritePrivateProfileString Lib "Kernel32" _
       Alias "WritePrivateProfileString" _
       (ByVal lpAppName As String, _
       ByVal lpKeyName As String, _
       ByVal lpString As String, _
       ByVal lpFileName As String) As Integer

    ' Funcao de abertura do arquivo de configuracoes
    Public Shared Function Fu_le_Meuini(ArquivoIni As String, _
        VL_Sec As String, _
        VL_Key As String, _
        VL_Size As Integer) As String
        On Error GoTo trata_erro
        Dim retorno As String
        Dim String_Padrao As String, strRetorno As String
        Dim tamanho As Integer, tamanho_retornado As Integer
        String_Padrao = ""
        ' The API writes into the passed string, so it must already hold VL_Size characters of
        ' room before the call.
        strRetorno = Space(VL_Size)
        tamanho = Len(strRetorno)
        tamanho_retornado = GetPrivateProfileString(VL_Sec, _
                                                    VL_Key, _
                                                    String_Padrao, _
                                                    strRetorno, _
                                                    tamanho, _
                                                    ArquivoIni)

        ' The API returns the count of characters copied without the null, so Left keeps just the
        ' value; a missing key yields the empty default and a count of 0, giving an empty string.
        retorno = Left(strRetorno, tamanho_retornado)
        Fu_le_Meuini = retorno
        Exit Function

' On a run-time error, retorno takes the empty default and Resume Next continues with the
' statement after the one that failed.
trata_erro:
        retorno = String_Padrao
        Resume Next

    End Function

    Public Shared Function FormataNumero(ByVal campo As Decimal)
        ' FormatNumber follows the current culture; where it groups with periods and uses a comma
        ' for decimals, 1234.5 becomes 1.234,50, then 1234,50, then 1234.50.
        FormataNumero = FormatNumber(campo, 2).Replace(".", "").Replace(",", ".")
    End Function

    Public Shared Function FormataNumero(ByVal campo As Decimal, ByVal zeroEsquerda As Integer) As String
        ' PadLeft pads to a total width, so 5 with a width of 8 goes from 5.00 to 00005.00; a
        ' width at or below the text length leaves it unchanged.
        FormataNumero = FormatNumber(campo, 2).Replace(".", "").Replace(",", ".").PadLeft(zeroEsquerda, "0"c)
    End Function

    Public Shared Function SubstituiAcentos(ByVal strEntrada As String) As String
        ' Each accented letter becomes its plain letter, in lower and upper case; the ordinal sign
        ' and the apostrophe become spaces.
        Dim Acentos As String = "áéíóúàèìòùãõâêîôûäëïöüçº'"
        ' Both strings hold 25 characters that pair by position, so editing one without the other
        ' shifts every later mapping.
        Dim SemAcentos As String = "aeiouaeiouaoaeiouaeiouc  "
        For i As Integer = 1 To Len(Acentos)
            strEntrada = Replace(strEntrada, Mid(Acentos, i, 1), Mid(SemAcentos, i, 1))
            strEntrada = Replace(strEntrada, UCase(Mid(Acentos, i, 1)), UCase(Mid(SemAcentos, i, 1)))
        Next
        SubstituiAcentos = strEntrada
    End Function

    Public Shared Function RetornaNúmero(ByVal Campo As String) As String
        Dim I As Int32
        For I = 1 To Len(Campo)
            ' Each character is tested on its own, so AB12C3 gives 123; with no digits the result
            ' is never assigned and Nothing is returned.
            If IsNumeric(Mid(Campo, I, 1)) Then RetornaNúmero = RetornaNúmero & Mid(Campo, I, 1)
        Next I
    End Function

    Public Shared Function CalculaChaveAcesso(ByVal codUf As Integer, _
                                              ByVal dtEmissao As DateTime, _
                                              ByVal cnpj As String, _
                                              ByVal modelo As Integer, _
                                              ByVal serie As Integer, _
                                              ByVal numeroNF As Integer, _
                                              ByVal TipoEmissao As Integer, _
                                              ByVal codigoNumerico As String) As String
        ' With dd/MM/yy, 15 March 2024 formats as 15/03/24, so position 7 holds the year 24 and
        ' position 4 the month 03, giving 2403.
        Dim cDtEmissao As String = Format(dtEmissao, "dd/MM/yy")

        'Monta chave de acesso a partir dos dados fornecidos
        CalculaChaveAcesso = codUf.ToString()
        CalculaChaveAcesso += Mid(cDtEmissao, 7, 2)
        CalculaChaveAcesso += Mid(cDtEmissao, 4, 2)
        CalculaChaveAcesso += Util.RetornaNúmero(cnpj)
        CalculaChaveAcesso += modelo.ToString("D2")
        CalculaChaveAcesso += serie.ToString("D3")
        CalculaChaveAcesso += numeroNF.ToString("D9")
        CalculaChaveAcesso += TipoEmissao.ToString("D1")
        CalculaChaveAcesso += codigoNumerico
        CalculaChaveAcesso &= Util.GerarDigitoModulo11(CalculaChaveAcesso)
    End Function

    Public Shared Function CalculaModulo11(ByRef numero As String)
        Dim Total As Integer
        Dim resto As Integer
        Dim total11 As Integer
        Dim resto11 As Integer
        Dim base As Integer = 9
        Dim code As Integer = 0
        Dim multiplicador As Integer = 2
        Dim numeros() As Integer = New Integer(Len(numero)) {}
        Dim parciais() As Integer = New Integer(Len(numero)) {}

        ' Weights start at 2 on the rightmost digit; after 9 the multiplier drops to 1 and is
        ' raised again, so it cycles 2 to 9, and index 0 of both arrays stays unused. A non-digit
        ' character makes CInt throw.
        For I As Integer = Len(numero) To 1 Step -1
            numeros(I) = CInt(numero.Substring(I - 1, 1))
            parciais(I) = numeros(I) * multiplicador
            Total += parciais(I)
            If multiplicador = base Then multiplicador = 1
            multiplicador += 1
        Next

        If (code = 0) Then
            ' Multiplying by 10 before Mod 11 gives the digit directly: for 12, 2x2 + 1x3 = 7 and
            ' 70 Mod 11 = 4; a remainder of 10 becomes 0.
            Total *= 10
            resto = (Total Mod 11)
            If resto = 10 Then
                resto = 0
            End If

            CalculaModulo11 = resto
        ElseIf (code = 1) Then
            resto11 = Total Mod 11
            CalculaModulo11 = resto11
        End If
    End Function

    Public Shared Function GerarDigitoModulo11(ByRef strText As String) As Integer
        Dim s As Integer
        Dim i As Integer
        Dim iValues() As Integer = New Integer(15) {2, 3, 4, 5, 6, 7, 8, 9, 2, 3, 4, 5, 6, 7, 8, 9}
        Dim iSum As Integer = 0
        Dim iIndex As Integer = 0
        ' Walks right to left over zero-based indexes; iIndex runs 0 to 9 and then wraps to 2, and
        ' because iValues(8) and iValues(9) are 2 and 3, the weights repeat 2 to 9 without a
        ' break.
        For i = Len(strText) - 1 To 0 Step -1
            ' Val turns a letter or space into 0, so non-digit characters add nothing instead of
            ' failing.
            iSum += Val(strText(i).ToString()) * iValues(iIndex)
            If iIndex = 9 Then
                iIndex = 2
            Else
                iIndex = iIndex + 1
            End If
        Next
        ' Same rule as CalculaModulo11: for 12 the sum is 7 and 70 Mod 11 gives 4; an empty string
        ' sums to 0 and gives 0.
        s = (iSum * 10) Mod 11
        GerarDigitoModulo11 = s
        If GerarDigitoModulo11 >= 10 Then
            GerarDigitoModulo11 = 0
        End If
    End Function
    ''' <summary>
    ''' ANSI Windows API entries that write a directory path into the supplied buffer and return its
    ''' length.
    ''' </summary>
    Declare Function GetSystemDirectory Lib "kernel32" _
   Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Declare Function GetWindowsDirectory Lib "kernel32" _
        Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, _
        ByVal nSize As Integer) As Integer

End Class
