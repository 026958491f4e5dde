' Runs the menu form's startup. It reads the company code, user code, paths and offline flag from
' the registry, then loads the company record, which sets the database type. Only after that does
' it open the company database and build the menu for the user. Once-a-day jobs follow, driven by
' the ini file: kardex processing, today's contact reminder, a downloaded notification popup and
' archiving of oversized log files. The shared fields ConnectionString, Conexao, cmd, MyDR,
' empresas and TipoBcoDados are replaced by several methods in turn. VerificarPagamentos builds a
' plain-text report of unpaid payments in three date bands and emails it.
Imports System.Net
Imports System.Net.Mail
Imports System.Data.OleDb
Imports Tulpep.NotificationWindow

Partial Public Class Menu
    Inherits Form

    Private Sub Menu_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim QtdInstancias As Integer
        QtdInstancias = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length
        ' GetUpperBound(0) is the process count minus one, so two running copies give 1 and
        ' trigger the warning. Loading still continues after the message.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0 Then
            MsgBox("Atenção! Sistema já está aberto.", MsgBoxStyle.Information)
        End If
        Try
            ' GetSetting returns the given default of "" when a key is missing, so a first run
            ' leaves these values empty instead of failing.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
            Sistema_OffLine = GetSetting("Garmevio", "Sistema", "OffLine", "")
            ' When the stored offline flag is "S" the system is already offline, so the menu item
            ' that switches to offline mode is disabled.
            If Sistema_OffLine = "S" Then
                MsgBox("Atenção! O sistema esta em processo OFF Line.", vbInformation)
                UtilizarSistemaOFFLineToolStripMenuItem.Enabled = False
            Else
                UtilizarSistemaOFFLineToolStripMenuItem.Enabled = True
            End If
        Catch ex As Exception
            ' Any failure while reading settings shows the message and End terminates the whole
            ' application.
            MsgBox("Erro:", MsgBoxStyle.Critical)
            End
        End Try
        ' When menu.ex is found, its last-modified timestamp is appended to the window title.
        If IO.File.Exists(App_Path() & "menu.ex") Then
            Dim data = FileDateTime(App_Path() & "menu.ex")
            Text = Text + " - " + data
        End If

        ' Val of an empty or non-numeric code is 0, so a missing setting falls back to company 1.
        If Val(CódigoDaEmpresa) = 0 Then CódigoDaEmpresa = 1
        ArquivoIni = App_Path() & "\estoque.ini"

        ' Carrega is True only while the company combo is filled and the company is loaded, and it
        ' is reset before the licence check.
        Carrega = True
        EncheComboEmpresa()
        CarregarEmpresas()
        Carrega = False
        VerificarLicença()
        ' AbreBancoDados reads TipoBcoDados and empresas, which CarregarEmpresas sets, so it must
        ' run after CarregarEmpresas.
        AbreBancoDados(CódigoDaEmpresa)
        ' User code "999" gets the administrator menu and every other code gets the ordinary menu.
        If CódigoDoUsuário = "999" Then MontarMenudoUsuárioADM() Else MontarMenudoUsuário()


        ' Today becomes a culture-formatted short date string. Kardex processing runs only when
        ' the stored DataEstoque differs from it and DataEstoqueTemp is not "S".
        Dim Hoje As String = Today
        If IO.File.Exists(App_Path() & "\estoque01.mdb") Then
            If Trim(Fu_le_Meuini("Geral", "DataEstoque", 12)) <> Hoje AndAlso Trim(Fu_le_Meuini("Geral", "DataEstoqueTemp", 3)) <> "S" Then
                ProcessarKardex()
            End If
        End If

        VerificarProcessos()
        AtualizarBarraDeStatus()

        ' After the status bar text is refreshed, the status strip holds only the Barra item.
        Status.Items.Clear()
        Status.Items.Add(Barra)


        If Fu_le_Meuini("Clientes", "VerificarContatos", 3).Trim.ToUpper = "S" Then
            VerificarContatosDoPeríodo()
        End If

        ' Writing today's date on the first run keeps the CDate below from receiving an empty
        ' string.
        If Fu_le_Meuini("geral", "abertura", 10).Trim = "" Then
            EscreveIni("geral", "abertura", Today)
        End If


        ' The popup appears only when the stored opening date differs from today. The date is
        ' rewritten afterwards whether or not the download worked, so the attempt happens at most
        ' once per day.
        If CDate(Fu_le_Meuini("geral", "abertura", 12).Trim) <> Today Then
            Try
                Dim client As New WebClient
                Dim nome() As String
                ' Only the first element of the split downloaded text is shown in the popup.
                nome = client.DownloadString("http://www.garmevio.example/Download/notificacao.txt").Split(vbCrLf)
                Dim popupNotifier2 As New PopupNotifier
                popupNotifier2.TitleText = "Garmevio - Mensagem importante!"
                popupNotifier2.ContentText = nome(0).ToString
                popupNotifier2.IsRightToLeft = False
                popupNotifier2.ShowCloseButton = True
                popupNotifier2.ContentColor = Color.Black
                popupNotifier2.Popup()
                popupNotifier2.AnimationDuration = 20000
                popupNotifier2.BodyColor = Color.Yellow
                popupNotifier2.ButtonBorderColor = Color.Turquoise
                popupNotifier2.ButtonHoverColor = Color.White
            Catch ex As Exception
                ' Any failure in the download or popup, such as a missing network, ends here with
                ' the same advice message.
                MsgBox("Verificar conexão com internet.", MsgBoxStyle.Information)
            End Try
            EscreveIni("geral", "abertura", Today)
        End If

        VerificarLogs("LOGBackup")
        VerificarLogs("LogRetira")
        VerificarLogs("LogCaixa")
    End Sub

    ''' <summary>
    ''' A log larger than 5,000,000 bytes is copied into the arquivos folder with the date in its
    ''' name and then deleted. For example, LogCaixa.dat becomes arquivos\LogCaixa-dd-MM-yyyy.dat,
    ''' because the slashes are replaced by dashes. File.Copy does not overwrite, so a second
    ''' archive on the same day throws. In that case the message is shown and the original log is
    ''' kept.
    ''' </summary>
    Private Sub VerificarLogs(arquivo As String)
        If IO.File.Exists(App_Path() + "\" + arquivo + ".dat") Then
            If FileLen(App_Path() + "\" + arquivo + ".dat") > 5000000 Then
                Try
                    System.IO.File.Copy(App_Path() + "\" + arquivo + ".dat", App_Path() + "\arquivos\" + arquivo + "-" + Replace(Today, "/", "-") + ".dat")
                    System.IO.File.Delete(App_Path() + "\" + arquivo + ".dat")
                Catch ex As Exception
                    MsgBox("Erro ao renomear arquivo " + arquivo + ".", MsgBoxStyle.Information)
                End Try
            End If
        End If


    End Sub

    ''' <summary>
    ''' The start and end of the range are both today's date, so only contacts dated today match.
    ''' SQL Server gets quoted dates in the culture's short format, and Access gets #-delimited dates,
    ''' month first.
    ''' </summary>
    Private Sub VerificarContatosDoPeríodo()

        Cursor = Cursors.WaitCursor

        If TipoBcoDados = "SQL" Then
            MySql = "Select codcli As [Código], Data, RazaoSocial As [Cliente], Detalhes from Contatos, clientes where data" +
            " between '" & FormatDateTime(Today, 2) & "' and '" & FormatDateTime(Today, 2) & "'"
        Else
            MySql = "select codcli as [Código],Data,RazaoSocial as [Cliente],Detalhes from Contatos,clientes where data" +
                " between #" & Format(Today, "MM/dd/yyyy") & "# and #" & Format(Today, "MM/dd/yyyy") & "#"
        End If

        ' With CommandBehavior.CloseConnection, closing the reader also closes this connection.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                ' One matching row is enough: the reminder is shown, clientes.ex is launched and
                ' no further rows are read.
                If MyDR.Read() = True Then
                    MsgBox("Existem contatos para hoje.", MsgBoxStyle.Information)
                    Shell(App_Path() & "\clientes.ex ", AppWinStyle.NormalFocus)
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro " + Err.Description, MsgBoxStyle.Critical)
        End Try
        Cursor = Cursors.Default

    End Sub


    Private Sub CarregarEmpresas()

        ' AtualizarCampos must run first so that empresa.mdb has every column before the company
        ' lookup reads it.
        AtualizarCampos()
        empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        ' An unknown company code falls back to company 1, and the application ends if company 1
        ' is also absent.
        If empresas Is Nothing Then
            MsgBox("Empresa " + CódigoDaEmpresa + " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            empresas = Oempresas.ConsultarEmpresaPorCódigo(1)
            If empresas Is Nothing Then
                MsgBox("Empresa " + CódigoDaEmpresa + " não localizada.", MsgBoxStyle.Critical)
                End
            End If
        End If

        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados, so any other stored value keeps
        ' whatever TipoBcoDados already holds.
        If empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
            If Not VerificaConexao.VerificaConexao_Win32() Then
                MsgBox("Atenção! *** Verificar conexão de internet. ***", vbExclamation)
            End If
        ElseIf empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        TipoDataSql = empresas.TipoDataSQL

        VerificarNomeDoBancoDados()
        NomeDaEmpresa = empresas.Fantasia
        ComboEmpresas.Text = empresas.Fantasia

    End Sub


    ''' <summary>
    ''' Brings the empresa table schema up to date by adding each expected column. When a column
    ''' already exists, the "already exists" error is ignored by ExecutaComando, so the method can
    ''' run on every startup. It also leaves the shared ConnectionString pointing at empresa.mdb
    ''' until AbreBancoDados replaces it.
    ''' </summary>
    Private Sub AtualizarCampos()

        Console.Write("Processando..." + vbCrLf)
        If IO.File.Exists(App_Path() + "\empresa.mdb") Then
            Dim ConStr As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb"
            Dim con As New OleDbConnection(ConStr)
            Console.WriteLine("Empresa.MDB")

            ConnectionString = ConStr

            Conexao = New OleDbConnection(ConnectionString)
            ' ExecutaComando runs its commands on the shared Conexao, so that connection must be
            ' opened here before the ALTER statements.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            ExecutaComando(ConStr, con, " alter table empresa add column fantasia varchar(30) ")
            ExecutaComando(ConStr, con, " alter table empresa add column CodMunicipio varchar(10) ")
            ExecutaComando(ConStr, con, " alter table empresa add column numero varchar(10) ")
            ExecutaComando(ConStr, con, " alter table empresa add column bairro varchar(50) ")
            ExecutaComando(ConStr, con, " alter table empresa add column ibge varchar(8) ")
            ExecutaComando(ConStr, con, " alter table empresa add column Regime varchar(1)")
            ExecutaComando(ConStr, con, " alter table empresa add column BancoDeDados varchar(200)")
            ExecutaComando(ConStr, con, " alter table empresa add column NomeDoUsuario varchar(60)")
            ExecutaComando(ConStr, con, " alter table empresa add column CCM varchar(20)")
            ExecutaComando(ConStr, con, " alter table empresa add column Servidor varchar(100)")
            ExecutaComando(ConStr, con, " alter table empresa add column NomeDoBanco varchar(100)")
            ExecutaComando(ConStr, con, " alter table empresa add column Usuario varchar(50)")
            ExecutaComando(ConStr, con, " alter table empresa add column Senha varchar(50)")
            ExecutaComando(ConStr, con, " alter table empresa add column TipoDataSql varchar(20)")
            ExecutaComando(ConStr, con, " alter table empresa add column TipoBcoDados varchar(20)")
            ExecutaComando(ConStr, con, " alter table empresa add column porta varchar(10)")

            ExecutaComando(ConStr, con, " alter table empresa add column licença varchar(20)")
            ExecutaComando(ConStr, con, " alter table empresa add column Serial varchar(50)")
            ExecutaComando(ConStr, con, " alter table empresa add column ADM varchar(50)")


            Conexao.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs one non-query on the shared Conexao, which the caller must already have opened; the
    ''' banco and tabela arguments are not used. A CommandTimeout of 0 removes the time limit. The
    ''' function returns no value.
    ''' </summary>
    Public Function ExecutaComando(banco As String, tabela As OleDbConnection, MySql As String)
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
            Console.WriteLine("OK - " & MySql)
        Catch eX As Exception
            ' Errors whose text contains "já existe" (already exists) are silent, and every other
            ' error is written to the console.
            If InStr(Err.Description, "já existe") = 0 Then Console.WriteLine("** - " & MySql & " - " & Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' For SQL, builds an SQLOLEDB connection with a 2-second timeout and the password decoded by
    ''' CripSenha, plus a Jet connection string for the local estoque01.mdb. For Access, reloads the
    ''' company record, builds the Jet connection from PastaSistema and NomeDoBancoDados, and offers
    ''' a backup. A failed SQL open sets ws_erro to 1 and loading continues. A missing Access file
    ''' ends the application.
    ''' </summary>
    Public Sub AbreBancoDados(Empresa As String)

        ' The server button shows the disabled image until a connection actually opens.
        BotãoAcesso.Image = My.Resources.desable_server2
        If TipoBcoDados = "SQL" Then

            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=2; User ID=" & empresas.Usuario & ";Password=" & CripSenha(empresas.Senha) & ";Initial Catalog=" & empresas.NomeDoBanco & ";Data Source=" & empresas.Servidor
                ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\estoque01.mdb;User Id=admin;Password=;"
                ConexaoEstoque = New OleDbConnection(ConnectionStringEstoque)

                Cursor = Cursors.WaitCursor
                Conexao = New OleDbConnection(ConnectionString)

                Try
                    Conexao.Open()
                    BotãoAcesso.Image = My.Resources.enable_server2
                Catch ex As Exception
                    MsgBox("Servidor da empresa " + empresas.Fantasia + " não encontrado, verificar conexão.", MsgBoxStyle.Critical)
                    ws_erro = 1
                End Try
                Cursor = Cursors.Default
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try

        Else
            BotãoAcesso.Image = My.Resources.enable_server

            ' Empresa is the company code passed in, which may differ from the record
            ' CarregarEmpresas loaded.
            empresas = Oempresas.ConsultarEmpresaPorCódigo(Empresa)

            If empresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            BancoDeDados = empresas.BancoDeDados

            VerificarNomeDoBancoDados()
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Conexao = New OleDbConnection(ConnectionString)

            If Not IO.File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If


            ' Every "emp" in the company database path is replaced with "estoque". For example,
            ' dados\emp01.mdb becomes dados\estoque01.mdb.
            ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Replace(empresas.BancoDeDados, "emp", "estoque")

            ' The backup dialog opens only when the ini Ferramentas/Backup entry is "S",
            ' case-insensitively.
            If UCase(Trim(Fu_le_Meuini("Ferramentas", "Backup", 3))) = "S" Then
                Backup.ShowDialog()
            End If
        End If

        If TipoBcoDados = "SQL" Then
        End If


    End Sub

    ''' <summary>
    ''' Returns True or False from a ping to the company server. If the ping throws, a message is
    ''' shown and the function returns its default of Nothing.
    ''' </summary>
    Private Function verificar_IP() As Object

        Try
            If My.Computer.Network.Ping(empresas.Servidor) Then
                verificar_IP = True
            Else
                verificar_IP = False
            End If
        Catch ex As Exception
            MsgBox("Erro ao conectar na empresa: " + empresas.Fantasia + " " + Err.Description)
        End Try

    End Function

    Private Sub verificaBancoDeDados_Tabela()

    End Sub

    ''' <summary>
    ''' Only fills ListaDeProcessos with executable names and checks nothing itself.
    ''' </summary>
    Private Sub VerificarProcessos()

        ListaDeProcessos = {"Clientes.ex", "Produtos.ex", "Pedidos.ex", "pedidos_pdv.ex", "Transportadoras.ex",
                          "vendedores.ex", "Pagamentos.ex", "Recebimentos.ex", "Vendedores.ex",
                          "Profissões.ex", "Regiões.ex", "Seguimentos.ex", "Situação.ex", "CodOrigCliente.ex",
                          "Empresa.ex", "Estados.ex", "CentroCusto.ex", "CondPagto.ex", "FormaPagto.ex", "Atividades.ex",
                          "CodOrigFor.ex", "ClassFiscal.ex", "Natureza.ex", "CFOPxSIT.ex", "Operação.ex",
                          "Linha.ex", "Setor.ex", "Marca.ex", "Local.ex", "Seguimento.ex", "Moedas.ex",
                          "Unidades.ex", "NotaFiscalEntrada.ex", "Fornecedores.ex", "CodOriginal.ex",
                          "Funcionários.ex", "CodOrigFor.ex", "natureza.ex", "atividades.ex", "operação.ex", "linha.ex",
                          "setor.ex", "marca.ex", "ContaContabil.ex", "NotaFiscal.ex", "Caixa.ex", "permissao.ex", "PlanilhasExcel.ex", "Tiposdoctos.ex", "TiposDespesas.ex"}

    End Sub

    ''' <summary>
    ''' Runs three queries for unpaid payments: overdue, due today, and due in the next 30 days.
    ''' Each row becomes a line of title, due date and value, with the title and date padded to 30
    ''' characters; a 4-character title gets 26 spaces. The three lists are cleared between bands so
    ''' rows are not repeated. The email is sent to the ini pagamentos/email address even when a
    ''' query fails.
    ''' </summary>
    Private Sub VerificarPagamentos()

        Dim arr_Pedidos As New List(Of String)
        Dim arr_Vencimentos As New List(Of String)
        Dim arr_Valor As New List(Of String)

        Dim corpoEmail As String = ""


        Cursor = Cursors.WaitCursor

        corpoEmail += vbNewLine
        corpoEmail += ("Pagamentos - Vencidos            " + vbNewLine)
        corpoEmail += vbNewLine

        Conexao = New OleDbConnection(ConnectionString)

        ' Today is inserted as a culture-formatted string inside quotes, so the comparison depends
        ' on how the database reads that format.
        MySql = " select * from pagamento where vencimento < '" & Today & "' and pagamento is null "

        cmd = New OleDbCommand(MySql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                While MyDR.Read
                    arr_Pedidos.Add(CStr(MyDR("numerotitulo")))
                    arr_Vencimentos.Add(CStr(MyDR("vencimento")))
                    arr_Valor.Add(FormatNumber(MyDR("valor"), 2))
                End While

                For i As Integer = 0 To arr_Pedidos.Count - 1
                    corpoEmail &= arr_Pedidos(i) + Space(30 - Len(arr_Pedidos(i))) + arr_Vencimentos(i) + Space(30 - Len(arr_Vencimentos(i))) + arr_Valor(i) + vbNewLine
                Next
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamentos ( vencidos ). " + Err.Description, MsgBoxStyle.Critical)
        End Try
        arr_Pedidos.Clear()
        arr_Vencimentos.Clear()
        arr_Valor.Clear()

        corpoEmail += vbNewLine
        corpoEmail += ("Pagamentos - Hoje :" + vbNewLine)
        corpoEmail += vbNewLine

        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select * from pagamento where vencimento = '" & Today & "' and pagamento is null "

        cmd = New OleDbCommand(MySql, Conexao)

        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                While MyDR.Read
                    arr_Pedidos.Add(CStr(MyDR("numerotitulo")))
                    arr_Vencimentos.Add(CStr(MyDR("vencimento")))
                    arr_Valor.Add(FormatNumber(MyDR("valor"), 2))
                End While

                For i As Integer = 0 To arr_Pedidos.Count - 1
                    corpoEmail &= arr_Pedidos(i) + Space(30 - Len(arr_Pedidos(i))) + arr_Vencimentos(i) + Space(30 - Len(arr_Vencimentos(i))) + arr_Valor(i) + vbNewLine
                Next
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamentos ( Hoje ). " + Err.Description, MsgBoxStyle.Critical)
        End Try
        arr_Pedidos.Clear()
        arr_Vencimentos.Clear()
        arr_Valor.Clear()

        corpoEmail += vbNewLine
        corpoEmail += ("Pagamentos - a vencer em 30 dias :" + vbNewLine)
        corpoEmail += vbNewLine

        Conexao = New OleDbConnection(ConnectionString)
        ' The upper bound is inclusive, so a payment due exactly 30 days from today is listed.
        MySql = " select * from pagamento where vencimento > '" & Today & "' and vencimento <= '" & Today.AddDays(30) & "' " & " and pagamento is null "

        cmd = New OleDbCommand(MySql, Conexao)

        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                While MyDR.Read
                    arr_Pedidos.Add(CStr(MyDR("numerotitulo")))
                    arr_Vencimentos.Add(CStr(MyDR("vencimento")))
                    arr_Valor.Add(FormatNumber(MyDR("valor"), 2))
                End While

                For i As Integer = 0 To arr_Pedidos.Count - 1
                    corpoEmail &= arr_Pedidos(i) + Space(30 - Len(arr_Pedidos(i))) + arr_Vencimentos(i) + Space(30 - Len(arr_Vencimentos(i))) + arr_Valor(i) + vbNewLine
                Next
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Pagamentos (30 dias ). " + Err.Description, MsgBoxStyle.Critical)
        End Try
        EnviaEmail(Fu_le_Meuini("pagamentos", "email", 300).Trim(), "Pagamentos - verificar ", corpoEmail, "smtp", MailPriority.Normal, " ", " ", "", "")
        Cursor = Cursors.Default

    End Sub

    Private Sub VerificarInstanciasSQL()

    End Sub

    Private Function instanciasInstaladas() As String()

    End Function


End Class
