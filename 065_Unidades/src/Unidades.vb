' Lists, deletes and prints measurement units for the configured company, using an OLE DB
' connection string built at load time. Load reads the company code and paths from saved settings,
' resolves the company record (falling back to company 1), builds the connection string and then
' fills the grid. Each grid action opens its own connection from that string. Printing runs
' through a print preview: BeginPrint opens the unit and company readers, PrintPage drains the
' unit reader across pages using the shared page counter and pending-row flag, and EndPrint closes
' everything.
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Drawing.Printing.PrintDocument
Imports System.Drawing.Printing
Imports System.Windows.Forms
Public Class Unidades

    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Business-layer lookup used to fetch company records by code.
    ''' </summary>
    Private OEmpresas As New BLL.Empresa
    ''' <summary>
    ''' Current company record: set by CarregarEmpresas and replaced again in the non-SQL branch of
    ''' AbreBancoDados. It supplies the credentials, server and database path for the connection
    ''' string.
    ''' </summary>
    Private EMpresas As New Model.Empresa
    ''' <summary>
    ''' True when PrintPage has already read the next unit row to test for another page, so the next
    ''' page must draw that row before reading again.
    ''' </summary>
    Private linhaPendente As Boolean

    ''' <summary>
    ''' Needs ConnectionString already set by AbreBancoDados. The column aliases become the grid
    ''' headers, and the width and alignment settings below depend on code being column 0 and
    ''' description column 1.
    ''' </summary>
    Public Sub CarregaGrid()

        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Unidade_Codigo as Código, Unidade_Descricao as Descrição from Unidade "
        da = New OleDbDataAdapter(MySql, Conexao)

        ds = New DataSet
        ' Fill opens and closes the connection itself, so no explicit Open or Close is needed
        ' around it.
        da.Fill(ds, "Unidade")

        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        DataGridView1.DataSource = ds.Tables("Unidade")
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = System.Drawing.Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 332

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

    ''' <summary>
    ''' The order matters: settings give the company code, CarregarEmpresas resolves the record,
    ''' AbreBancoDados builds ConnectionString from it, and only then can the grid query run. Any
    ''' failure reading the settings ends the application.
    ''' </summary>
    Private Sub Unidades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path")
        Catch ex As Exception
            MsgBox("Empresa Não Localizada.", vbCritical)
            End
        End Try

        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)

        Call CarregaGrid()

    End Sub

    ''' <summary>
    ''' If the saved company code is not found, company 1 is loaded and the code is overwritten with
    ''' "1". If company 1 is also missing, the application ends. TipoBcoDados is set only for the
    ''' two recognised values; any other value leaves its previous content unchanged.
    ''' </summary>
    Private Sub CarregarEmpresas()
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
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' In the SQL branch, a connection is opened once only to prove the credentials work and is
    ''' then closed; an error ends the application. Every other value of TipoBcoDados takes the
    ''' file-database branch, which reloads the company by the given code and points the Jet
    ''' provider at its database file.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)

        If TipoBcoDados = "SQL" Then

            Try

                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor & ""

                Conexao = New OleDbConnection(ConnectionString)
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
            BancoDeDados = EMpresas.BancoDeDados
            Call VerificarNomeDoBancoDados()
            ' PastaSistema keeps its trailing backslash, so plain concatenation rebuilds the full
            ' path.
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Conexao = New OleDbConnection(ConnectionString)
            ' The existence check uses the full stored path, not the split pieces, and a missing
            ' file ends the application.
            If Not System.IO.File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If

        End If

    End Sub

    ''' <summary>
    ''' Walks BancoDeDados from the last character backward until a backslash, prepending each
    ''' character to the file name. For example, "C:\Dados\base.mdb" stops at position 9, giving
    ''' NomeDoBancoDados "base.mdb" and PastaSistema "C:\Dados\". With no backslash, i ends at 0, so
    ''' the whole string becomes the name and the folder is empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim i As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub

    ''' <summary>
    ''' Deletion is refused while any product still references the unit. The reference check matches
    ''' Produtos.Estoque_Unidade against the description, but the delete is keyed by the code.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Unidade.", vbInformation, "Garmevio")
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão da Unidade: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", vbQuestion + vbYesNo, "Garmevio") = vbNo Then
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        ' OLE DB parameters are positional, so the parameter name here has no effect on binding.
        MySql = "select * from Produtos where Estoque_Unidade=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.Add(New OleDbParameter("Unidade", Trim(DataGridView1.CurrentRow.Cells(1).Value)))
        cmd.Connection.Open()
        ' CloseConnection makes closing the reader also close Conexao, so each exit path closes
        ' only MyDR.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read = True Then
            MsgBox("Esta Unidade Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            MyDR.Close()
            Exit Sub
        End If
        MyDR.Close()

        Conexao = New OleDbConnection(ConnectionString)

        Dim SQL As String = "Delete from Unidade where Unidade_Codigo = ?"
        Dim cmdExcluir As OleDbCommand = New OleDbCommand(SQL, Conexao)
        cmdExcluir.CommandType = System.Data.CommandType.Text
        Try
            cmdExcluir.Parameters.Add(New OleDbParameter("Unidade", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
            Conexao.Open()
            cmdExcluir.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", vbInformation, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Unidade: " + ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            cmdExcluir.Dispose()
            Conexao.Dispose()
        End Try

        ' Reloads the grid whether or not the delete succeeded, so the list reflects the table's
        ' actual state.
        Call CarregaGrid()

    End Sub

    ''' <summary>
    ''' Reuses the CadUnidades form in edit mode: only the update button shows, and the fields are
    ''' filled from the selected row.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Unidade.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        CadUnidades.btAtualizar.Visible = True
        CadUnidades.btSalvar.Visible = False

        CadUnidades.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadUnidades.txtCadUnidades.Text = DataGridView1.CurrentRow.Cells(1).Value
        CadUnidades.txtCadUnidades.Focus()

        ComparaUnidade = ""
        ' Holds the description as it was before editing, for CadUnidades to compare against.
        ComparaUnidade = Trim(CadUnidades.txtCadUnidades.Text)

        CadUnidades.ShowDialog()

    End Sub

    ''' <summary>
    ''' Switches CadUnidades to insert mode: only the save button shows, and the description is
    ''' cleared.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click

        CadUnidades.btSalvar.Visible = True
        CadUnidades.btAtualizar.Visible = False

        CadUnidades.txtCadUnidades.Text = ""
        CadUnidades.txtCadUnidades.Focus()

        CadUnidades.ShowDialog()

    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        PrintDocument = New System.Drawing.Printing.PrintDocument
        PrintDialog.Document = PrintDocument
        If PrintDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        ' The dialog's document, new per click, carries the chosen printer and keeps the PrintPage,
        ' BeginPrint and EndPrint handlers from piling up on one instance.
        Dim d As System.Drawing.Printing.PrintDocument = PrintDocument
        AddHandler d.PrintPage, AddressOf pdRelatorios_PrintPage
        AddHandler d.BeginPrint, AddressOf Begin_Print
        AddHandler d.EndPrint, AddressOf End_Print

        ' Showing the preview runs the document's BeginPrint, PrintPage and EndPrint handlers to
        ' render the pages.
        Dim p As New PrintPreviewDialog
        Try
            With p
                .Document = d
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de Unidades"
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Must run before the first page. It opens the unit reader and the company-name reader on
    ''' separate connections, then resets the page counter and the pending-row flag for a fresh run.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Unidade "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        ' Company names come from a separate database reached through ConnectionStringEmpresa,
        ' keyed by CodEmpresa.
        Mysql2 = "select Empresa from Empresa where código = ? "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        cmd2.Parameters.Add(New OleDbParameter("Codigo", Trim(CodEmpresa)))
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader

        RelatorioTitulo = "Lista de Unidades"
        paginaAtual = 1
        linhaPendente = False
    End Sub

    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim mypen As Pen
        '------------------------------------
        Dim drawFontTitpro As Font
        Dim drawFonttit As Font
        Dim drawFontCAB As Font
        Dim drawFont As Font
        Dim drawFontDet As Font

        Dim yPos As Single = 0
        Dim LeftMargin, RightMargin, TopMarginm As Single
        Dim BottomMargin As Single
        Dim jth, c As Integer
        Dim linesPerPage As Single = 0
        jth = 0
        LeftMargin = e.MarginBounds.Left
        ' Detail rows start 100 below the top margin. The header elements below are drawn at fixed
        ' page coordinates (60 to 190), independent of the margins.
        TopMarginm = e.MarginBounds.Top + 100
        RightMargin = e.MarginBounds.Right
        BottomMargin = e.MarginBounds.Bottom

        mypen = New Pen(Drawing.Color.Black, 1)

        drawFontTitpro = New Font("Arial", 9, FontStyle.Bold)
        drawFonttit = New Font("Arial", 15, FontStyle.Bold)
        drawFontCAB = New Font("Arial", 12, FontStyle.Bold)
        drawFont = New Font("Arial", 8)
        drawFontDet = New Font("Arial", 9)

        jth = 0
        c = 0
        'MONTA O CABEÇALHO DO ARQUIVO
        e.Graphics.DrawString(RelatorioTitulo, drawFontCAB, System.Drawing.Brushes.Black, LeftMargin + 250, 120, New StringFormat)
        'LINHA HORIZONTAL
        e.Graphics.DrawLine(mypen, LeftMargin, 60, RightMargin, 60)
        e.Graphics.DrawLine(mypen, LeftMargin, 160, RightMargin, 160)
        ' Only the first page finds a company row. On later pages Read returns False, so
        ' EmpresaRPT keeps the name already loaded.
        If MyDR2.Read = True Then
            If IsDBNull(MyDR2("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If

        e.Graphics.DrawString(EmpresaRPT, drawFonttit, Brushes.Blue, LeftMargin + 0, 80, New StringFormat)
        e.Graphics.DrawString("Código", drawFontTitpro, System.Drawing.Brushes.Black, LeftMargin + 245, 170, New StringFormat)
        e.Graphics.DrawString("Descrição", drawFontTitpro, System.Drawing.Brushes.Black, LeftMargin + 340, 170, New StringFormat)
        e.Graphics.DrawLine(mypen, LeftMargin, 190, RightMargin, 190)
        ' -------------------- ROTINA DE IMPRESSÃO DE DADOS
        linesPerPage = CInt((e.MarginBounds.Height / drawFontDet.GetHeight(e.Graphics)) - 9) ' quantas linhas cabem pagina retrato
        ' MyDR is opened once per print run in Begin_Print, so each page continues reading where
        ' the previous page stopped. A row read ahead below is drawn first.
        Do While jth < linesPerPage AndAlso (linhaPendente OrElse MyDR.Read = True)
            linhaPendente = False

            ' Row y-positions step by the detail font height. For example, with a line height of
            ' 15, the third row (jth 2) sits at top + 100 + 30.
            yPos = TopMarginm + (jth * drawFontDet.GetHeight(e.Graphics))
            e.Graphics.DrawString(MyDR("Unidade_Codigo").ToString(), drawFontDet, System.Drawing.Brushes.Black, LeftMargin + 250, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR("Unidade_Descricao").ToString(), drawFontDet, System.Drawing.Brushes.Black, LeftMargin + 340, yPos, New StringFormat)
            jth += 1
        Loop

        e.Graphics.DrawLine(mypen, LeftMargin, BottomMargin, RightMargin, BottomMargin)
        e.Graphics.DrawString(Date.Now.ToString(), drawFont, System.Drawing.Brushes.Black, LeftMargin, BottomMargin, New StringFormat)
        ' This extra increment turns a full page into jth = linesPerPage + 1. For example, with
        ' linesPerPage 51, a full page ends at 52 > 51, while 30 rows end at 31, which is not
        ' greater, so printing stops.
        jth += 1
        e.Graphics.DrawString("Página : " & paginaAtual, drawFont, System.Drawing.Brushes.Black, RightMargin - 50, BottomMargin, New StringFormat)
        paginaAtual += 1
        ' Another page is requested only when the rows filled this page and another row remains;
        ' that row, read ahead here, opens the next page.
        If jth > linesPerPage AndAlso MyDR.Read Then
            linhaPendente = True
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        mypen.Dispose()
        drawFontTitpro.Dispose()
        drawFonttit.Dispose()
        drawFontCAB.Dispose()
        drawFont.Dispose()
        drawFontDet.Dispose()
    End Sub

    ''' <summary>
    ''' The readers were opened without CloseConnection, so the connections are closed here separately.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        ' Both readers and both connections stay open from BeginPrint until here, across every
        ' page of the run.
        MyDR.Close()

        Conexao.Close()

        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub

End Class
