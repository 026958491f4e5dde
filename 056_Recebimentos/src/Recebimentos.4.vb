' Windows Forms code for a receivables screen: it signs in to Google Drive, checks the current
' user's permissions, picks the company database, fills the lookup lists and handles clearing,
' deleting and looking up a title. Startup code is expected to call CarregarEmpresas before
' AbreBancoDados, because the SQL branch reads the EMpresas record loaded there. AbreBancoDados
' leaves ConnectionString set, and every later query builds its connection from it. Conexao, cmd
' and the readers are shared fields that each routine replaces or reopens as needed.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Data.OleDb
Imports Google.Apis.Auth.OAuth2
Imports Google.Apis.Drive.v3
Imports Google.Apis.Util.Store

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Client secrets come from credentials.json, opened relative to the current working directory.
    ''' The granted token is cached in a "credential" folder beside the executable. Reading .Result
    ''' blocks the UI thread until the browser consent flow finishes.
    ''' </summary>
    Private Function Autenticar() As UserCredential
        Using Fluxo As FileStream = New FileStream("credentials.json", FileMode.Open, FileAccess.Read)
            Dim CaminhoCredenciais As String = Path.Combine(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location), "credential")
            Return GoogleWebAuthorizationBroker.AuthorizeAsync(Google.Apis.Auth.OAuth2.GoogleClientSecrets.Load(Fluxo).Secrets,
                                                                {DriveService.Scope.Drive, DriveService.Scope.DriveFile},
                                                                "user", CancellationToken.None, New FileDataStore(CaminhoCredenciais, True)).Result
        End Using
    End Function

    ''' <summary>
    ''' Wraps the credential so every Drive request carries its OAuth token.
    ''' </summary>
    Private Function AbrirServico(ByVal Credenciais As UserCredential) As DriveService
        Return New DriveService(New Google.Apis.Services.BaseClientService.Initializer() With {
                                    .HttpClientInitializer = Credenciais
                                })
    End Function

    Private Sub VerificarUsuário()
        ' User code "999" gets every permission and the name "ADM" without touching the database.
        If CódigoDoUsuário = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            NomeDoUsuário = "ADM"
            Exit Sub
        End If
        ' Flags are reset first, so a missing row or a failed query leaves the user with no
        ' rights.
        PermissãoParaAlterar = False
        PermissãoParaExcluir = False
        PermissãoParaConsultar = False

        MySql = " SELECT * frOM Permissao,usuario " &
                " WHERE permissao.idusuario = ?" &
                " and usuario.idusuario=permissao.idusuario and " &
                " idfuncao=14"

        cmd = New OleDbCommand(MySql, Conexao)
        ' Val turns a non-numeric code into 0, which then matches no permission row.
        cmd.Parameters.AddWithValue("@idusuario", Val(CódigoDoUsuário))
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd.CommandTimeout = 0
            ' CloseConnection makes MyDR.Close below also close Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                If MyDR("alteracao") Then PermissãoParaAlterar = True
                If MyDR("Exclusao") Then PermissãoParaExcluir = True
                If MyDR("Consulta") Then PermissãoParaConsultar = True
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)

        End Try

        ' When the query failed or returned no row, consult permission stays False and the program
        ' ends here. This is why MyDR can be read afterwards.
        If Not PermissãoParaConsultar Then
            MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical)
            End
        End If

        NomeDoUsuário = MyDR("usuario")
        Me.Text = Me.Text & "      - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")
        MyDR.Close()

    End Sub

    Sub CarregarEmpresas()

        ' If the configured company is missing, company 1 is loaded instead and CódigoDaEmpresa is
        ' overwritten. The program ends if that one is missing too.
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            CódigoDaEmpresa = "1"
        End If
        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados; any other value keeps whatever was set
        ' before.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
    End Sub

    ''' <summary>
    ''' Splits BancoDeDados at its last backslash by walking backwards. For "C:\Dados\Base.mdb" (17
    ''' chars) the loop stops at x=9, giving NomeDoBancoDados "Base.mdb" and PastaSistema
    ''' "C:\Dados\". With no backslash the loop ends at x=0, so the whole string becomes the name
    ''' and PastaSistema is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim x As Integer
        For x = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, x, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, x, 1) & NomeDoBancoDados
            End If
        Next
        PastaSistema = Mid(BancoDeDados, 1, x)
    End Sub

    Sub AbreBancoDados(Empresa As String)

        ' The SQL branch opens the connection only to prove it works, then closes it; on failure
        ' the program ends. It uses the already loaded EMpresas, not the Empresa argument.
        If TipoBcoDados = "SQL" Then
            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            TipoDataSql = EMpresas.TipoDataSQL
            Conexao.Close()
            Exit Sub
        End If

        ' Any type other than "SQL" takes the Jet path, which reloads the company by the code
        ' passed in.
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        BancoDeDados = EMpresas.BancoDeDados
        VerificarNomeDoBancoDados()

        ' The Jet connection is built but not opened here; the file is checked for existence
        ' afterwards and the program ends if it is absent.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        If Not File.Exists(BancoDeDados) Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If

    End Sub

    Private Sub EncheCombos()
        'Tipos de Documentos

        cbTipoDoc.Items.Clear()
        ' Each list starts with an empty entry so the user can leave the field blank.
        cbTipoDoc.Items.Add("")
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql2 = " select distinct descrição from Documentos order by descrição"

        cmd = New OleDbCommand(MySql2, Conexao)

        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first Read plus the While loop together add every row in query order.
            If MyDR2.Read Then
                cbTipoDoc.Items.Add(MyDR2("descrição"))
                While MyDR2.Read
                    cbTipoDoc.Items.Add(MyDR2("descrição"))
                End While
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally

            ' On the normal path, closing the reader already closed the connection. This check
            ' covers an exception thrown before the reader existed.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        'Vendedor

        txtVendedor.Items.Clear()
        ' Vendor names feed both the seller and the representative lists.
        txtVendedor.Items.Add("")

        txtRepresentante.Items.Clear()
        txtRepresentante.Items.Add("")

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql2 = " select distinct Nome from Vendedores order by Nome"

        cmd = New OleDbCommand(MySql2, Conexao)

        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                txtVendedor.Items.Add(MyDR2("Nome"))
                txtRepresentante.Items.Add(MyDR2("Nome"))
                While MyDR2.Read
                    txtVendedor.Items.Add(MyDR2("Nome"))
                    txtRepresentante.Items.Add(MyDR2("Nome"))
                End While
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally

            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        '  Centro de custo

        txtCCusto.Items.Clear()
        txtCCusto.Items.Add("")
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql2 = " select distinct descrição from [Centro de Custo] order by descrição"

        cmd = New OleDbCommand(MySql2, Conexao)

        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                txtCCusto.Items.Add(MyDR2("descrição"))
                While MyDR2.Read
                    txtCCusto.Items.Add(MyDR2("descrição"))
                End While
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally

            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        ' Conta Contábil

        MySql2 = " select código, descrição from contacontabil order by descrição"
        Dim OleDbDataAdapter1 As New OleDb.OleDbDataAdapter(MySql2, Conexao)
        Dim DataTable1 As New DataTable()
        ' Fill opens and closes the closed connection by itself. The combo shows descrição and
        ' returns código as its value.
        OleDbDataAdapter1.Fill(DataTable1)
        txtContabil.DataSource = DataTable1
        txtContabil.DisplayMember = "descrição"
        txtContabil.ValueMember = "código"
        ' Clears the first row that binding selects automatically. Then the saved default is
        ' applied when Fu_le_Meuini returns non-blank text for Recebimentos/ContaContabil.
        txtContabil.Text = ""
        DataTable1 = Nothing
        If Fu_le_Meuini("Recebimentos", "ContaContabil", 100).Trim <> "" Then txtContabil.Text = Fu_le_Meuini("Recebimentos", "ContaContabil", 100).Trim

    End Sub

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imprimir.Click
        ImprimirDocumento.ShowDialog()
    End Sub

#Disable Warning IDE1006 ' Estilos de Nomenclatura
    Private Sub CheckValudadeDesconto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckValidadeDesconto.CheckedChanged

        ' The discount-validity date can be edited only while its checkbox is ticked.
        If CheckValidadeDesconto.Checked Then
            DateValidadeDesc.Enabled = True
        Else
            DateValidadeDesc.Enabled = False
        End If

    End Sub

    Private Sub CheckRecebimento_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Follows CheckPagamento, not a receipt checkbox.
        If CheckPagamento.Checked Then
            DatePagamento.Enabled = True
        Else
            DatePagamento.Enabled = False
        End If

    End Sub

    Private Sub DatePagamento_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter in the payment date acts like Tab and moves to the next control.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
       LimparTela()
    End Sub
    Public Sub LimparTela()

        ' Sets new-record mode and re-enables the key fields (title number and client code), so a
        ' new title can be typed.
        Novo = True
        txtNumDoc.Enabled = True
        txtCodigo.Enabled = True

        txtAcrescimo.Text = ""
        txtAgencia.Text = ""
        txtBanco.Text = ""
        txtCCusto.Text = ""
        txtCodigo.Text = ""
        txtDesconto.Text = ""
        txtCliente.Text = ""
        txtNumBanco.Text = ""
        txtNumDoc.Text = ""
        txtOBS.Text = ""
        txtValor.Text = ""
        cbTipoDoc.Text = ""

        ' All four dates reset to today. Unticking CheckValidadeDesconto fires its handler, which
        ' disables DateValidadeDesc again.
        DateEmissão.Text = Today
        DatePagamento.Text = Today
        DateValidadeDesc.Text = Today
        DateVencimento.Text = Today
        CheckValidadeDesconto.Checked = False
        CheckPagamento.Checked = False

        txtVendedor.Text = ""
        txtVendedorComiss.Text = ""
        txtRepresComiss.Text = ""
        txtRepresentante.Text = ""
        txtparcela.Text = ""
        txtnotafiscal.Text = ""
        TxtBordero.Text = ""
        txtCodBarras.Text = ""


        ' txtContabil is not cleared here; without a saved default it keeps its previous value.
        If Fu_le_Meuini("Recebimentos", "ContaContabil", 100).Trim <> "" Then txtContabil.Text = Fu_le_Meuini("Recebimentos", "ContaContabil", 100).Trim

        txtNumDoc.Focus()

    End Sub

    Private Sub Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Excluir.Click

        ' When BloquearExclusao is "S", a master-password dialog must leave SenhaDesconto True
        ' before deletion can go on.
        If Fu_le_Meuini("Recebimentos", "BloquearExclusao", 3).Trim.ToUpper = "S" Then
            FrmSenhaMaster.ShowDialog()
            If SenhaDesconto = False Then
                MsgBox("Opção Não Permitida.")
                FrmSenhaMaster.Close()
                Exit Sub
            End If
        End If

        If Trim(txtNumDoc.Text) = "" Then
            MsgBox("Informe o Número do Titulo.", MsgBoxStyle.Information, "Garmevio")
            txtNumDoc.Focus()
            Exit Sub
        End If

        ' A title is identified by number plus client, so both must be filled.
        If Trim(txtCodigo.Text) = "" Or Trim(txtCliente.Text) = "" Then
            MsgBox("Informe o Cliente.", MsgBoxStyle.Information, "Garmevio")
            txtCodigo.Focus()
            Exit Sub
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)

        MySql = "select * from Recebimento " &
                "where NumeroTitulo = ? " &
                "and IdCliente = ? "

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@NumeroTitulo", Trim(txtNumDoc.Text))
        cmd.Parameters.AddWithValue("@IdCliente", Val(Trim(txtCodigo.Text)))

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' Existence check with the same key as the delete. Closing the reader also closes Conexao,
        ' which is why it is reopened below.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Dim Encontrado As Boolean = MyDR.Read
        MyDR.Close()

        If Encontrado Then

            If MsgBox("Confirma Exclusão do Titulo: " & txtNumDoc.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then
                Exit Sub
            End If

            Dim SqlExclusao As String = "Delete from Recebimento " &
                "where NumeroTitulo = ? " &
                "and IdCliente = ?"

            Dim Command As New OleDbCommand(SqlExclusao, Conexao)
            Command.CommandType = CommandType.Text

            Try

                ' OLE DB binds "?" placeholders by position, so these parameters must stay in
                ' number-then-client order; their names do not matter.
                Command.Parameters.Add(New OleDbParameter("Recebimento", Trim(txtNumDoc.Text)))
                Command.Parameters.Add(New OleDbParameter("IdCliente", Val(Trim(txtCodigo.Text))))
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                Command.ExecuteNonQuery()

                ' The user name is padded to 20 columns for aligned log lines. For "ANA" that is
                ' 17 spaces. Math.Max stops the count going negative for longer names.
                Recebimentos.MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Excluindo Recebimento. " & txtNumDoc.Text & " - " & Val(txtCodigo.Text) & " - " & SqlExclusao), App_Path() & "LOGWALLEG.dat")

                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                LimparTela()

            Catch ex As Exception
                MsgBox("Erro ao Excluir Registro da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

            Finally
                ' Runs on success or failure, releasing both the command and this connection.
                Conexao.Close()
                Command.Dispose()
                Conexao.Dispose()

            End Try

        Else
            MsgBox("Documento Não Localizado no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")

        End If

    End Sub

    Private Sub txtNumDoc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNumDoc.KeyPress

        ' Enter in the title-number box passes the typed text to LocalizaDocumentos.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            LocalizaDocumentos(txtNumDoc.Text)
        End If

    End Sub

#Enable Warning IDE1006 ' Estilos de Nomenclatura

End Class
