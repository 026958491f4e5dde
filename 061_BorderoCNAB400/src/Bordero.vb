' Windows form that lists receivables between two dates and turns the selected ones into a CNAB
' 400 remittance file for the bank chosen in the ini file, built with BoletoNet. Load reads the
' company from the registry, sets up the database connection and fills the bank list. The generate
' button then reads bank settings, looks up the checking account and works out the next batch
' number. It builds one boleto per selected row and stamps that row in the recebimento table with
' the batch. It writes the file and rewrites it to the final name the bank expects. Connection,
' bank settings, batch number, file suffix and row counter live in ModuloBordero and pass between
' the methods in that order. GerarRemessaACBR is a second path: it sends text commands to an
' external monitor process through a pair of files.
Imports System.Data.SqlClient

Imports BorderoCNAB400.Model

Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing

Imports BoletoNet

Public Class Bordero
    ''' <summary>
    ''' Business object behind the grid; it runs the date-range query and computes the grand total
    ''' and the selected-rows subtotal.
    ''' </summary>
    Dim titulo As New TitulosBLL()
    Dim bancosBLL As New BancoBLL()
    Dim objBanco As New Model.Bancos
    Dim objTitulo As Titulos
    Dim tipoDeRegistro As String

    ''' <summary>
    ''' Each BLL object is paired with a model field that holds its last lookup. The remittance
    ''' loops overwrite Cliente, Endereços and listaRecebimento for every selected row, so
    ''' afterwards they describe the last row looked up.
    ''' </summary>
    Public Oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa
    Public OCliente As New BLL.Clientes
    Public Cliente As New Model.Clientes
    Public OEndereços As New BLL.Endereços
    Public Endereços As New Model.Endereços

    Public OContaCorrentes As New BLL.contacorrente
    Public ContaCorrente As New Model.ContaCorrente

    Public OListarecebimento As New BLL.Recebimento
    Public listaRecebimento As New List(Of Model.Recebimento)

    Private listTitulos As New ArrayList()
    Private listSacados As New ArrayList()
    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub
    Private Sub cmbBancos_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBancos.SelectedIndexChanged

    End Sub
    Private Sub cmbAgencia_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPesquisar.Click
        PesquisaTitulos()
    End Sub
    ''' <summary>
    ''' Selecting each row one by one raises RowStateChanged for every row, so the subtotal label is
    ''' recomputed once per row.
    ''' </summary>
    Private Sub chkSelecionarTudo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSelecionarTudo.CheckedChanged
        If chkSelecionarTudo.Checked Then
            For Each row As DataGridViewRow In dgvPagamentos.Rows
                row.Selected = True
            Next
        Else
            dgvPagamentos.ClearSelection()
        End If
    End Sub
    ''' <summary>
    ''' Used after a search and again after each successful post-processing, so stamped rows are
    ''' shown again with their new state.
    ''' </summary>
    Private Sub PesquisaTitulos()
        Me.Cursor = Cursors.WaitCursor
        ' The radio buttons decide which date column the range applies to: "Emissao" when the
        ' issue-date option is checked, otherwise "Vencimento". The range is the two date pickers,
        ' whose values may be equal.
        dgvPagamentos.DataSource = titulo.getTitulos(IIf(rdbEmissao.Checked, "Emissao", "Vencimento"), txtInicial.Value, txtFinal.Value)
        ' The grand total is formatted with thousands grouping and two decimals, e.g. 1234.5
        ' becomes 1,234.50, or 1.234,50 under a Brazilian culture.
        lblTotal.Text = Format(titulo.calculaValorTotal(dgvPagamentos), "###,##0.00")
        ' Column 5 holds the value that is later copied into each boleto; columns 6 and 7 stay
        ' bound but are hidden.
        dgvPagamentos.Columns(5).DefaultCellStyle.Format = "N2"
        dgvPagamentos.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        dgvPagamentos.Columns(6).Visible = False
        dgvPagamentos.Columns(7).Visible = False
        ' colorirGrid runs first; the red forecolor set below overrides it for rows whose ninth
        ' column is filled.
        colorirGrid(dgvPagamentos)
        Me.Cursor = Cursors.Default
        If dgvPagamentos.Rows.Count = 0 Then
            MsgBox("Nenhum titulo Foi Encontrado", vbInformation + vbOKOnly, "Garmevio!")
            Exit Sub
        Else
            For Each linha2 As DataGridViewRow In dgvPagamentos.Rows
                ' The DBNull test must come first, because Trim on DBNull.Value would fail
                ' converting it to String.
                If Not IsDBNull(linha2.Cells(8).Value) Then
                    ' In VB string comparison Nothing equals "", so this is true only when the
                    ' trimmed cell has at least one character.
                    If Trim(linha2.Cells(8).Value) <> Nothing Then
                        linha2.DefaultCellStyle.ForeColor = Color.Red
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub cmbConta_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Fires on every selection change, including each row touched by select-all, and keeps the
    ''' subtotal in step with the current selection.
    ''' </summary>
    Private Sub dgvPagamentos_RowStateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowStateChangedEventArgs) Handles dgvPagamentos.RowStateChanged
        lblSubTotal.Text = Format(titulo.calculaSubValorTotal(dgvPagamentos), "###,##0.00")
    End Sub
    ''' <summary>
    ''' The order matters: the registry values must be read before CarregarEmpresas, and
    ''' CarregarEmpresas sets TipoBcoDados, which AbreBancoDados branches on.
    ''' </summary>
    Private Sub Bordero_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim data_modif As DateTime
        ' Dir returns "" when the path does not exist, so the timestamp comes from Remessa.exe
        ' unless a file named Remessa.ex is present.
        If Dir(ModuloBordero.App_Path() & "\Remessa.ex") = "" Then
            data_modif = FileDateTime(ModuloBordero.App_Path() & "\Remessa.exe")
        Else
            data_modif = FileDateTime(ModuloBordero.App_Path() & "\Remessa.ex")
        End If
        Text = Text & " - " & data_modif
        Try
            ' GetSetting returns the "" default when a key is missing. Any exception here ends the
            ' program at once through End.
            ModuloBordero.CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            ModuloBordero.CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            ModuloBordero.PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            ModuloBordero.Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", 16)
            End
        End Try
        ModuloBordero.ArquivoIni = ModuloBordero.App_Path() & "estoque.ini"
        CarregarEmpresas()
        AbreBancoDados(ModuloBordero.CódigoDaEmpresa)
        Text = Text + "   <<< " + Empresas.Código + " - " + Empresas.Empresa + " >>> "
        ' ValueMember and DisplayMember are set before DataSource so the binding uses them from
        ' the start. The first three characters of the shown name are later compared with 237 and
        ' 341 to pick file naming and post-processing.
        cmbBancos.ValueMember = "IdBanco"
        cmbBancos.DisplayMember = "NNome"
        cmbBancos.DataSource = bancosBLL.getBancos()

        ' Each item pairs a two-digit code with its label. Index 0 leaves "01" selected.
        ListBox1.Items.Add(New MeuItemData("01", "01 - Remessa"))
        ListBox1.Items.Add(New MeuItemData("02", "02 - Baixa"))
        ListBox1.Items.Add(New MeuItemData("06", "06 - Alterar Vencto"))
        ListBox1.Items.Add(New MeuItemData("09", "09 - Protestar"))
        ListBox1.Items.Add(New MeuItemData("18", "18 - Sustar e Baixar"))
        ListBox1.Items.Add(New MeuItemData("19", "19 - Sustar e Manter"))
        ListBox1.Items.Add(New MeuItemData("20", "20 - Alteração de valor"))
        ListBox1.SelectedIndex = 0

        ComboInstrução1.SelectedIndex = 6
        rdbEmissao.Checked = True
        CheckNossoNumero.Checked = True

        ' Reads up to 200 characters from the Geral section of the ini file. The Jet connection
        ' string points at cobranca.mdb inside that folder.
        LocalItau = Fu_le_Meuini("Geral", "ConexaoItau", 200)

        ConnectionBanco = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & LocalItau & "\cobranca.mdb;" & _
                       "User Id=ADMIN;Password=;"

        ' The remittance, post-processing and sequence checks all build paths under this folder,
        ' so it has to exist before the first run.
        If Not (System.IO.Directory.Exists(ModuloBordero.App_Path() & "\Remessa")) Then
            System.IO.Directory.CreateDirectory(ModuloBordero.App_Path() & "\Remessa")
        End If


    End Sub

    ''' <summary>
    ''' Falls back to company 1 when the registry code is not found, and rewrites CódigoDaEmpresa to
    ''' "1" so later lookups use it. If company 1 is also missing, the program ends.
    ''' </summary>
    Private Sub CarregarEmpresas()
        Empresas = Oempresas.ConsultarEmpresaPorCódigo(ModuloBordero.CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & ModuloBordero.CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", 16)
            Empresas = Oempresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & ModuloBordero.CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ModuloBordero.CódigoDaEmpresa = "1"
        End If

        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados. For any other value, the module keeps
        ' what it held before.
        If Empresas.TipoBcoDados = "SQL" Then
            ModuloBordero.TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            ModuloBordero.TipoBcoDados = "POSTGRESQL"
        End If

        ModuloBordero.BancoDeDados = Empresas.BancoDeDados

        ModuloBordero.TipoDataSql = Empresas.TipoDataSQL
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' With SQL the method only opens and closes the connection to prove it works, and any failure
    ''' ends the program. The connection stays closed and is opened on demand later. Every other
    ''' database type reloads the company by the Empresa argument and builds a Jet string from the
    ''' split path. The argument is used only on that branch.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If ModuloBordero.TipoBcoDados = "SQL" Then
            Try
                ' The stored password goes through CripSenha before it is placed in the string.
                ' Connect Timeout is in seconds.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";" & _
                "Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor

                conexao = New OleDbConnection(ConnectionString)
                conexao.Open()

            Catch ex As Exception
                MsgBox(Err.Description, vbOKOnly)
                End
            End Try
            conexao.Close()
        Else
            Empresas = Oempresas.ConsultarEmpresaPorCódigo(Empresa)

            If Empresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Else
                ModuloBordero.BancoDeDados = Empresas.BancoDeDados
                VerificarNomeDoBancoDados()

                'MDB
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & ModuloBordero.PastaSistema & ModuloBordero.NomeDoBancoDados & ";" & _
                "User Id=admin;Password=;"
                conexao = New OleDbConnection(ConnectionString)
                ' The existence check uses the full path in BancoDeDados, not the split folder and
                ' name used for the connection string.
                If File.Exists(ModuloBordero.BancoDeDados) = False Then
                    MsgBox("Atenção! Banco de Dados: " & ModuloBordero.PastaSistema & "\" & ModuloBordero.BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Scans BancoDeDados from the end, putting each character in front of the name until a
    ''' backslash is met, then keeps everything up to and including that backslash as the folder.
    ''' "C:\Dados\loja.mdb" stops at position 9 and gives "loja.mdb" and "C:\Dados\". With no
    ''' backslash the loop ends at xx = 0, so the folder is "" and the name is the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()

        'Função que retorna somente o nome do Banco de Dados.
        ModuloBordero.NomeDoBancoDados = ""
        ModuloBordero.PastaSistema = ""

        Dim xx As Integer

        For xx = Len(ModuloBordero.BancoDeDados) To 1 Step -1

            If Mid(ModuloBordero.BancoDeDados, xx, 1) = "\" Then Exit For

            ModuloBordero.NomeDoBancoDados = Mid(ModuloBordero.BancoDeDados, xx, 1) & ModuloBordero.NomeDoBancoDados

        Next
        ModuloBordero.PastaSistema = Mid(ModuloBordero.BancoDeDados, 1, xx)
    End Sub
    Private Sub btnGerarRemessa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGerarRemessa.Click

        ' Style 36 is a question icon with Yes/No buttons.
        If MsgBox("Deseja Gerar Remessa?", 36, "Garmevio!") = vbNo Then Exit Sub
        ' The check runs before anything is written: if any selected row already carries a batch
        ' number, nothing is generated or stamped. A DBNull cell gives "" from ToString and
        ' passes.
        For Each dr2 As DataGridViewRow In dgvPagamentos.Rows
            If dr2.Selected = True Then
                If (dr2.Cells("bordero").Value.ToString.Trim <> "") Then

                    MsgBox("Atenção! Selecionado recebimentos com número de bordero, operação cancelada.", 16)
                    Return
                End If
            End If
        Next

        Label12.Visible = True
        Label13.Text = ""
        Label13.Visible = True

        ' Forces the status labels to paint, because the rest of the handler runs on the UI thread
        ' and blocks further repaints until it ends.
        Refresh()

        Dim boletos As Boletos
        Dim cedente As Cedente

        ModuloBordero.ArquivoIni = ModuloBordero.App_Path() & "estoque.ini"

        AbreBancoDados(ModuloBordero.CódigoDaEmpresa)
        Empresas = Oempresas.ConsultarEmpresaPorCódigo(ModuloBordero.CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa Não Localizada: " & ModuloBordero.CódigoDaEmpresa, 16)
            Exit Sub
        Else

            ' The Boleto key in the Boleto-padrao section picks which block loads the bank
            ' settings. If it matches none of the three, CodBanco, Agencia, Conta and carteira
            ' keep whatever the module already held.
            If ModuloBordero.Fu_le_Meuini("Boleto-padrao", "Boleto", 100).ToUpper = "BOLETO-ITAU" Then
                ModuloBordero.CodBanco = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "Banco", 10)
                ModuloBordero.Agencia = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "Agencia", 10)
                ModuloBordero.dcAgencia = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "DigitoAgencia", 3)
                ModuloBordero.Conta = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "Conta", 10)
                ModuloBordero.dcConta = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "DigitoConta", 3)

                ' A blank carteira gets a warning and falls back to "09". Later the carteira is
                ' used both as the cedente's carteira and as its convênio.
                If ModuloBordero.Fu_le_Meuini("Boleto-Itau", "Carteira", 10).Trim = "" Then
                    MsgBox("Verificar Carteira.", 16)
                    ModuloBordero.carteira = "09"
                Else
                    ModuloBordero.carteira = ModuloBordero.Fu_le_Meuini("Boleto-Itau", "Carteira", 10)
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Itau", "PercMulta", 20).Trim = "" Then
                    ModuloBordero.Multa = 0
                Else
                    ModuloBordero.Multa = 0
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Itau", "PercJurosMora", 20).Trim = "" Then
                    ModuloBordero.Juros = 0
                Else
                    ModuloBordero.Juros = 0
                End If
            End If

            If ModuloBordero.Fu_le_Meuini("Boleto-padrao", "Boleto", 100).ToUpper = "BOLETO-BRADESCO" Then
                ModuloBordero.CodBanco = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "Banco", 10)
                ModuloBordero.Agencia = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "Agencia", 10)
                ModuloBordero.dcAgencia = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "DigitoAgencia", 3)
                ModuloBordero.Conta = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "Conta", 10)
                ModuloBordero.dcConta = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "DigitoConta", 3)

                If ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "Carteira", 10).Trim = "" Then
                    MsgBox("Verificar Carteira.", 16)
                    ModuloBordero.carteira = "09"
                Else
                    ModuloBordero.carteira = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "Carteira", 10)
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 20).Trim = "" Then
                    MsgBox("Verificar Perc Multa/Juros.", 16)
                    ModuloBordero.Multa = 0
                Else
                    ModuloBordero.Multa = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "PercMulta", 20)
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 20).Trim = "" Then
                    MsgBox("Verificar Perc Multa/Juros.", 16)
                    ModuloBordero.Juros = 0
                Else
                    ModuloBordero.Juros = ModuloBordero.Fu_le_Meuini("Boleto-Bradesco", "PercJurosMora", 20)
                End If
            End If


            If ModuloBordero.Fu_le_Meuini("Boleto-padrao", "Boleto", 100).ToUpper = "BOLETO-BRASIL" Then
                ModuloBordero.CodBanco = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "Banco", 10)
                ModuloBordero.Agencia = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "Agencia", 10)
                ModuloBordero.dcAgencia = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "DigitoAgencia", 3)
                ModuloBordero.Conta = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "Conta", 10)
                ModuloBordero.dcConta = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "DigitoConta", 3)

                If ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "Carteira", 10).Trim = "" Then
                    MsgBox("Verificar Carteira.", 16)
                    ModuloBordero.carteira = "09"
                Else
                    ModuloBordero.carteira = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "Carteira", 10)
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "PercMulta", 20).Trim = "" Then
                    MsgBox("Verificar Perc Multa/Juros.", 16)
                    ModuloBordero.Multa = 0
                Else
                    ModuloBordero.Multa = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "PercMulta", 20)
                End If

                If ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "PercJurosMora", 20).Trim = "" Then
                    MsgBox("Verificar Perc Multa/Juros.", 16)
                    ModuloBordero.Juros = 0
                Else
                    ModuloBordero.Juros = ModuloBordero.Fu_le_Meuini("Boleto-Brasil", "PercJurosMora", 20)
                End If
            End If

            ' The account is looked up by the account number alone. Without it, or with a blank
            ' cedente code below, the method exits before any boleto or database change.
            ContaCorrente = OContaCorrentes.ConsultarContaCorrente(ModuloBordero.Conta)
            If ContaCorrente Is Nothing Then
                MsgBox("Verificar Conta Corrente: " & ModuloBordero.CodBanco & ": " & ModuloBordero.Conta, 16)
                Exit Sub
            End If

            ' A blank stored number is treated as "1", and the next batch is one more. The string
            ' "41" plus 1 converts to the number 42, so a never-used account starts at batch 2.
            If ContaCorrente.UltimaRemessa.Trim = "" Then
                ContaCorrente.UltimaRemessa = "1"
            End If

            ModuloBordero.UltimaRemessa = ContaCorrente.UltimaRemessa + 1
            ModuloBordero.CodigoCedente = ContaCorrente.CodigoEmpresa.Trim

            If ModuloBordero.CodigoCedente = "" Then
                MsgBox("Verificar Código Cedente no Banco.", 16)
                Exit Sub
            End If

            boletos = New Boletos
            cedente = New Cedente(Empresas.cgc, Empresas.Empresa, ModuloBordero.Agencia, ModuloBordero.dcAgencia, ModuloBordero.Conta, ModuloBordero.dcConta)

            ' Mid keeps at most the first 20 characters of the cedente code.
            cedente.Codigo = Mid(ModuloBordero.CodigoCedente, 1, 20)
            cedente.Convenio = ModuloBordero.carteira
            cedente.Carteira = ModuloBordero.carteira

            ' Counts only rows whose database update succeeded. The Itaú post-processing reports
            ' this count.
            ModuloBordero.contador = 0

            ' Each selected row is stamped with the batch number as it is added. A row with a
            ' missing receivable, client or address is reported and left out of the batch.
            For Each dr2 As DataGridViewRow In dgvPagamentos.Rows
                If dr2.Selected = True Then
                    Dim codc As String = dr2.Cells(1).Value
                    Dim codt As String = dr2.Cells(0).Value
                    listaRecebimento = OListarecebimento.ConsultarTítuloPorNúmero(codc, codt)
                    If listaRecebimento Is Nothing Then
                        MsgBox("Registro Não Encontrado em Recebimento.", 16)
                        Continue For
                    End If
                    Cliente = OCliente.ConsultarClientePorCódigo(codc)
                    If Cliente Is Nothing Then
                        MsgBox("Cliente Não Localizado.", 16)
                        Continue For
                    End If
                    Endereços = OEndereços.ConsultarEndereçoPorCódigo(codc, "1")
                    If Endereços Is Nothing Then
                        MsgBox("Endereço Não Localizado.", 16)
                        Continue For
                    End If
                    ' Each boleto takes its due date from column 4 and its value from column 5.
                    ' Its nosso número is NumBanco of the first receivable record returned. The
                    ' CInt on the bank code throws if the ini value is not numeric.
                    Dim b1 As New BoletoNet.Boleto
                    b1.LocalPagamento = ""
                    b1.ApenasRegistrar = True
                    b1.EspecieDocumento = New EspecieDocumento(CInt(ModuloBordero.CodBanco), "1")
                    b1.DataVencimento = dr2.Cells(4).Value
                    b1.ValorBoleto = dr2.Cells(5).Value
                    b1.ValorDesconto = 0
                    b1.Abatimento = 0
                    b1.Carteira = ModuloBordero.carteira
                    'nosso número
                    b1.NossoNumero = listaRecebimento(0).NumBanco

                    'Cedente
                    b1.Cedente = cedente

                    'Boleto
                    b1.NumeroDocumento = codt
                    ' Both the document date and the processing date are the moment of generation,
                    ' not the receivable's issue date.
                    b1.DataDocumento = DateTime.Now
                    b1.DataProcessamento = DateTime.Now

                    ' Sacado 
                    b1.Sacado = New Sacado(Cliente.CgcCpf, ModuloBordero.SubstituiAcentos(Cliente.RazaoSocial))

                    'Sacado Endereco
                    b1.Sacado.Endereco.End = ModuloBordero.SubstituiAcentos(Endereços.Rua) & " " & Endereços.Numero
                    b1.Sacado.Endereco.Bairro = ModuloBordero.SubstituiAcentos(Endereços.Bairro)
                    b1.Sacado.Endereco.Cidade = ModuloBordero.SubstituiAcentos(Endereços.Cidade)
                    b1.Sacado.Endereco.CEP = ModuloBordero.EliminaPontoseBarras(Endereços.CEP)
                    b1.Sacado.Endereco.UF = Endereços.Estado
                    b1.Sacado.Endereco.Numero = Endereços.Numero

                    b1.PercMulta = ModuloBordero.Multa
                    b1.JurosMora = ModuloBordero.Juros

                    ' The boleto joins the batch before the database update below, so it stays in
                    ' the file even if that UPDATE fails.
                    boletos.Add(b1)

                    ' The shared connection is opened for each row and closed again after the
                    ' update.
                    If conexao.State = ConnectionState.Closed Then conexao.Open()

                    ' OleDb binds "?" placeholders by position and ignores the parameter names, so
                    ' the seven AddWithValue calls must keep this exact order.
                    ModuloBordero.mysql = "UPDATE recebimento  set banco=?,agencia=?,conta=?,bordero=?,Obs=Obs + ? where idcliente=? and numerotitulo=?"

                    ModuloBordero.cmd = New OleDbCommand(ModuloBordero.mysql, ModuloBordero.conexao)
                    ModuloBordero.cmd.Parameters.AddWithValue("@banco", ModuloBordero.CodBanco)
                    ModuloBordero.cmd.Parameters.AddWithValue("@agencia", ModuloBordero.Agencia)
                    ' The account is stored with its check digit appended: Conta "12345" and
                    ' dcConta "6" give "123456".
                    ModuloBordero.cmd.Parameters.AddWithValue("@conta", ModuloBordero.Conta & ModuloBordero.dcConta)
                    ModuloBordero.cmd.Parameters.AddWithValue("@bordero", ModuloBordero.UltimaRemessa)
                    ' The note appended to Obs is today's date, then " -  Bordero: ", the batch
                    ' number and " - ". With batch 42 it reads like "05/03/2024 -  Bordero: 42 -
                    ' ".
                    ModuloBordero.cmd.Parameters.AddWithValue("@obs", Today() & " -  Bordero: " & ModuloBordero.UltimaRemessa & " - ")
                    ModuloBordero.cmd.Parameters.AddWithValue("@idcliente", CInt(codc))
                    ModuloBordero.cmd.Parameters.AddWithValue("@numerotitulo", codt)
                    Try
                        ModuloBordero.cmd.ExecuteNonQuery()
                        ModuloBordero.contador = contador + 1
                    Catch ex As Exception
                        ' A failed update is reported and the loop moves on to the next selected
                        ' row.
                        MsgBox("Erro Atualizando Informações no Titulo (Garmevio): " & dr2.Cells(0).Value & " " & Err.Description)
                    End Try
                    conexao.Close()
                End If
            Next

            ' The first generation writes only to memory. If it throws, control jumps to the Catch
            ' before the real file is created and before the account's batch number is updated.
            Dim arquivo As New MemoryStream
            Dim arquivoRemessa As New ArquivoRemessa(TipoArquivo.CNAB400)

            'Novo arquivo 
            VerificarSequenciaRemessa()

            Try
                ' The name uses day and month from the date string, then the suffix: with
                ' dd/MM/yyyy and suffix "01", 5 March gives CB050301.R. The post-processing step
                ' turns this intermediate file into the final name.
                Dim nomeArquivo As String = ModuloBordero.App_Path() & "Remessa\CB" & Mid(Today, 1, 2) & Mid(Today, 4, 2) & ModuloBordero.SeqRemessa & ".R"
                arquivoRemessa.GerarArquivoRemessa(ModuloBordero.carteira, New Banco(CInt(ModuloBordero.CodBanco)), cedente, boletos, arquivo, 1010)

                ' OpenFile on the dialog creates the file named in FileName without showing the
                ' dialog. The batch number is passed as the file's sequence.
                SaveFileDialog1.FileName = nomeArquivo
                arquivoRemessa.GerarArquivoRemessa(ModuloBordero.carteira, New Banco(CInt(ModuloBordero.CodBanco)), cedente, boletos, SaveFileDialog1.OpenFile, ModuloBordero.UltimaRemessa)
                ContaCorrente = OContaCorrentes.AtualizarRemessaContaCorrente(ModuloBordero.Conta, ModuloBordero.UltimaRemessa)
                AtualizarDocumentos()

                ' The choice of post-processing comes from the text shown in the bank combo, not
                ' from CodBanco read from the ini. Any other code leaves the .R file as written,
                ' with no success message.
                If Mid(cmbBancos.Text, 1, 3) = "237" Then
                    corrigirRegistroDetalheNBradesco(nomeArquivo)
                ElseIf Mid(cmbBancos.Text, 1, 3) = "341" Then
                    corrigirRegistroDetalheNItau(nomeArquivo)
                End If
            Catch ex As Exception
                ' Rows stamped in the loop above are not reverted when this Catch runs.
                MessageBox.Show("Erro Gerando Arquivo Remessa. " & Err.Description, "REMESSA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
        Me.Cursor = Cursors.Default

        Label12.Visible = False
        Label13.Visible = False

    End Sub


    ''' <summary>
    ''' Talks to the monitor through two files. It clears the response path, writes a command to
    ''' ent.txt, then polls once a second until sai.txt exists. After a one-second pause it reads
    ''' the result with LerLog, which sets ws_ok and Xmotivo. The same cycle repeats for clearing
    ''' the list, for each title and for the final remittance.
    ''' </summary>
    Private Sub GerarRemessaACBR()
        Verificar_ACBR()

        ModuloBordero.ws_função = "Limpar"
        LimparLog.logEvento(ModuloBordero.PathSaiNfe)
        MeuLog.log("BOLETO.LimparLista", ModuloBordero.PathEntNfe)

        While Dir(ModuloBordero.PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
        End While

        Threading.Thread.Sleep(1000)

        LerLog.log(ModuloBordero.ws_nota, ModuloBordero.PathSaiNfe)

        If ModuloBordero.ws_ok = False Then
            MsgBox("*** ACBr não foi inicializado corretamente ***", 16)
            Exit Sub
        End If

        LimparLog.logEvento(ModuloBordero.PathSaiNfe)

        ModuloBordero.contador = 0

        For Each dr2 As DataGridViewRow In dgvPagamentos.Rows
            If dr2.Selected = True Then
                Dim codc As String = dr2.Cells(1).Value
                Dim codt As String = dr2.Cells(0).Value
                listaRecebimento = OListarecebimento.ConsultarTítuloPorNúmero(codc, codt)
                If listaRecebimento Is Nothing Then
                    MsgBox("Registro Não Encontrado em Recebimento.", 16)
                    ' Unlike the CNAB path, a missing receivable, client or address here stops the
                    ' whole run with Return, and titles already sent stay in the monitor's list.
                    Return
                End If
                Cliente = OCliente.ConsultarClientePorCódigo(codc)
                If Cliente Is Nothing Then
                    MsgBox("Cliente Não Localizado.", 16)
                    Return
                End If
                Endereços = OEndereços.ConsultarEndereçoPorCódigo(codc, "1")
                If Endereços Is Nothing Then
                    MsgBox("Endereço Não Localizado.", 16)
                    Return
                End If

                ' contador numbers the sections, so the first title is sent as [Titulo1], the next
                ' as [Titulo2], and so on.
                ModuloBordero.contador = ModuloBordero.contador + 1
                Dim Xped = ""
                Xped = Xped & "Boleto.IncluirTitulos([Titulo" & ModuloBordero.contador & "]" & vbCrLf
                Xped = Xped & "NumeroDocumento = " & codt & vbCrLf
                ' Only the first 8 characters of NumBanco are sent as the nosso número.
                Xped = Xped & "NossoNumero = " & Mid(listaRecebimento(0).NumBanco, 1, 8) & vbCrLf
                Xped = Xped & "ValorDocumento = " & dr2.Cells(5).Value & vbCrLf
                Xped = Xped & "Sacado.NomeSacado = " & ModuloBordero.SubstituiAcentos(Cliente.RazaoSocial) & vbCrLf
                Xped = Xped & "Sacado.CNPJCPF =" & Cliente.CgcCpf & vbCrLf
                Xped = Xped & "Sacado.Logradouro = " & ModuloBordero.SubstituiAcentos(Endereços.Rua) & vbCrLf
                Xped = Xped & "Sacado.Numero = " & Endereços.Numero & vbCrLf
                Xped = Xped & "Sacado.Bairro = " & ModuloBordero.SubstituiAcentos(Endereços.Bairro) & vbCrLf
                Xped = Xped & "Sacado.Complemento =" & ModuloBordero.EliminaPontoseBarras(Endereços.Complemento) & vbCrLf
                Xped = Xped & "Sacado.Cidade = " & ModuloBordero.SubstituiAcentos(Endereços.Cidade) & vbCrLf
                Xped = Xped & "Sacado.UF = " & Endereços.Estado & vbCrLf
                Xped = Xped & "Sacado.CEP = " & ModuloBordero.EliminaPontoseBarras(Endereços.CEP) & vbCrLf
                Xped = Xped & "Mensagem = " & vbCrLf
                Xped = Xped & "ValorMoraJuros = 0" & vbCrLf
                Xped = Xped & "Vencimento = " & dr2.Cells(4).Value & vbCrLf
                ModuloBordero.ws_função = "Incluir"
                LimparLog.logEvento(ModuloBordero.PathSaiNfe)
                MeuLog.log(Xped, ModuloBordero.PathEntNfe)
                While Dir(ModuloBordero.PathSaiNfe) = "" : Threading.Thread.Sleep(1000) : End While
                Threading.Thread.Sleep(1000)

                LerLog.log(ModuloBordero.ws_nota, ModuloBordero.PathSaiNfe)
                If ModuloBordero.ws_ok = False Then
                    MsgBox("Boleto não incluido na remessa, verificar: " & codt & vbCrLf & ModuloBordero.Xmotivo, 16)
                End If
                LimparLog.logEvento(ModuloBordero.PathSaiNfe)
            End If
        Next

        ' Builds a year-month-day name from the date: on 5 March 2024 Year gives "24", Month gives
        ' "03" and the date string gives "05", so the file is CB240305.REM.
        Dim nomearquivo As String = "CB" & Mid(Year(Today), 3, 2) & Format(Month(Today), "00") & Mid(Today, 1, 2) & ".REM"
        ' UltimaRemessa is not computed in this method; it holds whatever value the module already
        ' has.
        Dim vari = "Boleto.GerarRemessa(" & ModuloBordero.App_Path() & "\Remessa," & ModuloBordero.UltimaRemessa & "," & nomearquivo
        ModuloBordero.ws_função = "Remessa"
        LimparLog.logEvento(ModuloBordero.PathSaiNfe)
        MeuLog.log(vari, ModuloBordero.PathEntNfe)
        While Dir(ModuloBordero.PathSaiNfe) = "" : Threading.Thread.Sleep(1000) : End While
        Threading.Thread.Sleep(1000)
        LerLog.log(ModuloBordero.ws_nota, ModuloBordero.PathSaiNfe)

        If ModuloBordero.ws_ok = False Then
            MsgBox("Erro ao criar remessa: " & vbCrLf & ModuloBordero.Xmotivo, 16)
        Else
            MsgBox("Remessa criada com sucesso em: " & ModuloBordero.App_Path() & "\Remessa")
        End If
        LimparLog.logEvento(ModuloBordero.PathSaiNfe)

    End Sub
    ''' <summary>
    ''' Picks the first free suffix for today's output file. For 237 it tries 01 to 100 in
    ''' CBDDMM##.REM. For any other bank it tries the letters A to T in CYYDDMM?.txt. With a
    ''' dd/MM/yyyy date string, 5 March 2024 gives CB050301.REM first, or C240503A.txt. If every
    ''' name is taken, SeqRemessa keeps its previous value.
    ''' </summary>
    Public Sub VerificarSequenciaRemessa()
        If Mid(cmbBancos.Text, 1, 3) = "237" Then
            For x = 1 To 100
                ' Format(x, "00") pads to two digits, but 100 prints as "100", so the last try is
                ' CB0503100.REM for 5 March.
                Dim caminho = ModuloBordero.App_Path() & "Remessa\CB" & Mid(Today, 1, 2) & Mid(Today, 4, 2) & Format(x, "00") & ".REM"
                If Not System.IO.File.Exists(caminho) Then
                    ModuloBordero.SeqRemessa = Format(x, "00")
                    Exit For
                End If
            Next
        ElseIf Mid(cmbBancos.Text, 1, 3) = "341" Then
            Dim codascii As Integer = 65
            Dim letraitau As String
            For x = 1 To 20
                letraitau = Chr(codascii)
                ' This name must match the one written by corrigirRegistroDetalheNItau.
                Dim caminho = ModuloBordero.App_Path() & "Remessa\C" & Mid(Today, 9, 2) & Mid(Today, 1, 2) & Mid(Today, 4, 2) & letraitau & ".txt"
                If Not System.IO.File.Exists(caminho) Then
                    ModuloBordero.SeqRemessa = letraitau
                    Exit For
                End If
                codascii = codascii + 1
            Next
        Else
            ' Any bank other than 237 and 341 uses the same letter scheme as 341.
            Dim codascii As Integer = 65
            Dim letraitau As String
            For x = 1 To 20
                letraitau = Chr(codascii)
                Dim caminho = ModuloBordero.App_Path() & "Remessa\C" & Mid(Today, 9, 2) & Mid(Today, 1, 2) & Mid(Today, 4, 2) & letraitau & ".txt"
                If Not System.IO.File.Exists(caminho) Then
                    ModuloBordero.SeqRemessa = letraitau
                    Exit For
                End If
                codascii = codascii + 1
            Next
        End If
    End Sub



    ''' <summary>
    ''' Copies the first line of the intermediate file unchanged. Each following line has "2N "
    ''' replaced by "2  " and is written to the final .REM name for the current SeqRemessa. The
    ''' intermediate file is then deleted and the grid reloaded.
    ''' </summary>
    Public Sub corrigirRegistroDetalheNBradesco(ByVal arquivo As String)

        Dim arquivosaida As String = ModuloBordero.App_Path() & "Remessa\CB" & Mid(Today, 1, 2) & Mid(Today, 4, 2) & ModuloBordero.SeqRemessa & ".REM"
        Dim inputFile As StreamReader
        Dim outputfile As New StreamWriter(arquivosaida)

        If System.IO.File.Exists(arquivo) Then

            inputFile = New StreamReader(arquivo)

            Dim texto As String = inputFile.ReadLine

            outputfile.WriteLine(texto)

            ' The loop stops at the first blank line or at end of file, since Trim(Nothing) is "".
            ' The Nothing test keeps that final null read from being written.
            Do While Trim(texto) <> ""

                If Trim(texto) <> "" Then
                    texto = inputFile.ReadLine
                    texto = Replace(texto, "2N ", "2  ")
                End If
                If texto Is Nothing Then
                Else
                    outputfile.WriteLine(texto)
                End If

            Loop

        Else
            MessageBox.Show("Arquivo não existe")
        End If

        inputFile.Close()
        outputfile.Close()

        System.IO.File.Delete(arquivo)
        MessageBox.Show("Arquivo gerado com sucesso: " & arquivosaida, "REMESSA", MessageBoxButtons.OK, MessageBoxIcon.Information)
        PesquisaTitulos()

    End Sub
    ''' <summary>
    ''' Copies the first line unchanged. Every following line is cut to 394 characters and a
    ''' six-digit counter is added, so the second line ends in 000002 and the third in 000003,
    ''' filling the 400-column record. Lines shorter than 394 keep their full text plus the counter.
    ''' </summary>
    Public Sub corrigirRegistroDetalheNItau(ByVal arquivo As String)

        Dim arquivosaida As String = ModuloBordero.App_Path() & "Remessa\C" & Mid(Today, 9, 2) & Mid(Today, 1, 2) & Mid(Today, 4, 2) & ModuloBordero.SeqRemessa & ".txt"
        Dim inputFile As StreamReader
        Dim outputfile As New StreamWriter(arquivosaida)

        If System.IO.File.Exists(arquivo) Then

            inputFile = New StreamReader(arquivo)
            Dim texto As String = inputFile.ReadLine
            outputfile.WriteLine(texto)
            ' This local contador is separate from ModuloBordero.contador. The message at the end
            ' reports the module's count of stamped rows.
            Dim contador As Integer = 1

            Do While Trim(texto) <> ""

                If Trim(texto) <> "" Then
                    texto = inputFile.ReadLine
                End If
                If texto Is Nothing Then
                Else
                    contador = contador + 1
                    texto = Mid(texto, 1, 394) & Format(contador, "000000")
                    outputfile.WriteLine(texto)
                End If
            Loop
        Else
            MessageBox.Show("Arquivo não existe")
        End If
        inputFile.Close()
        outputfile.Close()

        System.IO.File.Delete(arquivo)
        ' The grid is reloaded before the message, so the newly stamped rows already show in red
        ' when it appears.
        PesquisaTitulos()

        MessageBox.Show("Arquivo gerado com sucesso: " & ModuloBordero.contador & " Título(s) " & arquivosaida, "REMESSA", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    ''' <summary>
    ''' Saves the batch number to the account and shows the next one: batch 42 leaves 43 in the text
    ''' box.
    ''' </summary>
    Sub AtualizarDocumentos()
        ContaCorrente = OContaCorrentes.AtualizarRemessaContaCorrente(ModuloBordero.Conta, ModuloBordero.UltimaRemessa)
        txtUltimaRemessa.Text = ModuloBordero.UltimaRemessa + 1
    End Sub

    Private Sub dgvPagamentos_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPagamentos.CellContentClick

    End Sub

    ''' <summary>
    ''' Reads the monitor folder from the ini file, with C:\ACBrMonitor when it is blank, and starts
    ''' the executable if no process with that name is running. It then sets every exchange path
    ''' from the monitor's own ini and sends an "NFE.ativo" ping. ArquivoIniACBR must be set before
    ''' any Fu_le_MeuiniACBR call, since that function reads it.
    ''' </summary>
    Function Verificar_ACBR()
        ModuloBordero.PathAcBrNfeMonitor = ModuloBordero.Fu_le_Meuini("NotaFiscal", "PathAcBrNfeMonitor", 200)
        If Trim(ModuloBordero.PathAcBrNfeMonitor) = "" Then ModuloBordero.PathAcBrNfeMonitor = "C:\ACBrMonitor"

        If Dir(ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.exe") = "" Then
            MsgBox("Pasta " & ModuloBordero.PathAcBrNfeMonitor & " Não Encontrada, Verificar PathAcBrNfeMonitor no Estoque.ini [NotaFiscal] ", MsgBoxStyle.Critical)
            Exit Function
        End If
        ModuloBordero.ws_erro = 1

        ' ws_erro stays 1 only when no running process matches the name.
        Dim mProcesses As Process() = Process.GetProcessesByName("ACBrMonitor")
        For Each p As Process In mProcesses
            ModuloBordero.ws_erro = 0
            ModuloBordero.AcbrAtivo = True
        Next

        If ModuloBordero.ws_erro = 1 Then

            If (Dir(ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.exe") <> "") Then
                Shell(ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.exe")
            Else
                MsgBox("Atenção! Monitor de NFe Não Encontrado em : " & ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.exe, Entrar em Contato com o Suporte.")
            End If
        End If

        If Dir(ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.ini") = "" Then
            MsgBox("Atenção! Arquivo INI do ACBR, Não Encontrado, Verificar PathAcBrNfeMonitor no Estoque.ini[NotFiscal]", 16)
            Exit Function
        Else 'Ok

            ModuloBordero.ArquivoIniACBR = ModuloBordero.PathAcBrNfeMonitor & "\ACBrMonitor.ini"
            ModuloBordero.PathSaiNfe = ModuloBordero.PathAcBrNfeMonitor & "\sai.txt"
            ModuloBordero.PathEntNfe = ModuloBordero.PathAcBrNfeMonitor & "\ent.txt"
            ModuloBordero.PathLog = ModuloBordero.PathAcBrNfeMonitor & "\" & Fu_le_MeuiniACBR("ACBrMonitor", "Arquivo_Log", 200)
            ModuloBordero.PathLogs = Fu_le_MeuiniACBR("Geral", "PathSalvar", 200)
            ModuloBordero.PathPDF = Fu_le_MeuiniACBR("DANFE", "PathPDF", 200)
            ModuloBordero.PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
            ModuloBordero.PathEvento = Fu_le_MeuiniACBR("Arquivos", "PathEvento", 200)
            ModuloBordero.PathCFe = Fu_le_MeuiniACBR("SAT", "PathCFe", 200)
            ModuloBordero.DirArquivoRemessa = Fu_le_MeuiniACBR("BOLETO", "DirArquivoRemessa", 300)
            ModuloBordero.DirArquivoRetorno = Fu_le_MeuiniACBR("BOLETO", "DirArquivoRetorno", 300)


            ModuloBordero.ws_função = "Ativo"
            LimparLog.logEvento(ModuloBordero.PathSaiNfe)
            MeuLog.log("NFE.ativo", ModuloBordero.PathEntNfe)
            ' Waits about a second for each count up to 100. contador is not reset here, so the
            ' limit counts from its value on entry.
            While Dir(ModuloBordero.PathSaiNfe) = ""
                Threading.Thread.Sleep(1000)
                ModuloBordero.contador = ModuloBordero.contador + 1
                If ModuloBordero.contador > 100 Then
                    MsgBox("Monitor ACBR Não esta Ativo " & ModuloBordero.Xmotivo, 16)
                    ModuloBordero.AcbrAtivo = False
                    Exit While
                End If
            End While

            System.Threading.Thread.Sleep(1000)
            LerLog.log(ModuloBordero.ws_nota, ModuloBordero.PathSaiNfe)
            If ModuloBordero.ws_ok = True Then
                ModuloBordero.AcbrAtivo = True
            Else
                MsgBox("*** Monitor ACBR Não esta Ativo ***", 16)
                ModuloBordero.AcbrAtivo = False
            End If
        End If
    End Function

    ''' <summary>
    ''' GetPrivateProfileString fills a buffer of VL_Size spaces and returns how many characters it
    ''' copied. Left keeps exactly those: a key holding "log.txt" returns 7 and yields "log.txt". A
    ''' missing key copies the "" default and yields "", and any runtime error also leaves "".
    ''' </summary>
    Function Fu_le_MeuiniACBR(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String

        On Error GoTo L0
        Dim RetornoNulo As String = ""
        Dim RetornoPesquisa As String
        Dim LengthMaximo As Integer
        Dim ArquivoIni As String
        Dim RProsStrings As Integer

        Fu_le_MeuiniACBR = ""
        RetornoPesquisa = Space(VL_Size)
        LengthMaximo = Len(RetornoPesquisa)
        ArquivoIni = ModuloBordero.ArquivoIniACBR
        RProsStrings = GetPrivateProfileString(VL_Sec, VL_Key, RetornoNulo, RetornoPesquisa, LengthMaximo, ArquivoIni)
        Fu_le_MeuiniACBR = Strings.Left(RetornoPesquisa, RProsStrings)
        Exit Function
L0:     Fu_le_MeuiniACBR = RetornoNulo
        Resume Next
    End Function

    ''' <summary>
    ''' Changing the start date resets the end date to the same day, so the end date has to be
    ''' picked after the start date.
    ''' </summary>
    Private Sub txtInicial_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInicial.ValueChanged
        txtFinal.Value = txtInicial.Value
    End Sub
End Class
