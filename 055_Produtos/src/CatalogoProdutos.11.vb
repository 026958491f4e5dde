' Pushes the product being edited out to every branch database listed by oListaDeEmpresas, and
' prepares the lookup codes and default field values a product save needs. AtualizarFilial and
' AtualizarFilial_Lote walk the branch list and point the shared ModuloProduto.ConexaoSQL at each
' branch in turn. The first checks the product there; the second runs a given SQL statement.
' VerificarCombosProdutos turns the text of the lookup boxes into numeric codes through
' VerificarCombos, which returns each result in the shared ModuloProduto.ws_codigocombo, so each
' result must be read before the next call. The KeyPress handlers make Enter act like Tab, and the
' line box can insert a new line on request.
Imports ModelNFe.Model
Imports System.Drawing.Printing
Imports BarcodeLib
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Connects to each branch in turn and, for each branch it can open, calls
    ''' VerificarCadastroProduto and then VerificarProduto_Lojas with the command received. When
    ''' TipoBcoDados is "SQL" it builds an SQL Server OLE DB string; any other value uses a Jet
    ''' database file. Failures never stop the loop: they are shown and logged, and the next branch
    ''' is tried. A summary box is shown only after every branch has been visited.
    ''' </summary>
    Public Sub AtualizarFilial(ByVal SQL As OleDbCommand)
        ListaDeEmpresas = oListaDeEmpresas.ConsultarListaDeEmpresas()

        If ListaDeEmpresas Is Nothing Then
            MsgBox("Empresas não localizadas, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Gets one line for each branch whose connection could not be set up. The inner handler
        ' for an offline branch adds nothing, so the closing summary can be empty even when
        ' branches failed.
        Atualizadas = ""

        For NFL As Integer = 0 To ListaDeEmpresas.Count - 1
            If ListaDeEmpresas(NFL).TipoBcoDados = "SQL" Then ' Sql Server
                Try
                    ' The stored password is passed through CripSenha before it goes into the
                    ' string. Connect Timeout=10 limits the wait on an unreachable server to about
                    ' ten seconds per branch.
                    ModuloProduto.ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & ListaDeEmpresas(NFL).Usuario & ";Password=" & CripSenha(ListaDeEmpresas(NFL).Senha) & ";Initial Catalog=" & ListaDeEmpresas(NFL).NomeDoBanco & ";Data Source=" & ListaDeEmpresas(NFL).Servidor
                    ModuloProduto.ConexaoSQL = New OleDb.OleDbConnection(ModuloProduto.ConnectionString2)
                    ' NomeDaFilial is shared with VerificarCadastroProduto, which writes it into
                    ' its log lines, so it must be set before that call.
                    NomeDaFilial = ListaDeEmpresas(NFL).Empresa
                    Try
                        If ModuloProduto.ConexaoSQL.State = ConnectionState.Closed Then ModuloProduto.ConexaoSQL.Open()
                        ' The existence check runs before VerificarProduto_Lojas, so LeuProduto
                        ' already describes this branch when that method runs.
                        VerificarCadastroProduto()
                        VerificarProduto_Lojas(SQL)
                        ModuloProduto.ConexaoSQL.Close()
                    Catch ex As Exception
                        ' Any failure while opening the connection or in either check is reported
                        ' as the branch being offline.
                        MsgBox("Filial: " & NomeDaFilial & " não esta on-Line.", MsgBoxStyle.Critical)
                        ' The user name is padded with spaces to 20 characters so log columns line
                        ' up. For example, "ana" gets 17 spaces, and names of 20 or more
                        ' characters get none, because Math.Max stops the count at zero.
                        MeuLog.log(String.Format("{0}", Now & " - " & "Produtos" & " - " & "Filial: " & NomeDaFilial & " não esta on-line" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                    End Try
                Catch ex As Exception
                    Atualizadas = Atualizadas & "*** Produto não atualizado em: " & ListaDeEmpresas(NFL).Empresa & vbNewLine
                    MsgBox("Não foi possível atualizar Filial: " & ListaDeEmpresas(NFL).Empresa & " não encontrada. " & Err.Description)
                    MeuLog.log(String.Format("{0}", Now & " - " & "Filial: " & ListaDeEmpresas(NFL).Empresa & " - " & "Produtos: " & " não foi possível atualizar o Produto. " & Trim(txtCodigo.Text) & " - " & MySql), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                End Try
                ModuloProduto.ConexaoSQL.Close()
            Else ' Access
                Try
                    ' For these branches, BancoDeDados is the path of the database file opened
                    ' through the Jet provider. The steps after this match the SQL Server branch.
                    ModuloProduto.ConnectionString2 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & ListaDeEmpresas(NFL).BancoDeDados
                    ModuloProduto.ConexaoSQL = New OleDb.OleDbConnection(ModuloProduto.ConnectionString2)
                    NomeDaFilial = ListaDeEmpresas(NFL).Empresa
                    Try
                        If ModuloProduto.ConexaoSQL.State = ConnectionState.Closed Then ModuloProduto.ConexaoSQL.Open()
                        VerificarCadastroProduto()
                        VerificarProduto_Lojas(SQL)
                        ModuloProduto.ConexaoSQL.Close()
                    Catch ex As Exception
                        MsgBox("Filial: " & NomeDaFilial & " não esta on-Line.", MsgBoxStyle.Critical)
                        MeuLog.log(String.Format("{0}", Now & " - " & "Produtos" & " - " & "Filial: " & NomeDaFilial & " não esta on-line" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                    End Try
                Catch ex As Exception
                    Atualizadas = Atualizadas & "*** Produto não atualizado em: " & ListaDeEmpresas(NFL).Empresa & vbNewLine
                    MsgBox("Não foi possível atualizar Filial: " & ListaDeEmpresas(NFL).Empresa & " não encontrada. " & Err.Description)
                    MeuLog.log(String.Format("{0}", Now & " - " & "Filial: " & ListaDeEmpresas(NFL).Empresa & " - " & "Produtos: " & " não foi possível atualizar o Produto. " & Trim(txtCodigo.Text) & " - " & MySql), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                End Try
            End If
        Next
        MsgBox("Resultado do Processamento: " & vbNewLine & Atualizadas, MsgBoxStyle.Information, "Garmevio")
    End Sub

    ''' <summary>
    ''' Runs one SQL statement unchanged on every branch whose TipoBcoDados is "SQL". Other branches
    ''' are passed over without a message. Progress goes to the message box of FrmImportarCSV
    ''' instead of MsgBox, so dialogs do not stop a batch import.
    ''' </summary>
    Public Sub AtualizarFilial_Lote(ByVal SQL As String)
        ListaDeEmpresas = oListaDeEmpresas.ConsultarListaDeEmpresas()

        If ListaDeEmpresas Is Nothing Then
            MsgBox("Empresas não localizadas, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Atualizadas = ""

        For NFL As Integer = 0 To ListaDeEmpresas.Count - 1
            If ListaDeEmpresas(NFL).TipoBcoDados = "SQL" Then ' Sql Server
                Try
                    ModuloProduto.ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & ListaDeEmpresas(NFL).Usuario & ";Password=" & CripSenha(ListaDeEmpresas(NFL).Senha) & ";Initial Catalog=" & ListaDeEmpresas(NFL).NomeDoBanco & ";Data Source=" & ListaDeEmpresas(NFL).Servidor
                    ModuloProduto.ConexaoSQL = New OleDb.OleDbConnection(ModuloProduto.ConnectionString2)
                    NomeDaFilial = ListaDeEmpresas(NFL).Empresa
                    Try
                        If ModuloProduto.ConexaoSQL.State = ConnectionState.Closed Then ModuloProduto.ConexaoSQL.Open()
                        ModuloProduto.cmd = New OleDbCommand(SQL, ModuloProduto.ConexaoSQL)
                        ' Registros is overwritten for each branch, so after the loop it holds the
                        ' row count from the last branch that ran the statement.
                        ModuloProduto.Registros = ModuloProduto.cmd.ExecuteNonQuery()
                        FrmImportarCSV.txtMensagem.Text = FrmImportarCSV.txtMensagem.Text & "Produto atualizado na filial: " & NomeDaFilial & vbNewLine
                        ' Moving SelectionStart to the end keeps the newest line at the caret.
                        ' Refresh repaints this form while the loop is still running.
                        FrmImportarCSV.txtMensagem.SelectionStart = Len(FrmImportarCSV.txtMensagem.Text)
                        Me.Refresh()
                    Catch ex As Exception
                        FrmImportarCSV.txtMensagem.Text = FrmImportarCSV.txtMensagem.Text & "*** Filial " & NomeDaFilial & " não esta On-Line " & vbNewLine
                        FrmImportarCSV.txtMensagem.SelectionStart = Len(FrmImportarCSV.txtMensagem.Text)
                        Me.Refresh()
                        MeuLog.log(String.Format("{0}", Now & " - " & "Produtos" & " - " & "Filial: " & NomeDaFilial & " não esta on-line" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Salvando Produto. " & Trim(txtCodigo.Text) & " - " & MySql), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                    End Try
                Catch ex As Exception
                    FrmImportarCSV.txtMensagem.Text = FrmImportarCSV.txtMensagem.Text & "*** Filial " & NomeDaFilial & " não esta On-Line " & Err.Description & vbNewLine
                    FrmImportarCSV.txtMensagem.SelectionStart = Len(FrmImportarCSV.txtMensagem.Text)
                    Me.Refresh()
                    ' Unlike the inner handler, this log line leaves out MySql.
                    MeuLog.log(String.Format("{0}", Now & " - " & "Filial: " & ListaDeEmpresas(NFL).Empresa & " - " & "Produtos: " & " não foi possível atualizar o Produto. " & Trim(txtCodigo.Text)), ModuloProduto.PastaSistema & "LOGWALLEG.dat")
                End Try
            End If
        Next
        ModuloProduto.ConexaoSQL.Close()
    End Sub

    ''' <summary>
    ''' Looks up txtCodigo.Text in the produtos table of the branch ConexaoSQL currently points at,
    ''' and sets LeuProduto to whether a row came back. Each outcome is logged under App_Path, not
    ''' under PastaSistema like the callers' logs.
    ''' </summary>
    Private Sub VerificarCadastroProduto()
        ModuloProduto.MySql = " select estoque_codigo from produtos where estoque_codigo=?"
        ModuloProduto.cmd2 = New OleDbCommand(ModuloProduto.MySql, ModuloProduto.ConexaoSQL)
        ' OLE DB binds ? placeholders by position, so the parameter name is only a label. The code
        ' is passed as the text of the box.
        ModuloProduto.cmd2.Parameters.AddWithValue("@estoque_codigo", txtCodigo.Text)
        Try
            ' With CloseConnection, closing this reader also closes ConexaoSQL.
            ModuloProduto.MyDR2 = ModuloProduto.cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDR2.Read Then
                LeuProduto = True
                MeuLog.log(String.Format("{0}", Now & " - " & "Atualizar Filial: " & " Produto: " & txtCodigo.Text & " localizado na filial: " & NomeDaFilial), ModuloProduto.App_Path & "LOGWALLEG.dat")
            Else
                LeuProduto = False
                MeuLog.log(String.Format("{0}", Now & " - " & "Atualizar Filial: " & " Produto: " & txtCodigo.Text & " não localizado na filial: " & NomeDaFilial), ModuloProduto.App_Path & "LOGWALLEG.dat")
            End If
        Catch ex As Exception
            ' Read errors are handled here and not rethrown, so AtualizarFilial still goes on to
            ' VerificarProduto_Lojas for this branch.
            MsgBox("Erro Durante Leitura do Produto: " & txtCodigo.Text & " " & Err.Description, MsgBoxStyle.Critical)
            MeuLog.log(String.Format("{0}", Now & " - " & "Atualizar Filial: " & NomeDaFilial & " Erro Durante Leitura do Produto: " & txtCodigo.Text & " " & Err.Description), ModuloProduto.App_Path & "LOGWALLEG.dat")
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Fills the ModuloProduto ws_cod* fields from the lookup boxes and puts defaults into empty
    ''' fields before a save. Each non-empty box is resolved by VerificarCombos, and its result is
    ''' copied out of ws_codigocombo right away, since the next call overwrites it. Empty boxes give
    ''' code 0, except the currency, which defaults to 1.
    ''' </summary>
    Private Sub VerificarCombosProdutos()
        If Trim(txtLinha.Text) <> "" Then
            VerificarCombos("linha", txtLinha.Text, "linha_descricao", "linha_codigo")
            ModuloProduto.ws_codLinha = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_codLinha = 0
        End If
        If Trim(txtSetor.Text) <> "" Then
            VerificarCombos("setor", txtSetor.Text, "setor_descricao", "setor_codigo")
            ModuloProduto.ws_codSetor = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_codSetor = 0
        End If
        If Trim(txtMarca.Text) <> "" Then
            VerificarCombos("marca", txtMarca.Text, "marca", "código")
            ModuloProduto.ws_CodMarca = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_CodMarca = 0
        End If
        If Trim(txtUnidade.Text) <> "" Then
            VerificarCombos("unidade", txtUnidade.Text, "unidade_descricao", "unidade_codigo")
            ModuloProduto.ws_codUnidade = ModuloProduto.ws_codigocombo
        Else
            ' An empty unit box is filled with the trimmed UnidadePadrao setting. ws_codUnidade is
            ' set to 0 only when that setting is blank too.
            If Trim(Fu_le_Meuini("Produtos", "UnidadePadrao", 10)) <> "" Then
                txtUnidade.Text = Trim(Fu_le_Meuini("Produtos", "UnidadePadrao", 10))
            Else
                ModuloProduto.ws_codUnidade = 0
            End If
        End If

        If Trim(txtLocalizacao.Text) <> "" Then
            VerificarCombos("localização", txtLocalizacao.Text, "descrição", "código")
            ModuloProduto.ws_codLocal = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_codLocal = 0
        End If

        If Trim(txtMoeda.Text) <> "" Then
            VerificarCombos("moedas", txtMoeda.Text, "descrição", "código")
            ModuloProduto.ws_codMoeda = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_codMoeda = 1
        End If

        If Trim(txtTipo.Text) <> "" Then
            VerificarCombos("tipoproduto", txtTipo.Text, "descrição", "código")
            ModuloProduto.ws_codTipoProduto = ModuloProduto.ws_codigocombo
        Else
            ModuloProduto.ws_codTipoProduto = 0
        End If

        ' Blank commission, margin and base fields become "0", so later code reading their text
        ' gets a number.
        If Trim(txtComissao.Text) = "" Then txtComissao.Text = 0
        If Trim(txtMargemPromocao.Text) = "" Then txtMargemPromocao.Text = 0
        If Trim(txtMargemAVista.Text) = "" Then txtMargemAVista.Text = 0
        If Trim(txtMargemTabela.Text) = "" Then txtMargemTabela.Text = 0

        If Trim(TxtBaseCalculo.Text) = "" Then TxtBaseCalculo.Text = 0

        ' Check boxes are stored as 1 when ticked and 0 otherwise.
        If CheckAtivo.Checked = True Then
            ModuloProduto.ws_CodAtivo = 1
        Else
            ModuloProduto.ws_CodAtivo = 0
        End If

        If CheckNãoComissionar.Checked = True Then
            ModuloProduto.ws_codComissionar = 1
        Else
            ModuloProduto.ws_codComissionar = 0
        End If

        ' Joins the first character of the origin with the first three of the second part. For
        ' example, origin "0" and "102" give "0102", and origin "1" with an empty second box gives
        ' "1". When both are blank, the field becomes "0".
        If Trim(txtOrigem.Text) <> "" Or Trim(txtSit2.Text) <> "" Then
            txtSitTributaria.Text = Mid(txtOrigem.Text, 1, 1) & Mid(txtSit2.Text, 1, 3)
        Else
            txtSitTributaria.Text = 0
        End If

        ' An empty package quantity defaults to 1.
        If Trim(txtPacote.Text) = "" Then
            txtPacote.Text = 1
        End If

        ' When FiguraPadrao is "S" in any letter case, the picture name becomes the product code
        ' plus .jpg, replacing whatever was typed. For example, code 1234 gives 1234.jpg.
        If UCase(Fu_le_Meuini("Produtos", "FiguraPadrao", 3)) = "S" Then
            txtFigura.Text = txtCodigo.Text + ".jpg"
        End If
    End Sub

    ''' <summary>
    ''' Finds the row of table Nome whose column campo equals Chave and puts its CódigoRetorno
    ''' column into ws_codigocombo. Table and column names are joined into the SQL text, so only the
    ''' key is a bound parameter. Each query opens a fresh connection on
    ''' ModuloProduto.ConnectionString, not on the ConnectionString2 used for branches.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)
        Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
        ModuloProduto.MySql = " select * from " & Nome & " where " & campo & "=?;"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@chave", Chave)
        Try
            cmd.Connection.Open()
            ' With CloseConnection, the reader closes Conexao when the reader itself is closed.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If ModuloProduto.MyDR.Read Then
                ModuloProduto.ws_codigocombo = MyDR(CódigoRetorno)
            Else
                ' The lookup connection is closed before a second one is created for the max
                ' query.
                ModuloProduto.Conexao.Close()
                Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                ' When no row matches, the code becomes the largest code plus one (for example 41
                ' when the largest is 40, or 1 on an empty table). Nothing is inserted here.
                MySql = " select max(" & CódigoRetorno & ") as [CodigoMax] from " & Nome
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    If IsDBNull(MyDR.Item("CodigoMax")) Then
                        ModuloProduto.ws_codigocombo = 1
                    Else
                        ModuloProduto.ws_codigocombo = MyDR.Item("CodigoMax") + 1
                    End If
                End If
            End If
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        Finally
            ' Closes the most recent connection if an error left it open.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Private Sub txtReferencia_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Enter is swallowed and replaced by a Tab keystroke, which moves focus to the next
        ' control in tab order. The handlers below repeat this pattern.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtDescricao_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtComplemento_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtReduzida_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtCodBarras_KeyPress(sender As Object, e As KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtUnidade_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtUnidade.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPeso_Click(sender As Object, e As EventArgs) Handles txtPeso.Click

    End Sub

    Private Sub txtPeso_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPeso.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPacote_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPacote.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtComissao_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtComissao.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' On Enter with text in the box, looks the line description up in the linha table and offers
    ''' to insert it when no row is found. Enter on an empty box exits without setting Handled, and
    ''' no Tab is sent.
    ''' </summary>
    Private Sub txtLinha_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtLinha.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            If Trim(txtLinha.Text) = "" Then
                Exit Sub
            Else
                e.Handled = True
                ' When the FormatarPalavras setting is "S", the text is passed through
                ' ModuloProduto.Maiusculas before the lookup, so the search and any insert both
                ' use that form.
                If UCase(Fu_le_Meuini("sistema", "FormatarPalavras", 3)) = "S" Then
                    txtLinha.Text = ModuloProduto.Maiusculas(txtLinha.Text)
                End If
                Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                MySql = "select * from linha where linha_descricao=?"
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                cmd = New OleDbCommand(MySql, Conexao)
                ' The lookup uses the trimmed text.
                cmd.Parameters.AddWithValue("@linha_descricao", Trim(txtLinha.Text))
                Try
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If Not MyDR.Read Then
                        ' Because of CloseConnection, closing the reader here also closes the
                        ' lookup connection before the yes/no prompt.
                        MyDR.Close()
                        If MsgBox("Linha Não Encontrada, Incluir ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                            Try
                                If ModuloProduto.TipoBcoDados = "SQL" Then
                                    ' linha_codigo is given explicitly only on SQL Server
                                    ' databases where LinhaIncluirLancamento is "S". Its value
                                    ' comes from VerificarLançamento and is joined into the SQL
                                    ' text. Otherwise the column is left out of the insert.
                                    If Fu_le_Meuini("produtos", "LinhaIncluirLancamento", 3).Trim.ToUpper = "S" Then
                                        MySql = " insert into linha(linha_codigo,linha_descricao) values(" & VerificarLançamento("linha_codigo", "Linha") & ",?)"
                                    Else
                                        MySql = " insert into linha(linha_descricao) values(?)"
                                    End If

                                Else
                                    MySql = " insert into linha(linha_descricao) values(?)"
                                End If
                                Conexao = New OleDb.OleDbConnection(ModuloProduto.ConnectionString)
                                If Conexao.State = ConnectionState.Closed Then
                                    Conexao.Open()
                                End If
                                cmd = New OleDbCommand(MySql, Conexao)
                                ' The single ? is the description. In the explicit-code form the
                                ' code is already in the text, so this one parameter still lines
                                ' up by position.
                                cmd.Parameters.AddWithValue("@linha_descricao", txtLinha.Text)
                                cmd.ExecuteNonQuery()
                                MsgBox("Registro Incluído.", MsgBoxStyle.Information)
                                ' The text is added to the list only after the insert succeeds.
                                txtLinha.Items.Add(txtLinha.Text)
                            Catch ex As Exception
                                MsgBox("Erro Durante Inclusão da Linha. " & Err.Description)
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    MsgBox("Erro Durante Inclusão da Linha." & Err.Description, MsgBoxStyle.Critical)
                Finally
                    ' When the line was found, this closes the lookup connection; after an insert,
                    ' it closes the insert connection.
                    If Conexao.State = ConnectionState.Open Then
                        Conexao.Close()
                    End If
                End Try
                ' Tab is sent whether the line was found, inserted or refused, so focus always
                ' moves on to the next field.
                SendKeys.Send("{TAB}")
            End If
        End If
    End Sub

End Class
