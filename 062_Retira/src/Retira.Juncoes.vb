' Runs the pickup (retirada) screen against whichever company database is open. Load reads the
' stored company and user codes and fills the company combo from the company database.
' AbreBancoDados sets TipoBcoDados, BancoDeDados and ConnectionString, which the later queries
' here use, so it must run before any customer is listed. CarregarCliente loads the customer and
' calls ChamaGrid, whose DataTable dt feeds dgvRetira. BaixaRetira settles the rows in that grid,
' and GravarMovimentoBaixarEstoque posts stock movements for the items in ListaRetira.
Imports System.Data.OleDb

''' <summary>
''' The pickup screen's start and handlers: company and database, customer, the pickup grid, settlement and the stock
''' reversal of a deleted pickup.
''' </summary>
Partial Public Class Retira
    Inherits System.Windows.Forms.Form

    Private oEmpresa As New BLL.Empresa
    Private oClientes As New BLL.Clientes

    Private Sub Retira_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' GetSetting reads the stored application settings, and its last argument is what comes
        ' back when nothing is stored.
        CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        oRetira = New BLL.Retira
        ' Binding the combo selects its first company, whose handler opens that company's database; the
        ' registered company is then selected (and opened) when it is another one.
        CarregarEmpresas()
        cbxSelecionaEmpresa.SelectedValue = CódigoDaEmpresa
        ' EMpresas still being Nothing here means the combo steps opened no company, so the stored
        ' code is opened directly. If that lookup also fails, a message is shown and EMpresas
        ' stays Nothing.
        If EMpresas Is Nothing Then AbreBancoDados(CódigoDaEmpresa)
    End Sub

    Private Sub CarregarEmpresas()
        Dim tabela As New DataTable
        da = New OleDbDataAdapter("select código, fantasia from empresa", New OleDbConnection(ConnectionStringEmpresa))
        da.Fill(tabela)
        ' The value and display members are set before DataSource, so the binding's first
        ' selection already carries código as SelectedValue.
        cbxSelecionaEmpresa.ValueMember = "código"
        cbxSelecionaEmpresa.DisplayMember = "fantasia"
        cbxSelecionaEmpresa.DataSource = tabela
    End Sub

    Public Sub AbreBancoDados(ByVal Empresa As String)
        EMpresas = oEmpresa.ConsultarEmpresaPorCódigo(Empresa)
        ' On a missing company the method returns before touching ConnectionString, so any
        ' database opened earlier stays in use.
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & Empresa & " não localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        TipoBcoDados = EMpresas.TipoBcoDados
        TipoDataSQL = EMpresas.TipoDataSQL
        BancoDeDados = EMpresas.BancoDeDados
        VerificarNomeDoBancoDados()
        ' Only "SQL" selects SQL Server through SQLOLEDB, using the record's server, database and
        ' login, with the password passed through CripSenha. Any other value opens BancoDeDados as
        ' a Jet file.
        If TipoBcoDados = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
        Else
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
        End If
        Conexao = New OleDbConnection(ConnectionString)
    End Sub

    ''' <summary>Splits BancoDeDados at its last backslash: PastaSistema (with it, where estoque.ini is) and the file name.</summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim i As Integer
        NomeDoBancoDados = ""
        ' Walks back from the last character until it reaches a backslash. For C:\Sis\dados.mdb it
        ' stops at position 7, giving NomeDoBancoDados "dados.mdb" and PastaSistema "C:\Sis\".
        ' Without a backslash the loop ends with i = 0, so PastaSistema is empty and the whole
        ' path becomes the name.
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub

    Private Sub btnProcurarCliente_Click(sender As Object, e As EventArgs) Handles btnProcurarCliente.Click
        frmProcuraClientes.ShowDialog()
    End Sub

    Private Sub Retira_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F3 Then btnProcurarCliente.PerformClick()
    End Sub

    Private Sub cmdConfirma_Click(sender As Object, e As EventArgs) Handles cmdConfirma.Click
        CarregarCliente()
    End Sub

    Private Sub BtnAgrupar_Click(sender As Object, e As EventArgs) Handles BtnAgrupar.Click
        AgrupandoProdutos()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FrmGerenciar.ShowDialog()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        FrmGerenciarData.ShowDialog()
    End Sub

    ''' <summary>Loads the customer of txtCodCliente (name, address and phone the statement prints) and lists its pickups.</summary>
    Public Sub CarregarCliente()
        ' Only an empty box is rejected here. ChamaGrid later converts the code with CLng, which
        ' needs a whole number.
        If txtCodCliente.Text = "" Then
            MsgBox("Por favor, Informe o Código do Cliente.", MsgBoxStyle.Information, "ATENÇÃO!")
            Exit Sub
        End If
        clientes = oClientes.ConsultarClientePorCódigo(txtCodCliente.Text)
        If clientes Is Nothing Then
            MsgBox("Cliente não localizado.", MsgBoxStyle.Information)
            Exit Sub
        End If
        txtNome.Text = clientes.RazaoSocial
        ' endereço and telefone come back Nothing when the customer has no address or phone 1, and
        ' they are kept as returned.
        endereço = oClientes.ConsultarEndereçoPorCódigo(txtCodCliente.Text)
        telefone = oClientes.ConsultarTelefonePorCódigo(txtCodCliente.Text)
        rdbBaixados.Enabled = True
        ChamaGrid()
    End Sub

    ''' <summary>
    ''' Lists the customer's open (flag &lt;&gt; 'P') or settled pickups, in the date and order ranges when they are filled.
    ''' Column 0 and column 12 are the order number (12 is what the second copy prints).
    ''' </summary>
    Public Sub ChamaGrid()
        ' Returns quietly when there is no code, unlike CarregarCliente, which warns.
        If txtCodCliente.Text = "" Then Exit Sub
        Dim valores As New List(Of Object)
        Sql = "select retirada.pedido as pedido, retirada.produto as produto, estoque_descrição as descrição, retirada.qte as qte, retirada.data as data, " &
              "retirada.valor as unitário, retirada.desconto as desconto, retirada.valor * retirada.qte as total, retirada.vendedor as vendedor, " &
              "retirada.pedidoAgrupado as pedidoAgrupado, retirada.flag as flag, retirada.datarecebida as datarecebida, retirada.pedido as NumPedido " &
              "from retirada, produtos where estoque_codigo = retirada.produto"
        If TipoBcoDados = "SQL" Then
            Sql &= " and cliente = ?"
        Else
            Sql &= " and int(cliente) = ?"
        End If
        ' Values are collected in placeholder order: customer first, then the two dates, then the
        ' two order numbers. For example, a date range with no order range gives three values.
        valores.Add(CLng(txtCodCliente.Text))
        If rdbBaixados.Checked Then
            Sql &= " and flag = 'P'"
        Else
            Sql &= " and flag <> 'P'"
        End If
        ' Both dates must be valid or the date filter is left out entirely, so a start date alone
        ' filters nothing.
        If IsDate(txtDataInicial.Text) And IsDate(txtDataFinal.Text) Then
            Sql &= " and data >= ? and data <= ?"
            valores.Add(CDate(txtDataInicial.Text))
            valores.Add(CDate(txtDataFinal.Text))
        End If
        ' Both order fields must be filled. On Access, val(pedido) compares order numbers as
        ' numbers, so order 9 falls inside 1 to 10.
        If txtPedidoInicial.Text <> "" And txtPedidoFinal.Text <> "" Then
            If TipoBcoDados = "SQL" Then
                Sql &= " and pedido >= ? and pedido <= ?"
            Else
                Sql &= " and val(pedido) >= ? and val(pedido) <= ?"
            End If
            valores.Add(CLng(txtPedidoInicial.Text))
            valores.Add(CLng(txtPedidoFinal.Text))
        End If
        Sql &= " order by data, pedido"

        Conexao = New OleDbConnection(ConnectionString)
        ' Fill opens and closes the connection itself, and the parameters are added in the order
        ' collected above.
        da = New OleDbDataAdapter(Sql, Conexao)
        For Each valor As Object In valores
            da.SelectCommand.Parameters.AddWithValue("?", valor)
        Next
        dt = New DataTable
        da.Fill(dt)
        dgvRetira.DataSource = dt

        ' The total is what grouping the listed items makes of them: value times quantity, less the discounts.
        Dim soma As Decimal = 0
        For Each linha As DataRow In dt.Rows
            ' A null desconto counts as 0. For example, qte 2 at 10.00 with desconto 1.50 adds
            ' 18.50.
            soma += linha("total") - IIf(IsDBNull(linha("desconto")), 0, linha("desconto"))
        Next
        TxtTotal.Text = FormatNumber(soma, 2)
    End Sub

    ''' <summary>Settles the listed open pickups: flag 'P' and the day they were received.</summary>
    Public Sub BaixaRetira()
        If dgvRetira.Rows.Count = 0 Then
            MsgBox("Sem Registros.", MsgBoxStyle.Information)
            Exit Sub
        End If
        ' Only the open listing can be settled, because the update's flag <> 'P' would match none
        ' of the settled rows.
        If rdbEmAberto.Checked = False Then
            MsgBox("opção inválida.", MsgBoxStyle.Information)
            Exit Sub
        End If
        If MsgBox("Confirma a baixa dos pedidos listados do cliente " & txtCodCliente.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbNo Then Exit Sub

        If TipoBcoDados = "SQL" Then
            ' Rows are keyed by order, product and customer. The flag <> 'P' condition keeps an
            ' already settled row from getting a new datarecebida.
            Sql = "update retirada set flag = 'P', datarecebida = ? where pedido = ? and produto = ? and cliente = ? and flag <> 'P'"
        Else
            Sql = "update retirada set flag = 'P', datarecebida = ? where pedido = ? and produto = ? and int(cliente) = ? and flag <> 'P'"
        End If
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        ' One Try covers the whole loop, so an error stops the remaining rows while rows updated
        ' before it keep flag 'P'.
        Try
            For Each linha As DataGridViewRow In dgvRetira.Rows
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", Today)
                cmd.Parameters.AddWithValue("?", linha.Cells("pedido").Value.ToString)
                cmd.Parameters.AddWithValue("?", linha.Cells("produto").Value.ToString)
                cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
                cmd.ExecuteNonQuery()
                MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Retira baixada: " & linha.Cells("pedido").Value & " produto: " & linha.Cells("produto").Value & " cliente: " & txtCodCliente.Text, App_Path() & "LogRetira.dat")
            Next
            MsgBox("Baixa realizada com sucesso!", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro durante a baixa da retira: " & ex.Message, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the items of the deleted pickup (ListaRetira) to stock: a negative output movement and lower saídas per
    ''' item; ws_erro = 1 when one of them fails.
    ''' </summary>
    Public Sub GravarMovimentoBaixarEstoque(ByVal pedido As String)
        ' Reuses the shared Conexao, opens it only when it is closed, and leaves it open
        ' afterwards.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        For Each item As Model.Retira In ListaRetira
            Try
                ' Tipo 'S' with a negated quantity undoes the output: qte 3 is written as Qte -3,
                ' with qteAnterior 0 and the customer code also stored as text.
                cmd = New OleDbCommand("INSERT INTO Movimento(CodPro, Data, Tipo, CliFor, NumDoc, Qte, ValUnitário, desconto, Vendedor, Hora, qteAnterior, cliente) values (?, ?, 'S', ?, ?, ?, ?, ?, ?, ?, 0, ?)", Conexao)
                cmd.Parameters.AddWithValue("?", item.produto)
                cmd.Parameters.AddWithValue("?", Today)
                cmd.Parameters.AddWithValue("?", item.cliente)
                cmd.Parameters.AddWithValue("?", pedido)
                cmd.Parameters.AddWithValue("?", item.qte * -1)
                cmd.Parameters.AddWithValue("?", item.valor)
                cmd.Parameters.AddWithValue("?", item.desconto)
                cmd.Parameters.AddWithValue("?", item.vendedor)
                cmd.Parameters.AddWithValue("?", Now)
                cmd.Parameters.AddWithValue("?", CStr(item.cliente))
                cmd.ExecuteNonQuery()
                ' Lowers saídas by the same quantity; for example, saídas 10 and qte 3 give 7.
                cmd = New OleDbCommand("update produtos set saídas = saídas - ? where estoque_codigo = ?", Conexao)
                cmd.Parameters.AddWithValue("?", item.qte)
                cmd.Parameters.AddWithValue("?", item.produto)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Gerando Movimento do Produto: " & item.produto & " Estoque Não Atualizado. " & Err.Description)
                ws_erro = 1
            End Try
        Next
    End Sub

End Class
