' Prepares the invoice-entry form. At load it stops a second copy of the program, reads company,
' user and path settings from the registry, and resolves the company record before the database is
' opened and the user's rights are checked. It then fills the fixed-code combos and applies
' options read through Fu_le_Meuini. MudaEmpresa runs when the company combo changes: it reopens
' the main, movement, receivables, NFe and IBGE connections for that company and refills the
' lookup combos. The methods share fields declared outside them (Conexao, cmd, MyDR, MySql,
' Empresas) and reassign them as they go.
Imports Utils
Imports BarcodeLib
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.IO
Imports System.Drawing.Imaging
Imports NotaFiscal.Model
Imports NotaFiscal.Helper
Imports NotaFiscal.DAO

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The order of calls matters here. The company has to be resolved before AbreBancoDados runs,
    ''' and the user check needs that open connection.
    ''' </summary>
    Private Sub NotaFiscal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer
        x = Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length

        ' GetUpperBound(0) is the process count minus one. With only this instance running the
        ' count is 1 and the bound is 0, so loading continues. With a copy already running the
        ' bound is 1 or more, and End stops the whole program.
        If Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0 Then
            MsgBox("Este Aplicativo Já Esta Aberto.", MsgBoxStyle.OkOnly)
            End
        Else
        End If
        Try
            ' GetSetting returns the given default of empty text when a key is missing, so a
            ' missing key reaches CarregarEmpresas as an empty code rather than raising an error.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch ex As Exception
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try
        ' ArquivoIni is assigned here, ahead of every Fu_le_Meuini read in this handler.
        ArquivoIni = App_Path() & "estoque.ini"
        ' CarregarEmpresas can replace CódigoDaEmpresa with "1", so AbreBancoDados below receives
        ' the code that was actually found.
        CarregarEmpresas()

        Call AbreBancoDados(CódigoDaEmpresa)

        ' VerificarUsuário ends the program when the user lacks consult permission, so nothing
        ' after this line runs for such a user.
        Call VerificarUsuário()
        CCusto = Trim(Fu_le_Meuini("Geral", "CentroCusto", 10))
        ' Only an exact uppercase "S" turns partial invoicing on. The flags read further down are
        ' upper-cased first, but this one is not.
        If Fu_le_Meuini("Pedido", "FaturarParcial", 5) = "S" Then FaturarParcial = True Else FaturarParcial = False
        ' In each item the code comes before " - ", and other code can read that code back from
        ' the text.
        ComboFrete.Items.Add("0 - Por Conta do Emitente")
        ComboFrete.Items.Add("1 - Por Conta do Destinatario")
        ComboFrete.Items.Add("2 - Por Conta de Terceiros")
        ComboFrete.Items.Add("3 - Transp. Proprio Remetente")
        ComboFrete.Items.Add("4 - Transp. Proprio Destinatario")
        ComboFrete.Items.Add("9 - Sem Frete")
        TipoDocumento.Items.Add("0 - Entrada")
        TipoDocumento.Items.Add("1 - Saída")
        comboFinalidade.Items.Add("1 - Normal")
        comboFinalidade.Items.Add("2 - Complementar")
        comboFinalidade.Items.Add("3 - Ajuste")
        comboFinalidade.Items.Add("4 - Dev/Retorno")
        comboFinalidade.Items.Add("5 - Nota de crédito")
        comboFinalidade.Items.Add("6 - Nota de débito")
        FormaDePagamento.Items.Add("0 - Pagamento A Vista")
        FormaDePagamento.Items.Add("1 - Pagamento A Prazo")
        FormaDePagamento.Items.Add("2 - Outros")
        FormaDaEmissão.Items.Add("1 - Normal")  'TpEmis
        FormaDaEmissão.Items.Add("2 - Contingência FS")
        FormaDaEmissão.Items.Add("3 - Contingência Com Scan")
        FormaDaEmissão.Items.Add("4 - Contingência Via DPEC")
        FormaDaEmissão.Items.Add("5 - Contingência Via FS-DA")
        FormaDaEmissão.Text = "1 - Normal"
        TipoImpressão.Items.Add("1 - NF-e Retrato")
        TipoImpressão.Items.Add("2 - NF-e Paisagem")
        TipoImpressão.Items.Add("4 - NFC-e")
        TipoImpressão.Text = "1 - NF-e Retrato"
        ComboModelo.Items.Add("55 - NF-e")
        ComboModelo.Items.Add("65 - NFC-e")
        ComboModelo.Text = "55 - NF-e"
        Modêlo.Text = "55"
        ' If serieNfe is blank or missing, the series defaults to "1".
        If Fu_le_Meuini("notafiscal", "serieNfe", 10).Trim <> "" Then série.Text = Fu_le_Meuini("notafiscal", "serieNfe", 10).Trim Else série.Text = "1"
        Versão.Text = "3.10"
        DestinatárioTipoDoc.Items.Add("CNPJ")
        DestinatárioTipoDoc.Items.Add("CPF")
        ' A Regime of "1" or Nothing means Simples Nacional. Any other value, including "2", shows
        ' "3 - Regime Normal".
        If Empresas.Regime = "1" Or Empresas.Regime Is Nothing Then Regime.Text = "1 - Simples nacional" Else Regime.Text = "3 - Regime Normal"
        If File.Exists(App_Path() & "NotaFiscal.ex") Then
            Dim d2 As Date
            ' The title shows the timestamp of NotaFiscal.ex next to the company code and trade
            ' name.
            d2 = FileDateTime(App_Path() & "\" & "NotaFiscal.ex")
            Me.Text = Me.Text + " - " & d2 & " - Empresa: " & Empresas.Código & " - " & Empresas.Fantasia
        End If
        ' Without the template mdb the handler returns here, so none of the combos and options
        ' below get loaded.
        If Not File.Exists(App_Path() & "\witensnota.mdb") Then MsgBox("Atenção! Arquivo Auxiliar de Notas Não Encontrado (Witensnota)", MsgBoxStyle.Critical) : Exit Sub
        ' Each user works in a private copy named witensnota plus the user code. The copy is made
        ' only when it does not exist yet, so an existing copy is kept as it is.
        If Not File.Exists(App_Path() & "\witensnota" & CódigoDoUsuário & ".mdb") Then
            Try
                File.Copy(App_Path() & "\" & "witensnota.mdb", App_Path() & "\" & "witensnota" & CódigoDoUsuário & ".mdb")
            Catch ex As Exception
                MsgBox("Erro ao copiar arquivo temporário witensnota", MsgBoxStyle.Critical)
            End Try
        End If
        ConnectionStringWitensNota = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\" & "witensnota" & CódigoDoUsuário & ".mdb"
        ws_botão = ""
        DataSaída.Checked = False
        DataGridViewNFeRef.DataSource = Nothing
        ChekPermitirICMS.Checked = True
        CarregarCombos = False

        ' When currencies are enabled, the currency combo is filled from the moedas table.
        If Fu_le_Meuini("NotaFiscal", "UtilizarMoedas", 3).Trim().ToUpper() = "S" Then
            Label237.Visible = True
            ComboMoedas.Visible = True
            txtValorMoeda.Visible = True

            ' Any earlier connection is closed and a new one opened. CloseConnection then closes
            ' it again when the reader is closed in Finally.
            If Conexao IsNot Nothing Then Conexao.Close()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MySql = "select * from moedas "
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            Try
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.HasRows Then
                    Do While MyDR.Read
                        ComboMoedas.Items.Add(MyDR("descrição"))
                    Loop
                Else
                    MsgBox("Moedas não encontradas.", MsgBoxStyle.Critical)
                End If
            Catch ex As Exception
                MsgBox("Erro durante leitura da tabela moedas: " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If MyDR IsNot Nothing Then MyDR.Close()
                ' The defaults REAL and 1,00 are set in Finally, so they apply even when the read
                ' fails or finds no rows.
                ComboMoedas.Text = "REAL"
                txtValorMoeda.Text = "1,00"
            End Try
        Else

            Label237.Visible = False
            ComboMoedas.Visible = False
            txtValorMoeda.Visible = False
            ' With currencies disabled, the exchange factor is fixed at 1.
            ws_moeda = 1
        End If
        ' Val reads blank text as 0, so only a value above 2 switches to six decimals. For example
        ' "3" gives "0.000000", while "2" or blank gives "0.00".
        If Val(Fu_le_Meuini("NotaFiscal", "CasaDecimal", 3)) > 2 Then
            ComboDecimal.Text = "0.000000"
            Decimais = "0.000000"
        Else
            ComboDecimal.Text = "0.00"
            Decimais = "0.00"
        End If
        If Trim(Fu_le_Meuini("NotaFiscal", "RPA", 5)) <> "" Then
            ' FormatNumber rounds the RPA value to two decimal places. When the setting is blank,
            ' ws_rpa keeps whatever value it already had.
            ws_rpa = FormatNumber(Fu_le_Meuini("NotaFiscal", "RPA", 5), 2)
        End If
        AcbrAtivo = False
        ' Any non-blank FixarCfopSP value ticks the box, whatever that value is.
        If Trim(Fu_le_Meuini("NotaFiscal", "FixarCfopSP", 100)) <> "" Then ChkFixarCfop.Checked = True

        If Fu_le_Meuini("NotaFiscal", "BloquearDesconto", 5).Trim().ToUpper() = "S" Then 'BloquearDesconto=S
            Me.Descontos.Enabled = False
        End If

        If Fu_le_Meuini("NotaFiscal", "BloquearFrete", 5).Trim().ToUpper() = "S" Then
            Me.Frete.Enabled = False
        End If
        ' Codes that are not listed (06 to 09, for example) and blank settings all fall back to
        ' "99 - Outros".
        Select Case Trim(Fu_le_Meuini("NotaFiscal", "FormaPagamentoPadrao", 3))
            Case "01" : ComboFormaPagto.Text = "01 - Dinheiro"
            Case "02" : ComboFormaPagto.Text = "02 - Cheque"
            Case "03" : ComboFormaPagto.Text = "03 - Cartão de Crédito"
            Case "04" : ComboFormaPagto.Text = "04 - Cartão de Débito"
            Case "05" : ComboFormaPagto.Text = "05 - Crédito Loja"
            Case "10" : ComboFormaPagto.Text = "10 - Vale Alimentação"
            Case "11" : ComboFormaPagto.Text = "11 - Vale Refeição"
            Case "12" : ComboFormaPagto.Text = "12 - Vale Presente"
            Case "13" : ComboFormaPagto.Text = "13 - Vale Combustível"
            Case "14" : ComboFormaPagto.Text = "14 - Duplicata Mercantil"
            Case "15" : ComboFormaPagto.Text = "15 - Boleto bancário"
            Case "90" : ComboFormaPagto.Text = "90 - Sem pagamento"
            Case "99" : ComboFormaPagto.Text = "99 - Outros"
            Case Else : ComboFormaPagto.Text = "99 - Outros"
        End Select
        ' CarregarCombos stays True while the combos are filled and is reset right after.
        CarregarCombos = True
        EncheCondPagto()
        EncheIntermediador()
        EncheTransportadora()
        EncheEmbalagens()
        EncheNatureza()
        CarregarCombos = False
        ' Filling may leave a nature selected, so the selection is cleared and no nature is
        ' preselected.
        ComboNatureza.SelectedIndex = -1
        ' Clicking Button18 through code runs its handler as the last step of loading.
        Me.Button18.PerformClick()
    End Sub


    ''' <summary>
    ''' User 999 gets all three rights without any database query. Everyone else starts with none,
    ''' and a right is granted only by a true value in their permission row for function 36.
    ''' </summary>
    Private Sub VerificarUsuário()
        If CódigoDoUsuário = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            NomeDoUsuário = "MASTER"
            Exit Sub
        Else
            PermissãoParaAlterar = False
            PermissãoParaExcluir = False
            PermissãoParaConsultar = False
        End If
        ' OleDb binds the ? by position, so the name "@idusuario" given below has no effect.
        MySql = " SELECT * frOM Permissao,usuario  WHERE permissao.idusuario = ? and usuario.idusuario=permissao.idusuario and  idfuncao=" & 36
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@idusuario", CódigoDoUsuário)
        Try
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' A CommandTimeout of 0 lets the command wait without any time limit.
            cmd.CommandTimeout = 0
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is read. When no row matches, all rights stay False and
            ' the check below ends the program.
            If MyDR.Read Then
                If CBool(MyDR("alteracao")) Then
                    PermissãoParaAlterar = True
                End If
                If CBool(MyDR("Exclusao")) Then
                    PermissãoParaExcluir = True
                End If
                If CBool(MyDR("Consulta")) Then
                    PermissãoParaConsultar = True
                End If
            Else
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)
        End Try
        If PermissãoParaConsultar = False Then MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical) : End
        ' The user name is read from the reader that is still positioned on the permission row,
        ' which is why the reader is closed only afterwards.
        NomeDoUsuário = MyDR("usuario")
        Me.Text = Me.Text & "      - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")
        MyDR.Close()
    End Sub
    ''' <summary>
    ''' Fills the customs-clearance and buyer state combos from the estados table, then adds the
    ''' fixed international transport and import-type codes.
    ''' </summary>
    Private Sub CarregaCombosImportação()

        ' This replaces the shared Conexao with a new connection, and Finally closes it. Items are
        ' added without clearing the lists first, so each call appends another full set.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from estados"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While MyDR.Read
                ComboDesembUF.Items.Add(MyDR("sigla"))
                ComboAdquirenteUF.Items.Add(MyDR("sigla"))
            Loop
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Estados, Combo Importação: " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        ComboViaTranspInternacional.Items.Add("1 - Marítima")
        ComboViaTranspInternacional.Items.Add("2 - Fluvial")
        ComboViaTranspInternacional.Items.Add("3 - Lacustre")
        ComboViaTranspInternacional.Items.Add("4 - Aérea")
        ComboViaTranspInternacional.Items.Add("5 - Postal")
        ComboViaTranspInternacional.Items.Add("6 - Ferrovíária")
        ComboViaTranspInternacional.Items.Add("7 - Rodoviária")
        ComboViaTranspInternacional.Items.Add("8 - Conduto/Rede Transmissão")
        ComboViaTranspInternacional.Items.Add("9 - Meios Próprios")
        ComboViaTranspInternacional.Items.Add("10- Entrada/Saída Ficta")
        ComboViaTranspInternacional.Items.Add("11- Courrier")
        ComboViaTranspInternacional.Items.Add("12- HandCarry")



        ComboTipoImportação.Items.Add("1 - Por Conta Própria")
        ComboTipoImportação.Items.Add("2 - Por Conta e Ordem")
        ComboTipoImportação.Items.Add("3 - Encomenda")

    End Sub

    ''' <summary>
    ''' If the company code is not found, company 1 is tried next. If neither exists, the program
    ''' ends.
    ''' </summary>
    Private Sub CarregarEmpresas()

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox($"Empresa {CódigoDaEmpresa} não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo("1")
            If Empresas Is Nothing Then
                ' This message shows the code that was originally requested, not "1".
                MsgBox($"Empresa {CódigoDaEmpresa} não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ' The global code is updated so that later steps, such as AbreBancoDados in the Load
            ' handler, use company 1.
            CódigoDaEmpresa = "1"
        End If

        'somente para controlar a base que não maquinou ainda
        If Empresas.TipoBcoDados = "SQL" Then
            ' TipoBcoDados changes only for SQL or POSTGRESQL. Any other value leaves it as it
            ' was.
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        VerificarNomeDoBancoDados()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub comboEmpresas_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles ComboEmpresas.SelectedIndexChanged
        MudaEmpresa(ComboEmpresas.SelectedValue.ToString())
    End Sub

    ''' <summary>
    ''' Rebuilds every connection for the chosen company, then refills the lookup combos. If the
    ''' lookup fails, only a message is shown, and BancoDeDados keeps the previous company's path
    ''' for the file check below.
    ''' </summary>
    Sub MudaEmpresa(ByVal Empresa As String)
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

        If Empresas Is Nothing Then
            MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Catálogo de Produtos")
        Else
            CodEmpresa = Empresa
            BancoDeDados = Empresas.BancoDeDados
            VerificarNomeDoBancoDados()


            ' The Jet provider opens the company's Access file as the admin user with a blank
            ' password.
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            If Conexao IsNot Nothing Then Conexao.Close()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            ' A failure here is reported, and the file check below still runs.
            Try
                Conexao.Open()
            Catch ex As Exception
                MsgBox("Erro na Abertura do Banco de Dados.", MsgBoxStyle.Critical)
            End Try


            ' The movement and receivables connections point at the same file as the main one, but
            ' each is its own connection.
            ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Try
                If ConexaoMovto IsNot Nothing Then ConexaoMovto.Close()
                ConexaoMovto = New OleDb.OleDbConnection(ConnectionStringMovto)
                ConexaoMovto.Open()
            Catch ex As Exception
                MsgBox("Erro na Abertura de Movimento.", MsgBoxStyle.Critical)
            End Try
            Try
                If ConexaoReceber IsNot Nothing Then ConexaoReceber.Close()
                ConexaoReceber = New OleDb.OleDbConnection(ConnectionStringReceber)
                ConexaoReceber.Open()
            Catch ex As Exception
                MsgBox("Erro na abertura Recebimento.", MsgBoxStyle.Critical)

            End Try
            Try
                ' The NFe and IBGE databases come from PastaSistema, not from the company path.
                ' Each open has its own Try, so one failure does not stop the others from opening.
                ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\nfe01.mdb;User Id=admin;Password=;"
                If ConexaoNfe IsNot Nothing Then ConexaoNfe.Close()
                ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                ConexaoNfe.Open()
            Catch ex As Exception
                MsgBox("Arquivo NFE não encontrado.", MsgBoxStyle.Critical)
            End Try

            Try
                ConnectionStringIbge = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "\ibge.mdb;User Id=admin;Password=;"
                If ConexaoIbge IsNot Nothing Then ConexaoIbge.Close()
                ConexaoIbge = New OleDb.OleDbConnection(ConnectionStringIbge)
                ConexaoIbge.Open()
            Catch ex As Exception
                MsgBox("Arquivo IBGE não encontrado.", MsgBoxStyle.Critical)
            End Try
        End If

        ' A missing company database file ends the program, even after the connections above have
        ' been attempted.
        If Not File.Exists(BancoDeDados) Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If

        ' The same refill as at load, except that EncheIntermediador is not called here.
        CarregarCombos = True


        EncheCondPagto()

        EncheTransportadora()
        EncheEmbalagens()
        EncheNatureza()
        CarregarCombos = False
        ComboNatureza.SelectedIndex = -1
    End Sub

End Class
