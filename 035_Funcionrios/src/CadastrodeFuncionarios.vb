' Maintains rows of the vendedores table through OleDb: typing a code and pressing Enter loads a
' row into the text boxes, Novo prepares a blank entry, Salvar inserts or updates it, and Excluir
' deletes the loaded row. The shared Tela flag links these steps: LocalizaFuncionario sets it to
' "Editar" and FuncaoNovo sets it to "Novo", and FuncaoSalvar chooses between UPDATE and INSERT by
' it. On load, the company record is resolved through the BLL layer before AbreBancoDados builds
' the ConnectionString that every query here uses, so that order must hold. Phone input is reduced
' to digits and padded by EliminaPontoseBarras and FormataTelefone, which pass results through the
' shared TiraPontosBarras, TipoTelefone and TirarEspacosTel1 variables.
Imports System.Data.OleDb
Imports Funcionários.BLL
Imports Funcionários.Model
Public Class CadastrodeFuncionarios
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Dim paginaAtual As Integer = 1
    Dim LinhasPorPagina As Integer
    Dim LinhaAtual As Integer
    Dim PosicaoDaLinha As Integer
    Dim CódigoEmpresa As String
    Dim NomeEmpresa As String
    Dim fonteTitulo As Font
    Dim fonteRodape As Font
    Dim fonteNormal As Font
    Dim margemEsq As Single
    Dim margemSup As Single
    Dim margemDir As Single
    Dim margemInf As Single
    Dim RelatorioTitulo As String

    ''' <summary>
    ''' OEmpresas performs company lookups. EMpresas holds the company record in use, and
    ''' CarregarEmpresas and AbreBancoDados both replace it.
    ''' </summary>
    Private OEmpresas As New BLL.Empresa
    Private EMpresas As New Model.Empresa

    ''' <summary>
    ''' Val reads only the leading numeric part, so "12abc" looks up code 12 and "abc" looks up code
    ''' 0.
    ''' </summary>
    Private Sub txtcodigo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcodigo.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            If txtcodigo.Text = "" Then
                MsgBox("Informe o Código do Funcionario")
                Exit Sub
            End If

            LocalizaFuncionario(CInt(Val(txtcodigo.Text)))

        End If
    End Sub
    ''' <summary>
    ''' Fills every field from the row whose código matches, or shows a message when there is none.
    ''' Each column is checked for DBNull first, so an empty column clears its text box instead of
    ''' leaving the previous record's value.
    ''' </summary>
    Public Function LocalizaFuncionario(ByVal codigo As Integer) As Integer
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from vendedores where código  = " & codigo & ";"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block still closes it
            ' when the read fails or the early Exit Function is taken.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' Marks the form as editing an existing row, so FuncaoSalvar will run an UPDATE.
                Tela = "Editar"
                If IsDBNull(MyDR("NomeCompleto")) Then
                    txtnomecompleto.Text = ""
                Else
                    txtnomecompleto.Text = MyDR("NomeCompleto")

                End If
                If IsDBNull(MyDR("Endereco")) Then
                    txtendereco.Text = ""
                Else
                    txtendereco.Text = MyDR("endereco")
                End If
                If IsDBNull(MyDR("Bairro")) Then
                    txtbairro.Text = ""
                Else
                    txtbairro.Text = MyDR("Bairro")
                End If
                If IsDBNull(MyDR("Cidade")) Then
                    txtcidade.Text = ""
                Else
                    txtcidade.Text = MyDR("Cidade")
                End If
                If IsDBNull(MyDR("Estado")) Then
                    txtuf.Text = ""
                Else
                    txtuf.Text = MyDR("Estado")
                End If
                If IsDBNull(MyDR("Telefone")) Then
                    txttelefone.Text = ""
                Else
                    txttelefone.Text = MyDR("Telefone")
                    ' FormataTelefone acts only when TipoTelefone is "Telefone1", so the flag must
                    ' be set before the call.
                    TipoTelefone = ""
                    TipoTelefone = "Telefone1"
                    FormataTelefone(txttelefone.Text)
                End If
                If IsDBNull(MyDR("Cargo")) Then
                    txtrgcargo.Text = ""
                Else
                    txtrgcargo.Text = MyDR("Cargo")
                End If
                If IsDBNull(MyDR("nome")) Then
                    txtapelido.Text = ""
                Else
                    txtapelido.Text = MyDR("nome")
                End If
                If IsDBNull(MyDR("comissão")) Then
                    txtcomissao.Text = ""
                Else
                    ' Shows the value with two decimals and group separators, e.g. 1234.5 becomes
                    ' "1,234.50" in a culture that uses those separators.
                    txtcomissao.Text = Format(MyDR("comissão"), "###,##0.00")
                End If
                ' Locking the code box keeps the key fixed while editing. FuncaoExcluir also
                ' relies on this locked state to know that a record is loaded.
                txtcodigo.Enabled = False
                Excluir.Enabled = True
                Salvar.Enabled = True
                Novo.Enabled = True
            Else
                MsgBox("Funcionario Não Cadastrado.", MsgBoxStyle.Information, "Garmevio")
                Exit Function
            End If
        Catch ex As Exception
            MessageBox.Show("Erro Durante Leitura do funcionário.")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()

        End Try

    End Function
    ''' <summary>
    ''' Salvar and Excluir stay off until a record is loaded or Novo is chosen.
    ''' </summary>
    Private Sub Seguimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Salvar.Enabled = False
        Excluir.Enabled = False

        Try
            ' GetSetting returns the "" default for missing keys. The app ends only if reading the
            ' settings throws.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try
        ' CarregarEmpresas must run first because AbreBancoDados reads the EMpresas and
        ' TipoBcoDados values that it sets.
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
    End Sub

    Private Sub VerificarNomeDoBancoDados()

        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim I As Integer
        Dim Size As Integer = BancoDeDados.Length
        For I = Size To 1 Step -1
            If Mid(BancoDeDados, I, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, I, 1) & NomeDoBancoDados
        Next I

        PastaSistema = Mid(BancoDeDados, 1, I)


    End Sub

    Private Sub CarregarEmpresas()

        ' When the stored company code is not found, the code falls back to company 1. If that is
        ' also missing, the app ends.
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

        ' TipoBcoDados changes only for the two values tested here. Any other value leaves its
        ' previous setting in place.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Dim DtConexão As New OleDbConnection

        ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The "SQL" type opens and closes one connection as a reachability test, ending the app if it
    ''' fails. Every other type, including "POSTGRESQL", goes through the Jet branch and needs an
    ''' existing database file.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)

        If TipoBcoDados = "SQL" Then

            Try
                ' The password is passed through CripSenha before it goes into the string. Connect
                ' Timeout is in seconds.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()

            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try


            Conexao.Close()

        Else

            ' Looks the company up again by the Empresa argument, so its BancoDeDados path is the
            ' one used below.
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Else
                BancoDeDados = EMpresas.BancoDeDados

                VerificarNomeDoBancoDados()

                ' PastaSistema and NomeDoBancoDados together reassemble BancoDeDados, so the
                ' connection points to the same file that the existence check tests.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
                Conexao = New OleDbConnection(ConnectionString)

                If System.IO.File.Exists(BancoDeDados) = False Then
                    MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                    End
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' This handler and the similar ones below make Enter move focus to the next control, as Tab
    ''' does.
    ''' </summary>
    Private Sub txtnomecompleto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtnomecompleto.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtendereco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtendereco.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtbairro_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtbairro.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtcidade_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcidade.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtuf_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtuf.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txttelefone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txttelefone.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Mono's MaskedTextBox raises no KeyPress: Enter runs its check and format from here.
                txttelefone_KeyPress(sender, New KeyPressEventArgs(ChrW(Keys.Enter)))
        End Select
    End Sub
    Private Sub txtrgcargo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtrgcargo.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtapelido_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtapelido.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub
    Private Sub txtcomissao_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcomissao.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{Tab}")
        End Select
    End Sub

    Private Sub Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ajuda.Click
        'ABRE A PAGINA DE AJUDA CONFORME FOR SELECIONADO O BOTAO DE AJUDA NA BARRA DE MENU
        System.Diagnostics.Process.Start("http://www.garmevio.example/Manual%20-%20Garmevio_arquivos/Page658.htm")
    End Sub
    ''' <summary>
    ''' Writes the next free código into txtcodigo. FuncaoSalvar calls it just before an INSERT, so
    ''' the new row's key comes from here rather than from the user.
    ''' </summary>
    Private Sub UltimoCodigo()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select max(Código) as CodigoMaior from Vendedores"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' Next code is the current maximum plus one, e.g. max 41 gives 42; an empty table
                ' gives 1.
                If IsDBNull(MyDR("CodigoMaior")) Then
                    txtcodigo.Text = 1
                Else
                    txtcodigo.Text = MyDR("CodigoMaior") + 1
                End If
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, _
                    MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try


    End Sub

    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        Me.Close()
    End Sub

    Private Sub ExplorarTransp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExplorarTransp.Click
        ProcuradeFuncionarios.Show()
    End Sub

    Private Sub Novo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Novo.Click
        FuncaoNovo()
    End Sub
    Private Sub Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
        FuncaoLimparTela()
    End Sub
    Private Sub Excluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Excluir.Click
        FuncaoExcluir()
    End Sub
    Private Sub Salvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Salvar.Click
        FuncaoSalvar()
    End Sub
    ''' <summary>
    ''' Function-key shortcuts reuse the same routines as the buttons. As a result, F3 is refused by
    ''' FuncaoExcluir unless a record is loaded.
    ''' </summary>
    Private Sub CadastrodeFuncionarios_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = 112 Then 'F1 = AJUDA
            'ABRE A PAGINA DE AJUDA CONFORME FOR SELECIONADO O BOTAO DE AJUDA NA BARRA DE MENU
            System.Diagnostics.Process.Start("http://www.garmevio.example/Manual%20-%20Garmevio_arquivos/Page658.htm")
        End If

        If e.KeyCode = 113 Then 'F2 = NOVO         
            FuncaoNovo()
        End If

        If e.KeyCode = 114 Then 'F3
            FuncaoExcluir()
        End If
        If e.KeyCode = 116 Then 'f5
            ProcuradeFuncionarios.Show()
        End If
        If e.KeyCode = 123 Then 'F12
            Me.Close()

        End If
        If e.KeyCode = 121 Then 'F10
            FuncaoSalvar()
        End If

    End Sub
    ''' <summary>
    ''' Returns the form to its lookup state: all fields are empty, the code box is editable and
    ''' focused, and only Novo is enabled.
    ''' </summary>
    Private Sub FuncaoLimparTela()

            txtcodigo.Text = ""
            txtapelido.Text = ""
            txtbairro.Text = ""
            txttelefone.Text = ""
            txtcidade.Text = ""
            txtcomissao.Text = ""
            txtendereco.Text = ""
            txtnomecompleto.Text = ""
            txtrgcargo.Text = ""
            txtuf.Text = ""

            'DESATIVA
            txtcodigo.Enabled = True
            txtcodigo.Focus()
            Excluir.Enabled = False
            Salvar.Enabled = False
            Novo.Enabled = True

    End Sub
    Private Sub FuncaoExcluir()

        ' Deletion goes ahead only when a code is present and the code box is locked, which
        ' happens only after LocalizaFuncionario loaded a row. After FuncaoNovo the box is locked
        ' but empty, so the first test refuses it.
        If Trim(txtcodigo.Text) = "" Or (Trim(txtcodigo.Text) <> "" And txtcodigo.Enabled = True) Then
            Exit Sub
        Else
            If MsgBox("Confirma Exclusão do Funcionario: " & txtnomecompleto.Text & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then
                Exit Sub
            End If

            Try
                Dim cn As New OleDbConnection(ConnectionString)

                If cn.State = ConnectionState.Closed Then
                    cn.Open()
                End If

                ' The single "?" placeholder is bound positionally to the parsed integer code.
                Sql = "Delete * from vendedores where código = ?"
                cmd = New OleDbCommand(Sql, cn)
                cmd.CommandText = Sql
                cmd.Parameters.AddWithValue("?", CInt(Val(txtcodigo.Text)))
                cmd.ExecuteNonQuery()
                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")

            Catch ex As Exception
                MsgBox("Erro ao Excluir Registro da Tabela Vendedores: " _
                        & ex.Message.ToString())
            End Try


            Conexao.Close()
            ' The form is cleared whether the delete succeeded or failed.
            FuncaoLimparTela()

        End If

    End Sub
    ''' <summary>
    ''' Leaves the code box empty and locked because the code is assigned at save time by
    ''' UltimoCodigo.
    ''' </summary>
    Private Sub FuncaoNovo()
        Tela = "Novo"
        Salvar.Visible = True
        txtcodigo.Enabled = False
        'LIMPA A TELA E PASSA OS VALORES PADROES
        txtcodigo.Text = ""
        txtnomecompleto.Text = ""
        txtendereco.Text = ""
        txtrgcargo.Text = ""
        txtapelido.Text = ""
        txttelefone.Text = ""
        txtcidade.Text = ""
        txtbairro.Text = ""
        txtcomissao.Text = ""
        txtuf.Text = ""

        txtnomecompleto.Focus()
        Salvar.Enabled = True
        Excluir.Enabled = False
        Novo.Enabled = False
    End Sub
    Private Sub FuncaoSalvar()

        ' An empty commission is saved as 0. It is blanked again if validation fails below, so the
        ' user does not see the stored default.
        If Trim(txtcomissao.Text) = "" Then
            txtcomissao.Text = 0
        End If
        If Trim(txtapelido.Text) = "" Then
            MsgBox("Campo Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            txtapelido.Focus()
            txtcomissao.Text = ""
            Exit Sub
        End If

        If Tela = "Novo" Then

            ' Must run before the parameters are built, because the first parameter reads the
            ' txtcodigo value it sets.
            UltimoCodigo()

            Sql = "INSERT INTO [vendedores](código , nomecompleto , nome , Telefone , cidade , estado , cargo , bairro , endereco , comissão )"
            Sql = Sql & " values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            cmd = New OleDbCommand(Sql, Conexao)
            ' OleDb binds "?" parameters by position, so these ten AddWithValue calls must stay in
            ' the same order as the column list above.
            cmd.Parameters.AddWithValue("?", Trim(txtcodigo.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtnomecompleto.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtapelido.Text))
            cmd.Parameters.AddWithValue("?", Trim(txttelefone.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtcidade.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtuf.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtrgcargo.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtbairro.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtendereco.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtcomissao.Text))

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                txtnomecompleto.Focus()

            Catch ex As Exception
                MsgBox("Erro ao Gravar Dados na Tabela Vendedores: " _
                        & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")


            Finally
                Conexao.Close()

            End Try
        ElseIf Tela = "Editar" Then
            ' An empty code would make Val produce 0, so editing requires one to be present.
            If Trim(txtcodigo.Text) = "" Then
                MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            Else

                Sql = "update vendedores Set NomeCompleto = ?, Endereco = ?,Cargo = ?,Estado = ?,Bairro = ?,Cidade = ?,Telefone = ?,Comissão = ?,nome = ? Where código = ?"

                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()

                cmd = New OleDbCommand(Sql, Conexao)
                ' The order follows the SET list, with the código for the WHERE clause added last.
                cmd.Parameters.AddWithValue("?", Trim(txtnomecompleto.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtendereco.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtrgcargo.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtuf.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtbairro.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcidade.Text))
                cmd.Parameters.AddWithValue("?", Trim(txttelefone.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtcomissao.Text))
                cmd.Parameters.AddWithValue("?", Trim(txtapelido.Text))
                cmd.Parameters.AddWithValue("?", CInt(Val(Trim(txtcodigo.Text))))
                Try
                    cmd.ExecuteNonQuery()
                    MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                    txtnomecompleto.Focus()
                Catch ex As Exception
                    MsgBox("Erro ao Gravar Dados na Tabela Vendedores: " _
                            & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
                Finally
                    Conexao.Close()
                End Try
            End If

        End If


    End Sub
    ''' <summary>
    ''' Returns the key code unchanged for digits and the comma, and 0 for anything else. Backspace
    ''' (8), Enter (13) and space (32) are always let through. For example, "5" (53) returns 53 and
    ''' "a" (97) returns 0.
    ''' </summary>
    Function SoNumeros(ByVal Keyascii As Short) As Short
        If InStr("1234567890,", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If
        Select Case Keyascii
            Case 8
                SoNumeros = Keyascii
            Case 13
                SoNumeros = Keyascii
            Case 32
                SoNumeros = Keyascii
        End Select

    End Function

    Private Sub btImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        Imprimir.Show()
    End Sub

    Private Sub txtcomissao_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcomissao.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = CShort(SoNumeros(KeyAscii))
        ' Setting Handled drops a rejected character before it reaches the box.
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Filters keys as the commission box does. On Enter it also checks the digit count and then
    ''' formats the number.
    ''' </summary>
    Private Sub txttelefone_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txttelefone.KeyPress
        TipoTelefone = "Telefone1"
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = CShort(SoNumeros(KeyAscii))
        If KeyAscii = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(Keys.Enter) Then

            ' EliminaPontoseBarras copies its result into TirarEspacosTel1 only when this flag is
            ' "Telefone1", and the length checks below read that copy.
            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone1"
            EliminaPontoseBarras(txttelefone.Text)

            ' A non-empty value with 1 to 7 or with 12 or more digits is rejected. Values with 8
            ' to 11 digits, or none, pass. For example, "(11) 1234-5678" gives 10 digits and
            ' passes.
            If Trim(TirarEspacosTel1) <> "" And Len(TirarEspacosTel1) <= 7 Then
                MsgBox("Número de Telefone Incorreto (Menor que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            ElseIf Trim(TirarEspacosTel1) <> "" And Len(TirarEspacosTel1) >= 12 Then
                MsgBox("Número de Telefone Incorreto (Maior que 8 Digitos).", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If

            FormataTelefone(txttelefone.Text)
            SendKeys.Send("{TAB}")

        End If
    End Sub

    ''' <summary>
    ''' Keeps only the characters that IsNumeric accepts one at a time, such as digits, dropping
    ''' dots, slashes, spaces and dashes. The result is returned and, depending on TiraPontosBarras,
    ''' also stored for callers that read the shared variable.
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String)

        TirarEspacosTel1 = ""

        Dim A1, A2 As Integer
        Dim temp As String
        temp = Trim(texto)
        texto = ""
        For A2 = 1 To Len(temp)
            If IsNumeric(Mid(temp, A2, 1)) Then
                texto = texto & Mid(temp, A2, 1)
            End If
        Next A2

        EliminaPontoseBarras = texto

        If TiraPontosBarras = "Telefone1" Then
            TirarEspacosTel1 = texto
        End If

    End Function

    ''' <summary>
    ''' Works from txttelefone.Text rather than the argument, which is overwritten and used as
    ''' scratch. It pads to 11 digits: 8 digits get "000" in front and 10 digits get "0", so
    ''' "1112345678" becomes "01112345678". Other lengths are written back unchanged as digits only.
    ''' </summary>
    Public Function FormataTelefone(ByVal Telefone As String) As String


        If TipoTelefone = "Telefone1" Then

            TiraPontosBarras = ""
            TiraPontosBarras = "Telefone1"
            EliminaPontoseBarras(txttelefone.Text)

            Telefone = ""
            Telefone = TirarEspacosTel1

            If Len(TirarEspacosTel1) = 8 Then
                Telefone = "000" & Mid(Telefone, 1, 8)
            ElseIf Len(TirarEspacosTel1) = 10 Then
                Telefone = "0" & Mid(Telefone, 1, 10)
            End If

            txttelefone.Text = Telefone

        End If

    End Function

End Class
