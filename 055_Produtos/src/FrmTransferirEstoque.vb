' Moves a quantity of one product from this store's stock to a branch chosen in the combo. The
' user picks a branch, looks up a product by code or barcode with Enter, types a quantity and
' confirms. RealizarTransferencia runs first: it adds the quantity to the branch's entradas and
' writes a branch ajuste row inside one transaction, and reports failure through the shared
' ws_erro flag. Only when ws_erro stays "0" does the click handler add the quantity to local
' saídas, write a negative local ajuste row and optionally print a slip. Selecting a SQL branch
' also opens a quick test connection that enables or disables the transfer button.
Imports System.Data.OleDb
Imports Produtos.Model

Public Class FrmTransferirEstoque

    ''' <summary>
    ''' The Produto field is filled by the Enter lookup and read later for Estoque_Anterior, so both
    ''' ajuste rows record the balance of the product last looked up.
    ''' </summary>
    Public oProduto As New BLL.Produtos
    Public Produto As New Model.Produtos
    Public oEmpresa As New BLL.Empresa
    Public Empresa As New Model.Empresa
    Dim ConnectionString2 As String = ""
    Dim conexaoSQL As OleDbConnection
    Dim conexaoSQL2 As OleDbConnection
    ''' <summary>
    ''' While True, ComboFilial_SelectedIndexChanged returns at once, so binding the combo's data
    ''' source in Load does not trigger branch lookups or connection tests.
    ''' </summary>
    Dim carrega As Boolean
    Dim lançamento As Double
    ''' <summary>
    ''' Fantasia of the company loaded at startup, kept apart because the Empresa field is later
    ''' overwritten with the selected branch; the printed slip takes its Origem line from here.
    ''' </summary>
    Dim empresaOrigem As String

    ''' <summary>
    ''' Starts an external ajuste.ex from the application folder, and shows an error message instead
    ''' if the file is missing.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Not IO.File.Exists(App_Path() & "\ajuste.ex") Then
            MsgBox("Módulo ajuste.ex não encontrado.", vbCritical)
            Exit Sub
        End If
        Shell(App_Path() & "\ajuste.ex", AppWinStyle.NormalFocus)
    End Sub

    ''' <summary>
    ''' Clearing the description whenever the code changes forces a new Enter lookup, since Button1
    ''' refuses to transfer while the description is empty.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtcodpro.TextChanged
        txtdescrição.Text = ""
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcodpro.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        ' Entries longer than 12 characters after trimming are taken as barcodes, so a 13-digit
        ' barcode goes to the barcode lookup while "12345" goes to the code lookup.
        If Len(txtcodpro.Text.Trim) > 12 Then
            ' codigo de barras
            Produto = oProduto.ConsultarProdutoPorCódigoBarras(txtcodpro.Text.Trim)
        Else
            ' codigo
            Produto = oProduto.ConsultarProdutoPorCódigo(txtcodpro.Text.Trim)
        End If
        If Produto Is Nothing Then
            MsgBox("Produto não localizado.", vbCritical)
            Exit Sub
        End If
        ' The code is written back before the description because setting txtcodpro fires
        ' TextChanged, which clears txtdescrição; reversing these lines would leave the
        ' description blank.
        txtcodpro.Text = Produto.estoque_codigo
        txtdescrição.Text = Produto.estoque_descrição
        txtquantidade.Focus()
    End Sub

    ''' <summary>
    ''' Fills the branch combo from the local empresa.mdb table, shows Fantasia and keeps código as
    ''' the value, then starts with nothing selected.
    ''' </summary>
    Private Sub FrmEstoque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        carrega = True
        Dim con As New OleDbConnection
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        con = New OleDbConnection(ConnectionStringEmpresa)
        If con.State = ConnectionState.Closed Then con.Open()
        MySql = "select * from empresa "
        cmd = New OleDbCommand(MySql, con)
        Dim da As New OleDbDataAdapter(MySql, con)
        Dim ds As New DataSet()
        da.Fill(ds, "Empresas")
        con.Close()
        ComboFilial.ValueMember = "código"
        ComboFilial.DisplayMember = "Fantasia"
        ComboFilial.DataSource = ds.Tables("empresas")
        ComboFilial.SelectedIndex = -1
        carrega = False
        ' Captured after the combo is bound so that the origin name comes from the company code of
        ' the running installation and not from any branch.
        Empresa = oEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        empresaOrigem = Empresa.Fantasia
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Each check stops the click with a message; the description check catches a code that was
        ' typed but never looked up with Enter.
        If ComboFilial.Text.Trim = "" Then
            MsgBox("Informar Filial para transferência.", vbInformation)
            Exit Sub
        End If
        If txtcodpro.Text.Trim = "" Then
            MsgBox("Informar código do produto.", vbInformation)
            Exit Sub
        End If
        If txtquantidade.Text.Trim = "" Then
            MsgBox("Informar Quantidade para transferência.", vbInformation)
            Exit Sub
        End If
        If txtdescrição.Text.Trim = "" Then
            MsgBox("Informar código do produto e pressione <enter>.", vbInformation)
            Exit Sub
        End If
        If MsgBox("Confirma quantidade ?", vbQuestion + vbYesNo) = vbNo Then
            txtquantidade.Focus()
            Exit Sub
        End If

        ' RealizarTransferencia sets ws_erro to "1" on failure. Local stock is deducted only while
        ' ws_erro is "0".
        ' The catalogue fills the code and description without loading the product: its balance is read here.
        If Produto.estoque_codigo <> txtcodpro.Text.Trim Then Produto = oProduto.ConsultarProdutoPorCódigo(txtcodpro.Text.Trim)
        Call RealizarTransferencia(MySql)

        ' ws_erro is also "0" when the selected branch is not SQL-based, because
        ' RealizarTransferencia then writes nothing at the branch and leaves the flag unchanged.
        If ws_erro = "0" Then
            Try
                ' This local update runs outside the branch transaction. If it fails, the error is
                ' shown and logged, the local adjustment is skipped, and the branch entries already
                ' committed stay in place.
                MySql = "update produtos set saídas=saídas+? where estoque_codigo=?"
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(MySql, Conexao)
                ' OleDb parameters bind by position, so the quantity must be added before the code
                ' to match the two ? markers. The comma-to-point swap turns "2,5" into "2.5", the
                ' same value the branch adds to entradas.
                cmd.Parameters.AddWithValue("@quantidade", txtquantidade.Text.Replace(",", "."))
                cmd.Parameters.AddWithValue("@codigo", txtcodpro.Text.Trim)
                cmd.ExecuteNonQuery()
                Call MeuLog.log(String.Format("{0}", Now & " - Transferencia para filial: " & ComboFilial.Text & " - " & CódigoDoUsuário & " - Produto. " & Trim(txtcodpro.Text) & " - " & MySql) & "", PastaSistema + "LOGWALLEG.dat")
            Catch ex As Exception
                MsgBox("Erro Durante atualização, não foi atualizado a saída do estoque para este produto. " & Err.Description, vbOKOnly)
                Call MeuLog.log(String.Format("{0}", Now & " - Erro ao realizar a transferencia para filial: " & ComboFilial.Text & " - " & CódigoDoUsuário & " - Produto. " & Trim(txtcodpro.Text) & " - " & Err.Description & " " & MySql) & "", PastaSistema + "LOGWALLEG.dat")
                If Conexao IsNot Nothing Then Conexao.Close()
                Exit Sub
            Finally
            End Try
            Try
                ' TipoBcoDados here is the local database type, not the branch's; only a SQL local
                ' database with AtualizarLancamento set to "S" gets a numbered lançamento.
                If TipoBcoDados = "SQL" Then
                    If Fu_le_Meuini("Ajuste", "AtualizarLancamento", 3).Trim.ToUpper = "S" Then
                        Try
                            MySql = " select max(lançamento) as [CodigoMax] from ajuste "
                            cmd = New OleDb.OleDbCommand(MySql, Conexao)
                            If Conexao.State = ConnectionState.Closed Then cmd.Connection.Open()
                            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            If MyDR.Read And Not IsDBNull(MyDR("CodigoMax")) Then
                                ' The next number is the table maximum plus one; an empty table or
                                ' a NULL maximum starts at 1. CloseConnection shuts Conexao once
                                ' the reader closes, so the insert below reopens it.
                                lançamento = MyDR("CodigoMax") + 1
                            Else
                                lançamento = 1
                            End If
                            MyDR.Close()
                        Catch ex As Exception
                            MsgBox("Erro verificando lançamento em ajuste.", vbCritical)
                            ' Rethrown so the outer Catch shows and logs the error and the insert
                            ' is not attempted; the saídas update above is already done and stays.
                            Throw
                        End Try
                        MySql = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs,lançamento)" & _
                         " VALUES(?,'" & ConverteDataSQL(Today) & "',?,?,' ',?," & lançamento & ")"
                    Else
                        MySql = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs)" & _
                                " VALUES(?,'" & ConverteDataSQL(Today) & "',?,?,' ',?)"
                    End If
                Else
                    MySql = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs)" & _
                     " VALUES(?,'" & ConverteDataSQL(Today) & "',?,?,' ',?)"
                End If
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd.Parameters.AddWithValue("@codigo", txtcodpro.Text.Trim)
                cmd.Parameters.AddWithValue("@anterior", Replace(Produto.Estoque_Anterior, ",", "."))
                ' The local entry is the negative of the transferred amount: "2,5" becomes "2.5",
                ' Val gives 2.5 and the parameter is "-2.5" in invariant format. The branch entry
                ' stores the positive amount.
                cmd.Parameters.AddWithValue("@qte", (-1 * Val(txtquantidade.Text.Replace(",", "."))).ToString(System.Globalization.CultureInfo.InvariantCulture))
                ' The obs text names the destination branch and the time of day, matching the
                ' branch entry, which stores the same branch name.
                cmd.Parameters.AddWithValue("@obs", ComboFilial.Text & " - " & TimeOfDay)
                cmd.ExecuteNonQuery()
                Call MeuLog.log(String.Format("{0}", Now & " - criado ajuste para filial: " & ComboFilial.Text & " - " & CódigoDoUsuário & " - Produto. " & Trim(txtcodpro.Text) & " - " & MySql) & "", PastaSistema + "LOGWALLEG.dat")
            Catch ex As Exception
                MsgBox("Erro Durante atualização do ajuste do estoque. " & Err.Description, vbOKOnly)
                Call MeuLog.log(String.Format("{0}", Now & " - Erro ao criar lançamento em ajuste para filial: " & ComboFilial.Text & " - " & CódigoDoUsuário & " - Produto. " & Trim(txtcodpro.Text) & " - " & Err.Description & " " & MySql) & "", PastaSistema + "LOGWALLEG.dat")
            End Try
            If Conexao IsNot Nothing Then Conexao.Close()

            ' Printing is controlled by the PerguntarImprimir key of the pedido section; any value
            ' other than "S" skips the slip.
            If Fu_le_Meuini("pedido", "PerguntarImprimir", 3).Trim.ToUpper = "S" Then ImprimirTransferência()

            MsgBox("Transferência concluída.", vbInformation)
            txtcodpro.Text = ""
            txtdescrição.Text = ""
            txtquantidade.Text = ""
            txtcodpro.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Prints a plain Courier slip with origin, destination, product and quantity taken straight
    ''' from the form fields, so it must run before the click handler clears them.
    ''' </summary>
    Sub ImprimirTransferência()
        Dim impressora As Object = New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
        ' Empresa holds the destination branch at this point, set by RealizarTransferencia.
        ' Slashes and colons are removed from the name, so a time of "14:30" becomes "1430".
        impressora.DocumentName = "Transferencia-" & Empresa.Empresa & "-" & Format(Today, "dd/MM/yyyy").Replace("/", "-") & "-" & TimeOfDay.ToShortTimeString.Replace(":", "")
        impressora.FontName = "Courier New"
        impressora.FontBold = True
        impressora.Print("------ Transferência de mercadoria -------")
        impressora.Print("Data      : " & Today)
        impressora.Print("Origem    : " & empresaOrigem)
        impressora.Print("Destino   : " & ComboFilial.Text)
        impressora.Print("Produto   : " & txtcodpro.Text)
        impressora.Print("Descrição : " & txtdescrição.Text)
        impressora.Print("Quantidade: " & txtquantidade.Text)
        impressora.Print("------------------------------------------")
        impressora.Print()
        impressora.EndDoc()
    End Sub

    ''' <summary>
    ''' Requires Produto and the form fields to be filled; it reads the quantity and code from the
    ''' text boxes rather than from the sql argument.
    ''' </summary>
    Sub RealizarTransferencia(ByVal sql As String)
        ' A missing branch, a failed connection or a failed branch transaction sets ws_erro to "1".
        ws_erro = "0"
        Empresa = oEmpresa.ConsultarEmpresaPorFantasia(ComboFilial.Text.Trim)
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada, operação cancelada.", vbCritical)
            ws_erro = "1"
            Exit Sub
        End If
        If Empresa.TipoBcoDados = "SQL" Then

            ' The lançamento number is read through conexaoSQL, the connection opened when the
            ' branch was selected, so it is numbered from that branch's ajuste table. If no row is
            ' returned, the field keeps whatever value it already had.
            If Fu_le_Meuini("Ajuste", "AtualizarLancamento", 3).Trim.ToUpper = "S" Then
                MySql = " select max(lançamento) as [CodigoMax] from ajuste "
                cmd = New OleDb.OleDbCommand(MySql, conexaoSQL)
                If conexaoSQL.State = ConnectionState.Closed Then cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read And Not IsDBNull(MyDR("CodigoMax")) Then
                    lançamento = MyDR("CodigoMax") + 1
                End If
                MyDR.Close()
            End If

            ' Same connection string as the combo test except for a 900-second timeout; the stored
            ' password goes through CripSenha before use.
            ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresa.Usuario & ";" & _
                                                                 "Password=" & CripSenha(Empresa.Senha) & ";" & _
                                                                 "Initial Catalog=" & Empresa.NomeDoBanco & ";" & _
                                                                 "Data Source=" & Empresa.Servidor & ""
            conexaoSQL2 = New OleDbConnection(ConnectionString2)
            Try
                If conexaoSQL2.State = ConnectionState.Closed Then conexaoSQL2.Open()
            Catch ex As Exception
                MsgBox("Erro ao conectar na filial: " & Empresa.Fantasia & " " & Err.Description)
                ws_erro = "1"
                Exit Sub
            End Try

            ' Both branch statements share this transaction, so the entradas increase and the
            ' ajuste row are committed together or rolled back together.
            Dim trans As OleDbTransaction = conexaoSQL2.BeginTransaction()

            Dim comando As OleDbCommand = conexaoSQL2.CreateCommand()
            comando.Transaction = trans
            Try
                comando.CommandText = "update produtos set entradas=entradas+? where estoque_codigo=?"
                comando.Parameters.AddWithValue("@quantidade", txtquantidade.Text.Replace(",", "."))
                comando.Parameters.AddWithValue("@codigo", txtcodpro.Text.Trim)
                ' Zero affected rows means the code does not exist at the branch; throwing sends
                ' control to the rollback and sets ws_erro, so no local stock is deducted.
                If comando.ExecuteNonQuery() = 0 Then Throw New Exception("Produto não cadastrado na filial.")
                ' Clears the two update parameters so the four insert parameters bind from the
                ' first ? marker.
                comando.Parameters.Clear()

                If Fu_le_Meuini("Ajuste", "AtualizarLancamento", 3).Trim.ToUpper = "S" Then
                    comando.CommandText = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs,lançamento)" & _
                    " VALUES(?,'" & ConverteDataSQL(Today) & "',?,?,' ',?," & lançamento & ")"
                Else
                    comando.CommandText = " insert into ajuste (Código,Data,anterior,qte,Usuario,obs)" & _
                     " VALUES(?,'" & ConverteDataSQL(Today) & "',?,?,' ',?)"
                End If
                comando.Parameters.AddWithValue("@codigo", txtcodpro.Text.Trim)
                comando.Parameters.AddWithValue("@anterior", Replace(Produto.Estoque_Anterior, ",", "."))
                comando.Parameters.AddWithValue("@quantidade", txtquantidade.Text.Replace(",", "."))
                comando.Parameters.AddWithValue("@obs", Empresa.Fantasia & " - " & TimeOfDay)
                comando.ExecuteNonQuery()
                trans.Commit()
                MsgBox("Transferência realizada para: " & Empresa.Empresa & vbCrLf, vbInformation, "Garmevio")
            Catch ex As Exception
                ws_erro = "1"
                trans.Rollback()
                MsgBox("Não foi possível transferir para Filial: " & Empresa.Fantasia & " " & Err.Description, vbOKOnly)
            End Try
        End If
        If conexaoSQL2 IsNot Nothing Then conexaoSQL2.Close()
    End Sub

    Private Sub txtQuantidade_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtquantidade.TextChanged

    End Sub

    Private Sub txtQuantidade_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtquantidade.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Button1.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Transforms each character by XOR-ing its character code with twice its 1-based position
    ''' after trimming; for example "ab" gives 97 Xor 2 = 99 and 98 Xor 4 = 102, so "cf". Applying
    ''' it again to the result gives back the input, because XOR with the same value undoes itself.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim strNovaSenha As String
        Dim strSenha2 As String
        Dim intTamanho As Integer
        Dim intcont As Integer

        strSenha = Trim(strSenha)
        intTamanho = Len(strSenha)
        For intcont = 1 To intTamanho
            strSenha2 = Asc(Mid(strSenha, intcont, 1))
            ' strSenha2 holds the numeric code as text here, so Val turns it back into a number
            ' before the XOR and Chr turns the result into one character.
            strSenha2 = Chr(Trim(Str(Val(strSenha2) Xor (intcont * 2))))
            strNovaSenha = strNovaSenha & strSenha2
        Next
        CripSenha = strNovaSenha
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub FrmTransferirEstoque_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' conexaoSQL stays open after a successful branch test; this is where it is released when
        ' the form closes.
        If conexaoSQL IsNot Nothing Then conexaoSQL.Close()
    End Sub

    Private Sub ComboFilial_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboFilial.SelectedIndexChanged
        If carrega = True Then Exit Sub
        If ComboFilial.Text.Trim = "" Then
            Exit Sub
        End If
        Empresa = oEmpresa.ConsultarEmpresaPorFantasia(ComboFilial.Text.Trim)
        If Empresa Is Nothing Then
            MsgBox("Empresa não localizada, operação cancelada.", vbCritical)
            Exit Sub
        End If
        ' Only SQL branches are tested. For any other branch type, the buttons and Button1 keep
        ' their previous state.
        If Empresa.TipoBcoDados = "SQL" Then
            btnOnLine.Visible = False
            btnOffLine.Visible = False
            Me.Cursor = Cursors.WaitCursor
            ' The 2-second timeout keeps the form from hanging for long when a branch is offline.
            ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=2; User ID=" & Empresa.Usuario & ";" & _
                                                                 "Password=" & CripSenha(Empresa.Senha) & ";" & _
                                                                 "Initial Catalog=" & Empresa.NomeDoBanco & ";" & _
                                                                 "Data Source=" & Empresa.Servidor & ""
            ' Any connection left from a previously selected branch is closed before this one
            ' replaces it.
            If conexaoSQL IsNot Nothing Then conexaoSQL.Close()
            conexaoSQL = New OleDbConnection(ConnectionString2)
            Try
                If conexaoSQL.State = ConnectionState.Closed Then conexaoSQL.Open()
                btnOnLine.Visible = True
                btnOffLine.Visible = False
                Button1.Enabled = True
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Loja " & Empresa.Fantasia & " não esta On Line", vbExclamation)
                btnOnLine.Visible = False
                btnOffLine.Visible = True
                ' Disabling Button1 blocks transfers to an unreachable branch until a branch that
                ' connects is selected.
                Button1.Enabled = False
                Exit Sub
            End Try
        End If
    End Sub
End Class
