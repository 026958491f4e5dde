' Startup runs in a fixed order. The registry gives the company and user codes, CarregarEmpresas
' loads the company record, and AbreBancoDados builds ConnectionString from it. Only after that
' can the combos and the user name be read. Enter in txtCodigo shows the supplier, Enter in
' txtNumDoc also loads the bill, and Salvar inserts or updates it with a single parameter list.
Imports System.Data.OleDb

''' <summary>
''' The bill screen and the part's start: its Load reads the company and user from the registry
''' and opens the company's database; Enter in txtNumDoc loads the supplier's bill and Salvar
''' writes it. The ledger, tax-slip and print screens read and fill this form's default instance.
''' </summary>
Public Class Pagamentos
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As Model.Empresa
    Dim OFornecedor As New BLL.Fornecedor
    Dim OPagamento As New BLL.Pagamentos
    Dim Contas As New DataTable

    Private Sub Pagamentos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' GetSetting with no default returns empty text for a missing key rather than
            ' throwing, so a missing company code reaches CarregarEmpresas instead of this Catch.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
        Catch ex As Exception
            ' End stops the whole application at once, skipping the rest of the load.
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ArquivoIni = App_Path() & "estoque.ini"

        ' CarregarEmpresas must run first because it sets EMpresas and TipoBcoDados, which
        ' AbreBancoDados reads to build ConnectionString. EncheCombos and the user query below
        ' both need that string.
        CarregarEmpresas()
        AbreBancoDados()
        EncheCombos()

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("select usuario from usuario where idusuario = ?", Conexao)
        cmd.Parameters.AddWithValue("?", Val(CódigoDoUsuário))
        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' With no matching user, NomeDoUsuário keeps whatever it held, and the title shows
            ' only the code.
            If MyDR.Read Then NomeDoUsuário = MyDR("usuario")
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Usuário: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        Me.Text = Me.Text & "      - Usuário: " & CódigoDoUsuário & "-" & NomeDoUsuário
    End Sub

    Sub CarregarEmpresas()
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            ' When the stored company is not found, company 1 is tried next. If that is also
            ' missing, the application ends.
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ' CódigoDaEmpresa is set to "1" so that later uses of the code agree with the company
            ' actually loaded.
            CódigoDaEmpresa = "1"
        End If
        NomeDaEmpresa = EMpresas.Empresa
        TipoBcoDados = EMpresas.TipoBcoDados
    End Sub

    Sub AbreBancoDados()
        ' Any value other than "SQL" takes the file branch, which requires the database path to
        ' exist.
        If TipoBcoDados = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
            TipoDataSql = EMpresas.TipoDataSQL
        Else
            BancoDeDados = EMpresas.BancoDeDados
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            If Not IO.File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
        ' The connection is created here but not opened. Later methods replace Conexao with their
        ' own.
        Conexao = New OleDbConnection(ConnectionString)
    End Sub

    Private Sub EncheCombos()
        cbTipoDoc.Items.Clear()
        ' The blank first item lets a bill be saved with no document type. Salvar then finds no
        ' Documento, unless a Documentos row has an empty description, and stores type 0.
        cbTipoDoc.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(" select distinct descrição from Documentos order by descrição", Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            While MyDR2.Read
                cbTipoDoc.Items.Add(MyDR2("descrição"))
            End While
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        Dim da As New OleDbDataAdapter(" select código, descrição from contacontabil order by descrição", New OleDbConnection(ConnectionString))
        ' Contas stays a form field because LocalizaTítulo searches its rows by index to select a
        ' bill's account. The adapter opens and closes its own connection.
        da.Fill(Contas)
        txtContabil.DataSource = Contas
        txtContabil.DisplayMember = "descrição"
        txtContabil.ValueMember = "código"
        ' No account is selected until a bill is loaded, so SelectedValue is Nothing and Salvar
        ' stores empty text.
        txtContabil.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' True for the administrator (999) and when the user has no permission row for the function;
    ''' otherwise the row's alteracao flag.
    ''' </summary>
    Public Function VerificarPermissão(ByVal função As String) As Boolean
        If CódigoDoUsuário = "999" Then Return True
        ' The two parameters are added user first, then description, matching the order of the ?
        ' marks. Their @ names play no part in the binding.
        Sql = "SELECT * frOM Permissao,funcao WHERE permissao.idusuario =? And descricao =? and permissao.idfuncao=funcao.idfuncao "
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(Sql, Conexao)
        cmd.Parameters.AddWithValue("@idusuario", Val(CódigoDoUsuário))
        cmd.Parameters.AddWithValue("@descricao", função)
        Try
            Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When several rows match, only the first one read decides, and no ORDER BY fixes
            ' which row that is.
            If MyDR.Read Then Return MyDR("alteracao")
            Return True
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
            Return False
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Sub LocalizaFornecedor()
        ' A fresh, closed Conexao is set first because DAO.Fornecedor's Consultar reuses the
        ' shared Conexao and opens it only when it is Closed.
        Conexao = New OleDbConnection(ConnectionString)
        ' Val reads leading digits only, so "12a" gives 12 and an empty box gives 0.
        Dim Fornecedor As Model.Fornecedor = OFornecedor.ConsultarFornecedorPorCódigo(Val(txtCodigo.Text))
        If Fornecedor Is Nothing Then
            txtFornecedor.Text = ""
            MsgBox("Fornecedor Não Localizado.", MsgBoxStyle.Information, "Garmevio")
        Else
            txtFornecedor.Text = Fornecedor.forn_razao
        End If
    End Sub

    ''' <summary>
    ''' Loads the bill of supplier txtCodigo numbered txtNumDoc; with none, the screen keeps what
    ''' was typed, for a new bill.
    ''' </summary>
    Private Sub LocalizaTítulo()
        LocalizaFornecedor()
        ' Salvar uses the same trimmed number and supplier code to choose between insert and
        ' update, so a bill found here is the one Salvar will update.
        Dim Titulo As Model.Pagamentos = OPagamento.consultarPagamentoPorCódigoFornecedor(txtNumDoc.Text.Trim, Val(txtCodigo.Text))
        If Titulo Is Nothing Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        ' The document code is compared by numeric value, so a Tipo of "5" matches a stored "05".
        ' An empty Tipo gives Val 0.
        cmd = New OleDbCommand("select descrição from Documentos where val(documento) = ?", Conexao)
        cmd.Parameters.AddWithValue("?", Val(Titulo.Tipo))
        Conexao.Open()
        cbTipoDoc.Text = CStr(If(cmd.ExecuteScalar(), ""))
        Conexao.Close()
        ' Dates that came back as Nothing leave the pickers unchanged, so they can still show
        ' values from an earlier bill.
        If Titulo.Emissao <> Nothing Then DateEmissão.Value = Titulo.Emissao
        If Titulo.Vencimento <> Nothing Then DateVencimento.Value = Titulo.Vencimento
        ' The box is ticked only when a payment date exists. Its CheckedChanged handler then
        ' enables DatePagamento.
        CheckPagamento.Checked = Titulo.Pagamento <> Nothing
        If CheckPagamento.Checked Then DatePagamento.Value = Titulo.Pagamento
        ' FormatNumber keeps two decimals with the current culture's grouping, and Salvar's
        ' IsNumeric and CDec read that text back.
        txtValor.Text = FormatNumber(Titulo.Valor, 2)
        ComboFormaDepagamento.Text = Titulo.FormaDePagamento
        txtContabil.SelectedIndex = -1
        ' Contas is the combo's DataSource, so a row's index in Contas is its index in the combo.
        ' An account code that is not found leaves nothing selected after the reset above.
        For Each Conta As DataRow In Contas.Rows
            If CStr(Conta("código")) = Titulo.ContaContabil.Trim Then txtContabil.SelectedIndex = Contas.Rows.IndexOf(Conta)
        Next
        txtOBS.Text = Titulo.Obs
    End Sub

    Private Sub txtCodigo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCodigo.KeyDown
        If e.KeyCode = Keys.Enter Then LocalizaFornecedor()
    End Sub

    Private Sub txtNumDoc_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumDoc.KeyDown
        If e.KeyCode = Keys.Enter Then LocalizaTítulo()
    End Sub

    Private Sub CheckPagamento_CheckedChanged(sender As Object, e As EventArgs) Handles CheckPagamento.CheckedChanged
        DatePagamento.Enabled = CheckPagamento.Checked
    End Sub

    ''' <summary>
    ''' Inserts the bill, or updates it when the supplier already has one with this number.
    ''' </summary>
    Private Sub Salvar_Click(sender As Object, e As EventArgs) Handles Salvar.Click
        ' Or evaluates every test. The supplier and document must be filled and the value must
        ' parse as a number before anything is written.
        If txtCodigo.Text.Trim = "" Or txtNumDoc.Text.Trim = "" Or Not IsNumeric(txtValor.Text) Then
            MsgBox("Preencha os Campos Fornecedor, Documento e Valor.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        cmd = New OleDbCommand("select Documento from Documentos where Descrição = ?", Conexao)
        cmd.Parameters.AddWithValue("?", cbTipoDoc.Text)
        ' The description chosen in cbTipoDoc is turned back into its Documento code. With no
        ' match, TipoDoc is empty and Val stores 0.
        TipoDoc = CStr(If(cmd.ExecuteScalar(), ""))

        ' The insert lists its columns in the same order as the update's SET items followed by its
        ' WHERE keys. That is why the single list of ten parameters below fits either statement.
        If OPagamento.consultarPagamentoPorCódigoFornecedor(txtNumDoc.Text.Trim, Val(txtCodigo.Text)) Is Nothing Then
            MySql = "insert into Pagamento (Tipo,Emissao,Valor,Vencimento,Pagamento,FormaDePagamento,ContaContabil,Obs,NumeroTitulo,IdFornecedor) values (?,?,?,?,?,?,?,?,?,?)"
        Else
            MySql = "update Pagamento set Tipo=?,Emissao=?,Valor=?,Vencimento=?,Pagamento=?,FormaDePagamento=?,ContaContabil=?,Obs=? where NumeroTitulo=? and IdFornecedor=?"
        End If
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Val(TipoDoc))
        cmd.Parameters.AddWithValue("?", DateEmissão.Value.Date)
        cmd.Parameters.AddWithValue("?", CDec(txtValor.Text))
        cmd.Parameters.AddWithValue("?", DateVencimento.Value.Date)
        ' CObj gives both branches the type Object. An unticked box stores a null payment date,
        ' which LocalizaTítulo later reads back as unticked.
        cmd.Parameters.AddWithValue("?", If(CheckPagamento.Checked, CObj(DatePagamento.Value.Date), DBNull.Value))
        cmd.Parameters.AddWithValue("?", ComboFormaDepagamento.Text.Trim)
        ' SelectedValue is Nothing when no account is chosen, so the column gets empty text.
        cmd.Parameters.AddWithValue("?", CStr(If(txtContabil.SelectedValue, "")))
        cmd.Parameters.AddWithValue("?", txtOBS.Text)
        cmd.Parameters.AddWithValue("?", txtNumDoc.Text.Trim)
        cmd.Parameters.AddWithValue("?", Val(txtCodigo.Text))
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            ' The log line is written only after the write succeeds. It holds the time, user, bill
            ' number and supplier code.
            MeuLog.log(String.Format("{0}", Now & " - Pagamentos - " & NomeDoUsuário & " - Gravando Pagamento. " & txtNumDoc.Text & " - " & Val(txtCodigo.Text)), App_Path() & "LOGwalleg.dat")
            MsgBox("Pagamento Gravado.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Atualizar Dados na Tabela Pagamento: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
        End Try
    End Sub

    Private Sub Tributos_Click(sender As Object, e As EventArgs) Handles Tributos.Click
        FrmTributos.TxtNumDoc.Text = txtNumDoc.Text.Trim
        FrmTributos.txtIdFornecedor.Text = txtCodigo.Text.Trim
        FrmTributos.Show()
    End Sub

    Private Sub Ficha_Click(sender As Object, e As EventArgs) Handles Ficha.Click
        txtNumDoc.Enabled = True
        FichaFinanceira.Show()
    End Sub

    Private Sub Imprimir_Click(sender As Object, e As EventArgs) Handles Imprimir.Click
        ImprimirDocumento.Show()
    End Sub

    ''' <summary>
    ''' The settings behind a password, as 056 opens them: frmsenha and ConfiguraçãoINI are built in 056 and
    ''' read that part's module, which gets this start's INI and database first.
    ''' </summary>
    Private Sub Configuração_Click(sender As Object, e As EventArgs) Handles Configuração.Click
        ' Both values are copied before frmsenha opens, and ShowDialog blocks this form until the
        ' dialog closes.
        Recebimentos.RecebimentosModulo.ArquivoIni = ArquivoIni
        Recebimentos.RecebimentosModulo.ConnectionString = ConnectionString
        Dim senha As New Recebimentos.frmsenha
        senha.ShowDialog()
    End Sub

    Private Sub Sair_Click(sender As Object, e As EventArgs) Handles Sair.Click
        Me.Close()
    End Sub
End Class
