' Lists the bank accounts stored in the contacorrente table in a grid, lets the user add or edit
' an account through the AlterarConta dialog, delete one, and print a paged report of all
' accounts. On load it reads saved settings, resolves the company record through the BLL layer,
' and builds ConnectionString for either a SQL Server (SQLOLEDB) database or a Jet file; every
' later query depends on that string, so the load order matters. The grid, edit and delete
' handlers share the Conexao, cmd, MyDR and MySql variables. Printing is split across the
' print-document events: Begin_Print opens two readers, PrintPage consumes rows from them page by
' page, and End_Print closes them.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports contacorrente.ContasModulo


Public Class Contas

    ''' <summary>
    ''' OEmpresas performs the company lookups. EMpresas holds the company record that was found,
    ''' and AbreBancoDados reads its server, user, password and database fields from it.
    ''' </summary>
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub
    ''' <summary>
    ''' Loads every account into the grid through a DataSet. The column aliases and their order
    ''' (banco, Nome, Agencia, conta, dc, UltimaRemessa) are relied on elsewhere: btAlterar reads
    ''' Cells(3) as the account number, and btExcluir reads cells by the names banco, Agencia, conta
    ''' and UltimaRemessa. Renaming or reordering these columns breaks those handlers.
    ''' </summary>
    Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select banco,Apelido as Nome" & _
                ",codagencia as Agencia,conta,digitoconta as dc" & _
                ",UltimaRemessa from contacorrente "

        ' Fill opens the closed connection itself and closes it again when done, so no explicit
        ' Open is needed here.
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "contacorrente")
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = ds.Tables("contacorrente")
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' The widths are assigned by position and assume exactly the six columns selected above.
        DataGridView1.Columns(0).Width = 40
        DataGridView1.Columns(1).Width = 100
        DataGridView1.Columns(2).Width = 50
        DataGridView1.Columns(3).Width = 50
        DataGridView1.Columns(4).Width = 30
        DataGridView1.Columns(5).Width = 70
        Conexao = Nothing
        With DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
    End Sub

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' AlterarConta closes and keeps the last account's fields: a new account starts from a new, empty form.
        AlterarConta.Dispose()
        With AlterarConta
            .btSalvar.Visible = True
            ' TipoRegistro is set before ShowDialog so the mode is already in place while the
            ' modal dialog runs; btAlterar sets "Alterar" the same way.
            TipoRegistro = "Incluir"
            .txtnomebanco.Text = ""
            .txtnomebanco.Focus()
            .ShowDialog()
        End With
    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        ' With at least one row, CurrentRow is used below without any further check.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecionar Item para alteração.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        ' The OleDb ? placeholder is positional, so the parameter name given below does not
        ' matter, only its order. The lookup matches on the account number alone, and the first
        ' matching row fills the dialog.
        MySql = "select * from contacorrente where conta = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("conta", DataGridView1.CurrentRow.Cells(3).Value.ToString.Trim)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        ' CloseConnection makes closing MyDR also close Conexao, so the reader's Close calls are
        ' what release the connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If Not MyDR.Read Then
            MsgBox("Conta não localizada.", MsgBoxStyle.Information, "Garmevio")
            MyDR.Close()

        Else
            With AlterarConta
                .txtbanco.Text = MyDR("banco")
                ' apelido is the only column checked for DBNull before it is assigned to a text
                ' box.
                If IsDBNull(MyDR("apelido")) Then
                    .txtapelido.Text = ""
                Else
                    .txtapelido.Text = MyDR("apelido")
                End If
                .txtnomebanco.Text = MyDR("nomebanco")
                .txtconta.Text = MyDR("conta")
                .txtdcconta.Text = MyDR("digitoconta")
                .txtcodagencia.Text = MyDR("codagencia")
                .txtdcagencia.Text = MyDR("dcagencia")
                .txtdcagencia.Text = MyDR("dcagencia")
                .txtnomeagencia.Text = MyDR("nomeagencia")
                .txtLote.Text = MyDR("lote")
                .txtcodempresa.Text = MyDR("codigodaempresa")
                .txtremessa.Text = MyDR("ultimaremessa")
                ' The reader, and with it the connection, is closed before the modal dialog opens,
                ' so no connection stays held while the user edits.
                MyDR.Close()

                TipoRegistro = "Alterar"
                .ShowDialog()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Confirms with the user, refuses to delete an account that already has a remittance, deletes
    ''' the row by bank, branch and account, and then reloads the grid whether or not the delete
    ''' succeeded.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecionar banco.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do banco: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then
            Exit Sub
        End If
        ' A DBNull in UltimaRemessa turns into an empty string through ToString, so an account
        ' with no remittance value passes this check.
        If DataGridView1.CurrentRow.Cells("UltimaRemessa").Value.ToString.Trim <> "" Then
            MsgBox("Conta possui remessa enviada, verificar.", MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)

        Dim Sql1 As String = "Delete from contacorrente where banco = ? and codagencia = ? and conta = ?"
        Dim Atividade As OleDbCommand = New OleDbCommand(Sql1, Conexao)
        Atividade.CommandType = CommandType.Text
        Try
            ' The delete matches on banco, codagencia and conta, so only the selected account is removed.
            Atividade.Parameters.Add(New OleDbParameter("banco", DataGridView1.CurrentRow.Cells("banco").Value))
            Atividade.Parameters.Add(New OleDbParameter("codagencia", DataGridView1.CurrentRow.Cells("Agencia").Value))
            ' The account number is trimmed, matching the trim used in btAlterar's lookup.
            Atividade.Parameters.Add(New OleDbParameter("conta", Trim(DataGridView1.CurrentRow.Cells("conta").Value)))
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Atividade.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Conta corremte: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Finally closes and disposes the command and connection on both the success path and
            ' the error path.
            Conexao.Close()
            Atividade.Dispose()
            Conexao.Dispose()
        End Try
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' GetSetting returns "" when a key is absent, so a missing company code reaches
    ''' CarregarEmpresas as an empty string and triggers its fallback.
    ''' </summary>
    Private Sub Atividades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")

        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End

        End Try

        ' The order is required: CarregarEmpresas sets TipoBcoDados and EMpresas, AbreBancoDados
        ' uses them to build ConnectionString, and CarregaGrid queries through that string.
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)

        CarregaGrid()
    End Sub
    ''' <summary>
    ''' Looks up the configured company. If it is missing, it falls back to company 1 and resets
    ''' CódigoDaEmpresa to "1"; if that is missing too, the application ends. CodEmpresa, which
    ''' Begin_Print uses, comes from the record that was found.
    ''' </summary>
    Sub CarregarEmpresas()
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
        CodEmpresa = EMpresas.Código

        ' Only the values "SQL" and "POSTGRESQL" change TipoBcoDados. Any other value leaves
        ' whatever value it already had.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Any TipoBcoDados other than "SQL", including "POSTGRESQL", takes the Jet branch. The Empresa
    ''' argument is used only in that branch, where the company is looked up again.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password is passed through CripSenha before it is placed in the
                ' connection string.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";" & _
                                   "Initial Catalog=" & EMpresas.NomeDoBanco & ";" & _
                                   "Data Source=" & EMpresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                ' The connection is opened only as a test; a failure ends the application, and a
                ' success is closed right away.
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()
        Else

            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ' BancoDeDados is the full path of the database file. It is split below into
            ' PastaSistema and NomeDoBancoDados, which are joined again to form the Data Source.
            BancoDeDados = EMpresas.BancoDeDados
            VerificarNomeDoBancoDados()
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Conexao = New OleDbConnection(ConnectionString)
            ' A missing database file ends the application, before any query can fail against it.
            If Not IO.File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If

        End If
    End Sub
    ''' <summary>
    ''' Scans the path from its last character backwards to the nearest backslash, collecting the
    ''' characters after it as the file name. For example, "C:\dados\contas.mdb" gives the name
    ''' "contas.mdb", then stops at position 9, so PastaSistema is "C:\dados\". With no backslash
    ''' the loop finishes with i = 0, PastaSistema becomes "" and the whole string is the name.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        Dim tamanho As Integer = BancoDeDados.Length
        For i = tamanho To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
            End If
        Next
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImrimir.Click
        ' A new PrintDocument is created on every click, so handlers added to an earlier document
        ' do not pile up on this one.
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog.Document = Me.PrintDocument

        If Me.PrintDialog.ShowDialog = DialogResult.OK Then

            Dim pd As System.Drawing.Printing.PrintDocument = Me.PrintDocument

            ' Each run of the document, for the preview and again if the user prints from it, goes
            ' through Begin_Print, then PrintPage once per page, then End_Print.
            AddHandler pd.PrintPage, AddressOf Me.pdRelatorios_PrintPage
            AddHandler pd.BeginPrint, AddressOf Me.Begin_Print
            AddHandler pd.EndPrint, AddressOf Me.End_Print

            Dim previewForm As New System.Windows.Forms.PrintPreviewDialog

            Try
                With previewForm
                    .Document = pd
                    .WindowState = System.Windows.Forms.FormWindowState.Maximized
                    .PrintPreviewControl.Zoom = 1.0
                    .Text = "Relatório de Conta Corrente"
                    .ShowDialog()
                End With

            Catch ex As Exception

                MessageBox.Show(ex.ToString)

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Opens two readers that stay open across all pages: the accounts from the company database
    ''' and the company name from the database behind ConnectionStringEmpresa. Resetting paginaAtual
    ''' here makes every run start numbering at page 1.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New OleDbConnection(ConnectionString)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        MySql = "select * from contacorrente "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader

        MySql2 = "select Empresa from Empresa where código = " & Trim(CodEmpresa) & " "
        cmd2 = New OleDbCommand(MySql2, ConexaoEmpresa)
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader

        RelatorioTitulo = "Lista de Conta corrente"

        paginaAtual = 1
    End Sub

    ''' <summary>
    ''' Draws one page. The header is drawn at fixed coordinates, then as many account rows as fit
    ''' are read from the shared MyDR, continuing from where the previous page stopped.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim line As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottonMargin As Single = e.MarginBounds.Bottom

        Dim blackPen As New System.Drawing.Pen(Color.Black, 1)
        Dim fonte1 As New Drawing.Font("Arial", 9, FontStyle.Bold)
        Dim fonte2 As New Drawing.Font("Arial", 15, FontStyle.Bold)
        Dim fonte3 As New Drawing.Font("Arial", 12, FontStyle.Bold)
        Dim fontenormal As New Drawing.Font("Arial", 8)
        Dim fonte4 As New Drawing.Font("Arial", 9)

        line = 0

        Dim tabela As Integer = 0

        e.Graphics.DrawString(RelatorioTitulo, fonte3, Brushes.Black, leftMargin + 250, 120, New StringFormat)

        e.Graphics.DrawLine(blackPen, leftMargin, 60, rightMargin, 60)
        e.Graphics.DrawLine(blackPen, leftMargin, 160, rightMargin, 160)

        ' MyDR2 has at most one row, so only the first page's Read succeeds. Later pages reuse the
        ' EmpresaRPT value set on that first page.
        If MyDR2.Read Then
            If IsDBNull(MyDR2("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If

        e.Graphics.DrawString(EmpresaRPT, fonte2, Brushes.Blue, leftMargin + 0, 80, New StringFormat)

        e.Graphics.DrawString("Banco", fonte1, Brushes.Black, leftMargin + 10, 170, New StringFormat)
        e.Graphics.DrawString("Nome", fonte1, Brushes.Black, leftMargin + 60, 170, New StringFormat)
        e.Graphics.DrawString("Agência/DC", fonte1, Brushes.Black, leftMargin + 150, 170, New StringFormat)
        e.Graphics.DrawString("Conta/DC", fonte1, Brushes.Black, leftMargin + 250, 170, New StringFormat)
        e.Graphics.DrawString("Saldo", fonte1, Brushes.Black, leftMargin + 400, 170, New StringFormat)
        e.Graphics.DrawString("Remessa", fonte1, Brushes.Black, leftMargin + 500, 170, New StringFormat)

        e.Graphics.DrawLine(blackPen, leftMargin, 190, rightMargin, 190)


        Dim textoCentralizado As New System.Drawing.StringFormat
        textoCentralizado.FormatFlags = StringFormatFlags.DirectionRightToLeft

        'Calculate the number of lines per page.
        linesPerPage = CInt(e.MarginBounds.Height / fonte4.GetHeight(e.Graphics) - 9)

        ' The line count is tested before MyDR.Read, and AndAlso skips the Read once the page is
        ' full, so no row is consumed and lost between pages. If MarginBounds.Height were 900 and
        ' the font height 15, the limit would be 900 / 15 - 9 = 51 rows, starting 100 units below
        ' the top margin.
        While line < linesPerPage AndAlso MyDR.Read()

            yPos = topMargin + (line * fonte4.GetHeight(e.Graphics))

            e.Graphics.DrawString(MyDR("banco").ToString(), fonte4, Brushes.Black, leftMargin + 10, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("apelido").ToString(), fonte4, Brushes.Black, leftMargin + 40, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("codagencia").ToString & "/" & MyDR("dcagencia").ToString(), fonte4, Brushes.Black, leftMargin + 150, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("conta").ToString & "/" & MyDR("digitoconta").ToString(), fonte4, Brushes.Black, leftMargin + 250, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("saldo").ToString(), fonte4, Brushes.Black, leftMargin + 400, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("Ultimaremessa").ToString(), fonte4, Brushes.Black, leftMargin + 500, yPos, New StringFormat)

            textoCentralizado.FormatFlags = StringFormatFlags.DirectionRightToLeft

            'Increment the count of lines printed (line)
            line += 1
        End While
        ' The page counts as full only when the loop stopped on the line limit, not because the
        ' reader ran out of rows. This flag alone decides HasMorePages below.
        Dim paginaCheia As Boolean = line >= linesPerPage

        e.Graphics.DrawLine(blackPen, leftMargin, bottonMargin, rightMargin, bottonMargin)

        'Desenhando o rodapé
        e.Graphics.DrawString(Date.Now.ToString, fontenormal, Brushes.Black, leftMargin, bottonMargin, New StringFormat)

        ' After the loop, line is raised by the rounded line height plus one. Another page is
        ' requested only when this page was filled before the accounts ran out.
        line = line + CInt(fonte4.GetHeight(e.Graphics))
        line = line + 1

        ' paginaAtual holds the number of the page being drawn and is incremented right after,
        ' ready for the next PrintPage call.
        e.Graphics.DrawString("Página : " & paginaAtual, fontenormal, Brushes.Black, rightMargin - 50, bottonMargin, New StringFormat)

        paginaAtual = paginaAtual + 1

        'Verificando se irá imprimir outra página
        If paginaCheia Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' Pens and fonts are created on every page, so they are disposed here at the end of every
        ' page.
        blackPen.Dispose()
        fonte1.Dispose()
        fonte2.Dispose()
        fonte3.Dispose()
        fontenormal.Dispose()
        fonte4.Dispose()
    End Sub

    ''' <summary>
    ''' This closes the readers and connections opened in Begin_Print.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        ' Both readers and both connections are closed so that the next run's Begin_Print can open
        ' them again from the beginning.
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub

End Class
