' Prepares the cash-register form for use when it loads, as one long handler whose steps run in a
' fixed order and share module-level state such as Conexao, cmd, Sql, MyDR, ArquivoIni and the
' company and user codes. Company and user settings come from the registry, and command-line
' arguments can override them. A second running copy is refused, and the shared OleDb connection
' is opened so that operation codes and permissions can be looked up. After that it creates
' folders and the monthly log, optionally checks the SAT device through ACBr, and prompts about
' sending XMLs to accounting. It can also purge records older than 90 days, then seeds the caixa,
' movimento and SAT counters from current maximums before closing FrmAbertura.
#Region "Imports"

Imports System.IO
Imports System.Data.OleDb

#End Region

Partial Public Class Caixa
    Inherits System.Windows.Forms.Form

#Region "vars()"

#End Region

#Region "Movimentação"

#Region "Receber"


    ''' <summary>
    ''' Runs once at form load. A registry read failure, a second instance or a failed connection
    ''' open ends the whole process with End rather than returning, so nothing after those points
    ''' runs in those cases.
    ''' </summary>
    Public Sub Caixa_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The window title shows the last write time of caixa.ex when that file exists, otherwise
        ' that of caixa.exe in the application folder.
        If Not File.Exists(App_Path() & "caixa.ex") Then
            Me.Text = "Caixa - " & File.GetLastWriteTime(App_Path() & "caixa.exe")
        Else
            Me.Text = "Caixa - " & File.GetLastWriteTime(App_Path() & "caixa.ex")
        End If

        Try
            ' GetSetting reads the VB/VBA program-settings area of the current user's registry
            ' under the Garmevio key, returning an empty string for any missing value; any
            ' exception here is treated as fatal.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        'Não permite que o programa abra duas vezes
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length Then
        End If

        ' GetProcessesByName includes the current process, so an upper bound of 0 means only this
        ' instance is running; 1 or more means another process with the same name exists and this
        ' one quits.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0 Then
            MsgBox("Este Aplicativo Já Esta Aberto.", MsgBoxStyle.Information)
            End
        End If

        'Abre o banco de dados do estoque apenas para que se possa carregar
        'algumas variáveis com os valores armazenado tb no banco de dados de 
        'estoque

        'Salva a linha de comando
        Dim P() As String
        ' Element 0 of the command-line array is the program itself, so a call such as "caixa.exe
        ' 3 12" gives length 3 and sets company code 3 and user code 12, replacing the registry
        ' values.
        P = Environment.GetCommandLineArgs()

        If Environment.GetCommandLineArgs.Length > 2 Then
            CódigoDaEmpresa = P(1)
            CodigoDoUsuario = P(2)
        End If

        'Carrega as variáveis de estoque necessárias
        ArquivoIni = App_Path() & "estoque.ini"
        ' ArquivoIni must point at estoque.ini in the application folder before this loader and
        ' before every later WritePrivateProfileString call, which all write to that same file.
        Utilidades.Carrega_Dados_do_EstoqueIni()

        ' If the INI loader left PastaSistema unset, the application folder is used, so the folder
        ' creation below always has a base path.
        If PastaSistema Is Nothing Then
            PastaSistema = App_Path()
        End If

        CarregarEmpresas()
        ' The database is opened for the company code as it stands now, which may have come from
        ' the command line instead of the registry.
        AbreBancoDados(CódigoDaEmpresa)

        'Abertura do Banco de Dados do Caixa
        Try
            ' Conexao is the shared connection the operation-code lookups below rely on; failing
            ' to open it ends the program.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Catch ex As Exception
            MsgBox("verificar conexão do banco de dados. " & Err.Description)
            End
        End Try

        'Verificar estes códigos
        Try
            ' SQL Server uses upper() while the Access branch uses ucase(); both make the match on
            ' the description case-insensitive.
            If TipoBcoDados = "SQL" Then
                Sql = "SELECT códigooperação,descrOperação FROM operação where upper(descrOperação)='VENDA' "
            Else
                Sql = "SELECT códigooperação,descrOperação FROM operação where ucase(descrOperação)='VENDA' "
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            If MyDR.Read = True Then
                CodVenda = MyDR("códigooperação")
            Else
                ' With no VENDA row the sale code falls back to 1, whereas the RETIRADA and NOTA
                ' lookups below fall back to 0.
                CodVenda = 1
            End If
        Catch ex As Exception
            MsgBox("Erro verificando código de venda. " & ex.Message)
        End Try

        Try
            If TipoBcoDados = "SQL" Then
                Sql = "SELECT códigooperação,descrOperação FROM operação where upper(descrOperação)='RETIRADA' "
            Else
                Sql = "SELECT códigooperação,descrOperação FROM operação where ucase(descrOperação)='RETIRADA' "
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            If MyDR.Read = True Then
                CodRetirada = MyDR("códigooperação")
            Else
                CodRetirada = 0
            End If
        Catch ex As Exception
            MsgBox("Erro verificando código de venda(Retirada). " & ex.Message)
        End Try

        Try
            If TipoBcoDados = "SQL" Then
                Sql = "SELECT códigooperação,descrOperação FROM operação where upper(descrOperação)='NOTA' "
            Else
                Sql = "SELECT códigooperação,descrOperação FROM operação where ucase(descrOperação)='NOTA' "
            End If
            cmd = New OleDbCommand(Sql, Conexao)
            MyDR = cmd.ExecuteReader
            If MyDR.Read = True Then
                CodNota = MyDR("códigooperação")
            Else
                CodNota = 0
            End If
        Catch ex As Exception
            MsgBox("Erro verificando código de venda(Nota). " & ex.Message)
        End Try

        'Rotina para verificar permissões
        Permissões()
        Permissão()

        'Ao iniciar o formulário não é possível gerar segunda via, apenas 
        'após uma venda.
        cmdSegundaVia.Enabled = False

        'Cria as pastas necessárias para o sistema
        If Not Directory.Exists(PastaSistema & "\imagens\") Then
            Directory.CreateDirectory(PastaSistema & "\imagens")
        End If

        ' When the SAT folder is missing, the Autorizadas folder and the current month folder are
        ' created with it in one pass.
        If Not Directory.Exists(PastaSistema & "\SAT") Then
            Directory.CreateDirectory(PastaSistema & "\SAT")

            Directory.CreateDirectory(PastaSistema & "\SAT\Autorizadas")

            Directory.CreateDirectory(PastaSistema & "\SAT\Autorizadas\" & Format(Today.Month, "#00") & "-" & Today.Year)

        End If

        ' This covers the case where SAT already exists but the current month folder does not; the
        ' name is the two-digit month, a hyphen and the four-digit year, so month 3 gives "03-"
        ' followed by the year.
        If Not Directory.Exists(PastaSistema & "\SAT\Autorizadas\" & Format(Today.Month, "#00") & "-" & Today.Year) Then

            Directory.CreateDirectory(PastaSistema & "\SAT\Autorizadas\" & Format(Today.Month, "#00") & "-" & Today.Year)
        End If

        If Not Directory.Exists("c:\log") Then
            Directory.CreateDirectory("c:\log")
        End If

        If Not Directory.Exists(App_Path() & "\log") Then
            Directory.CreateDirectory(App_Path() & "\log")
        End If

        'Verifica a existencia do arquivo log com o ano e o mês, caso não exista então será criado
        ArquivoLog = App_Path() & "\log\LogCaixa-" & Month(Today) & Year(Today) & ".dat"
        ' The log name joins month and year without padding, so month 3 gives LogCaixa-3 followed
        ' by the year. File.Create returns an open stream, which is closed at once so the file is
        ' not left locked.
        If Not File.Exists(ArquivoLog) Then
            File.Create(ArquivoLog).Close()
        End If

        ' An NFCe flag of "S" in the caixa section triggers the ACBr check.
        If Fu_le_Meuini("Caixa", "NFCe", 3).ToUpper = "S" Then
            Verificar_ACBR()
        End If

        'Verificar StatusOperacional do SAT...
        If Trim(Fu_le_Meuini("SAT", "Ativo", 10)) = "S" Then

            ' An empty ACBr monitor path in the caixa section is filled by copying the one from
            ' the notafiscal section, then ACBr is checked again.
            If Fu_le_Meuini("caixa", "PathAcBrNfeMonitor", 200).Trim = "" Then
                EscreveIni("caixa", "PathAcBrNfeMonitor", Fu_le_Meuini("notafiscal", "PathAcBrNfeMonitor", 100))
                Verificar_ACBR()
            End If

            ' The status check runs only when the monitor folder exists and
            ' VerificarStatusOperacional is "S".
            If Directory.Exists(Fu_le_Meuini("caixa", "PathAcBrNfeMonitor", 200).Trim) Then
                If Fu_le_Meuini("caixa", "VerificarStatusOperacional", 3).Trim.ToUpper = "S" Then
                    'Verificar status operacional do SAT
                    Verificar_ACBR()
                    ' The VerificarSAT window and the wait cursor stay up while the check runs;
                    ' afterwards today's date is written as sat/UltimaVerificacao in ArquivoIni
                    ' and the window is closed.
                    VerificarSAT.Show()
                    FrmAbertura.txtAbertura.Text = "Verificando equipamento SAT Fiscal..."
                    FrmAbertura.Refresh()
                    Me.Cursor = Cursors.WaitCursor
                    Me.Refresh()
                    VerificarSAT_ACBR()
                    Me.Cursor = Cursors.Default
                    WritePrivateProfileString("sat", "UltimaVerificacao", Today.ToShortDateString, ArquivoIni)
                    VerificarSAT.Close()
                End If
            End If


        End If

        'END VerificarStatusOperacional do SAT...

        FrmAbertura.txtAbertura.Text = "Verificando pedidos em aberto..."
        FrmAbertura.Refresh()

        ' Both branches enable BtnReceber; the baixaNoPedido flag only chooses between simulating
        ' a click on BtnBaixados and calling Atualizar.
        If baixaNoPedido = True Then
            'Colocada aqui pois o valor pode ser alterado na ProcessarCarga (modPedido)
            BtnReceber.Enabled = True
            BtnBaixados.PerformClick()

        Else
            BtnReceber.Enabled = True
            Atualizar()
        End If

        '*************

        'Processo para enviar arquivos XML ao contabilidade
        'DataEnvioXML
        If Fu_le_Meuini("SAT", "DataEnvioXML", 3).Trim = "" Then
            'Primeiro cadastro da data de envio
            WritePrivateProfileString("SAT", "DataEnvioXML", "01/01/2020", ArquivoIni)
        End If
        ' This prompt appears only when both the year and the month of the stored DataEnvioXML
        ' differ from today's.
        If Year(Today) <> Year(Fu_le_Meuini("SAT", "DataEnvioXML", 20)) Then
            If Format(Month(Today), "00") <> Format(Month(Fu_le_Meuini("SAT", "DataEnvioXML", 20)), "00") Then

                Dim Resp As DialogResult

                Dim VarMonth As Integer
                Dim VarRestoAux As Integer
                ' The previous month wraps around, so month 1 becomes 12 with the year reduced by
                ' one.
                VarMonth = Month(Today) - 1
                VarRestoAux = Year(Today)
                If VarMonth < 1 Then
                    VarMonth = 12
                    VarRestoAux = VarRestoAux - 1
                End If

                Resp = MsgBox("Deseja enviar os XMLS ref ao SAT Fiscal do mês de " & MonthName(VarMonth) & " para contabilidade ?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
                ' Cancel stores today's date as DataEnvioXML so the stored date matches the
                ' current month; a Yes result opens GerenciarXML modally.
                If Resp = vbCancel Then
                    WritePrivateProfileString("SAT", "DataEnvioXML", Today.ToShortDateString, ArquivoIni)
                ElseIf Resp = vbYes Then
                    GerenciarXML.ShowDialog()
                End If

            End If
        End If
        'Verficar diferença de meses ao logar...
        If Format(Month(Today), "00") > Format(Month(Fu_le_Meuini("SAT", "DataEnvioXML", 20)), "00") Then
            'verificar se a informaçao do arquivo ini tem pasta
            If Fu_le_Meuini("SAT", "Pathcfe", 200).Trim = "" Then
                ' A PathCFe value from the ACBr INI that contains "c:\" is stored as is; any other
                ' value is prefixed with PathAcBrNfeMonitor and a backslash.
                If Fu_le_MeuiniACBR("sat", "PathCFe", 200).Contains("c:\") Then
                    WritePrivateProfileString("SAT", "pathcfe", Fu_le_MeuiniACBR("sat", "PathCFe", 200).Trim, ArquivoIni)
                Else
                    WritePrivateProfileString("SAT", "pathcfe", PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("sat", "PathCFe", 200).Trim, ArquivoIni)
                End If
            End If
            Dim Resp As DialogResult
            Resp = MsgBox("Deseja enviar os XMLS ref ao SAT Fiscal do mês de " & MonthName(Month(Today) - 1) & " para contabilidade ?", MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Question)
            If Resp = vbCancel Then
                WritePrivateProfileString("SAT", "DataEnvioXML", Today.ToShortDateString, ArquivoIni)
            ElseIf Resp = vbYes Then
                GerenciarXML.ShowDialog()
            End If

        End If

        'Verificação para limpeza do Banco de dados
        'se existir data anterior a 3 meses será realizado limpeza de registro com data inferior a 3 meses
        If Fu_le_Meuini("caixa", "LimparRegistrosAuto", 3).Trim.ToUpper = "S" Then
            'verificar ultima data de limpeza dos registro
            Dim varDataLimpezaRegistros As String
            ' An empty DataLimpezaRegistros value cancels the automatic cleanup with a message
            ' instead of guessing a start date.
            varDataLimpezaRegistros = Fu_le_Meuini("caixa", "DataLimpezaRegistros", 12)
            If varDataLimpezaRegistros.Trim = "" Then
                MsgBox("Verificar data de limpeza de pedidos no caixa, operação cancelada.", MsgBoxStyle.Information)
            Else

                ' Cleanup starts once more than 90 days separate the stored date from today, for
                ' example 100 days.
                If DateDiff("d", varDataLimpezaRegistros, Today.ToShortDateString) > 90 Then
                    MsgBox("ATENÇÃO! **** O sistema irá realizar uma limpeza nos registros antigos de caixa e pedidos **** ", MsgBoxStyle.Information)
                    MsgBox("ATENÇÃO! **** Verifique se a data do seu computador esta correta antes de realizar esta tarefa. **** " & Today, MsgBoxStyle.Critical)

                    WritePrivateProfileString("Caixa", "DataDoComputador", Today.ToShortDateString, ArquivoIni)
                    Dim varDataLimpeza As Date
                    ' The cutoff is today minus 90 days, and rows dated on or before it are
                    ' deleted from caixa and then from pedidos.
                    varDataLimpeza = DateAdd("d", -90, Today.ToShortDateString)
                    Dim Resp As MsgBoxResult
                    Resp = MsgBox("Atenção! o sistema irá processar uma limpeza nos registros até a data: " & varDataLimpeza & " Confirma esta operação ?", MsgBoxStyle.Question + vbYesNo)
                    If Resp = MsgBoxResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                            If TipoBcoDados = "SQL" Then
                                Sql = " delete from caixa where data <= ?"
                            Else
                                ' The Access branch uses "delete *" and the SQL Server branch
                                ' plain "delete from"; both take the cutoff as one positional
                                ' parameter.
                                Sql = " delete * from caixa where data <= ?"
                            End If
                            cmd = New OleDbCommand(Sql, Conexao)
                            cmd.CommandText = Sql
                            ' OleDb binds ? placeholders by position, so the "@data" name is
                            ' ignored and only the order of added parameters matters.
                            cmd.Parameters.AddWithValue("@data", varDataLimpeza)
                            cmd.ExecuteNonQuery()

                            Me.Cursor = Cursors.Default
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox("Erro excluindo registros caixa. " & Err.Description, MsgBoxStyle.Critical, "Erro")
                        End Try


                        'Excluir dados da tabela pedidos
                        Try
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                            If TipoBcoDados = "SQL" Then
                                Sql = " delete from pedidos where data <= ?"
                            Else
                                Sql = " delete * from pedidos where data <= ?"
                            End If
                            cmd = New OleDbCommand(Sql, Conexao)
                            cmd.CommandText = Sql
                            cmd.Parameters.AddWithValue("@data", varDataLimpeza)
                            cmd.ExecuteNonQuery()
                            Me.Cursor = Cursors.Default

                            MsgBox("operação concluída.", MsgBoxStyle.Information)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox("Erro excluindo registros pedidos. " & Err.Description, MsgBoxStyle.Critical, "Erro")
                        End Try

                        ' The stored cleanup date is the 90-day cutoff rather than today, and the
                        ' next DateDiff check counts from that value.
                        WritePrivateProfileString("Caixa", "DataLimpezaRegistros", Today.AddDays(-90), ArquivoIni)
                    End If
                End If

            End If
        End If


        ' A fresh connection is opened for the counter lookups that follow.
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        'Trecho necessário para permitir que o EntradaSaida(Retirada) tb crie registro de caixa.
        If Fu_le_Meuini("caixa", "AtualizarLancamento", 3).Trim.ToUpper = "S" Then
            'Verificar códigos
            Try
                ' MAX over an empty table returns one row holding NULL, so ContadorCaixa becomes 1
                ' then; otherwise it is the maximum plus one, e.g. 41 gives 42.
                MySql = " select max(Lançamento) as [CodigoMax] from Caixa "
                cmd = New OleDbCommand(MySql, Conexao)
                MyDrCódigo = cmd.ExecuteReader
                If MyDrCódigo.Read = True Then
                    If IsDBNull(MyDrCódigo.Item("CodigoMax")) Then
                        ContadorCaixa = 1
                    Else
                        ContadorCaixa = MyDrCódigo.Item("CodigoMax") + 1
                    End If
                End If
            Catch ex As Exception
                MsgBox("Erro verificando lançamento(Max) Caixa. " & Err.Description, MsgBoxStyle.Critical)
            End Try
            ' The flag follows only the INI setting and is set after the Try block whether or not
            ' the lookup succeeded.
            CriarLançamentosCaixa = True
        Else
            CriarLançamentosCaixa = False
        End If

        'Permite que as alterações não marcadas para o caixa façam registro de movimento
        If Fu_le_Meuini("caixa", "AtualizarLancamentoMovimento", 3).Trim.ToUpper = "S" Then
            Try

                MySql = " select max(Lançamento) as [CodigoMax] from movimento "
                cmd = New OleDbCommand(MySql, Conexao)
                MyDrCódigo = cmd.ExecuteReader
                If MyDrCódigo.Read = True Then
                    ' The same next-number rule applies to movimento, with If() turning a NULL
                    ' maximum into 0, so an empty table yields 1.
                    ContadorMovimento = If(IsDBNull(MyDrCódigo.Item("CodigoMax")), 0, MyDrCódigo.Item("CodigoMax")) + 1
                End If
            Catch ex As Exception
                MsgBox("Erro verificando lançamento(Max) Movimento. " & Err.Description, MsgBoxStyle.Critical)
            End Try
            CriarLançamentosMovimento = True
        Else
            CriarLançamentosMovimento = False
        End If

        If Fu_le_Meuini("caixa", "AtualizarLancamentoSAT", 3).Trim.ToUpper = "S" Then

            Try
                ' The SAT counter is read through its own connection, built from
                ' ConnectionStringSAT, which is closed once contadorSAT holds the maximum contador
                ' plus one.
                ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
                If ConexaoSAT.State = ConnectionState.Closed Then ConexaoSAT.Open()

                MySql = " select max(contador) as [CodigoMax] from PedidosSat "
                cmd = New OleDbCommand(MySql, ConexaoSAT)
                MyDrCódigo = cmd.ExecuteReader

                If MyDrCódigo.Read = True Then
                    contadorSAT = If(IsDBNull(MyDrCódigo.Item("CodigoMax")), 0, MyDrCódigo.Item("CodigoMax")) + 1
                End If

                ConexaoSAT.Close()
            Catch ex As Exception
                MsgBox("Erro verificando lançamento(Max) SAT. " & Err.Description, MsgBoxStyle.Critical)
            End Try
            CriarLançamentosSAT = True
        Else
            CriarLançamentosSAT = False
        End If

        ' The splash form is closed only after every step above has updated its text.
        FrmAbertura.Close()

    End Sub

#End Region

#Region "Entrada/Saída"
#End Region

#End Region

#Region "Relatórios"

#End Region
End Class
