' Lists, adds, edits, deletes and prints rows of the contacontabil table over OleDb, using
' connection state, readers and SQL text held in shared variables outside this class rather than
' locals. On load the company comes from saved settings, its record picks the database type, and
' AbreBancoDados builds the ConnectionString that every later query reuses. Edit and delete find
' the selected row again by its description, copy the fields into the AlterarConta form, and
' delete by código. Printing opens two readers in Begin_Print, consumes them across PrintPage
' calls, and closes them in End_Print.
Imports System.Data.OleDb
Public Class ContaContabil
    ''' <summary>
    ''' OEmpresas loads company records; EMpresas holds the current one, set by CarregarEmpresas and
    ''' then replaced again by AbreBancoDados on the file-database path.
    ''' </summary>
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa
    ''' <summary>
    ''' True when the last page ended by reading one row ahead that has not been drawn yet;
    ''' Begin_Print resets it and the next PrintPage draws that row first.
    ''' </summary>
    Dim linhaPendente As Boolean

    ''' <summary>
    ''' End stops the whole application, not just this form.
    ''' </summary>
    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        End

    End Sub
    ''' <summary>
    ''' Rebuilds the grid from a fresh DataSet on each call, so it is also the refresh step after a
    ''' delete.
    ''' </summary>
    Public Sub CarregaGrid()

        '-----------------------------------------------------------------------------------------
        'Carrega GRID
        '-----------------------------------------------------------------------------------------
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' Column order matters: the grid's Columns(0) to (4) and the Cells(3) lookups in
        ' btAlterar_Click and btExcluir_Click all assume Descrição is fourth.
        MySql = " select banco,Agencia,Conta,Descrição,Data from contacontabil "
        da = New System.Data.OleDb.OleDbDataAdapter(MySql, Conexao)

        ds = New DataSet
        ' The data adapter opens and closes the connection itself when it is closed, so no
        ' explicit Open is needed here.
        da.Fill(ds, "contacontabil")

        With DataGridView1
            With .RowTemplate()
                .Height = 20
                .MinimumHeight = 20
            End With
            '---------------------------------------------------------------
            .DataSource = ds.Tables("contacontabil")
            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            .Columns(0).Width = 40
            .Columns(1).Width = 60
            .Columns(2).Width = 80
            .Columns(3).Width = 200

            .Columns(4).Width = 70
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        End With

        Conexao = Nothing
        '----------------------------------------------------------
        With DataGridView1.Columns(0)
            'O primeiro parametro funciona para datagridview
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        '----------------------------------------------------------
        With DataGridView1.Columns(1)
            'O primeiro parametro funciona para datagridview
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With
        '----------------------------------------------------------

    End Sub
    ''' <summary>
    ''' Proposes the next código as the current maximum plus one and opens AlterarConta to fill in
    ''' the rest.
    ''' </summary>
    Private Sub btIncluir_Click(sender As Object, e As EventArgs) Handles btIncluir.Click
        ' AlterarConta closes and keeps the last account's fields: a new account starts from a new, empty form.
        AlterarConta.Dispose()

        '----------------------------------------------------------------------------------
        'Pegando Ultimo Codigo Cadastrado
        '----------------------------------------------------------------------------------
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' On SQL Server the maximum is taken over the values converted to int, so the comparison
        ' is numeric.
        If TipoBcoDados = "SQL" Then
            MySql = "select max(CONVERT(int,código)) AS código  from contacontabil "
        Else
            MySql = "select max(código) AS código  from contacontabil "
        End If

        cmd = New OleDbCommand(MySql, Conexao)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' MAX always returns one row, so on an empty table the value is DBNull and the proposed
        ' código becomes 1.
        If MyDR.Read = True Then
            'Aki esta valor 
            '-------------------------------------------------------------------
            If IsDBNull(MyDR("código")) Then
                AlterarConta.txtcódigo.Text = 1
            Else
                ' For example, a maximum of 41 proposes 42; VB's late-bound addition converts the
                ' value before adding.
                AlterarConta.txtcódigo.Text = MyDR("código") + 1
            End If
            '-------------------------------------------------------------------
            AlterarConta.btSalvar.Visible = True

            AlterarConta.txtnomebanco.Text = ""

            AlterarConta.txtnomebanco.Focus()
            AlterarConta.ShowDialog()
        Else
            ' This branch only sets the código and shows no dialog.
            AlterarConta.txtcódigo.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Reloads the full record for the selected row and opens AlterarConta with it, including saldo
    ''' and ativo, which the grid does not show.
    ''' </summary>
    Private Sub btAlterar_Click(sender As Object, e As EventArgs) Handles btAlterar.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecionar Item para alteração.", 64, "Garmevio")
            Exit Sub
        End If
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        ' OleDb binds each ? placeholder by position, so the parameter name given below is not
        ' used for matching.
        MySql = "select * from contacontabil where descrição = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        ' The row is matched by its trimmed description, so when several accounts share a
        ' description the first one returned is the one edited.
        cmd.Parameters.AddWithValue("descrição", DataGridView1.CurrentRow.Cells(3).Value.ToString.Trim)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = False Then
            MsgBox("Conta não localizada.", 64, "Garmevio")
            MyDR.Close()
            Exit Sub
        End If

        AlterarConta.txtbanco.Text = MyDR("banco")
        AlterarConta.txtnomebanco.Text = MyDR("descrição")
        AlterarConta.txtcodagencia.Text = MyDR("agencia")
        AlterarConta.txtconta.Text = MyDR("conta")
        AlterarConta.txtsaldo.Text = MyDR("saldo")
        AlterarConta.txtdata.Text = MyDR("data")
        AlterarConta.txtcódigo.Text = MyDR("código")
        AlterarConta.CheckAtivo.Checked = MyDR("ativo")
        MyDR.Close()

        ' The reader is closed before the modal dialog opens, so the connection is released while
        ' the user edits.
        AlterarConta.ShowDialog()
    End Sub

    ''' <summary>
    ''' Asks for confirmation, resolves the selected description to a código, deletes that código,
    ''' then reloads the grid.
    ''' </summary>
    Private Sub btExcluir_Click(sender As Object, e As EventArgs) Handles btExcluir.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecionar banco.", 64, "Garmevio")
            Exit Sub
        End If

        ' Style 32 + 4 shows a question icon with Yes and No buttons; only No cancels.
        If MsgBox("Confirma Exclusão da conta contábil: " & DataGridView1.CurrentRow.Cells(3).Value & " ?", 32 + 4, "Garmevio") = MsgBoxResult.No Then
            Exit Sub
        End If


        Conexao = New OleDb.OleDbConnection(ConnectionString)

        MySql = "select * from contacontabil where descrição = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("descrição", DataGridView1.CurrentRow.Cells(3).Value.ToString.Trim)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read = False Then
            MsgBox("Conta não localizada.", 64, "Garmevio")
            MyDR.Close()
            Exit Sub
        End If

        ' The AlterarConta text box carries the found código into the DELETE parameter below.
        AlterarConta.txtcódigo.Text = MyDR("código")
        MyDR.Close()

        'Apaga Registro
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Dim mySqlDELETE As String
        mySqlDELETE = "Delete from contacontabil where código = ?"
        Dim cmdDelete As New OleDbCommand(mySqlDELETE, Conexao)
        cmdDelete.CommandType = CommandType.Text
        cmdDelete.Parameters.Add(New OleDbParameter("código", AlterarConta.txtcódigo.Text.Trim))
        Try
            cmdDelete.Parameters.Add(New OleDbParameter("atividade", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmdDelete.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", 64, "Garmevio")

        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Conta corremte: " & ex.Message.ToString, 16, "Garmevio")

        Finally
            ' Finally runs on success and failure alike, so the connection and command are
            ' released even when the delete throws.
            Conexao.Close()
            cmdDelete.Dispose()
            Conexao.Dispose()
        End Try
        ' Runs after the Try block whether or not the delete succeeded, so the grid always shows
        ' the table's current contents.
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' Order matters: CarregarEmpresas sets EMpresas and TipoBcoDados, AbreBancoDados uses both to
    ''' build ConnectionString, and CarregaGrid needs that string.
    ''' </summary>
    Private Sub Atividades_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '-----------------------------------------
        Try
            ' GetSetting reads the values the application saved under its own key; each falls back
            ' to an empty string when missing.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try


        '-----------------------------------------
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        '-----------------------------------------------------------------------
        CarregaGrid()


    End Sub
    ''' <summary>
    ''' Splits BancoDeDados at its last backslash into the folder, kept with the backslash, and the
    ''' file name.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()

        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim Tam As Integer
        ' Walks backwards and prepends characters until a backslash. For example, with
        ' "C:\Dados\base.mdb" it stops at Tam = 9, giving the name "base.mdb" and the folder
        ' "C:\Dados\".
        For Tam = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, Tam, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, Tam, 1) & NomeDoBancoDados
        Next

        ' With no backslash the loop finishes with Tam = 0, so the folder is empty and the whole
        ' string becomes the name.
        PastaSistema = Mid(BancoDeDados, 1, Tam)

    End Sub
    ''' <summary>
    ''' Loads the configured company, falling back to company 1 and ending the application if
    ''' neither exists.
    ''' </summary>
    Private Sub CarregarEmpresas()
        '-----------------------------------------------------------------------
        'Carrega Dados da Empresa
        '-----------------------------------------------------------------------
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ' The saved code is replaced only in memory; the stored setting keeps the old value.
            CódigoDaEmpresa = "1"
        End If
        CodEmpresa = EMpresas.Código

        ' Any other value leaves TipoBcoDados as it was, and AbreBancoDados treats every value
        ' except "SQL" as a file database.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' For SQL Server, builds the connection string from the company record and opens it once to
    ''' test it. For any other type, it reloads the company by the given code and points the Jet
    ''' provider at its database file.
    ''' </summary>
    Public Sub AbreBancoDados(Empresa As String)
        '-----------------------------------------------------------------------
        'Carrega Banco de dados
        '-----------------------------------------------------------------------
        If TipoBcoDados = "SQL" Then
            ' Any failure to connect shows the error and ends the application, so the later code
            ' always has a working ConnectionString.
            Try
                ' The stored password is passed through CripSenha before going into the connection
                ' string.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; " & _
                            "User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & _
                            ";Initial Catalog=" & EMpresas.NomeDoBanco & _
                            ";Data Source=" & EMpresas.Servidor

                Conexao = New OleDb.OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            ' The connection is only opened to test it; each later query opens its own connection.
            Conexao.Close()
        Else
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If

            BancoDeDados = EMpresas.BancoDeDados

            VerificarNomeDoBancoDados()
            ' PastaSistema and NomeDoBancoDados come from VerificarNomeDoBancoDados, so joined
            ' together they rebuild the same path as BancoDeDados.
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Conexao = New OleDb.OleDbConnection(ConnectionString)

            ' The file check happens after the connection object is created, but nothing has
            ' opened it yet; a missing file ends the application.
            If Not System.IO.File.Exists(BancoDeDados) = True Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each click makes a new PrintDocument, so handlers are never attached twice to the same
    ''' document.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btImrimir.Click

        '-----------------------------------------------------------------------
        'Imprimir depois de configurar
        '-----------------------------------------------------------------------
        PrintDocument = New System.Drawing.Printing.PrintDocument()
        ' Linking the dialog to the document makes the printer chosen here the one the preview
        ' prints to; Cancel leaves without printing.
        PrintDialog.Document = PrintDocument

        If PrintDialog.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If


        Dim documentoAImprimir As System.Drawing.Printing.PrintDocument = PrintDocument
        ' BeginPrint opens the readers, PrintPage consumes them page by page, and EndPrint closes
        ' them. The preview raises BeginPrint each time it renders the document, so
        ' every run starts from the first row and from page 1.
        AddHandler documentoAImprimir.PrintPage, AddressOf pdRelatorios_PrintPage
        AddHandler documentoAImprimir.BeginPrint, AddressOf Begin_Print
        AddHandler documentoAImprimir.EndPrint, AddressOf End_Print

        '---------------------------------------------------
        Dim print_dialog_01 As New PrintPreviewDialog
        ' Any exception raised while rendering the preview, including from the print handlers, is
        ' shown in full here.
        Try
            With print_dialog_01
                .Document = documentoAImprimir
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relatório de Conta Contábil"
                .ShowDialog()
            End With
        Catch exc As Exception
            MessageBox.Show(exc.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the account reader and the company-name reader that PrintPage consumes, and resets the
    ''' page counter and the read-ahead flag.
    ''' </summary>
    Private Sub Begin_Print(sender As Object, e As Printing.PrintEventArgs)
        '-----------------------------------------------------------------------------------
        ' sincroniza com banco de dados, ou cria fontes novamente
        '-----------------------------------------------------------------------------------
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' The company name comes from a separate connection string, so two connections stay open
        ' until End_Print.
        ConexaoEmpresa = New OleDb.OleDbConnection(ConnectionStringEmpresa)

        MySql = "select * from contacontabil "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()

        '---------------------------------------------------------------------------------------
        'Localiza nome da empresa
        MySql2 = "select Empresa from Empresa where código = " & Trim(CodEmpresa) & " "
        cmd2 = New OleDbCommand(MySql2, ConexaoEmpresa)
        cmd2.Connection.Open()
        ' This reader is read once on the first page; later pages get False and keep the
        ' EmpresaRPT value already set.
        MyDR2 = cmd2.ExecuteReader()
        RelatorioTitulo = "Lista de Conta contábil"
        ' Reset here so each preview rendering or real print numbers its pages from 1.
        paginaAtual = 1
        linhaPendente = False

    End Sub

    ''' <summary>
    ''' Draws one page: a fixed header, as many account rows as fit, and a footer with the time and
    ''' page number, then decides whether another page follows.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        'Permite a identificação do  numero de linhas  do texto
        Dim linesPerPage As Single = 0
        Dim ypos As Single = 0
        Dim count As Integer = 0
        Dim LeftMargin As Single = e.MarginBounds.Left
        ' Rows start 100 units below the top margin. For example, a top margin of 100 and a line
        ' height of 15 put the third row (count 2) at 230.
        Dim TopMargin1 As Single = e.MarginBounds.Top + 100
        Dim RightMargin As Single = e.MarginBounds.Right
        Dim BottomMargin As Single = e.MarginBounds.Bottom
        Dim caneta As Pen = New Pen(Color.Black, 1)
        Dim printFontLinha As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim printFontTitulo As Font = New Font("Arial", 15, FontStyle.Bold)
        Dim printFontTitulo1 As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim printFontRodapeRelatorio As Font = New Font("Arial", 8)
        Dim printFont As Font = New Font("Arial", 9)

        '=========================================================================================================
        count = 0

        '-----------------------------------------------------------------------
        Dim lngContLinhas As Integer = 0
        '-----------------------------------------------------------------------

        '-----------------------------------------------------------------------------
        'Titulo do relatório
        e.Graphics.DrawString(RelatorioTitulo, printFontTitulo1, Brushes.Black, LeftMargin + 250, 120, New StringFormat())
        '-----------------------------------------------------------------------------
        'Primeira Linha do Relatorio
        e.Graphics.DrawLine(caneta, LeftMargin, 60, RightMargin, 60)

        '-----------------------------------------------------------------------------
        'Pega Nome da Empresa
        e.Graphics.DrawLine(caneta, LeftMargin, 160, RightMargin, 160)
        If MyDR2.Read = True Then
            If IsDBNull(MyDR2("Empresa")) = True Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If

        '-----------------------------------------------------------------------------
        'Pega Nome da Empresa
        e.Graphics.DrawString(EmpresaRPT, printFontTitulo, Brushes.Blue, LeftMargin + 0, 80, New StringFormat())


        '----------------------------------------------------------------------------
        'Imprimindo linha de campos do relatório
        '----------------------------------------------------------------------------
        'Titulo de Coluna
        e.Graphics.DrawString("Banco", printFontLinha, Brushes.Black, LeftMargin + 10, 170, New StringFormat())
        e.Graphics.DrawString("Nome", printFontLinha, Brushes.Black, LeftMargin + 60, 170, New StringFormat())
        e.Graphics.DrawString("Agência", printFontLinha, Brushes.Black, LeftMargin + 250, 170, New StringFormat())
        e.Graphics.DrawString("Conta", printFontLinha, Brushes.Black, LeftMargin + 300, 170, New StringFormat())
        e.Graphics.DrawString("Saldo", printFontLinha, Brushes.Black, LeftMargin + 400, 170, New StringFormat())
        e.Graphics.DrawString("Data", printFontLinha, Brushes.Black, LeftMargin + 500, 170, New StringFormat())

        '----------------------------------------------------------------------
        'Linha acima dos itens 
        e.Graphics.DrawLine(caneta, LeftMargin, 190, RightMargin, 190)

        '-----------------------------------------------------------------------------
        Dim stringFormat As New StringFormat()
        stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
        '-----------------------------------------------------------------------------

        linesPerPage = CInt(e.MarginBounds.Height / printFont.GetHeight(e.Graphics) - 9)

        ' The count test comes before Read, and AndAlso short-circuits. Reversed, a row would be
        ' read at the page limit and never printed. A row read ahead below is drawn first.
        Do While (count < linesPerPage AndAlso (linhaPendente OrElse MyDR.Read))
            linhaPendente = False

            ' Each row steps down by one font line height, measured on this page's Graphics.
            ypos = TopMargin1 + ((count) * printFont.GetHeight(e.Graphics))

            'Codigo Conta Contabil
            e.Graphics.DrawString(MyDR("banco").ToString, printFont, Brushes.Black, LeftMargin + 10, ypos, New StringFormat())

            'Nome Conta Contábil
            e.Graphics.DrawString(MyDR("descrição").ToString, printFont, Brushes.Black, LeftMargin + 40, ypos, New StringFormat())

            'agência
            e.Graphics.DrawString(MyDR("agencia").ToString, printFont, Brushes.Black, LeftMargin + 250, ypos, New StringFormat())

            'Nº Conta
            e.Graphics.DrawString(MyDR("conta").ToString, printFont, Brushes.Black, LeftMargin + 300, ypos, New StringFormat())

            'Saldo da Conta contábil
            e.Graphics.DrawString(FormatNumber(MyDR("saldo"), 2), printFont, Brushes.Black, LeftMargin + 400, ypos, New StringFormat())

            'Data da Conta contábil
            e.Graphics.DrawString(MyDR("Data").ToString, printFont, Brushes.Black, LeftMargin + 500, ypos, New StringFormat())

            stringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

            count += 1
        Loop

        'Linha Anterior do Rodapé
        e.Graphics.DrawLine(caneta, LeftMargin, BottomMargin, RightMargin, BottomMargin)
        'Data do Relatório
        e.Graphics.DrawString(DateTime.Now.ToString(), printFontRodapeRelatorio, Brushes.Black, LeftMargin, BottomMargin, New StringFormat())
        ' This extra increment is what lets the test below tell a full page from a short one. With
        ' linesPerPage 51, a full page leaves count at 52 (> 51). A page that ran out of rows at
        ' 30 leaves it at 31 and skips the extra Read.
        count += 1
        'Codigo da Pagina 
        e.Graphics.DrawString("Página : " & paginaAtual, printFontRodapeRelatorio, Brushes.Black, RightMargin - 50, BottomMargin, New StringFormat())

        ' Incremented for every page, so the next PrintPage call prints the following number.
        paginaAtual += 1

        ' Read is called only when the page is full, so at the end of the data no row is consumed
        ' without being printed. A True result is remembered in linhaPendente for the next page.
        If count > linesPerPage AndAlso MyDR.Read Then
            linhaPendente = True
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' The pen and fonts are created anew on each page, so they are disposed here on each page.
        caneta.Dispose()
        printFontLinha.Dispose()
        printFontTitulo.Dispose()
        printFontTitulo1.Dispose()
        printFontRodapeRelatorio.Dispose()
        printFont.Dispose()
    End Sub
    ''' <summary>
    ''' Runs once per rendering or print run, after the last page; the next Begin_Print reopens both
    ''' connections.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As Printing.PrintEventArgs)

        ' Closes the readers left open by Begin_Print once the whole document has been printed.
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()

    End Sub


    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
