' Runs the product catalogue form: it picks the company's database connection, looks products up
' and carries out the toolbar commands. MudaEmpresa sets the shared ConnectionString and Conexao,
' either from the SQL Server settings or from the company's row in Empresa.mdb, and the toolbar
' handlers later build fresh connections from that string. Record navigation finds a neighbouring
' estoque_codigo with MIN/MAX queries, puts it in txtCodigo and loads it through LocalizaProduto,
' which logs each successful lookup. The minimum-stock command writes a CSV of active products
' below their minimum and opens it.
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.File
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Net.Mime.MediaTypeNames
Imports System.Drawing.Graphics
Imports System.Drawing
Imports Microsoftbkp
Imports Microsoft.VisualBasic.FileIO
Imports BarcodeLib
Imports System.Data.SqlClient
Imports ModelNFe.Model
Imports DaoNFe.DAO
Imports System.Net.Http
Imports System.Net.Http.Formatting

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form


#Region " Códigos gerados pelo Windows Form Designer "

#End Region


    Public Sub MudaEmpresa(ByVal Empresa As String)
        ' The company list always lives in Empresa.mdb in the application folder, whatever
        ' TipoBcoDados says.
        ConexaoEmpresas = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb;User Id=admin;Password=;")
        ' With SQL Server the connection is only built from the shared server, user, password and
        ' catalogue settings and is not opened here; Connect Timeout=900 lets a slow server take
        ' up to fifteen minutes to answer.
        If TipoBcoDados = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" + UsuarioSql + ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
            Conexao = New OleDbConnection(ConnectionString)
        Else
            ' In the Jet case the company's own database path comes from its row in the empresa
            ' table, selected by CódigoDaEmpresa.
            MySql = " select código,empresa,bancodedados from empresa where código=" & CódigoDaEmpresa
            cmd = New OleDbCommand(MySql, ConexaoEmpresas)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    CodEmpresa = MyDR.Item("código")
                    BancoDeDados = MyDR.Item("bancodedados")
                    ' Splits BancoDeDados into NomeDoBancoDados and PastaSistema before the
                    ' connection string is built from the full path.
                    VerificarNomeDoBancoDados()
                    ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
                    Conexao = New OleDbConnection(ConnectionString)
                    Conexao.Open()
                Else
                    MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")
                End If
            Catch ex As Exception
                MsgBox(Err.Description)
                MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical)
            Finally
                ' The reader is never closed in this method, so its CloseConnection behaviour does
                ' not release Empresa.mdb; this Finally closes it instead.
                If ConexaoEmpresas.State = ConnectionState.Open Then
                    ConexaoEmpresas.Close()
                End If
            End Try

            ' File.Exists gives False when the file is missing, and False compares equal to 0. End
            ' then stops the whole application.
            If File.Exists(BancoDeDados) = 0 Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub
    ''' <summary>
    ''' Walks BancoDeDados from its last character back to the first backslash. For
    ''' "C:\Dados\loja.mdb" (17 characters) the backslash is at position 9, so NomeDoBancoDados
    ''' becomes "loja.mdb" and PastaSistema "C:\Dados\". With no backslash the loop finishes at
    ''' indice 0, so the whole string becomes the name and PastaSistema is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        Dim indice As Integer
        Dim I_ As Integer = BancoDeDados.Length
        For indice = I_ To 1 Step -1
            If Mid(BancoDeDados, indice, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, indice, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, indice)
    End Sub

    ''' <summary>
    ''' Loads the product through oProdutos. Sql is used only as text in the log line, not to run a
    ''' query.
    ''' </summary>
    Function LocalizaProduto(ByVal Codigo As String, ByVal Sql As String) As String

        Produtos = oProdutos.ConsultarProdutoPorCódigo(Codigo)
        If Produtos Is Nothing Then
            MsgBox("Produto não Localizado.", MsgBoxStyle.Critical)
        Else
            ' Pads the trimmed user name to 20 characters so log columns line up; for "ANA" Space
            ' adds 17 blanks, and Math.Max keeps longer names from giving a negative count.
            MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Consultando Produto. " & Codigo & " - " & Sql), App_Path() & "LOGWALLEG.dat")
            ' Runs only when the product was found, so a failed lookup leaves the form as it was.
            CamposText()
        End If

    End Function
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Select Case e.Button.Tag.ToString()
            Case "Novo"
                If PermissãoParaAlterar = False Then
                    MsgBox("Usuário Não tem Permissão Para Alterar.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                Call LimparCampos()
                ws_opção = "Incluir"
                txtReferencia.Focus()
            Case "Salvar"
                If PermissãoParaAlterar = False Then
                    MsgBox("Usuário Não tem Permissão Para Alterar.", MsgBoxStyle.Critical)
                    Exit Sub
                End If


                ' An empty code field means the record has not been saved yet, so Salvar inserts
                ' it; otherwise it updates the product with that code.
                If Trim(txtCodigo.Text) = "" Then
                    ws_opção = "Incluir"
                Else
                    ws_opção = "Alterar"
                End If
                ' The Salvar button stays disabled while SalvarProduto runs, so a second click
                ' cannot start another save.
                ToolBar1.Buttons(1).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                SalvarProduto()
                ToolBar1.Buttons(1).Enabled = True
                Me.Cursor = Cursors.Default
            Case "LimparProdutos"

                Call LimparCampos()


            Case "Excluir"

                If PermissãoParaExcluir = False Then
                    MsgBox("Usuário Não tem Permissão Para Excluir.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
                ExcluirProduto()
            Case "Ajuda"
                System.Diagnostics.Process.Start("http://www.garmevio.com.br/Manual%20-%20Garmevio_arquivos/Page554.htm")
            Case "Sair"
                Me.Close()
            Case "Relatórios"
                If File.Exists(App_Path() & "\relatorioprodutos.ex") Then
                    Shell(App_Path() & "\relatorioprodutos.ex", AppWinStyle.NormalFocus)
                Else
                    MsgBox("Arquivo relatório não encontrado.", MsgBoxStyle.Information)
                End If
            Case "Pesquisar"
                Call LimparCampos()
                procuraprodutos.Show()
            Case "Procurar2"
                ' Each navigation button is disabled and the wait cursor shown while its query
                ' runs, then both are restored after the Try block, even if the query fails.
                Me.ToolBar1.Buttons(6).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Call LimparCampos()
                procuraprodutos2.Show()
                Me.ToolBar1.Buttons(6).Enabled = True
                Me.Cursor = Cursors.Default
            Case "PrimeiroRegistro"
                Me.ToolBar1.Buttons(7).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Conexao = New OleDbConnection(ConnectionString)
                Sql = "select top 1 min(estoque_codigo) AS estoque_codigo from produtos "
                cmd = New OleDbCommand(Sql, Conexao)
                Try
                    cmd.Connection.Open()
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read Then
                        txtCodigo.Text = MyDR.Item("estoque_codigo")
                        ' Closed before the lookup, which takes MyDR over; CloseConnection closes its connection.
                        MyDR.Close()
                        Sql = "select * from produtos where estoque_codigo ='" & txtCodigo.Text & "'"
                        LocalizaProduto(txtCodigo.Text, Sql)
                    End If
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try
                Me.Cursor = Cursors.Default
                Me.ToolBar1.Buttons(7).Enabled = True
            Case "RegistroAnterior"
                Me.ToolBar1.Buttons(8).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Conexao = New OleDbConnection(ConnectionString)
                ' Previous record is the largest code below the current one. When none exists MAX
                ' returns a single row holding NULL, and the IsDBNull check leaves the form on the
                ' current record.
                Sql = "select top 1 max(estoque_codigo) AS Codigo from produtos where estoque_codigo < ?"
                cmd = New OleDbCommand(Sql, Conexao)
                ' OleDb binds parameters by position, so the name "@estoque_codigo" does not
                ' matter; the value fills the single ?.
                cmd.Parameters.AddWithValue("@estoque_codigo", txtCodigo.Text)
                Try
                    cmd.Connection.Open()
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read Then
                        If Not IsDBNull(MyDR.Item("codigo")) Then
                            txtCodigo.Text = MyDR.Item("codigo")
                            MyDR.Close()
                            Sql = "select * from produtos where estoque_codigo ='" & txtCodigo.Text & "'"
                            LocalizaProduto(txtCodigo.Text, Sql)
                        End If
                    End If
                    MyDR.Close()
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try
                Me.Cursor = Cursors.Default
                Me.ToolBar1.Buttons(8).Enabled = True
            Case "ProximoRegistro"
                Me.ToolBar1.Buttons(9).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Conexao = New OleDbConnection(ConnectionString)
                ' Next record is the smallest code above the current one, found the same way as
                ' the previous record but with MIN and >.
                Sql = "select top 1 min(estoque_codigo) AS Codigo from produtos where estoque_codigo > ?"
                cmd = New OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("@estoque_codigo", txtCodigo.Text)
                Try
                    ' Conexao was created just above, so it is always closed here and this opens
                    ' it.
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read Then
                        If Not IsDBNull(MyDR.Item("codigo")) Then
                            txtCodigo.Text = MyDR.Item("codigo")
                            MyDR.Close()
                            Sql = "select * from produtos where estoque_codigo ='" & txtCodigo.Text & "'"
                            LocalizaProduto(txtCodigo.Text, Sql)
                        End If
                    End If
                    MyDR.Close()
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try
                Me.Cursor = Cursors.Default
                Me.ToolBar1.Buttons(9).Enabled = True
            Case "UltimoRegistro"
                Me.ToolBar1.Buttons(10).Enabled = False
                Me.Cursor = Cursors.WaitCursor
                Conexao = New OleDbConnection(ConnectionString)
                Sql = "select top 1 max(estoque_codigo) AS Codigo from produtos "
                cmd = New OleDbCommand(Sql, Conexao)
                Try
                    cmd.Connection.Open()
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read Then
                        If Not IsDBNull(MyDR.Item("codigo")) Then
                            txtCodigo.Text = MyDR.Item("codigo")
                            MyDR.Close()
                            Sql = "select * from produtos where estoque_codigo ='" & txtCodigo.Text & "'"
                            LocalizaProduto(txtCodigo.Text, Sql)
                        End If
                    End If
                    MyDR.Close()
                Catch ex As Exception
                    MsgBox(Err.Description)
                End Try
                Me.Cursor = Cursors.Default
                Me.ToolBar1.Buttons(10).Enabled = True
            Case "Custos"
                MsgBox("Opção Não Liberada.", MsgBoxStyle.Information)
            Case "Configurações"
                frmsenha.ShowDialog()
            Case "Inventário"
                If File.Exists(App_Path() & "\inventário.ex") Then
                    Shell(App_Path() & "\inventário.ex", AppWinStyle.NormalFocus)
                Else
                    MsgBox("Arquivo inventário não encontrado.", MsgBoxStyle.Information)
                End If

            Case "Serviços"
                ' For one particular company name this button rebuilds the código index on
                ' produtos instead of opening the services form.
                If EMpresas.Empresa.ToUpper = "NOSSA LOJA" Then
                    ExecutaComando("drop index código on produtos")
                    ExecutaComando("create index código on produtos (estoque_codigo) ")
                    MsgBox("Operação concluída.", MsgBoxStyle.Information)
                Else
                    ' Passes the current product's description and code to the services form
                    ' before showing it.
                    FrmServiços.TxtProduto.Text = txtDescricao.Text
                    FrmServiços.TxtCodpro.Text = txtCodigo.Text
                    FrmServiços.Show()
                End If
            Case "Etiquetas"
                FrmEtiquetas.Show()
                Exit Sub
            Case "Transferencia"
                ' With a product loaded, its code and description are prefilled in the transfer
                ' form; otherwise the form opens empty. Because ShowDialog blocks, the Focus calls
                ' run only after the dialog has closed.
                If txtCodigo.Text.Trim <> "" Then
                    FrmTransferirEstoque.txtcodpro.Text = txtCodigo.Text
                    FrmTransferirEstoque.txtdescrição.Text = txtDescricao.Text
                    FrmTransferirEstoque.ShowDialog()
                    FrmTransferirEstoque.txtquantidade.Focus()
                Else
                    FrmTransferirEstoque.ShowDialog()
                    FrmTransferirEstoque.txtquantidade.Focus()
                End If

            Case "EstoqueMinimo"
                ' If the setting for listing minimum stock at form opening is "N", the user is
                ' offered to switch it to "S"; the report below runs either way.
                If Fu_le_Meuini("Produtos", "ListarEstoqueMinimo", 3).Trim.ToUpper = "N" Then
                    If MsgBox("Deseja visualizar o estoque mínimo na abertura da tela?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        EscreveIni("Produtos", "ListarEstoqueMinimo", "S")
                    End If
                End If
                VerificarEstoqueMinimo()
        End Select
    End Sub


    Private Sub VerificarEstoqueMinimo()
        Me.Cursor = Cursors.WaitCursor
        ' A timestamp in the file name keeps each report separate. Slashes become hyphens and
        ' colons are removed, because neither character is allowed in a Windows file name.
        Dim Nome As String = App_Path() & "\EstoqueMinimo-" & Now.ToString.Replace("/", "-").Replace(":", "") & ".csv"
        Conexao = New OleDbConnection(ConnectionString)
        ' Current stock is worked out as estoque_anterior + entradas - saídas; for example 10 + 5
        ' - 12 = 3 is listed when the minimum is 4. Testing estoque_ativo for both 1 and true
        ' covers the way each database engine stores the active flag.
        MySql = "select estoque_codigo,estoque_descrição,estoque_anterior+entradas-saídas as estoque,estoque_minimo  from produtos" & _
        " where estoque_minimo > 0 and estoque_anterior+entradas-saídas<estoque_minimo and (estoque_ativo=1 or estoque_ativo=true) "
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The header is written only when rows exist, so the CSV file exists only if at least
            ' one product is below its minimum, which is what the File.Exists test below relies
            ' on.
            If MyDR.HasRows Then
                ' The header's second column holds a title with the run time, placed where each
                ' data row puts its description.
                MeuLog.log(String.Format("Codigo;Produtos com estoque minimo: " & Now & ";Minimo;Estoque"), Nome)
                Do While MyDR.Read
                    If MyDR.Item("estoque_minimo") > 0 Then
                        ' Fields are separated by semicolons, in the order code; description;
                        ' minimum; stock.
                        MeuLog.log(String.Format("{0}", MyDR.Item("estoque_codigo") & ";" & MyDR.Item("estoque_descrição") & ";" & MyDR.Item("estoque_minimo") & ";" & MyDR.Item("estoque")), Nome)
                    End If
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro durante leitura do estoque minimo. " & Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        Me.Cursor = Cursors.Default
        MsgBox("Operação concluída.", MsgBoxStyle.Information)
        ' Process.Start opens the CSV with whatever program Windows associates with .csv files.
        If File.Exists(Nome) Then
            Process.Start(Nome)
        Else
            MsgBox("Registro não encontrado.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        End If

    End Sub

    ''' <summary>
    ''' Shows a new linhas form as a modal dialog and drops the reference once it closes; the three
    ''' handlers after it do the same for setores, marca and locais.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        Dim Frm As New linhas
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
        Dim Frm As New setores
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        Dim Frm As New marca
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs)
        Dim Frm As New locais
        Frm.ShowDialog()
        Frm = Nothing
    End Sub

    Private Sub atualizacao_Click(sender As Object, e As EventArgs) Handles btAtualizacoes.Click

        ' Shown modelessly, so AlteracaoProdutos stays open alongside the catalogue and this
        ' handler returns at once.
        Dim Frm As New AlteracaoProdutos
        Frm.Show()

    End Sub
End Class
