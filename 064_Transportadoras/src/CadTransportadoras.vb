' Registration form for freight carriers, driven by toolbar buttons and function keys that share
' the same routines. On load it reads company, user and path settings from the registry, resolves
' the company record through the business layer and prepares the shared connection string.
' CarregarEmpresas must run before AbreBancoDados, because it fills EMpresas and the global
' TipoBcoDados that AbreBancoDados branches on. Connections, commands, readers, SQL text and the
' current mode (Botao) live in module-level globals that the combo-filling routines and the New
' routine share. Each combo filler opens its own connection from a stored connection string and
' closes it when done.
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' OEmpresas is the business-layer object used for company lookups; EMpresas holds the current
    ''' company record and is reassigned by both CarregarEmpresas and AbreBancoDados.
    ''' </summary>
    Dim OEmpresas As New Transportadoras.BLL.Empresa
    Dim EMpresas As New Transportadoras.Model.Empresa

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BarradeMenus As System.Windows.Forms.ToolStrip
    Friend WithEvents Novo As System.Windows.Forms.ToolStripButton
    Friend WithEvents Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Ajuda As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExplorarTransp As System.Windows.Forms.ToolStripButton
    Friend WithEvents btImprimir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSeguimento As System.Windows.Forms.ComboBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtSite As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtCelular As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTelefone2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtFax As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTelefone1 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtRamal1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRamal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtContato As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCEP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtCidade As System.Windows.Forms.ComboBox
    Friend WithEvents txtUF As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBairro As System.Windows.Forms.TextBox
    Friend WithEvents txtRua As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCNPJ As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtIE As System.Windows.Forms.TextBox
    Friend WithEvents lblIE As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFantasia As System.Windows.Forms.TextBox
    Friend WithEvents txtRazaoSocial As System.Windows.Forms.TextBox
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblCNPJ As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CheckFisica As System.Windows.Forms.RadioButton
    Friend WithEvents CheckJuridica As System.Windows.Forms.RadioButton
    Friend WithEvents txtCPF As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Inativo As System.Windows.Forms.RadioButton
    Friend WithEvents Ativo As System.Windows.Forms.RadioButton
    Friend WithEvents BtProcuraCep As System.Windows.Forms.Button

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Function keys mirror the toolbar. F1 opens the help page in the default browser, F2 starts a
    ''' new record, F3 deletes, F5 shows the carrier explorer, F10 saves and F12 closes. Each test
    ''' is independent, but only one KeyCode arrives per event.
    ''' </summary>
    Private Sub CadTransportadoras_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then System.Diagnostics.Process.Start("http://www.garmevio.example/Manual%20-%20Garmevio_arquivos/Page948.htm")
        If e.KeyCode = Keys.F2 Then FuncaoNovo()
        If e.KeyCode = Keys.F3 Then FuncaoExcluir()
        If e.KeyCode = Keys.F5 Then ExplorarTransportadoras.Show()
        If e.KeyCode = Keys.F10 Then FuncaoSalvar()
        If e.KeyCode = Keys.F12 Then Close()
    End Sub

    Private Sub CadTransportadoras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' GetSetting returns the "" default for a missing key rather than raising an error, so
            ' an absent company code reaches CarregarEmpresas as an empty string and is handled by
            ' its fallback there.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            ' End stops the whole application at once, not just this form.
            MsgBox("Empresa Não Localizada.", vbCritical)
            End
        End Try
        ArquivoIni = App_Path() + "estoque.ini"

        ' The order matters: CarregarEmpresas sets EMpresas and TipoBcoDados, and AbreBancoDados
        ' reads both.
        Call CarregarEmpresas()

        Call AbreBancoDados(CódigoDaEmpresa)


        ' Save and Delete start disabled and legal entity is the default person type; FuncaoNovo
        ' later enables Save.
        Salvar.Enabled = False
        Excluir.Enabled = False
        CheckJuridica.Checked = True

        Dim DataArquivo As Date
        ' Appends the last-modified timestamp of the application file to the window caption.
        If Dir(App_Path() + "transportadoras.ex") <> "" Then
            DataArquivo = FileDateTime(App_Path() + "\transportadoras.ex")
        Else
            DataArquivo = FileDateTime(App_Path() + "\transportadoras.exe")
        End If
        Text = Text + " - " + CStr(DataArquivo)

        Exit Sub
    End Sub
    ''' <summary>
    ''' Looks up the company by the stored code. If nothing comes back, it warns and retries with
    ''' company 1. If that also fails, the application ends. After a successful fallback the global
    ''' code is reset to "1", so AbreBancoDados opens the same company that was found.
    ''' </summary>
    Private Sub CarregarEmpresas()

        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", vbCritical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical)
                End
            End If
            CódigoDaEmpresa = "1"
        End If

        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados; any other value leaves the global as it
        ' was. In AbreBancoDados only "SQL" has its own branch, so every other value takes the
        ' file-database path.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        Else
            If EMpresas.TipoBcoDados = "POSTGRESQL" Then
                TipoBcoDados = "POSTGRESQL"
            End If
        End If
        Cursor = Cursors.Default


    End Sub

    ''' <summary>
    ''' In the SQL branch, this builds a SQLOLEDB string from the company record, with the stored
    ''' password passed through CripSenha and a 900-second connect timeout. It opens the connection
    ''' once and closes it again. In the other branch it looks the company up again by the Empresa
    ''' argument, splits its database path and builds a Jet 4.0 string. Any connection failure, and
    ''' a database file that does not exist, both end the application.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)

        If TipoBcoDados = "SQL" Then
            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor

                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try

            ' The connection is closed right after the test. Later readers build their own
            ' OleDbConnection from ConnectionString, so only the string is needed from here on.
            Conexao.Close()

            Exit Sub
        End If


        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa não localizada.", vbCritical)
            ' Leaving here keeps whatever ConnectionString and Conexao were set before.
            Exit Sub
        Else
            BancoDeDados = EMpresas.BancoDeDados

            VerificarNomeDoBancoDados()
        End If


        ' PastaSistema and NomeDoBancoDados joined back together equal the original BancoDeDados
        ' path. The connection object is created here but not opened.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
        Conexao = New OleDbConnection(ConnectionString)

        ' Checks that the file exists, so a missing database is reported here and not at the first
        ' query.
        If System.IO.File.Exists(BancoDeDados) = False Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", vbCritical)
            End
        End If

    End Sub

    ''' <summary>
    ''' Splits BancoDeDados at its last backslash by walking backward and prepending characters
    ''' until one is found. For "C:\Dados\est.mdb" (16 chars), x stops at 9, so NomeDoBancoDados is
    ''' "est.mdb" and PastaSistema is "C:\Dados\", trailing backslash included. With no backslash, x
    ''' ends at 0: the name is the whole string and Mid(…,1,0) leaves the folder empty. An empty
    ''' path leaves both empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim x, tam As Integer

        NomeDoBancoDados = ""
        PastaSistema = ""
        tam = BancoDeDados.Length

        x = tam
        Do While x >= 1
            If Mid(BancoDeDados, x, 1) = "\" Then
                Exit Do
            Else
                NomeDoBancoDados = Mid(BancoDeDados, x, 1) & NomeDoBancoDados

            End If
            x = x - 1
        Loop
        PastaSistema = Mid(BancoDeDados, 1, x)

    End Sub

    ''' <summary>
    ''' Opens the help page for this screen in the default browser through the shell.
    ''' </summary>
    Private Sub Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ajuda.Click
        System.Diagnostics.Process.Start("http://www.garmevio.example/Manual%20-%20Garmevio_arquivos/Page630.htm")
    End Sub
    ''' <summary>
    ''' Fills the segment combo with distinct activity names from the main database, sorted. An
    ''' empty table leaves the list empty.
    ''' </summary>
    Private Sub EncheSeguimento()

        txtSeguimento.Items.Clear()

        ' A fresh connection is made from the shared ConnectionString, so this only works after
        ' AbreBancoDados has set it.
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select distinct Atividade from Atividade order by Atividade"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()

            ' CloseConnection makes closing the reader also close the connection. The Finally
            ' block still closes it if an exception struck before or during reading.
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Reading one row and then looping gives the same items as a single Do While Read
            ' loop.
            If MyDR2.Read = True Then
                txtSeguimento.Items.Add(MyDR2("Atividade"))
                Do While MyDR2.Read
                    txtSeguimento.Items.Add(MyDR2("Atividade"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Atividade:" & Err.Description, +vbOKOnly + vbCritical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Fills the city combo from the IBGE table through its own connection string. The blank first
    ''' item lets the user leave the city unselected. The query has no state filter, so names from
    ''' all states are listed together.
    ''' </summary>
    Private Sub EncheCidade()

        txtCidade.Items.Clear()

        txtCidade.Items.Add("")


        ConexaoIbge = New OleDbConnection(ConnectionStringIbge)

        MySqlIBGE = "select distinct NomeMunic from IBGE order by NomeMunic"

        cmd = New OleDbCommand(MySqlIBGE, ConexaoIbge)
        Try
            cmd.Connection.Open()

            MyDRIBGE = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRIBGE.Read = True Then
                txtCidade.Items.Add(MyDRIBGE("NomeMunic"))
                Do While MyDRIBGE.Read
                    txtCidade.Items.Add(MyDRIBGE("NomeMunic"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela IBGE:" & Err.Description, +vbOKOnly + vbCritical, "Garmevio")
        Finally
            If ConexaoIbge.State = ConnectionState.Open Then ConexaoIbge.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the state combo with distinct state values from IBGE, sorted, after a blank first
    ''' item. Errors are shown in a message box and the list stays as far as it got.
    ''' </summary>
    Private Sub EncheUf()

        txtUF.Items.Clear()
        txtUF.Items.Add("")


        ConexaoIbge = New OleDbConnection(ConnectionStringIbge)

        MySqlIBGE = "select distinct Estado from IBGE order by Estado"

        cmd = New OleDbCommand(MySqlIBGE, ConexaoIbge)
        Try
            cmd.Connection.Open()

            MyDRIBGE = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRIBGE.Read = True Then
                txtUF.Items.Add(MyDRIBGE("Estado"))
                Do While MyDRIBGE.Read
                    txtUF.Items.Add(MyDRIBGE("Estado"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela IBGE:" & Err.Description, +vbOKOnly + vbCritical, "Garmevio")
        Finally
            If ConexaoIbge.State = ConnectionState.Open Then ConexaoIbge.Close()
        End Try

    End Sub
    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        Close()
    End Sub

    Private Sub Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Novo.Click

        FuncaoNovo()

    End Sub
    ''' <summary>
    ''' Switches the form into create mode. It records "Novo" in the shared Botao flag and disables
    ''' New so it cannot be pressed again. It enables Save and Clear but keeps Delete off, since no
    ''' saved record is loaded. Every input field is unlocked, Active is preselected and focus moves
    ''' to the company name.
    ''' </summary>
    Private Sub FuncaoNovo()
        Botao = ""
        Botao = "Novo"
        Novo.Enabled = False
        Salvar.Enabled = True
        Excluir.Enabled = False
        Limpar.Enabled = True
        txtRazaoSocial.Enabled = True
        txtCNPJ.Enabled = True
        txtFantasia.Enabled = True
        txtIE.Enabled = True
        txtRua.Enabled = True
        txtBairro.Enabled = True
        txtCidade.Enabled = True
        txtCEP.Enabled = True
        txtUF.Enabled = True
        txtContato.Enabled = True
        txtTelefone1.Enabled = True
        txtRamal1.Enabled = True
        txtFax.Enabled = True
        txtTelefone2.Enabled = True
        txtRamal2.Enabled = True
        txtCelular.Enabled = True
        txtEmail.Enabled = True
        txtSite.Enabled = True
        GroupBox4.Enabled = True
        txtSeguimento.Enabled = True
        Ativo.Checked = True


        ' The code box stays read-only while a new record is being entered.
        txtCodigo.Enabled = False

        txtRazaoSocial.Focus()

    End Sub

    ''' <summary>
    ''' Clear delegates to LimparTela.
    ''' </summary>
    Private Sub Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
        LimparTela()
    End Sub

End Class
