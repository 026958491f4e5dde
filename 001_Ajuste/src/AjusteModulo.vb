' Shared module of global state and helpers that any form can read and write: SQL-server and
' Access settings, OleDb connection, command and reader objects, and the current company and user.
' Settings come from an INI file beside the executable, read through the Win32 profile API in
' Fu_le_Meuini. The keypress filters return the key code to keep or 0 otherwise. CripSenha
' scrambles a password with XOR, and a PDF report with one page is created when the module first
' loads.
Imports System.Data.OleDb
Imports System.Globalization.CultureInfo
Imports System.Drawing.Printing

Module AjusteModulo
#Region "Ambiente DO SQL"
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String


#End Region

#Region "AMBIENTE MDB e dbf"
    Public PathSistema As String
    Public Pathempresa As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String
    Public Conexao As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public cmd As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public Tela As String
    Public ws_erro As String
    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    ''' <summary>
    ''' Built once at module initialization from the executable's base directory; Fu_le_Meuini reads
    ''' every setting from this file.
    ''' </summary>
    Public ArquivoIni As String = App_Path() + "estoque.ini"
#End Region

#Region "VARIAVEIS GLOBAIS ACESSO AO BD VIA OLEDB"

    '***********************************************************************
    Public ConnectionString = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;")
    '***********************************************************************
    Public ConnectionStringEmpresa As String = ("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PathSistema & "empresa" & ".mdb;User Id=admin;Password=;")

    '***********************************************************************

#End Region

    Public CodEmpresa As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CodigoDoUsuario As String
    Public CodigoDoUsuario1 As String


    ''' <summary>
    ''' Auto lets the runtime pick the ANSI or Unicode entry point; the returned Int32 is the count
    ''' of characters copied into lpReturnedString, not counting the terminating null.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
           ByVal lpKeyName As String, ByVal lpDefault As String, _
           ByVal lpReturnedString As String, ByVal nSize As Int32, _
           ByVal lpFileName As String) As Int32

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal lpAppName As String, _
           ByVal lpKeyName As String, ByVal lpString As String, _
           ByVal lpFileName As String) As Int32

    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Public AtualizaPedido As String
    '****************************************
    Public BancoDeDados As String
    '****************************************
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        ' Any runtime error, including one from the API call, jumps to L0, which returns the same
        ' default passed to the API instead of raising.
        On Error GoTo L0
        Dim Vretorno As String
        Dim linha As String
        Dim valor As String
        Dim LastRet As Integer
        Dim TamanhoLinha As Integer
        Dim Ss_Nome_Ini As String
        Vretorno = ""
        ' The buffer is VL_Size spaces that the API overwrites in place, so a value longer than
        ' VL_Size - 1 characters comes back cut off.
        linha = Space$(VL_Size)
        TamanhoLinha = Len(linha)
        Ss_Nome_Ini = ArquivoIni
        LastRet = GetPrivateProfileString(VL_Sec, VL_Key, Vretorno, linha, TamanhoLinha, Ss_Nome_Ini)
        ' Keeps only the characters the API reported, dropping the padding; with VL_Size 50 and a
        ' stored value "C:\Dados", LastRet is 8 and the result has 8 characters.
        valor = Left(linha, LastRet)
        Fu_le_Meuini = valor
        Exit Function
L0:
        Fu_le_Meuini = Vretorno
        Resume Next
    End Function

    Public ComparaRegiao As String
    Public WS_Opção As String
    Public ws_codlinha As String
    Public ws_CodigoCombo As String
    Public ws_codsetor As String
    Public ws_codmarca As String
    Public mydrcombo As OleDbDataReader


    Public CódigoDoProduto As String
    Public CodProdutoGlobal As String
    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory
    End Function

    Public Function Sonada(ByVal tecla As Short) As Short
        ' Whatever this test decides, the Select Case below overrides it, so Back, Enter and Space
        ' are always returned unchanged.
        If InStr("", Chr(tecla)) = 0 Then
            Sonada = 0
        Else
            Sonada = tecla
        End If
        Select Case tecla
            Case Keys.Back
                Sonada = tecla
            Case Keys.Enter
                Sonada = tecla
            Case Keys.Space
                Sonada = tecla
        End Select

    End Function

    Public Function SoNumeros(ByVal tecla As Short) As Short
        ' Accepts digits and the comma decimal separator: key '7' (55) comes back as 55, while 'a'
        ' (97) gives 0.
        If InStr("1234567890,", Chr(tecla)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = tecla
        End If
        ' Runs after the character test, so Backspace, Enter and Space pass even though they are
        ' not in the accepted list.
        Select Case tecla
            Case Keys.Back
                SoNumeros = tecla
            Case Keys.Enter
                SoNumeros = tecla
            Case Keys.Space
                SoNumeros = tecla
        End Select

    End Function
    '----------------------------------------
    Public empresa As String
    '----------------------------------------

    Public Anterior As Double

    Public Código As String
    Public Descrição As String

    Public Quantidade As Double

    Public Data As String
    Public Obs As String

    '*******************************************************************
    Public Cliente1 As String

    Public TotalEmAberto As Double

    Public TotalQte As Integer
    Public DInicial As Date
    Public DFinal As Date
    Public CódigoDaEmpresa As String
    Public linha As Integer = 41
    Public ContadorProd As Integer = 1

    'Variáveis globais Criptografia 
    Private negValue As Double = -1234

    ''' <summary>
    ''' Each character code is XORed with twice its 1-based position, so "AB" becomes Chr(65 Xor 2)
    ''' &amp; Chr(66 Xor 4) = "CF"; running the output through again restores the input unless the
    ''' opening Trim strips spaces from it.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim iC As Integer, nLenN As Integer, strTemp As String, strNewVal As String
        Dim strOut As String

        strSenha = Trim(strSenha)
        nLenN = Len(strSenha)
        For iC = 1 To nLenN
            strTemp = Asc(Mid(strSenha, iC, 1))
            ' Str gives the number as text with a leading space, Trim removes it, and Chr turns
            ' that text back into a character.
            strTemp = Chr(Trim(Str((Val(strTemp) Xor iC * 2))))
            strOut = strOut + strTemp
        Next
        CripSenha = strOut
        CripSenha = strOut
    End Function
    ''' <summary>
    ''' Field initializers run in declaration order, so the report exists before PDFPage, which is
    ''' attached to it, is created.
    ''' </summary>
    Public relatorioPDF As New Root.Reports.Report(New Root.Reports.PdfFormatter)
    Public PDFPage As New Root.Reports.Page(relatorioPDF)
End Module
