' Part of the supplier form. On load it resolves the company from saved settings, builds an OLE DB
' connection string for either a SQL Server database or a Jet database file, and fills the
' payables filter list. LocalizaFornecedor then reads one supplier into the form's controls and
' loads its two history grids. Load must run first, since LocalizaFornecedor uses the
' ConnectionString set there. Several load failures end the program through End instead of
' returning.
Imports System.Data.OleDb

Partial Public Class CadFornecedores
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the company from the registry, opens its database and offers the payables filters.
    ''' </summary>
    Private Sub CadFornecedores_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' GetSetting returns the given default "" when a key has no stored value, so a missing
            ' code reaches the lookup below as an empty string.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", vbCritical)
            End
        End Try

        ' Falls back to company 1 when the saved code is not found; without it the program ends.
        OEmpresas = New BLL.Empresa
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", vbCritical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical)
                End
            End If
        End If
        TipoBcoDados = EMpresas.TipoBcoDados
        TipoDataSql = EMpresas.TipoDataSQL

        If TipoBcoDados = "SQL" Then
            ' The stored password is passed through CripSenha before it goes into the connection
            ' string.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
        Else
            BancoDeDados = EMpresas.BancoDeDados
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            ' Only the file-based database has its existence checked here.
            If System.IO.File.Exists(BancoDeDados) = False Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", vbCritical)
                End
            End If
        End If
        ' The connection is created but not opened; LocalizaFornecedor builds and opens its own.
        Conexao = New OleDbConnection(ConnectionString)

        txtSaldoFicha.Items.AddRange(New Object() {"Todos", "À Vencer", "Vencidos", "Pagos"})
    End Sub

    ''' <summary>
    ''' Shows the supplier with the given code in the form's fields and loads its payables and entry invoices.
    ''' </summary>
    Public Sub LocalizaFornecedor(ByVal CodigoFornecedor As Integer)
        ' Maps each control to its fornecedores column so one loop fills them all; a column
        ' missing from the row raises inside the Try and shows the error message.
        Dim Campos As New Dictionary(Of Control, String) From {
            {txtRazaoSocial, "forn_razao"}, {txtFantasia, "forn_fantasia"}, {txtIE, "forn_inscr"}, {txtContato, "forn_contato"},
            {txtRua, "forn_endereço"}, {txtNumero, "forn_num"}, {txtComplemento, "forn_complemento"}, {txtBairro, "forn_bairro"},
            {txtCidade, "forn_cidade"}, {txtUF, "forn_estado"}, {txtRamal1, "forn_ramal1"}, {txtRamal2, "forn_ramal2"},
            {txtEmail, "forn_email"}, {txtSite, "forn_página"}, {txtSeguimento, "forn_ramo"}, {txtObservacao, "forn_obs"},
            {txtDataCadastro, "forn_datacadastro"}, {txtCEP, "forn_cep"}, {txtTelefone1, "forn_tel"}, {txtTelefone2, "forn_tel2"},
            {txtFax, "forn_fax"}, {txtCelular, "forn_celular"}}

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("select * from fornecedores where forn_codigo = ?", Conexao)
        cmd.Parameters.AddWithValue("?", CodigoFornecedor)
        Try
            Conexao.Open()
            ' With CloseConnection, closing the reader closes the connection; the Finally still
            ' closes Conexao if it is open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Not MyDR.Read Then
                MsgBox("Fornecedor Não Localizado.", MsgBoxStyle.Information, "Garmevio")
                ' Exit Sub inside the Try still runs the Finally, and it skips loading the grids.
                Exit Sub
            End If
            txtCodigo.Text = MyDR("forn_codigo")
            ' Masked boxes take the digits alone; the mask puts the punctuation back.
            For Each Campo In Campos
                ' A stored CEP "12.345-678" becomes "12345678" in a masked box, and a null column
                ' reaches the control as "" because DBNull's text is empty.
                Campo.Key.Text = If(TypeOf Campo.Key Is MaskedTextBox, Digitos(MyDR(Campo.Value)), MyDR(Campo.Value).ToString)
            Next
            ' Up to 11 digits is a person's CPF, more a company's CNPJ.
            Dim Documento As String = Digitos(MyDR("forn_cgc"))
            ' A 14-digit document checks Juridica; 11 or fewer digits, including an empty value,
            ' check Fisica.
            CheckJuridica.Checked = Len(Documento) > 11
            CheckFisica.Checked = Not CheckJuridica.Checked
            txtCNPJ.Text = If(CheckJuridica.Checked, Documento, "")
            txtCPF.Text = If(CheckFisica.Checked, Documento, "")
            ' Any value other than "N", including an empty or null one, counts as active.
            Ativo.Checked = MyDR("forn_situação").ToString <> "N"
            Inativo.Checked = Not Ativo.Checked
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Fornecedores: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

        ' Reached only after a successful read, since every failure path above exits first.
        CarregaGridFichaFinanceira()
        CarregaGridNotaFiscal()
    End Sub

    Private Function Digitos(ByVal Texto As Object) As String
        ' Keeps only the characters Char.IsDigit accepts and drops all punctuation and spaces.
        Return New String(Texto.ToString.Where(AddressOf Char.IsDigit).ToArray)
    End Function

End Class
