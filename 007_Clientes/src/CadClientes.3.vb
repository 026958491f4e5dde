' Runs a customer-registration form. On load it reads the company and user settings, opens the
' company database, fills the lookup combos, checks the user's permissions and makes sure an
' 'ATIVO' situation exists. It can then load a customer whose code is passed on the command line.
' Function keys drive the work: F2 prepares a blank entry, F10 saves, F5 deletes, and F11 reloads
' the newest customer and stamps its code into the status table. Most lookups share the form-level
' Conexao, cmd, MySql/mySQLCli and reader fields, so each query replaces the previous one's
' objects.
Imports Clientes.Model

Partial Public Class CadClientes
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns an Enter keypress into a Tab through SendKeys, so focus moves to the next control in
    ''' tab order instead of the key being consumed.
    ''' </summary>
    Private Sub CadClientes_Keypress(sender As Object, e As KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then SendKeys.Send("{TAB}")

    End Sub
    Private Sub CadClientes_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each function key maps to one action, and keys not listed fall through with no effect.
        Select Case e.KeyCode
            Case Keys.F1
                Process.Start("http://www.manual.example/Manual%20-%20Garmevio_arquivos/Page418.htm")
            Case Keys.F2               'alimenta FUNÇÃO
                ' Prepares a blank entry. It clears the boxes, locks the code box and the search
                ' and e-mail buttons, and leaves both person-type and both gender options enabled
                ' but unchecked, so the user has to pick one of each.
                LimparCaixas()
                txtCodigoCliente.Enabled = False
                Pesquisar.Enabled = False
                Email.Enabled = False
                Fisica.Checked = False
                Juridica.Checked = False
                Fisica.Enabled = True
                Juridica.Enabled = True
                GroupBox4.Enabled = True
                GroupBox5.Enabled = True
                Masc.Enabled = True
                Fem.Enabled = True
                Masc.Checked = False
                Fem.Checked = False
            Case Keys.F5               'exclui 
                ExcluirCliente()
            Case Keys.F6               'explorer 
                ExplorarClientes.Show()
            Case Keys.F7           'COnTATOS
                TabControl3.SelectTab(1)
            Case Keys.F8           'Telefones
                TabControl3.SelectTab(0)
            Case Keys.F10
                ' Turns the search and e-mail buttons back on, since F2 disabled them, before
                ' saving.
                Pesquisar.Enabled = True
                Email.Enabled = True
                SalvarCliente()
            Case Keys.F11
                Dim resp As DialogResult
                ' After confirmation, this loads the customer with the highest codigocliente into
                ' the form and then writes that code to codcli in status. The update has no WHERE
                ' clause, so it sets codcli on every row of status.
                resp = MsgBox("Esta Função, Corrige o Último Cliente Cadastrado em Status, Confirma?", MsgBoxStyle.YesNo)
                If resp = MsgBoxResult.No Then Exit Sub
                MySql = "select  top 1 * from Clientes order by codigocliente desc "
                LocalizarClienteBotão(MySql)

                MySql = " update status set  codcli = ?"
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                Try
                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    ' If the lookup found nothing and the code box is empty, CInt fails here and
                    ' the Catch shows the error message instead of running the update.
                    cmd.Parameters.AddWithValue("@codcli", CInt(txtCodigoCliente.Text))
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox("Erro Durante Atualização do Status da Tabela Clientes. " & Err.Description, MsgBoxStyle.Critical)
                Finally

                End Try

        End Select
    End Sub

    ''' <summary>
    ''' The order of steps matters. The registry settings must be read before AbreBancoDados uses
    ''' CódigoDaEmpresa, and the connection must exist before the combos are filled and the
    ''' permission check reads the database.
    ''' </summary>
    Private Sub CadClientes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim pnomeArquivoApp As String()

        Dim instance As Boolean
        instance = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1
        instance = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0

        Try
            ' Any failure reading these settings ends the whole application through End.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        CódigoDoCliente = 0

        'carrega caminho de programas e empresa
        ArquivoIni = App_Path() + "estoque.ini"
        'dados da empresa
        CarregarEmpresas()
        'abre banco de dados conforme empresa
        AbreBancoDados(CódigoDaEmpresa)

        ' When TipoBcoDados is not "SQL", this counts the customers and shows the total on the
        ' first tab, for example "250 Clientes ". CloseConnection closes Conexao once the reader
        ' is closed.
        If TipoBcoDados = "SQL" Then
        
        Else
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            MySql = "select count(codigocliente) as QteClientes from clientes "
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then TabControl1.TabPages(0).Text = MyDR("QteClientes") & " Clientes "

        End If
        ' When that file sits beside the application, its last-modified time is added to the
        ' window title, together with the company code and trade name.
        If System.IO.File.Exists(App_Path() & "\clientes.ex") Then
            Dim UltimaAtua As DateTime
            UltimaAtua = FileDateTime(App_Path() & "\clientes.ex")
          
            Text = Text & " - " & UltimaAtua & " - Empresa: " & Empresas.Código & " - " & Empresas.Fantasia
        End If

        ' This can end the application when the user has no consultation right, so the combos
        ' below are filled only for permitted users.
        VerificarUsuário()
        'seta vendedores
        EncheCombo("Vendedores", "código", "nome", "select código,nome from vendedores order by nome", txtVendedor)

        ' When the Sistema/Profissao setting reads "S" (in any case), the representative combo
        ' lists professions instead of salespeople.
        If UCase(Fu_le_Meuini("Sistema", "Profissao", 3)) = "S" Then
            EncheCombo("Profissão", "código", "descrição", "select código,descrição from profissão order by descrição", txtRepresentante)
        Else
            EncheCombo("Vendedores", "código", "nome", "select código,nome from vendedores order by nome", txtRepresentante)
        End If

        EncheCombo("Seguimento", "seg_codigo", "seg_descrição", "select * from seguimento order by seg_descrição ", txtSeguimento)
        EncheCombo("Regiao", "codigo", "descricao", "select * from regiao order by descricao", txtRegiao)
        EncheCombo("situação", "sit_codigo", "sit_descrição", "select * from situação order by sit_descrição", txtSituacao)
        EncheCombo("condições", "código", "descrição", "select * from condições order by descrição", txtCondiçãoPagamento)
        EncheCombo("classificação", "class_codigo", "class_descrição", "select * from classificação order by class_descrição", txtClassificação)


        ' Reads the code of the 'ATIVO' situation into CodAtivo. If that row is missing, it
        ' inserts one: with an explicit code 0 when clientes/Atualizarlancamento is "S", and
        ' otherwise letting the database assign sit_codigo.
        MySql = " SELECT * frOM situação where sit_descrição ='ATIVO' "
        cmd = New OleDb.OleDbCommand(MySql, Conexao)

        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' A CommandTimeout of 0 makes the command wait with no time limit.
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CodAtivo = MyDR("sit_codigo")
            Else


                Try
                    If Fu_le_Meuini("clientes", "Atualizarlancamento", 3).Trim.ToUpper = "S" Then
                        MySql = " insert into situação values (0,'ATIVO')"
                    Else
                        MySql = " insert into situação(sit_descrição) values ('ATIVO')"
                    End If

                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    MsgBox("Erro Durante Inclusão da situação ativo " & Err.Description, MsgBoxStyle.Critical)
                Finally

                End Try

            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura de situação do cliente: " & Err.Description)
        End Try

        ' The filter combos get their entries only here, so their positions are fixed: index 1 of
        ' CmbFinanceiro is "A Vencer", which LocalizaCliente relies on.
        LimparCaixas()
        CmbFinanceiro.Items.Add("Todos")
        CmbFinanceiro.Items.Add("A Vencer")
        CmbFinanceiro.Items.Add("Pagos")
        CmbFinanceiro.Items.Add("Vencidos")
        CmbCompras.Items.Add("Todos")
        CmbCompras.Items.Add("Últimos 6 Meses")
        CmbCompras.Items.Add("Últimos 12 Meses")
        cmbNotasFiscais.Items.Add("Todos")
        cmbNotasFiscais.Items.Add("Últimos 6 Meses")
        cmbNotasFiscais.Items.Add("Últimos 12 Meses")

        ' The two parameter labels change only when Parametro1 is non-blank. In that case
        ' Parametro2 is copied as it is, even if it is blank.
        If Trim(Fu_le_Meuini("Clientes", "Parametro1", 50)) <> "" Then
            Label2.Text = Trim(Fu_le_Meuini("Clientes", "Parametro1", 50))
            Label3.Text = Trim(Fu_le_Meuini("Clientes", "Parametro2", 50))
        End If

        'argumento
        pnomeArquivoApp = System.Environment.GetCommandLineArgs()
        ' Element 0 is the program path, so a second argument is taken as the customer code. For
        ' example, passing 42 opens customer 42, and a non-numeric argument reaches
        ' LocalizaCliente as 0 through Val.
        If System.Environment.GetCommandLineArgs.Length > 1 Then
            'processado com argumento
            CódigoDoCliente = pnomeArquivoApp(1)
            LocalizaCliente(Val(CódigoDoCliente), "Código")
        End If

        txtCodigoCliente.Focus()
    End Sub

    Private Sub VerificarUsuário()
        ' User code "999" gets alter, delete and consult rights with no lookup. Every other user
        ' starts with none and gains only what their permissao row for function 7 grants.
        If CódigoDoUsuário = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
        Else
            PermissãoParaAlterar = False
            PermissãoParaExcluir = False
            PermissãoParaConsultar = False
            MySql = " SELECT * frOM Permissao,usuario  WHERE permissao.idusuario = ? and usuario.idusuario=permissao.idusuario and  idfuncao=" & 7
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@idusuario", Val(CódigoDoUsuário))
            Try
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd.CommandTimeout = 0
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    If MyDR("alteracao") Then PermissãoParaAlterar = True
                    If MyDR("Exclusao") Then PermissãoParaExcluir = True
                    If MyDR("Consulta") Then PermissãoParaConsultar = True
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
            End Try
            ' A user with no matching row, or without Consulta, ends the application here. So the
            ' title line below runs only when MyDR is positioned on a row that was read.
            If PermissãoParaConsultar = False Then
                MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical)
                End
            End If
            Text = Text & "      - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")
        End If
    End Sub

    ''' <summary>
    ''' Enter in the code box looks up by code. Val keeps the leading digits, so "12a" gives 12 and
    ''' an empty box gives 0. ws_foco is held False while the lookup runs.
    ''' </summary>
    Private Sub txtCodigoCliente_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCodigoCliente.KeyPress

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then

            ws_foco = False

            CódigoDoCliente = CInt(Val(txtCodigoCliente.Text))
            LocalizaCliente(Val(txtCodigoCliente.Text), "Código")
            ws_foco = True
        End If

    End Sub

    ''' <summary>
    ''' Builds the query from ordem. "Código" puts CodigoCliente into the text, while the other
    ''' modes bind the trimmed text of the matching box to a positional ? and ignore CodigoCliente.
    ''' If ordem is none of these, mySQLCli keeps the previous query. The function returns the
    ''' default 0 on every path.
    ''' </summary>
    Public Function LocalizaCliente(ByVal CodigoCliente As Integer, ByVal ordem As String) As Integer

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        If ordem = "Código" Then
            mySQLCli = "select * from   Clientes where codigocliente = " & (CodigoCliente) & ";"
        ElseIf ordem = "Nome" Then
            mySQLCli = "select * from Clientes where razaosocial = ?;"
        ElseIf ordem = "CNPJ" Then
            mySQLCli = "select * from Clientes where cgccpf = ?;"
        ElseIf ordem = "Fantasia" Then
            mySQLCli = "select * from Clientes where sobrenome = ?;"
        End If

        cmd = New OleDb.OleDbCommand(mySQLCli, Conexao)
        If ordem = "Nome" Then
            cmd.Parameters.AddWithValue("@razaosocial", Trim(txtNome.Text))
        ElseIf ordem = "CNPJ" Then
            cmd.Parameters.AddWithValue("@cgccpf", Trim(txtCPf.Text))
        ElseIf ordem = "Fantasia" Then
            cmd.Parameters.AddWithValue("@sobrenome", Trim(txtSobrenome.Text))
        End If
        ' Pads the user name to 20 characters in the log line. For example, "ANA" gets 17 spaces,
        ' and Math.Max stops Space from getting a negative count for longer names.
        MeuLog.log(String.Format("{0}", CStr(Now) & " - Clientes         - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Consultando Cliente. " & Val(txtCodigoCliente.Text) & " - " & txtNome.Text & " - " & mySQLCli), App_Path() & "LOGWALLEG.dat")
        Try
            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' On a hit, the form is put in "Alterar" mode and the fields are filled through
            ' Campos_text. The combos, carrier, payment terms and phone grid are then resolved
            ' from the ws_ codes read after that call.
            If myDrCli.Read Then
                txtCodigoCliente.Text = myDrCli("codigocliente")
                btEnderecos.Enabled = True
                btContatos.Enabled = True
                btTelefones.Enabled = True

                ws_CodCliente = Trim(txtCodigoCliente.Text)
                ws_opção = "Alterar"
                Campos_text()
                VerificarCombos(txtVendedor, "nome", ws_codVendedor, "Vendedores", "select * from vendedores where código=" & ws_codVendedor & ";")
                VerificarCombos(txtRepresentante, "nome", ws_codRepresentante, "Vendedores", "select * from vendedores where código=" & ws_codRepresentante & ";")
                VerificarCombos(txtSeguimento, "seg_descrição", ws_CodSeguimento, "Seguimento", "select * from seguimento where seg_codigo=" & ws_CodSeguimento & ";")
                VerificarCombos(txtRegiao, "descricao", ws_CodRegião, "Regiao", "select * from regiao where codigo=" & ws_CodRegião & ";")
                VerificarCombos(txtSituacao, "sit_descrição", ws_CodSituação, "Situação", "select * from situação where sit_codigo=" & ws_CodSituação & ";")
                VerificarCombos(txtClassificação, "class_descrição", ws_CodClassificação, "classificação", "select * from classificação where class_codigo=" & ws_CodClassificação & ";")
                VerificarTransporte()

                VerificarCliCondPagto()

                CmbFinanceiro.SelectedIndex = 1

                VerificarDataGridFone()

                TabControl3.SelectTab(0)
            Else

                ' A miss returns silently and leaves the code box enabled so another code can be
                ' typed. Success or an error falls through and locks it.
                Exit Function
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura do Cliente. " & Err.Description, MsgBoxStyle.Critical)
        Finally

        End Try
        txtCodigoCliente.Enabled = False

    End Function

    ''' <summary>
    ''' Shows the name of the carrier whose código matches, using a fresh connection. When none
    ''' matches, it shows a message and returns before the explicit Close. The ordem argument plays
    ''' no part.
    ''' </summary>
    Public Function LocalizaTransporte(ByVal Codigo As Integer, ByVal ordem As String) As Integer

        mySQLCli = "select * from   transportadora where código = " & (Codigo) & ";"
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        cmd = New OleDb.OleDbCommand(mySQLCli, Conexao)

        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                txtNomeTransportadora.Text = MyDR("empresa")
            Else
                MsgBox("Transportadora Não Localizada.", MsgBoxStyle.Information)
                Exit Function
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Transportadora. " & Err.Description, MsgBoxStyle.Critical)
        Finally

        End Try
        Conexao.Close()

    End Function

    Public Function VerificarCNPJ(ByVal CNPJ As String) As Boolean

        ' More than 11 trimmed characters is treated as a CNPJ, otherwise as a CPF. For example,
        ' 14 digits goes to FormataCNPJ and 11 goes to FormataCPF, and the formatted value is what
        ' gets compared with cgccpf.
        If Len(Trim(CNPJ)) > 11 Then
            CNPJ = FormataCNPJ(CNPJ)
        Else
            CNPJ = FormataCPF(CNPJ)
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        mySQLCli = "select * from Clientes where cgccpf = ?"
        cmd = New OleDb.OleDbCommand(mySQLCli, Conexao)
        cmd.Parameters.AddWithValue("@cgccpf", CNPJ)
        Try
            cmd.Connection.Open()
            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' A duplicate loads the existing customer into the form and returns True. No match
            ' returns False, and so does an error, since the Catch sets no value.
            If myDrCli.Read Then
                MsgBox("Atenção! CNPJ/CPF, Já Catalogado no Sistema.")
                txtCodigoCliente.Enabled = True
                txtCodigoCliente.Text = myDrCli("codigocliente")
                LocalizaCliente(Val(txtCodigoCliente.Text), "Código")
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura do Cliente. " & Err.Description, MsgBoxStyle.Critical)
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Runs the SQL it is given and loads only the first row through Campos_text. Unlike
    ''' LocalizaCliente, it does not resolve the combos, grids or buttons.
    ''' </summary>
    Private Sub LocalizarClienteBotão(ByVal Mysql As String)


        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(Mysql, Conexao)

        Try
            cmd.Connection.Open()
            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrCli.Read Then
                txtCodigoCliente.Enabled = False
                txtCodigoCliente.Text = myDrCli("codigocliente")

                ws_CodCliente = Trim(txtCodigoCliente.Text)

                Campos_text()

            Else
                ' ws_CodCliente still holds the previous customer here, so the message names that
                ' code and not the one searched for.
                MsgBox("Cliente " & ws_CodCliente & ", Não Localizado No Banco de Dados", MsgBoxStyle.Information)

            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura do Cliente: " & ws_CodCliente, MsgBoxStyle.Critical)
            ' On error the boxes are cleared, and the Finally still checks the connection state,
            ' so closing twice has no further effect.
            LimparCaixas()
            Conexao.Close()
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The next code is the highest existing one plus one, so a maximum of 57 proposes 58. The
    ''' local cmd and myDrCli shadow the form-level fields, which leaves any shared reader
    ''' untouched.
    ''' </summary>
    Private Sub NovoCliente()
        Dim myAccessCONN As OleDb.OleDbConnection
        myAccessCONN = New OleDb.OleDbConnection(ConnectionString)
        Dim cmd As OleDb.OleDbCommand
        Dim myDrCli As OleDb.OleDbDataReader

        mySQLCli = "select max(codigocliente) as CodigoCliente  from Clientes ;"
        cmd = New OleDb.OleDbCommand(mySQLCli, myAccessCONN)
        Try
            cmd.Connection.Open()
            cmd.CommandType = Data.CommandType.Text
            myDrCli = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrCli.Read Then
                txtCodigoCliente.Text = myDrCli("codigocliente") + 1

            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura do Cliente.", MsgBoxStyle.Critical)
        Finally
            ' The connection is closed explicitly in case the reader was never opened, so
            ' CloseConnection would not run.
            If myAccessCONN.State = ConnectionState.Open Then myAccessCONN.Close()
        End Try
    End Sub


End Class
