' Starts the NFe form. It refuses a second running copy and makes sure the NFe monitor process is
' running. It reads folder settings from estoque.ini and from the monitor's own INI, then talks to
' the monitor through files. Both commands follow the same order: set ws_função, clear the reply
' file, write the command, poll up to 60 seconds for the reply, wait one more second and pass the
' reply to LerLog.log. It then fills the filter combo and opens the database connections through
' AbreBancoDados, which passes the stored SQL Server password through CripSenha.
Imports System.Data.OleDb

Partial Public Class NfeDireto
    Inherits System.Windows.Forms.Form


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ConExistente As Boolean
        ConExistente = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        ' The current process is counted among those with its own name, so an upper bound above 0
        ' means another copy is already running; End then terminates this one.
        ConExistente = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
        If ConExistente = True Then
            MsgBox("Atenção! Já Existe Uma Instância do Sistema em Uso.", vbCritical)
            End
        End If
        Dim DataEHora As Date
        ' The executable's file timestamp is appended to the window title.
        DataEHora = FileDateTime(App_Path() & "\NfeDireto-Sefaz.exe")
        Me.Text = Me.Text & " - " & DataEHora
        ArquivoIni = App_Path() & "estoque.ini"
        ' If the key is blank, C:\ACBrMonitor is used.
        PathAcBrNfeMonitor = Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200)
        If Trim(PathAcBrNfeMonitor) = "" Then
            PathAcBrNfeMonitor = "C:\ACBrMonitor"
        End If

        ' ws_erro starts at 1 and drops to 0 if at least one monitor process exists; the monitor
        ' is launched only when none is found.
        ws_erro = 1
        Dim objprocs() As Process
        Dim objProc As Process
        objprocs = System.Diagnostics.Process.GetProcessesByName("ACBrMonitor")
        For Each objProc In objprocs
            ws_erro = 0
        Next objProc
        If ws_erro = 1 Then
            If Dir$(PathAcBrNfeMonitor & "\ACBrMonitor.exe") <> "" Then
                Shell(PathAcBrNfeMonitor & "\ACBrMonitor.exe")
            Else
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.", vbOKOnly)
            End If
        End If

        ' Without the monitor's INI none of the paths below can be read, so the program stops.
        If Dir$(PathAcBrNfeMonitor & "\ACBrMonitor.ini") = "" Then
            MsgBox("Atenção! Arquivo INI do ACBR, Não Encontrado, Verificar PathAcBrNfeMonitor no Estoque.ini[NotFiscal]", vbCritical)
            End
        End If
        ArquivoIniACBR = PathAcBrNfeMonitor & "\ACBrMonitor.ini"
        ' The command, reply and log file names are relative to the monitor folder, while the keys
        ' read after these three are used exactly as stored.
        PathSaiNfe = PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "TXT_Saida", 200)
        PathEntNfe = PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "TXT_Entrada", 200)
        PathLog = PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "Arquivo_Log", 200)
        PathLogs = Fu_le_MeuiniACBR("Geral", "PathSalvar", 200)
        PathPDF = Fu_le_MeuiniACBR("DANFE", "PathPDF", 200)
        PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
        PathEvento = Fu_le_MeuiniACBR("Arquivos", "PathEvento", 200)
        PathCCe = Fu_le_MeuiniACBR("Arquivos", "PathEvento", 200)
        PathCan = Fu_le_MeuiniACBR("Arquivos", "PathEvento", 200)

        PathSaiBoleto = Fu_le_Meuini("NotaFiscal", "ArquivoSaiBoleto", 200)
        PathEntBoleto = Fu_le_Meuini("NotaFiscal", "ArquivoEntBoleto", 200)
        PathBoleto = Fu_le_Meuini("NotaFiscal", "PathBoleto", 200)
        PathTitulos = Fu_le_Meuini("NotaFiscal", "PathTitulos", 200)

        ws_função = "Ativo"
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("NFE.ativo", PathEntNfe)
        ' The output file was cleared and the command written. This loop polls once a second until
        ' the monitor's reply file exists, for at most 60 seconds.
        Dim Espera As Integer = 0
        While True
            If (Dir$(PathSaiNfe)) <> "" OrElse Espera >= 60 Then Exit While
            Threading.Thread.Sleep(1000)
            Espera += 1
        End While
        Threading.Thread.Sleep(1000)
        ' If no reply arrived within the wait, ws_ok is set False; otherwise it keeps whatever
        ' value is left after LerLog.log runs.
        If (Dir$(PathSaiNfe)) <> "" Then LerLog.log(ws_nota, PathSaiNfe) Else ws_ok = False
        If ws_ok = False Then
            MsgBox("Monitor Inativo.")
        End If
        Obs.Text = Obs.Text & "- Verificando Validade do Certificado..." & vbCrLf
        ' Resetting ws_ok keeps a True left from the activity check from being taken as a
        ' successful certificate reply.
        ws_ok = False
        ws_função = "Certificado"
        LimparLog.logEvento(PathSaiNfe)
        MeuLog.log("NFE.CertificadoDataVencimento", PathEntNfe)
        ws_erro = 0
        Espera = 0
        While True
            If (Dir$(PathSaiNfe)) <> "" OrElse Espera >= 60 Then Exit While
            Threading.Thread.Sleep(1000)
            Espera += 1
        End While
        Threading.Thread.Sleep(1000)
        If (Dir$(PathSaiNfe)) <> "" Then LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = True Then
            Me.Text = Me.Text & Space(20) & " *** Validade do Certificado: " & Xmotivo & " ***"
            Obs.Text = Obs.Text & " -  *** Validade do Certificado: " & Xmotivo & " ***" & vbCrLf
            ' Xmotivo must hold date text that CDate can parse. The day difference runs from today
            ' to expiry, so an expiry 20 days ahead gives 20 and warns. An expiry already past
            ' gives a negative count and also warns.
            If DateDiff("d", FormatDateTime(Today, DateFormat.GeneralDate), FormatDateTime(CDate(Xmotivo), DateFormat.GeneralDate)) < 30 Then
                MsgBox("Atenção! " & "*** Validade do Certificado: " & Xmotivo & " ***")
            End If
        Else
            Obs.Text = Obs.Text & "- Erro Verificando Validade do Certificado..." & Xmotivo & vbCrLf
        End If


        ComboTipoFiltro.Items.Add("NFe")
        ComboTipoFiltro.Items.Add("Pedido")
        ComboTipoFiltro.Text = "NFe"

        ' The connections are opened only after both monitor checks have finished.
        Call AbreBancoDados(1)


        NotaInicial.Focus()
    End Sub


    ''' <summary>
    ''' Loads company 1 from empresa.mdb and builds the SQL Server connection string from its user,
    ''' password, database and server. It opens three connections to that same database and one to
    ''' the local NFe Access file. The IBGE Access file's connection string is only stored here, not
    ''' opened.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)

        Dim Conexaobj As New OleDbConnection
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo("1")
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo("1")
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
        End If
        ' If the stored password was produced by CripSenha, passing it through again restores the
        ' original, because XOR with the same value undoes itself.
        ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        Conexao.Open()

        connectionStringGarmevio = ConnectionString
        ConexaoGarmevio = New System.Data.OleDb.OleDbConnection(connectionStringGarmevio)
        ConexaoGarmevio.Open()
        connectionStringMovto = ConnectionString
        ConexaoMovto = New System.Data.OleDb.OleDbConnection(connectionStringMovto)
        ConexaoMovto.Open()


        ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Nfe01-sefaz.mdb;User Id=admin;Password=;"
        ConexaoNfe = New System.Data.OleDb.OleDbConnection(ConnectionStringNfe)
        ConexaoNfe.Open()
        ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "Nfe01-sefaz.mdb;User Id=admin;Password=;"
        connectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source= " & App_Path() & "IBGE.mdb;User Id=admin;Password=;"

    End Sub

    ''' <summary>
    ''' XORs each character code with twice its 1-based position. For example, "A" (65) in position
    ''' 1 gives 65 Xor 2 = 67, which is "C". The input is trimmed first, and an empty input skips
    ''' the loop and returns Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim sgls As Integer
        Dim scont As Integer
        Dim Ch As String
        Dim Aux1 As String
        strSenha = Trim(strSenha)
        sgls = Len(strSenha)
        For scont = 1 To sgls
            Ch = Asc(Mid(strSenha, scont, 1))
            ' Multiplication binds tighter than Xor, so the code is XORed with scont * 2. Str adds
            ' a leading space, which Trim removes before Chr converts the number back to a
            ' character.
            Ch = Chr(Trim(Str((Val(Ch) Xor scont * 2))))
            Aux1 = Aux1 & Ch
        Next
        CripSenha = Aux1
        Return Aux1
    End Function


End Class
