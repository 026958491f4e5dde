' Sets up the product catalogue form and maps its function keys to clear, delete, search, save and
' exit. On Load it reads the company and user codes from the registry, resolves the company
' record, builds the connection strings, checks user rights, fills the combo boxes and checks the
' IBPT date and minimum stock. The methods share fields rather than passing values: Conexao, cmd,
' MyDR, MySql, EMpresas, TipoBcoDados and the permission flags. Load's order therefore matters:
' CarregarEmpresas must set EMpresas and TipoBcoDados before AbreBancoDados builds
' ConnectionString and Conexao, and only then can VerificarUsuário query permissions. Readers open
' with CommandBehavior.CloseConnection, so closing a reader also closes Conexao.
Imports System.Data.OleDb

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each key is tested separately, so one event runs only the action for its key. F12 uses End,
    ''' which stops the process at once instead of closing the form normally.
    ''' </summary>
    Private Sub CatalogoProdutos_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ' F1 passes the help page to the shell, which opens it in the default browser.
            System.Diagnostics.Process.Start("http://www.software.example/Manual%20-%20Sistema_arquivos/Page554.htm")
        End If
        If e.KeyCode = Keys.F2 Then
            LimparCampos()
        End If
        If e.KeyCode = Keys.F3 Then
            ExcluirProduto()
        End If
        If e.KeyCode = Keys.F4 Then
            procuraprodutos.Show()
        End If
        If e.KeyCode = Keys.F10 Then
            SalvarProduto()
        End If
        If e.KeyCode = Keys.F12 Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Any close of this form that is not already part of an application exit ends the whole
    ''' application.
    ''' </summary>
    Private Sub catalogoProdutos_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Mono's Application.Exit closes this form again without .NET's guard: once is enough.
        If e.CloseReason <> CloseReason.ApplicationExitCall Then Application.Exit()
    End Sub

    ''' <summary>
    ''' Steps run in dependency order: registry values, company record, connection, user rights,
    ''' then the queries that need the open database. Any fatal problem along the way stops the
    ''' program with End.
    ''' </summary>
    Private Sub CatalogoProdutos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'declara variaveis
        Dim VarBool As Boolean

        VarBool = System.Diagnostics.Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        ' True when at least two processes share this program's name. For example, two running
        ' copies give an array of length 2, whose upper bound 1 is above 0.
        VarBool = System.Diagnostics.Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
        If VarBool Then
            ' Answering No ends this new copy before any settings or database work is done.
            If MsgBox("Aplicativo Já Esta Aberto, Deseja Abrir Outra Tela ?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then End
        End If

        Try
            ' GetSetting returns the given default "" when a key is missing, so absent values
            ' reach CarregarEmpresas as empty strings rather than errors.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch ex As Exception
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ' ArquivoIni is set here, before the first Fu_le_Meuini call below.
        ArquivoIni = App_Path() + "estoque.ini"

        CarregarEmpresas()
        ' The connection is built from the shared CódigoDaEmpresa and EMpresas, which
        ' CarregarEmpresas may just have changed.
        AbreBancoDados(CódigoDaEmpresa)
        EmpresaRemetente = EMpresas.Fantasia

        ' A missing, zero or non-numeric setting makes Val return 0, so the precision falls back
        ' to 2. A setting of "3" gives 3.
        If Val(Fu_le_Meuini("Sistema", "DecimalValor", 10)) > 0 Then
            DecimalValor = Fu_le_Meuini("Sistema", "DecimalValor", 10)
        Else
            DecimalValor = 2
        End If

        ' The permission query depends on the Conexao that AbreBancoDados has just created.
        VerificarUsuário()

        ' Makes sure the log folder exists before anything tries to write to it.
        If Not System.IO.Directory.Exists("c:\log") Then
            ' Create the directory.
            System.IO.Directory.CreateDirectory("c:\log")
        End If

        MySql = "select count(estoque_codigo) as QteProdutos from produtos "
        cmd = New OleDbCommand(MySql, Conexao)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' The count is shown as text; for example, 152 rows display "152 Produtos ".
        If MyDR.Read Then textbox1.Text = MyDR("Qteprodutos") & " Produtos "

        ' Dir returns "" when the file is absent. Only when the file exists does the title gain
        ' its timestamp and the company code and name.
        If Dir(App_Path() + "\produtos.ex") <> "" Then
            Dim dt As DateTime
            dt = FileDateTime(App_Path() + "\produtos.ex")
            Me.Text = Me.Text & " - " & dt & " - Empresa: " & EMpresas.Código & " - " & EMpresas.Empresa
        End If

        'altera o estado dos controles
        txtSaldoAnterior.Enabled = False
        ' These fields hold stock totals and dates, so they are shown but cannot be edited on this
        ' form.
        txtEntradas.Enabled = False
        txtSaidas.Enabled = False
        txtSaldoAtual.Enabled = False
        txtUltimaVenda.Enabled = False
        txtCadastro.Enabled = False

        'carrega comboboxes
        EncheCombo(txtLinha, "select * from linha", "Linha_descricao")
        ' Each call passes a lookup-table query and the column whose values the combo lists.
        EncheCombo(txtSetor, "select * from setor", "setor_descricao")
        EncheCombo(txtMarca, "select * from marca", "marca")
        EncheCombo(txtUnidade, "select * from unidade", "unidade_descricao")
        EncheCombo(txtLocalizacao, "select * from localização", "descrição")
        EncheCombo(txtMoeda, "select * from moedas", "descrição")
        EncheCombo(txtTipo, "select * from tipoproduto", "descrição")
        EncheCombo(txtECF, "select * from icms", "descrição")

        ComboTipoValidade.Items.Add("Garantia")
        ComboTipoValidade.Items.Add("Validade")

        ' Each origin item begins with its code digit, so an item's list index equals that code
        ' (index 0 is "0", index 8 is "8").
        txtOrigem.Items.Add("0 - Nacional")
        txtOrigem.Items.Add("1 - Estrangeira - Importação Direta")
        txtOrigem.Items.Add("2 - Estrangeira - Adquirida no Mercado Interno")
        txtOrigem.Items.Add("3 - Nacional importação superior a 40%")
        txtOrigem.Items.Add("4 - Nacional")
        txtOrigem.Items.Add("5 - Nacional importação inferior a 40%")
        txtOrigem.Items.Add("6 - Estrangeira importada diretamente, sem similar nacional")
        txtOrigem.Items.Add("7 - Estrangeira - Adquirida no Mercado Interno, sem similar nacional")
        txtOrigem.Items.Add("8 - Nacional - importação superior a 70%")

        ' Regimes "1" and "2" get the Simples Nacional CSOSN list and "3" gets the normal CST
        ' list. Any other value only shows a warning and leaves txtSit2 empty. In both lists the
        ' first item is a heading row, which pushes every code down by one index.
        If EMpresas.Regime = "1" Or EMpresas.Regime = "2" Then
            txtSit2.Items.Add("      Simples Nacional:")
            txtSit2.Items.Add("101 - Tributada Com Permissão de Crédito")
            txtSit2.Items.Add("102 - Tributada Sem Permissão de Crédito")
            txtSit2.Items.Add("103 - Isenção do Icms para Faixa de Receita Bruta")
            txtSit2.Items.Add("201 - Tributada Com Permissão de Crédito e Com Cobrança do ICMS por ST")
            txtSit2.Items.Add("202 - Tributada Sem Permissão de Crédito e Com Cobrança do ICMS por ST")
            txtSit2.Items.Add("203 - Isenção do Icms para Faixa de Receita Bruta e Com Cobrança do ICMS por ST")
            txtSit2.Items.Add("300 - Imune")
            txtSit2.Items.Add("400 - Não Tributada")
            txtSit2.Items.Add("500 - Icms Cobrado Anteriormente por ST ou por Antecipação")
            txtSit2.Items.Add("900 - Outros")
        ElseIf EMpresas.Regime = "3" Then
            txtSit2.Items.Add("     Tributação Normal:")
            txtSit2.Items.Add("00 - Tributada Integralmente")
            txtSit2.Items.Add("10 - Tributada Com Cobrança do Icms por ST")
            txtSit2.Items.Add("10 - Tributada Com Cobrança do Icms por ST ( com partilha do ICMS entre a UF de origem e a UF de destino ou a UF definida na legislação )")
            txtSit2.Items.Add("20 - Com Redução da base de Cálculo")
            txtSit2.Items.Add("30 - Isenta ou Não Tributada e Com Cobrança do Icms por ST")
            txtSit2.Items.Add("40 - Isenta")
            txtSit2.Items.Add("41 - Não Tributada")
            txtSit2.Items.Add("41 - Não Tributada ( ICMSST devido para a UF de destino, nas Operações Interestaduais de produtos que tiveram retenção de ICMS por ST na UF do remetente )")
            txtSit2.Items.Add("50 - Suspensão")
            txtSit2.Items.Add("51 - Diferimento")
            txtSit2.Items.Add("60 - Cobrado Anteriormente por ST")
            txtSit2.Items.Add("70 - Com redução da base de cálculo e cobrança do ICMS por ST")
            txtSit2.Items.Add("90 - Outras ( com partilha do ICMS entre a UF de destino e a UF definida na legislação )")
            txtSit2.Items.Add("90 - Outras")
        Else
            MsgBox("Verificar Regime no arquivo empresas.", MsgBoxStyle.Critical)
        End If

        'Exibe Labels
        If Trim(Fu_le_Meuini("Produtos", "LabelAvista", 20)) <> "" Then
            ' Each caption from the ini replaces the designer text only when the setting is not
            ' blank.
            Label45.Text = Trim(Fu_le_Meuini("Produtos", "LabelAvista", 20))
        End If
        If Trim(Fu_le_Meuini("Produtos", "LabelTabela", 20)) <> "" Then
            Label46.Text = Trim(Fu_le_Meuini("Produtos", "LabelTabela", 20))
        End If
        If Trim(Fu_le_Meuini("Produtos", "LabelPromocao", 20)) <> "" Then
            Label47.Text = Trim(Fu_le_Meuini("Produtos", "LabelPromocao", 20))
        End If

        ' Commas in the quantity mask become dots. A blank setting leaves MascaraQtde at 0.
        If Trim(Fu_le_Meuini("sistema", "MascaraQtde", 10)) <> "" Then
            MascaraQtde = Trim(Fu_le_Meuini("sistema", "MascaraQtde", 10))
            MascaraQtde = Replace(MascaraQtde, ",", ".")
        Else
            MascaraQtde = 0
        End If

        'verifica validade do ibpt
        If Trim(Fu_le_Meuini("Produtos", "ValidadeIBPT", 15)) = "" Then
            ' A blank IBPT date hides this form and shows FrmIBPT modally. The date is read again
            ' after the dialog closes, so the title shows whatever the ini holds at that point.
            Me.Visible = False
            FrmIBPT.ShowDialog()
            Me.Visible = True
            Me.Text = Me.Text & " - Validade IBPT: " & Fu_le_Meuini("Produtos", "ValidadeIBPT", 15)
        Else
            ' DateDiff counts days from today to the stored date, so a negative result means the
            ' date has passed. A stored date nine days before today gives -9, which opens the
            ' dialog.
            If DateDiff("d", Format(Today, "dd/MM/yyyy"), Trim(Fu_le_Meuini("Produtos", "ValidadeIBPT", 15))) < 0 Then
                Me.Visible = False
                FrmIBPT.ShowDialog()
                Me.Visible = True
                Me.Text = Me.Text & " - Validade IBPT: " & Fu_le_Meuini("Produtos", "ValidadeIBPT", 15)
            End If
            Me.Text = Me.Text & " - Validade IBPT: " & Fu_le_Meuini("Produtos", "ValidadeIBPT", 15)
        End If

        ' The ini flag "N" jumps past the whole minimum-stock check, straight to skipMinimo.
        If Fu_le_Meuini("Produtos", "ListarEstoqueMinimo", 3).Trim.ToUpper = "N" Then
            GoTo skipMinimo
        End If
        'informa que existem prods com estoque abaixo do minimo
        Conexao = New OleDbConnection(ConnectionString)
        ' A product counts when it is active, has a positive minimum and its balance (previous +
        ' entries − exits) is below that minimum. For example, minimum 5 with 3 + 4 − 3 = 4 is
        ' counted. SQL Server compares the active flag with 1, while Jet compares it with true.
        If TipoBcoDados = "SQL" Then
            MySql = "select count(*) as minimo from produtos where  estoque_minimo > 0 and estoque_anterior+entradas-saídas<estoque_minimo and estoque_ativo=1  "
        Else
            MySql = "select count(*) as minimo from produtos where  estoque_minimo > 0 and estoque_anterior+entradas-saídas<estoque_minimo and  estoque_ativo=true "
        End If

        cmd = New OleDbCommand(MySql, Conexao)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If MyDR("minimo") > 0 Then
                    ' Style 35 is Yes/No/Cancel (3) plus the question icon (32). MsgBox returns 6
                    ' for Yes and 7 for No; Cancel or closing the box falls to Case Else.
                    Select Case MsgBox("Existem " & MyDR("minimo") & " produtos com estoque mínimo, deseja visualizar?", 35, "Estoque Mínimo")
                        Case 6 'clicou yes
                            VerificarEstoqueMinimo()
                        Case 7 'clicou no
                        Case Else
                            'CLICOU CANCELAR OU X
                            If MsgBox("Atenção! Não deseja mais receber informação do estoque mínimo?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                                ' Writing "N" makes later loads skip the check through the flag
                                ' tested above.
                                EscreveIni("Produtos", "ListarEstoqueMinimo", "N")
                            End If
                    End Select
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro durante leitura do estoque minimo. " & Err.Description, MsgBoxStyle.Critical)
        Finally
        End Try

skipMinimo:

        ' Partial invoicing is enabled only by the exact setting "S", ignoring case and spaces.
        ' Any other value leaves Button5 as designed.
        If Fu_le_Meuini("pedido", "FaturarParcial", 3).Trim.ToUpper = "S" Then
            Button5.Visible = True
        End If

        ' The form starts with the active checkbox ticked.
        CheckAtivo.Checked = True

    End Sub
    ''' <summary>
    ''' Runs a non-query on the shared Conexao without opening it, so the caller must have the
    ''' connection open. A timeout of 0 lets the command run with no time limit. Failures only show
    ''' a message box and are not passed back to the caller.
    ''' </summary>
    Public Function ExecutaComando(MySql As String) As Object
        Try
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro: ", MsgBoxStyle.Critical)
        Finally
        End Try
    End Function
    ''' <summary>
    ''' User code "999" gets every right and the name ADM without any query. Other users start with
    ''' no rights and gain only those marked true in their permission row for function 13. A missing
    ''' row, or a failed read, leaves consult rights off and ends the program.
    ''' </summary>
    Private Sub VerificarUsuário()

        If CódigoDoUsuário = "999" Then

            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            NomeDoUsuário = "ADM"

        Else                    'VERIFICA PERMISSSÕES DO USUÀRIO
            PermissãoParaAlterar = False
            PermissãoParaExcluir = False
            PermissãoParaConsultar = False

            MySql = " SELECT * frOM Permissao,usuario " _
                        & " WHERE permissao.idusuario =?" _
                        & " and usuario.idusuario=permissao.idusuario" _
                        & " and  idfuncao=" & 13

            cmd = New OleDbCommand(MySql, Conexao)
            Try
                ' A non-numeric user code makes CInt throw. The catch shows the error, all flags
                ' stay False, and the consult check below then ends the program.
                cmd.Parameters.AddWithValue("@idusuario", CInt(CódigoDoUsuário))
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd.CommandTimeout = 0
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    ' Each permission column is read as a Boolean. A true value grants that right;
                    ' otherwise it stays False.
                    If MyDR("alteracao") Then
                        PermissãoParaAlterar = True
                    End If
                    If MyDR("Exclusao") Then
                        PermissãoParaExcluir = True
                    End If
                    If MyDR("Consulta") Then
                        PermissãoParaConsultar = True
                    End If

                    NomeDoUsuário = MyDR("usuario")
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
            End Try

            If PermissãoParaConsultar = False Then
                MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical)
                End
            End If
            Text = Text & "      - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")
            MyDR.Close()
        End If

    End Sub

    ''' <summary>
    ''' Returns True for code "999". For other users it finds the permission row joined to the
    ''' function whose description matches função: a row with alteracao false gives False, and no
    ''' row at all gives True. On a read error it shows the message and appends a note to the form
    ''' title.
    ''' </summary>
    Private Function VerificarPermissão(função As String)

        If CódigoDoUsuário = "999" Then     'si es administrador retorna true
            VerificarPermissão = True
            Exit Function
        End If

        Sql = "SELECT * frOM Permissao,funcao " _
                & " WHERE permissao.idusuario =?" _
                & " And descricao =?" _
                & " and permissao.idfuncao=funcao.idfuncao "

        cmd = New OleDbCommand(Sql, Conexao)
        Try
            ' OleDb binds "?" placeholders by position, not by name, so these parameters must be
            ' added in the same order as the placeholders in Sql.
            cmd.Parameters.AddWithValue("@idusuario", CInt(CódigoDoUsuário))
            cmd.Parameters.AddWithValue("@descricao", função)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                If MyDR("alteracao") Then
                    VerificarPermissão = True
                Else
                    VerificarPermissão = False
                    Exit Function
                End If

            Else
                VerificarPermissão = True
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
            GoTo saida
        End Try

        Exit Function
saida:

        Text = Text & " verificar permissão - " & função & " - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")

    End Function

    ''' <summary>
    ''' Loads the company record, falling back to company "1" with a warning and ending the program
    ''' if that is missing too. TipoBcoDados changes only for "SQL" or "POSTGRESQL"; any other value
    ''' leaves it as it was.
    ''' </summary>
    Private Sub CarregarEmpresas()
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo("1")
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            CódigoDaEmpresa = "1"
        End If

        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        TipoDataSql = EMpresas.TipoDataSQL

        ' A company name containing this text saves 2 as the registry company code and switches
        ' the current code to 2.
        If EMpresas.Empresa.ToUpper.Contains("RENOVE") Then
            SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", 2)
            CódigoDaEmpresa = 2
        End If

        BancoDeDados = EMpresas.BancoDeDados

        VerificarNomeDoBancoDados()
    End Sub

    Public Sub AbreBancoDados(Empresa As String)

        ' Converting the code to a number lets Format pad it to two digits, so company 3 gives
        ' Estoque03.mdb in the Jet branch.
        Dim Cod As Double = CódigoDaEmpresa

        ' The SQL Server branch opens the connection once to prove the server and credentials
        ' work. Any failure shows the error and ends the program, and the connection is closed
        ' again once the strings are built.
        If TipoBcoDados = "SQL" Then
            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" + EMpresas.Usuario + ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" + EMpresas.NomeDoBanco + ";Data Source=" + EMpresas.Servidor

                Conexao = New OleDbConnection(ConnectionString)

                Conexao.Open()

                ConnectionStringImposto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=sa;Password=<password>;Initial Catalog=ImpostoIBPT;Data Source=" & ServidorIBPT()

                ConnectionStringCest = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "cest.mdb"

                ConnectionStringNCM = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "ncm.mdb"

                TipoDataSql = EMpresas.TipoDataSQL
                TipoBcoDados = EMpresas.TipoBcoDados

                ' Codes above 1 use their own two-digit stock file, such as Estoque02.mdb. Code 1
                ' or lower uses Estoque01.mdb.
                If CódigoDaEmpresa > 1 Then
                    ConnectionStringKardex = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "Estoque" + Format(CDbl(CódigoDaEmpresa), "00") + ".mdb"
                Else
                    ConnectionStringKardex = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "Estoque" + "01.mdb"
                End If

            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()
        Else
            ' The Jet branch needs the database file to exist, ending the program if it does not.
            ' The final ConnectionString drops the user and password parts used in the first one.
            VerificarNomeDoBancoDados()

            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + EMpresas.BancoDeDados _
                                & ";User Id=admin;Password=;"

            Conexao = New OleDbConnection(ConnectionString)

            If System.IO.File.Exists(BancoDeDados) = False Then
                MsgBox("Atenção! Banco de Dados " & EMpresas.BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If

            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + EMpresas.BancoDeDados
            ConnectionStringKardex = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "Estoque" + Format(Cod, "00") + ".mdb"
            ConnectionStringCest = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "cest.mdb"
            ConnectionStringNCM = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + PastaSistema + "ncm.mdb"
            ConnectionStringImposto = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=sa;Password=<password>;Initial Catalog=ImpostoIBPT;Data Source=" & ServidorIBPT()

        End If
    End Sub

    ''' <summary>The IBPT tax database's server: estoque.ini [Produtos] ServidorIBPT, by default the address it always had.</summary>
    Private Function ServidorIBPT() As String
        ServidorIBPT = Trim(Fu_le_Meuini("Produtos", "ServidorIBPT", 100))
        ' A setting that is blank or only spaces also falls back to the built-in server.
        If ServidorIBPT = "" Then ServidorIBPT = "203.0.113.10"
    End Function

End Class
