' Handles the incoming-invoice form. On load it reads company and user settings from the registry,
' resolves the company record, opens its database, fills the lookup combos and loads the user's
' permissions. F2, F3, F10 and F12 are routed to the Novo, item, Atualizar and Sair buttons; all
' but F12 first require an invoice number and a supplier code. Picking another company in the
' combo clears the form and rebuilds the connections through MudaEmpresa. Most fields treat Enter
' as Tab, and leaving Frete or Desconto reformats the value and recalculates totals. The methods
' reuse shared cmd, MyDR and MySql fields, so each query replaces the previous command and reader.
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography
Imports System.Drawing.Printing
Imports NotaFiscalEntrada.Model
Imports System.Math
Imports System.Data.SqlClient
Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' A key code matches only one of the independent If blocks, so each key press runs at most one
    ''' action.
    ''' </summary>
    Private Sub NotaFiscalEntrada_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown


        If e.KeyCode = Keys.F2 Then ' Inclusão de Nota
            ' VB's Or evaluates both sides; a blank value in either field blocks the action and
            ' returns focus to the invoice number.
            If Trim(NotaFiscal.Text) = "" Or Trim(CodFor.Text) = "" Then
                MsgBox("Favor Preencher Número da Nota Fiscal e Código de Fornecedor.", MsgBoxStyle.Critical, "Nota Fiscal de Entrada")
                NotaFiscal.Focus()
                Exit Sub
            End If

            ' PerformClick reuses the Novo button's Click handler, and it raises Click only when
            ' the button can be selected, so a disabled Novo button makes F2 do nothing.
            Novo.PerformClick()
        End If


        If e.KeyCode = Keys.F3 Then ' Inclusão de itens
            If Trim(NotaFiscal.Text) = "" Or Trim(CodFor.Text) = "" Then
                MsgBox("Favor Preencher Número da Nota Fiscal e Código de Fornecedor.", MsgBoxStyle.Critical, "Nota Fiscal de Entrada")
                NotaFiscal.Focus()
                Exit Sub
            End If

            ' Unlike the toolbar button, F3 opens the item screen modeless and without clearing
            ' it first.
            If Itens.Enabled Then ' inlcuir itens da nota
                ' The permission check runs only after Itens.Enabled passes, so a disabled item
                ' button blocks F3 silently, without the permission message.
                If PermissãoParaAlterar = False Then
                    MsgBox("Usuário Não tem Permissão Para alterar.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ' The invoice and supplier keys are copied onto the ItensNota form before it is
                ' shown, so it opens on the current invoice.
                ItensNota.codfor.Text = Trim(CodFor.Text)
                ItensNota.Notafiscal.Text = Trim(NotaFiscal.Text)
                ItensNota.Show()
            End If

        End If

        If e.KeyCode = Keys.F10 Then 'Atualizar 
            If Trim(NotaFiscal.Text) = "" Or Trim(CodFor.Text) = "" Then
                MsgBox("Favor Preencher Número da Nota Fiscal e Código de Fornecedor.", MsgBoxStyle.Critical, "Nota Fiscal de Entrada")
                NotaFiscal.Focus()
                Exit Sub
            End If

            ' As with F2, the keyboard shortcut goes through the button's own Click handler rather
            ' than duplicating its logic.
            Atualizar.PerformClick()
        End If

        If e.KeyCode = Keys.F12 Then  'Saida
            ' F12 goes through Sair, which also saves and closes the connections.
            Sair.PerformClick()
        End If

    End Sub

    Private Sub NotaFiscalEntrada_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    Private Sub NotaFiscalEntrada_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Try
            ' GetSetting returns the empty default for a missing key, so an absent setting yields
            ' an empty string rather than reaching the Catch; the Catch shows a message and ends
            ' the application.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")

        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ' The ini file sits beside the application and is read and written by Fu_le_Meuini and
        ' EscreveIni.
        ArquivoIni = App_Path() & "estoque.ini"

        'Carrega Combo de aquivos 
        CarregarEmpresas()
        ' This runs after CarregarEmpresas, which has already resolved Empresas, TipoBcoDados and
        ' TipoDataSql for the selected company.
        AbreBancoDados(CódigoDaEmpresa)
        ' Val of missing or non-numeric text is 0, so in that case DecimalValor is written as 2.
        If Val(Fu_le_Meuini("Sistema", "DecimalValor", 10)) = 0 Then EscreveIni("Sistema", "DecimalValor", 2)
        ' Payment conditions, cost centers and document types are each loaded into their combo,
        ' ordered by description.
        EncheCombo("condições", "código", "descrição", "select * from condições order by descrição", Condição)

        EncheCombo("Centro de custo", "código", "descrição", "select * from [centro de custo] order by descrição", ComboCCusto)
        EncheCombo("Tipo de documento", "código", "descrição", "select * from [tipo de documento] order by descrição", ComboTipoDespesa)
        ' When the file exists, the title shows its timestamp followed by the company code and
        ' trade name.
        If File.Exists(App_Path() & "\NotaFiscalEntrada.ex") Then
            Dim l_data As Date
            l_data = FileDateTime(App_Path() & "\NotaFiscalEntrada.ex")
            Text = Text & " - " & l_data & " - Empresa: " & Empresas.Código & " - " & Empresas.Fantasia
        End If
        ' VerificarUsuário can end the application, so the CFOP combo is filled only for a user
        ' who may consult.
        VerificarUsuário()

        EncheComboCfopentrada()
    End Sub


    Private Sub VerificarUsuário()
        ' User code "999" gets all three permissions and returns without querying the database or
        ' adding the user name to the title.
        If CódigoDoUsuário = "999" Then
            PermissãoParaAlterar = True
            PermissãoParaExcluir = True
            PermissãoParaConsultar = True
            Exit Sub
        Else
            ' The flags are reset first, so a user with no matching row for function 18 ends up
            ' with every permission false.
            PermissãoParaAlterar = False
            PermissãoParaExcluir = False
            PermissãoParaConsultar = False
        End If

        ' OleDb binds "?" placeholders by position, so the parameter name passed to AddWithValue
        ' is ignored.
        MySql = " SELECT * frOM Permissao,usuario  WHERE permissao.idusuario =? and usuario.idusuario=permissao.idusuario and  idfuncao=18"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Val(CódigoDoUsuário))

        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' A CommandTimeout of 0 makes the command wait without limit.
            cmd.CommandTimeout = 0

            ' With CloseConnection, closing MyDR at the end of this method also closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' Each column only switches its flag on, so a false or zero value leaves the reset
                ' value in place.
                If MyDR("alteracao") Then PermissãoParaAlterar = True
                If MyDR("Exclusao") Then PermissãoParaExcluir = True
                If MyDR("Consulta") Then PermissãoParaConsultar = True
            End If

        Catch ex As Exception

            MsgBox("Erro Durante Leitura de Permissões de Usuário: " & Err.Description)

        End Try

        ' End stops the whole application immediately, so a user without consult permission never
        ' sees the form.
        If PermissãoParaConsultar = False Then
            MsgBox("Usuário Sem Permissão para Consulta.", MsgBoxStyle.Critical)
            End
        End If

        ' The user name is read from the same reader row as the permissions, before the reader is
        ' closed.
        Text = Text & "      - Usuário: " & CódigoDoUsuário & "-" & MyDR("usuario")
        MyDR.Close()

    End Sub
    Private Sub CarregarEmpresas()

        ' The configured company is tried first, then company "1" once; if both lookups fail, the
        ' application ends.
        Empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = Oempresas.ConsultarEmpresaPorCódigo("1")

            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If

        End If

        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados; any other value leaves the field as it
        ' was.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"

        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If


        TipoDataSql = Empresas.TipoDataSQL
        ' While CarragarCombo is True, the SelectedIndexChanged handler returns at once, so
        ' binding the DataSource does not clear the form or switch companies.
        CarragarCombo = True

        Dim RsEmp As New OleDb.OleDbConnection
        ConnectionstringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        RsEmp = New OleDb.OleDbConnection(ConnectionstringEmpresa)
        If RsEmp.State = ConnectionState.Closed Then RsEmp.Open()
        MySql = "select * from empresa "
        cmd = New OleDbCommand(MySql, RsEmp)
        Dim da As New OleDb.OleDbDataAdapter(MySql, RsEmp)
        Dim dc As New DataSet

        ' The table is stored as "Empresas" and read back as "empresas"; DataSet table lookup
        ' ignores case when only one table matches.
        da.Fill(dc, "Empresas")
        RsEmp.Dispose()

        comboEmpresas.ValueMember = "código"
        comboEmpresas.DisplayMember = "Fantasia"
        comboEmpresas.DataSource = dc.Tables("empresas")

        CarragarCombo = False
        ' CarragarCombo is already False here, so selecting the item by its Text can run the
        ' SelectedIndexChanged handler; Abertura is True only during this assignment.
        Abertura = True
        comboEmpresas.Text = Empresas.Fantasia
        Abertura = False
        ' This splits Empresas.BancoDeDados into the folder PastaSistema and the file name
        ' NomeDoBancoDados.
        VerificarNomeDoBancoDados()
        Cursor = Cursors.Default


    End Sub


    Private Sub comboEmpresas_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles comboEmpresas.SelectedIndexChanged
        If CarragarCombo Then Exit Sub
        Limpar.PerformClick()
        ' SelectedValue holds the "código" column because it is the ValueMember.
        MudaEmpresa(comboEmpresas.SelectedValue.ToString)
    End Sub


    Public Sub MudaEmpresa(ByVal Empresa As String)

        ' Only a type beginning with "SQL" takes this branch; "POSTGRESQL" does not, because its
        ' first three letters differ. The SQL branch returns without reading Empresa.mdb.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then


            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=Emp01;Data Source=" & Servidor
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            Exit Sub
        End If


        Dim RsEmp As OleDb.OleDbConnection
        Dim StringConexaoEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb" & ";User Id=admin;Password=;"
        RsEmp = New OleDb.OleDbConnection(StringConexaoEmpresa)
        MySql = " select código,empresa,bancodedados,cgc from empresa where código=?"
        cmd = New OleDbCommand(MySql, RsEmp)
        ' Val turns the combo value into a number, for example "01" into 1, to match the numeric
        ' código column.
        cmd.Parameters.AddWithValue("?", Val(Empresa))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                CodEmpresa = MyDR("código")
                BancoDeDados = MyDR("bancodedados")
                EmpresaCNPJ = IIf(IsDBNull(MyDR("cgc")), "", MyDR("cgc"))
                ' This call splits Empresas.BancoDeDados; the next two lines then recompute the
                ' folder and name from the newly read BancoDeDados. For "C:\Dados\emp01.mdb",
                ' InStrRev gives 9, so PastaSistema is "C:\Dados\" and NomeDoBancoDados is
                ' "emp01.mdb".
                VerificarNomeDoBancoDados()
                PastaSistema = Mid(BancoDeDados, 1, InStrRev(BancoDeDados, "\"))
                NomeDoBancoDados = Mid(BancoDeDados, InStrRev(BancoDeDados, "\") + 1)
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                ' Any earlier main connection is closed before it is replaced, so switching
                ' companies does not leave the old one open.
                If Conexao IsNot Nothing Then Conexao.Close()
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()

                ' Dir returns "" when the file is absent. For company 1, movto01.mdb is used when
                ' present and emp01.mdb otherwise.
                If Dir(PastaSistema & "\movto0" & CodEmpresa & ".mdb", FileAttribute.Normal) <> "" Then
                    ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "movto0" & CodEmpresa & ".mdb" & ";User Id=admin;Password=;"
                Else
                    ConnectionStringMovto = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "emp0" & CodEmpresa & ".mdb" & ";User Id=admin;Password=;"
                End If


                ' A missing nfe file only produces a warning, and ConexaoNfe keeps whatever
                ' connection it already had.
                If Dir(PastaSistema & "\nfe0" & CodEmpresa & ".mdb", FileAttribute.Normal) <> "" Then
                    ConnectionStringNfe = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & "nfe0" & CodEmpresa & ".mdb" & ";User Id=admin;Password=;"
                    If ConexaoNfe IsNot Nothing Then ConexaoNfe.Close()
                    ConexaoNfe = New OleDb.OleDbConnection(ConnectionStringNfe)
                    If ConexaoNfe.State = ConnectionState.Closed Then ConexaoNfe.Open()
                Else
                    MsgBox("Atenção, Arquivo Nfe0" & CodEmpresa & ", Não Encontrado.", MsgBoxStyle.Critical)
                End If

            Else

                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")

            End If

        Catch ex As Exception

            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical)

        Finally
            ' The Finally block closes the reader and the Empresa.mdb connection whether or not
            ' the lookup succeeded.
            If MyDR IsNot Nothing Then MyDR.Close()
            RsEmp.Close()
        End Try

        ' If the lookup failed, BancoDeDados keeps its previous value; a database file that does
        ' not exist ends the application.
        If Dir(BancoDeDados, FileAttribute.Normal) = "" Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If

    End Sub

    ''' <summary>
    ''' The method walks backward from the last character, prepending characters to NomeDoBancoDados
    ''' until it meets a backslash. For "C:\Dados\emp01.mdb" (18 characters) it stops at position 9,
    ''' giving the name "emp01.mdb" and the folder "C:\Dados\". With no backslash, the name is the
    ''' whole path and the folder is "". An empty path leaves both empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim Tam As Integer = Empresas.BancoDeDados.Length

        While Tam > 0
            If Mid$(Empresas.BancoDeDados, Tam, 1) = "\" Then
                Exit While
            End If

            NomeDoBancoDados = Mid(Empresas.BancoDeDados, Tam, 1) & NomeDoBancoDados
            Tam = Tam - 1

        End While

        PastaSistema = Mid(Empresas.BancoDeDados, 1, Tam)

    End Sub


    Private Sub Itens_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Itens.Click

        ' The permission check comes before the field check, so a user without permission never
        ' gets the missing-field prompt.
        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para alterar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If Trim(NotaFiscal.Text) = "" Or Trim(CodFor.Text) = "" Then
            MsgBox("Favor Preencher Número da Nota Fiscal e Código de Fornecedor.", MsgBoxStyle.Critical, "Nota Fiscal de Entrada")
            NotaFiscal.Focus()
            Exit Sub
        Else
            ItensNota.codfor.Text = Trim(CodFor.Text)
            ItensNota.Notafiscal.Text = Trim(NotaFiscal.Text)
            ' The item screen is cleared and then shown modally, so this form waits until items
            ' are closed.
            ItensNota.Limpar.PerformClick()
            ItensNota.ShowDialog()

        End If

    End Sub

    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click

        ' BtSair is set before Gravar runs, so the save runs with that flag on. The connections
        ' are closed only after the save.
        BtSair = True
        Gravar.PerformClick()
        FecharConexoes()
        Me.Close()

    End Sub

    Private Sub CodFor_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles CodFor.GotFocus
        CodFor.SelectAll()

    End Sub

    Private Sub CodFor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodFor.KeyPress

        ' Character 13 is Enter; Handled stops it from reaching the text box.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            ' ws_erro is reset before the lookup; if LocalizaFornecedor leaves it at 1, focus
            ' stays on the supplier and the invoice lookup is skipped.
            ws_erro = 0

            ' Val normalizes the code, so "0012" becomes "12" and non-numeric text becomes "0".
            CodFor.Text = Val(CodFor.Text)
            LocalizaFornecedor()

            If ws_erro = 1 Then
                CodFor.Focus()
                Exit Sub
            End If

            ' The invoice is looked up only after a valid supplier, because both keys identify it.
            LocalizarNotaFiscal()
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub CodFor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodFor.TextChanged

    End Sub

    Private Sub Emissão_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Emissão_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Cfop_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Cfop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If


    End Sub

    Private Sub TextBox7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BaseIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BaseIcms.KeyPress

        ' SendKeys sends Tab, which moves focus to the next control in tab order. The same
        ' Enter-as-Tab pattern repeats in the KeyPress handlers below.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub BaseIcms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BaseIcms.TextChanged

    End Sub

    Private Sub ValorIcms_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorIcms.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorIcms_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValorIcms.TextChanged

    End Sub

    Private Sub ValorIcmsSubst_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorIcmsSubst.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorIcmsSubst_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValorIcmsSubst.TextChanged

    End Sub

    Private Sub TextBox12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtVOutro.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub TextBox12_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtVOutro.TextChanged

    End Sub

    Private Sub ValorProdutos_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorProdutos.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorProdutos_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValorProdutos.TextChanged

    End Sub

    Private Sub Frete_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Frete.KeyDown


    End Sub

    Private Sub Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Frete.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Frete_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Frete.LostFocus

        ' A blank field becomes 0 before formatting, because FormatNumber needs numeric text;
        ' "1234.5" becomes "1,234.50" or "1.234,50" depending on the regional settings.
        If Trim(Frete.Text) = "" Then Frete.Text = 0
        Frete.Text = FormatNumber(Frete.Text, 2)


        ' Totals are recomputed for the invoice and supplier currently on screen each time freight
        ' loses focus.
        Recalcula_Totais(NotaFiscal.Text, CodFor.Text)

    End Sub

    Private Sub Frete_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Frete.TextChanged

    End Sub

    Private Sub Seguro_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Seguro.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Seguro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Seguro.TextChanged

    End Sub

    Private Sub Desconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Desconto.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub Desconto_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Desconto.KeyUp

    End Sub

    Private Sub Desconto_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Desconto.LostFocus

        ' This follows the same rule as Frete: blank becomes 0, the value is formatted to two
        ' decimals, and totals are recalculated for the current invoice and supplier.
        If Trim(Desconto.Text) = "" Then Desconto.Text = 0
        Desconto.Text = FormatNumber(Desconto.Text, 2)


        Recalcula_Totais(NotaFiscal.Text, CodFor.Text)

    End Sub

    Private Sub Desconto_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Desconto.TextChanged

    End Sub

    Private Sub BaseIpi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles BaseIpi.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If


    End Sub

    Private Sub BaseIpi_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BaseIpi.TextChanged

    End Sub

    Private Sub ValorIpi_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ValorIpi.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub ValorIpi_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValorIpi.TextChanged

    End Sub

End Class
