' Holds the shared state of the incoming-invoice program and the helpers that set it up. That
' state covers connection strings and connections, shared commands and readers, and working
' totals. AbreBancoDados opens either a Jet database or a SQL Server catalogue from the loaded
' Empresas record, and later code reuses the module-wide Conexao. Verificar_ACBR finds or starts
' ACBrMonitor, reads its folder paths from ACBrMonitor.ini, and checks that it answers a command
' written to ent.txt by waiting for sai.txt. The INI readers depend on ArquivoIni, ArquivoIniACBR
' or PathLog being set before they are called. Small text helpers cover EAN-13 checks, password
' decoding, date reordering and quote removal.
Imports System.Data.OleDb
Imports NotaFiscalEntrada.BLL
Imports System.Security.Permissions
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Runtime.InteropServices


Module ModuloNotaFiscalEntrada

    Public oStatus As New BLL.Status
    Public StatusEmpresa As New Model.Status

    Public ConnectionString As String = ""
    Public ConnectionString2 As String = ""
    Public ConnectionStringMovto As String = ""
    Public ConnectionStringNfe As String = ""
    ''' <summary>
    ''' Built when the module is first used, from the program folder, so empresa.mdb is always
    ''' looked for next to the executable whatever company is opened later.
    ''' </summary>
    Public ConnectionstringEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;" & _
                                                            "User Id=admin;Password=;"


    Public ConnectionStringImposto As String = ""
    Public ConnectionStringCest As String = ""
    Public Oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa
    Public EmpresaCNPJ As String


    ''' <summary>
    ''' Shared by every caller: AbreBancoDados, AbrirConexoes and VerificarLançamento each replace
    ''' it with a new connection object, so a reference held elsewhere can point at an older one.
    ''' </summary>
    Public Conexao As OleDbConnection
    Public ConexaoSQL As OleDbConnection
    Public Conexao2 As OleDbConnection
    Public ConexaoIbge As OleDbConnection
    Public ConexaoEmpresa As OleDbConnection
    Public ConexaoNfe As OleDbConnection
    Public ConexaoImposto As OleDbConnection
    Public NSU As String
    Public NomeDaFilial As String
    Public Atualizadas As String
    Public NomeDaEmpresa As String
    Public NomeDoUsuário As String
    Public CódigoDaEmpresa As String
    Public CódigoDoUsuário As String
    Public AtualizaPedido As String
    Public BancoDeDados As String
    Public PastaSistema As String
    Public NomeDoBancoDados As String

    Public CodEmpresa As String
    Public PathSistema As String
    Public Pathempresa As String
    ''' <summary>
    ''' cmd and MyDR are reused by VerificarLançamento, so a caller still reading MyDR loses it when
    ''' that function runs.
    ''' </summary>
    Public cmd As OleDbCommand
    Public cmd2 As OleDbCommand
    Public cmd3 As OleDbCommand
    Public Sql As String
    Public MySql As String
    Public MyDR As OleDbDataReader
    Public MyDRStatus As OleDbDataReader
    Public MyDRNota As OleDbDataReader
    Public MyDRItens As OleDbDataReader
    Public MyDrPro As OleDbDataReader
    Public MyDrCombo As OleDbDataReader
    Public MydrSyneza As OleDbDataReader
    Public MyDrCondições As OleDbDataReader
    Public MydrDuplicatas As OleDbDataReader
    Public MyDRNfe As OleDbDataReader
    Public MyDrOriginal As OleDbDataReader

    Public CarragarCombo As Boolean
    Public SeqEvento As String
    Public ws_codigo As String
    Public ArquivoIni As String
    Public ws_codigocombo As String
    Public ws_opção As String
    Public ws_codLinha As String
    Public ws_codSetor As String
    Public ws_CodMarca As String
    Public ws_codMoeda As String
    Public ws_codLocal As String
    Public ws_codUnidade As String
    Public ws_codTipoProduto As String
    Public ws_CodSyneza As String
    Public ws_codComissionar As String
    Public ws_CodAtivo As String
    Public ws_filtro As String
    Public ws_CodPro As Double
    Public ws_linha As Integer
    Public ws_texto As String
    Public ws_erro As String
    Public OrdemCombo As String
    Public ws_tela As String
    Public ws_ItensAtualizados As Integer
    Public ws_Vazio As String
    Public ws_lançto As String
    Public ws_sittrib As String
    Public ws_cfop As String
    Public ws_Referência As String
    Public ws_EstoqueAtual As Double
    Public ws_CustoA As Double
    Public ws_CustoB As Double
    Public ws_CustoMédio As Double
    Public ws_Pis As Double
    Public ws_Cofins As Double
    Public ws_Frete As Double
    Public ws_TotalNota As Double
    Public ws_encargos As Double
    Public ws_interno As Boolean
    Public ws_versão As String
    Public ws_pacote As Decimal
    Public IndexItendaNota As Integer
    Public mensagem As String
    Public ws_LeuCodOriginal As Boolean
    Public AcbrAtivo As Boolean
    Public msgerros As String
    Public ws_margem As Double
    Public ws_margem2 As Double
    Public ws_margem3 As Double
    Public ws_avista As Double
    Public ws_tabela As Double
    Public ws_promoção As Double
    Public ws_ItemAtual As Double
    Public ComprasLançamento As Integer
    Public ComprasSaldo As Decimal
    Public Contador As Integer
    Public PermissãoParaAlterar As Boolean
    Public PermissãoParaExcluir As Boolean
    Public PermissãoParaConsultar As Boolean
    Public Tela As String
    Public Tabela As String
    Public BtSair As Boolean

    Public ws_Estoque As Double
    Public ws_VrVenda As Double
    Public ws_VrCusto As Double
    Public ws_TotalVenda As Double
    Public ws_TotalCusto As Double
    Public ws_icms As Decimal
    Public ws_ValIcms As Decimal
    Public ws_BaseIcms As Decimal
    Public ws_BaseIcmsST As Decimal
    Public ws_ItemBaseIcmsTotal As Decimal
    Public ws_ItemBaseIcmsSTTotal As Decimal
    Public ws_valorIcmsSTTotal As Decimal
    Public ws_valorIcmsTotal As Decimal
    Public ws_valorIPITotal As Decimal
    Public ws_BaseIPITotal As Decimal
    Public ws_ValIpi As Decimal
    Public ws_ValPis As Decimal
    Public ws_ValCofins As Decimal
    Public ws_AliqPis As Decimal
    Public ws_AliqCofins As Decimal
    Public ws_SitTributária As String
    Public ws_PercIcms As Decimal
    Public ws_PerIpi As Decimal
    Public ws_IcmsST As String
    Public ws_BIPI As Decimal
    Public ValIpi As Decimal
    Public ws_NCM As String
    Public ws_Un As String
    Public ws_Unitário As Decimal
    Public QtdeTotal As Decimal
    Public QteRegistros As Integer
    Public ws_TotalItem As Decimal
    Public QtdeRegistros As Integer
    Public LançamentoAual As Integer
    Public ws_desconto As Decimal
    Public ws_RateioDesconto As Decimal
    Public ChaveAcesso As String
    Public Chave As String
    Public ws_chave As String
    Public ws_função As String
    Public PathSaiNfe As String
    Public ws_ok As Boolean
    Public ws_nota As String
    Public Xmotivo As String
    Public recibo As String
    Public status As String
    Public protocolo As String
    Public autorizado As Boolean
    Public PróximoEvento As String
    Public CodigoEvento As String
    Public DescricaoEvento As String
    Public DataRegistro As String
    Public PathAcBrNfeMonitor As String
    Public ArquivoIniACBR As String
    Public PathEntNfe As String
    Public PathLog As String
    Public PathLogs As String
    Public PathPDF As String
    Public PathResposta As String
    Public PathEvento As String
    Public ACBRAmbiente As String
    Public Rejeição As Boolean
    Public PedidoCompra As String
    Public ItemCompra As String
    Public ws_pedidoCompra As String


    Public da As OleDbDataAdapter
    Public ds As DataSet
    Public dv As DataView
    Public Servidor As String
    Public NomeDoBanco As String
    Public UsuarioSql As String
    Public senhaSQL As String
    Public TipoDataSql As String
    Public TipoBcoDados As String


    ''' <summary>
    ''' Auto picks the ANSI or Unicode entry point; the ByVal string is a pre-sized buffer that the
    ''' API fills in place, which is why callers pass Space(n) and trim by the returned count.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" (ByVal _
      lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
      ByVal lpReturnedString As String, ByVal nSize As Int32, ByVal lpFileName _
      As String) As Int32

    Public Declare Auto Function WritePrivateProfileString Lib "Kernel32" (ByVal _
        lpAppName As String, ByVal lpKeyName As String, ByVal lpString As _
        String, ByVal lpFileName As String) As Int32
    ''' <summary>
    ''' These two use the explicit ANSI aliases, so the buffer is filled with single-byte text.
    ''' </summary>
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    'Pega o dir da aplicação'
    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Reads one key from the INI file named by ArquivoIni, which must be set first. VL_Size is the
    ''' largest value length plus terminator the buffer can hold; longer values come back cut short.
    ''' A missing key yields the empty default.
    ''' </summary>
    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Trata_Erro
        Dim VL_Resp, l As Integer
        Dim VL_Rec, s As String
        Dim VL_Str As String = ""
        VL_Rec = Space(VL_Size)
        l = Len(VL_Rec)
        s = ArquivoIni
        ' The API returns how many characters it copied, not counting the terminator, so Left
        ' keeps exactly the value and drops the trailing padding spaces.
        VL_Resp = GetPrivateProfileString(VL_Sec, VL_Key, VL_Str, VL_Rec, l, s)
        Fu_le_Meuini = Left(VL_Rec, VL_Resp)
        Exit Function
' On an error the result becomes the empty default and Resume Next continues after the failing
' statement, so the caller never sees an exception.
Trata_Erro:    'Retorna Sem Alteração
        Fu_le_Meuini = VL_Str
        Resume Next
    End Function

    ''' <summary>
    ''' Always writes to estoque.ini in the program folder, not to ArquivoIni. It returns the API's
    ''' nonzero/zero success code converted to text.
    ''' </summary>
    Function EscreveIni(ByVal seção As String, ByVal chave As String, ByVal Valor As String) As String
        Dim s As String
        s = App_Path() + "\estoque.ini"
        EscreveIni = WritePrivateProfileString(seção, chave, Valor, s)
    End Function

    ''' <summary>
    ''' Checks an EAN-13 code held as text: the first 12 digits are weighted 1,3,1,3… and the
    ''' computed check digit is compared with digit 13. The result is the text "True" or "False",
    ''' since the Boolean is converted to the String return type.
    ''' </summary>
    Function Ean13(ByVal NUM As String) As String
        Dim cnt As Integer
        Dim ResDiv As Integer
        Dim l12 As Integer
        ' Each Mid picks one character; a non-digit or a string shorter than 13 characters makes
        ' the conversion throw, as no handler is set here.
        cnt = CDbl(Mid(NUM, 1, 1)) * 1
        cnt = CDbl(Mid(NUM, 2, 1)) * 3 + cnt
        cnt = CDbl(Mid(NUM, 3, 1)) * 1 + cnt
        cnt = CDbl(Mid(NUM, 4, 1)) * 3 + cnt
        cnt = CDbl(Mid(NUM, 5, 1)) * 1 + cnt
        cnt = CDbl(Mid(NUM, 6, 1)) * 3 + cnt
        cnt = CDbl(Mid(NUM, 7, 1)) * 1 + cnt
        cnt = CDbl(Mid(NUM, 8, 1)) * 3 + cnt
        cnt = CDbl(Mid(NUM, 9, 1)) * 1 + cnt
        cnt = CDbl(Mid(NUM, 10, 1)) * 3 + cnt
        cnt = CDbl(Mid(NUM, 11, 1)) * 1 + cnt
        cnt = CDbl(Mid(NUM, 12, 1)) * 3 + cnt
        ' Counts down through multiples of ten from 300, well above the largest possible sum of
        ' 216, and stops at the first one within 10 of the sum. For a sum of 87 it stops at 90
        ' with 3. For a sum of 80, 90 gives exactly 10, which is turned into check digit 0.
        For l12 = 300 To 10 Step -10
            ResDiv = l12 - cnt
            If ResDiv = 10 Then
                ResDiv = 0
                Exit For
            End If
            If ResDiv < 10 Then
                Exit For
            End If
        Next l12
        ' Both sides go through Str, which adds a leading space for positive numbers, so they are
        ' compared in the same form.
        If Str(CInt(Mid(NUM, 13, 1))) <> Str(ResDiv) Then
            Ean13 = False
        Else
            Ean13 = True
        End If
    End Function


    ''' <summary>
    ''' Expects Empresas to be filled for the chosen company. The Empresa argument is not read;
    ''' everything comes from Empresas and the module fields.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)

        ' A TipoBcoDados starting with "SQL" selects SQL Server through SQLOLEDB; any other value
        ' falls through to the Jet branch below.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ' The stored password is passed through CripSenha before use, and the connection is
            ' only created, not opened, in this branch.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            'Entre nfe 01 
            If IO.File.Exists(PastaSistema & NomeDoBancoDados.Replace("emp", "nfe")) Then
                ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\nfe01.mdb" & ";" & _
                                                            "User Id=admin;Password=;"
                ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                If ConexaoNfe.State = ConnectionState.Closed Then
                    ConexaoNfe.Open()
                End If
            End If

            ' A missing imposto.mdb only warns, leaving ConnectionStringImposto as it was, while a
            ' missing cest.mdb also stops the routine before ConnectionStringCest is set.
            If Not IO.File.Exists(PastaSistema & "imposto.mdb") Then
                MsgBox("Arquivo imposto.mdb não encontrado.", MsgBoxStyle.Critical)
            Else
                ConnectionStringImposto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\imposto.mdb"
            End If

            If Not IO.File.Exists(PastaSistema & "cest.mdb") Then
                MsgBox("Arquivo cest.mdb não encontrado.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            ConnectionStringCest = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\cest.mdb"
            ' Returns here so the Jet setup below never runs for SQL Server.
            Exit Sub

        End If

        BancoDeDados = Empresas.BancoDeDados
        EmpresaCNPJ = Empresas.cgc
        ' Must run before any file checks below, because it sets PastaSistema, which ends with the
        ' backslash these checks append file names to.
        VerificarNomeDoBancoDados()


        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";" & _
                                               "User Id=admin;Password=;"

        ' Unlike the SQL branch, the Jet connection is opened right away and left open for later
        ' callers.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";" & _
                                                 "User Id=admin;Password=;"

        'Entre nfe 01 
        If IO.File.Exists(PastaSistema & "\nfe01.mdb") Then
            ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "nfe01.mdb" & ";" & _
                                              "User Id=admin;Password=;"

            If Conexao.State = ConnectionState.Closed Then ConexaoNfe.Open()
        Else
            MsgBox("Atenção, Arquivo Nfe01, Não Encontrado.", MsgBoxStyle.Critical)
        End If


        If Not IO.File.Exists(PastaSistema & "imposto.mdb") Then
            MsgBox("Arquivo imposto.mdb não encontrado.", MsgBoxStyle.Critical)
        Else
            ConnectionStringImposto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\imposto.mdb"
        End If

        ' Same rule as the SQL branch: without cest.mdb the routine exits and the CEST connection
        ' string stays unset.
        If Not IO.File.Exists(PastaSistema & "cest.mdb") Then
            MsgBox("Arquivo cest.mdb não encontrado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ConnectionStringCest = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\cest.mdb"

    End Sub

    ''' <summary>
    ''' Splits BancoDeDados into folder and file name by scanning back from the end to the last
    ''' backslash. For X:\pasta\emp01.mdb it gives NomeDoBancoDados "emp01.mdb" and PastaSistema
    ''' "X:\pasta\", with the trailing backslash kept.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim cnt As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""
        For cnt = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, cnt, 1) = "\" Then
                Exit For
            End If
            ' Characters are prepended, so the name is rebuilt in its original order while walking
            ' backwards.
            NomeDoBancoDados = Mid(BancoDeDados, cnt, 1) & NomeDoBancoDados
        Next

        ' With no backslash the loop ends with cnt at 0, so PastaSistema becomes empty and the
        ' whole string is taken as the name.
        PastaSistema = Mid(BancoDeDados, 1, cnt)

    End Sub

    ''' <summary>
    ''' Replaces every "." with "," and keeps all other characters, so "1.250.5" becomes "1,250,5".
    ''' The return type is left undeclared, so callers receive an Object holding a string.
    ''' </summary>
    Public Function TrocaPontoVirgula(ByVal texto As String)

        Dim Retorno As String = ""

        For cnt = 1 To Len(texto)
            If Mid(texto, cnt, 1) = "." Then
                Retorno = Retorno & ","
            Else
                Retorno = Retorno & Mid(texto, cnt, 1)
            End If

        Next

        Return Retorno

    End Function

    ''' <summary>
    ''' Builds a new Jet Conexao from BancoDeDados and opens both it and ConexaoNfe. ConexaoNfe must
    ''' already exist and be closed, since opening an already open OleDbConnection throws.
    ''' </summary>
    Public Sub AbrirConexoes()
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";" & _
                                               "User Id=admin;Password=;"

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "nfe01.mdb" & ";" & _
                                              "User Id=admin;Password=;"
        ConexaoNfe.Open()
        Conexao.Open()
    End Sub

    ''' <summary>
    ''' Only Conexao is closed and cleared; the other connections keep their state.
    ''' </summary>
    Public Sub FecharConexoes()
        If Conexao IsNot Nothing Then Conexao.Close()
        Conexao = Nothing
    End Sub

    ''' <summary>
    ''' The Sql parameter hides the module-wide Sql, and its text is copied into MySql. Conexao is
    ''' opened if needed and left open afterwards.
    ''' </summary>
    Public Sub EncheCombo(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As String, ByVal Sql As String, ByVal Combo As ComboBox)
        MySql = Sql
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Dim da As New OleDb.OleDbDataAdapter(MySql, Conexao)
        Dim ds As New DataSet
        da.Fill(ds, Tabela)
        ' Value and display members are set before DataSource, so the binding picks them up when
        ' the table is attached.
        Combo.ValueMember = Chave
        Combo.DisplayMember = Campo
        Combo.DataSource = ds.Tables(Tabela)
        ' Requests the row whose key column equals 0 as the starting selection.
        Combo.SelectedValue = 0

    End Sub

    ''' <summary>
    ''' Returns the text without backticks or single quotes, so "d'agua" becomes "dagua"; all other
    ''' characters keep their order.
    ''' </summary>
    Public Function semAspas(ByVal Valor As String)
        Dim W_Retorno, texto As String
        Dim cnt As Integer
        texto = Valor
        Valor = ""
        For cnt = 1 To Len(texto)
            If (Mid(texto, cnt, 1) = "`" Or Mid(texto, cnt, 1) = "'") Then
            Else
                Valor = Valor & Mid(texto, cnt, 1)
            End If
        Next
        W_Retorno = (Valor)
        Return W_Retorno
    End Function

    ''' <summary>
    ''' Trims the input, then keeps only characters that IsNumeric accepts on their own, such as
    ''' digits. "12.345/0001-90" becomes "12345000190".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim I As Integer
        Dim nText As String
        nText = Trim(texto)
        texto = ""
        For I = 1 To Len(nText)
            If IsNumeric(Mid(nText, I, 1)) Then
                texto = texto & Mid(nText, I, 1)
            End If
        Next I
        Return texto
    End Function

    ''' <summary>
    ''' Each character code is XORed with twice its 1-based position, and the input is trimmed
    ''' first. Position 1 uses 2, so "A" (65) becomes "C" (67). Because XOR with the same key undoes
    ''' itself, running a result through again restores the input.
    ''' </summary>
    Public Function CripSenha(ByVal strSenha As String) As String
        Dim intI As Integer
        Dim cTemp, cCripto As String
        strSenha = Trim(strSenha)
        For intI = 1 To Len(strSenha)
            cTemp = Asc(Mid(strSenha, intI, 1))
            cTemp = Chr(Trim(Str(Val(cTemp) Xor intI * 2)))
            cCripto = cCripto & cTemp
        Next
        CripSenha = cCripto
    End Function

    ''' <summary>
    ''' Rebuilds a text date from fixed positions (characters 1–2, 4–5 and 7–10) into year-first
    ''' order with slashes. With TipoDataSql "103", input AB/CD/EFGH gives EFGH/AB/CD. For any other
    ''' value it gives EFGH/CD/AB.
    ''' </summary>
    Public Function ConverteDataSQL(ByVal data As String)

        Select Case TipoDataSql
            Case "103"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select


    End Function

    ''' <summary>
    ''' Same reader as Fu_le_Meuini, but it parses SAI.TXT in the ACBrMonitor folder as an INI file,
    ''' so PathAcBrNfeMonitor must be set first.
    ''' </summary>
    Public Function Fu_le_MeuiniTxtACBR(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Trata_Erro
        Dim VL_Resp, l As Integer
        Dim VL_Rec, s As String
        Dim VL_Str As String = ""
        VL_Rec = Space(VL_Size)
        l = Len(VL_Rec)
        s = PathAcBrNfeMonitor & "\" & "SAI.TXT"
        VL_Resp = GetPrivateProfileString(VL_Sec, VL_Key, VL_Str, VL_Rec, l, s)
        Fu_le_MeuiniTxtACBR = Left(VL_Rec, VL_Resp)
        Exit Function
Trata_Erro:    'Retorna Sem Alteração
        Fu_le_MeuiniTxtACBR = VL_Str
        Resume Next
    End Function

    ''' <summary>
    ''' Must run before the ACBR INI readers, because it sets ArquivoIniACBR and the paths derived
    ''' from it. An empty PathAcBrNfeMonitor entry in the program's INI falls back to
    ''' C:\ACBrMonitor.
    ''' </summary>
    Public Sub Verificar_ACBR()

        PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200)
        If Trim(PathAcBrNfeMonitor) = "" Then PathAcBrNfeMonitor = "C:\ACBrMonitor"

        If Dir(PathAcBrNfeMonitor & "\" & "ACBrMonitor.exe", vbNormal) = "" Then
            MsgBox("Pasta " & PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [NotaFiscal] ", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' ws_erro is a string used as a flag here: it stays "1" unless at least one ACBrMonitor
        ' process is found.
        ws_erro = 1

        Dim p() As Process = Process.GetProcessesByName("ACBrMonitor")
        Dim lp As Process
        For Each lp In p
            ws_erro = 0
            AcbrAtivo = True
        Next

        If ws_erro = 1 Then

            If Dir(PathAcBrNfeMonitor & "\" & "ACBrMonitor.exe", vbNormal) <> "" Then
                ' Starts the monitor minimised when no process was found, without waiting for it
                ' to finish starting.
                Shell(PathAcBrNfeMonitor & "\" & "ACBrMonitor.exe", AppWinStyle.MinimizedFocus)
            Else
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & "" & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If

        End If

        If Dir(PathAcBrNfeMonitor & "\" & "ACBrMonitor.ini", vbNormal) = "" Then
            MsgBox("Atenção! Arquivo INI do ACBR, Não Encontrado, Verificar PathAcBrNfeMonitor no Estoque.ini[NotFiscal]", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ArquivoIniACBR = PathAcBrNfeMonitor & "\ACBrMonitor.ini"
        PathSaiNfe = PathAcBrNfeMonitor & "\sai.txt"
        PathEntNfe = PathAcBrNfeMonitor & "\ent.txt"
        ' These paths are read from ACBrMonitor.ini itself, so they follow the monitor's own
        ' configuration; only the log file name is placed inside the monitor folder.
        PathLog = PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "Arquivo_Log", 200)
        PathLogs = Fu_le_MeuiniACBR("Geral", "PathSalvar", 200)
        PathPDF = Fu_le_MeuiniACBR("DANFE", "PathPDF", 200)
        PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
        PathEvento = Fu_le_MeuiniACBR("Arquivos", "PathEvento", 200)
        ACBRAmbiente = Fu_le_MeuiniACBR("WebService", "Ambiente", 3)


        ' When the program's Homologacao flag is "S", any ACBR Ambiente other than "1" raises a
        ' critical message, worded by whether the value is "0". Execution then continues either
        ' way.
        If Fu_le_Meuini("NotaFiscal", "Homologacao", 3).Trim.ToUpper = "S" Then

            If Not ACBRAmbiente = "1" Then
                If ACBRAmbiente = "0" Then
                    MsgBox("Atenção! Ambiente ACBR(Produção) diferente do Sistema.", MsgBoxStyle.Critical)
                Else
                    MsgBox("Atenção! Ambiente ACBR(Homologação) diferente do Sistema.", MsgBoxStyle.Critical)
                End If

            End If

        End If

        ' The command handshake runs only when AcbrAtivo is still False. That happens when no
        ' process was found, and the flag may also keep a value from an earlier call.
        If Not AcbrAtivo Then
            Contador = 0
            ws_função = "Ativo"
            ' sai.txt is handed to LimparLog and the "NFE.ativo" command is sent with the ent.txt
            ' path, and the loop then waits until sai.txt exists.
            LimparLog.logEvento(PathSaiNfe)
            MeuLog.log("NFE.ativo", PathEntNfe)

            ' Polls once a second. Contador passes 100 on the 101st pass, so the wait lasts about
            ' 101 seconds before giving up.
            Do Until Dir(PathSaiNfe, vbNormal) <> ""
                System.Threading.Thread.Sleep(1000)
                Contador = Contador + 1

                If Contador > 100 Then
                    MsgBox("- Monitor ACBR Não esta Ativo " & Xmotivo)
                    AcbrAtivo = False
                    Exit Do
                End If

            Loop

            ' Waits one more second after the file appears, then LerLog sets ws_ok, which decides
            ' AcbrAtivo.
            System.Threading.Thread.Sleep(1000)
            LerLog.log(ws_nota, PathSaiNfe)
            If ws_ok Then
                AcbrAtivo = True
            Else
                MsgBox("- *** Monitor ACBR Não esta Ativo ***" & Xmotivo)
                AcbrAtivo = False
            End If

            If Not AcbrAtivo Then
                MsgBox("Monitor Acbr Não Esta ativo.", MsgBoxStyle.Critical)
                Exit Sub
            End If

        End If

        ' sai.txt is passed to LimparLog again before returning, so the next command starts from a
        ' cleared response file.
        LimparLog.logEvento(PathSaiNfe)
        System.Threading.Thread.Sleep(1000)

    End Sub

    ''' <summary>
    ''' Reads a key from ACBrMonitor.ini through ArquivoIniACBR, returning the empty default when
    ''' the key is missing or on error.
    ''' </summary>
    Public Function Fu_le_MeuiniACBR(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Trata_Erro
        Dim VL_Resp, l As Integer
        Dim VL_Rec, s As String
        Dim VL_Str As String = ""
        VL_Rec = Space(VL_Size)
        l = Len(VL_Rec)
        s = ArquivoIniACBR
        VL_Resp = GetPrivateProfileString(VL_Sec, VL_Key, VL_Str, VL_Rec, l, s)
        Fu_le_MeuiniACBR = Left(VL_Rec, VL_Resp)
        Exit Function
Trata_Erro:    'Retorna Sem Alteração
        Fu_le_MeuiniACBR = VL_Str
        Resume Next
    End Function

    ''' <summary>
    ''' Reads a key from the ACBR log file named by PathLog, which Verificar_ACBR builds from the
    ''' monitor's Arquivo_Log setting.
    ''' </summary>
    Public Function Fu_le_MeuiniLog(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo Trata_Erro
        Dim VL_Resp, l As Integer
        Dim VL_Rec, s As String
        Dim VL_Str As String = ""
        VL_Rec = Space(VL_Size)
        l = Len(VL_Rec)
        s = PathLog
        VL_Resp = GetPrivateProfileString(VL_Sec, VL_Key, VL_Str, VL_Rec, l, s)
        Fu_le_MeuiniLog = Left(VL_Rec, VL_Resp)
        Exit Function
Trata_Erro:    'Retorna Sem Alteração
        Fu_le_MeuiniLog = VL_Str
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the column's maximum plus one, or 1 when the table is empty or holds only nulls; a
    ''' maximum of 41 gives 42. The module-wide Conexao is replaced by a new connection, which stays
    ''' open after the reader is closed, as the callers run their insert on it. An exception inside
    ''' the Try makes the function return 0; a failure in Open is not caught.
    ''' </summary>
    Public Function VerificarLançamento(ByVal campo As String, ByVal tabela As String) As Integer

        Sql = "Select max(" & campo & ") as lançamento from " & tabela
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        Try
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader()

            Try
                If MyDR.Read AndAlso Not IsDBNull(MyDR("lançamento")) Then

                    Return MyDR("lançamento") + 1
                Else
                    Return 1
                End If
            Finally
                MyDR.Close()
            End Try
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Maps a six-digit event code to its Portuguese description, so "110111" gives "Cancelamento".
    ''' Any code not listed gives "não catalogado", and the result is returned as an Object holding
    ''' that text.
    ''' </summary>
    Public Function Verificar_Descrição_Evento(ByVal código As String)
        Dim Descrição As String
        Select Case código
            Case "110110"
                Descrição = "Carta de Correção"
            Case "110111"
                Descrição = "Cancelamento"
            Case "110112"
                Descrição = "Encerramento Homologado"
            Case "110113"
                Descrição = "EPEC CT-e"
            Case "110114"
                Descrição = "Inclusão de Condutor"
            Case "110140"
                Descrição = "EPEC NF-e"
            Case "110160"
                Descrição = "Registro Multimodal"
            Case "210200"
                Descrição = "Confirmação da Operação"
            Case "210210"
                Descrição = "Ciência da Operação"
            Case "210220"
                Descrição = "Desconhecimento da Operação"
            Case "210240"
                Descrição = "Operação não Realizada"
            Case "310620"
                Descrição = "Registro de Passagem"
            Case "510620"
                Descrição = "Registro de Passagem BRID"
            Case "610600"
                Descrição = "CT-e Autorizado para NF-e"
            Case "610501"
                Descrição = "Registro de Passagem para NF-e Cancelado"
            Case "610550"
                Descrição = "Registro de Passagem para NF-e RFID"
            Case "610601"
                Descrição = "CT-e Cancelado"
            Case "610611"
                Descrição = "MDF-e Cancelado"
            Case "990900"
                Descrição = "Vistoria Suframa"
            Case Else
                Descrição = "não catalogado"
        End Select
        Return Descrição
    End Function

End Module
