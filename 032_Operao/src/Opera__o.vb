' Lists the records of the Operação table (code, description, stock) in a grid and lets the user
' add or edit them through the CadOperação dialog. It also deletes a record only when no Pedidos
' row uses it, and prints the list through a print preview. On load it reads settings from the
' registry and an ini file and builds ConnectionString, either for SQL Server through SQLOLEDB or
' by looking up a Jet database path in empresa.mdb. Every later query depends on that string, so
' defineConnectionString must run before CarregaGrid. The connection, command, reader and query
' text live in shared variables declared outside this class. Printing uses those shared variables
' across three handlers: Begin_Print opens a reader, pdRelatorios_PrintPage consumes it page by
' page, and End_Print closes it.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class Operação

    ''' <summary>
    ''' Page number drawn in the report footer; Begin_Print resets it to 1 and each PrintPage call
    ''' increments it after drawing.
    ''' </summary>
    Dim paginaAtual As Integer = 1

    'variables used to control line printing
    Private LinhasPorPagina, LinhaAtual, PosicaoDaLinha As Integer

    'Variable to hold Company name
    Private CódigoEmpresa As String
    ''' <summary>
    ''' In this class only AbreBancoDados assigns this, from the empresa table; the report draws it
    ''' as the company heading.
    ''' </summary>
    Private NomeEmpresa As String

    'fonts that will be used to print the report
    Private fonteTitulo, fonteRodape, fonteNormal As Font
    'margins
    Private margemEsq, margemSup, margemDir, margemInf As Single

    'Variable to hold the page title
    Private RelatorioTitulo As String

    Private Sub btSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSair.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Tela = "Novo" tells the dialog to insert; the Salvar button is shown, Atualizar hidden and
    ''' the fields cleared. ShowDialog is modal, so CarregaGrid runs only after the dialog closes
    ''' and then shows any new row.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        Tela = "Novo"
        CadOperação.btSalvar.Visible = True
        CadOperação.btAtualizar.Visible = False
        CadOperação.txtdescricao.Focus()
        CadOperação.txtcodigo.Visible = True
        CadOperação.Label2.Visible = True
        CadOperação.txtdescricao.Text = ""
        CadOperação.txtcodigo.Text = ""
        CadOperação.ShowDialog()
        Call CarregaGrid()

    End Sub

    ''' <summary>
    ''' Each call builds a fresh connection and DataSet and rebinds the grid, so edits made
    ''' elsewhere appear. Fill opens and closes the closed connection itself. The width and
    ''' alignment settings address columns 0 and 1 by index, so they depend on the select keeping
    ''' code first and description second.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        MySql = " select CódigoOperação , DescrOperação ,Estoque from Operação "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet

        da.Fill(ds, "Operação")

        ' The row template is set before binding so the rows created by the binding get the
        ' 20-pixel height.
        With DataGridView1.RowTemplate

            .Height = 20
            .MinimumHeight = 20
        End With


        DataGridView1.DataSource = ds.Tables("Operação")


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


        DataGridView1.Columns.Item(0).Width = 100
        DataGridView1.Columns.Item(1).Width = 180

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
    ''' Any failure while reading the four registry values shows a message and ends the application.
    ''' Only after that does the connection string get built and the grid get filled.
    ''' </summary>
    Private Sub Catalagodelocais_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lProcesso As Boolean = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).Length > 1
        lProcesso = System.Diagnostics.Process.GetProcessesByName(System.Diagnostics.Process.GetCurrentProcess.ProcessName).GetUpperBound(0) > 0
        If lProcesso = True Then
        End If

        Try

            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path")
        Catch
            MsgBox("Empresa Não Localizada.", vbCritical)
            End
        End Try

        defineConnectionString()

        Call CarregaGrid()

    End Sub

    ''' <summary>
    ''' Reads the connection settings from the ini file, each call limited to the given length, then
    ''' trims them. An empty server forces TipoBcoDados to empty, which sends control to the Jet
    ''' branch. Only the first three characters are compared: "SQLSERVER" gives "SQL" and builds a
    ''' SQLOLEDB string, while "ACCESS" or "" calls AbreBancoDados.
    ''' </summary>
    Sub defineConnectionString()
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If

        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        Else
            AbreBancoDados(CodEmpresa)

        End If

    End Sub

    ''' <summary>
    ''' Walks BancoDeDados from its last character back to the first backslash, prepending each
    ''' character to the name. For "C:\dados\loja.mdb" the loop stops at X = 9, giving the name
    ''' "loja.mdb" and the folder "C:\dados\". With no backslash the loop ends with X = 0, so the
    ''' whole string becomes the name and the folder is "".
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim X As Integer
        For X = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, X, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, X, 1) & NomeDoBancoDados
            End If
        Next

        PastaSistema = Mid(BancoDeDados, 1, X)

    End Sub

    ''' <summary>
    ''' Opens empresa.mdb in the application folder and reads the first row whose código matches
    ''' CódigoDaEmpresa, the value read from the registry at load. From that row it takes CodEmpresa
    ''' and NomeEmpresa and builds ConnectionString from the bancodedados column. When no row
    ''' matches, only a message is shown and ConnectionString keeps its previous value.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        '----------------------------------------------------------------------------
        '-  Abre a Tabela Empresa para Verificar o Banco de Dados.
        '----------------------------------------------------------------------------
        Dim ConectionString1 As String
        ConectionString1 = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
        Dim Conn2 As New System.Data.OleDb.OleDbConnection(ConectionString1)
        MySql = " select * from empresa where código=" & CódigoDaEmpresa

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conn2)

        Try

            'Abre a conexao com o Banco de Dados
            cmd.Connection.Open()
            'Instancia o OleDbDataReader pegando os dados do OleDbCommand
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                CodEmpresa = MyDR("código")
                NomeEmpresa = MyDR("Empresa")
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & MyDR("bancodedados") & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")
            End If

        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", vbCritical)
        Finally
            ' The reader was opened with CloseConnection, but it stays open after a successful
            ' read, so the connection is closed here.
            If Conn2.State = ConnectionState.Open Then Conn2.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Tela = "Editar" makes the dialog update instead of insert. The empty check comes before any
    ''' use of CurrentRow, which would otherwise have no row to read.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        Tela = "Editar"
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Moedas.", vbInformation, "Garmevio")
            Exit Sub
        End If

        CadOperação.btAtualizar.Visible = True
        CadOperação.btSalvar.Visible = False
        ' The three cells follow the select order (code, description, stock). The code box is
        ' hidden afterwards but still carries the key of the record being edited.
        CadOperação.txtcodigo.Text = Me.DataGridView1.CurrentRow.Cells(0).Value
        CadOperação.txtdescricao.Text = Me.DataGridView1.CurrentRow.Cells(1).Value
        CadOperação.txtestoque.Text = Me.DataGridView1.CurrentRow.Cells(2).Value
        CadOperação.txtestoque.Visible = False
        CadOperação.txtcodigo.Visible = False
        CadOperação.Label2.Visible = False
        ' Taken together, the next four statements leave the stock label and box visible while the
        ' code label and box stay hidden.
        CadOperação.Label3.Visible = False
        CadOperação.Label3.Visible = True
        CadOperação.txtestoque.Visible = True
        CadOperação.txtdescricao.Focus()

        CadOperação.ShowDialog()
        Call CarregaGrid()
    End Sub

    ''' <summary>
    ''' Runs in order: refuse on an empty grid, ask for confirmation, refuse if any Pedidos row
    ''' references the code, then delete and reload the grid.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        '-----------------------------------------------------------------------------------------------------------
        'Faz a exclusao da tabela do banco de dados
        '------------------------------------------------------------------------------------------------------------
        Dim myCMD As OleDbCommand
        Dim SQL As String

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Operação.", vbInformation, "Garmevio")
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão da Operação: " & Me.DataGridView1.CurrentRow.Cells(1).Value & " ?", vbQuestion + vbYesNo, "Garmevio") = vbNo Then
            Exit Sub
        End If


        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Pedidos where Operação = ?"
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        ' OleDb binds "?" placeholders by position, so the parameter name is irrelevant; only the
        ' first matching Pedidos row is needed.
        cmd.Parameters.AddWithValue("?", Me.DataGridView1.CurrentRow.Cells(0).Value)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read Then
            ' Because the reader used CloseConnection, closing it also closes Conexao on both the
            ' refusal path and the normal path.
            MyDR.Close()
            MsgBox("Esta Operação Possui Dados Cadastrados em produtos, Não Pode Ser Excluído.", vbInformation, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()

        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)

        SQL = "Delete from [Operação] where CódigoOperação = ?"

        myCMD = New System.Data.OleDb.OleDbCommand(SQL, Conexao)
        With myCMD
            .CommandType = CommandType.Text

            ' The parameter name does not match any column, which is harmless because OleDb
            ' matches parameters by position to the single "?".
            .Parameters.Add(New System.Data.OleDb.OleDbParameter("[Operação]", DataGridView1.CurrentRow.Cells(0).Value))

        End With

        Try
            Conexao.Open()

            myCMD.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")

        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Operação: " & ex.Message.ToString(), vbCritical, "Garmevio")
        Finally
            ' Runs even when the delete throws, so the connection is released on every path before
            ' the grid is reloaded.
            Conexao.Close()
            Conexao.Dispose()
        End Try

        Call CarregaGrid()

    End Sub

    ''' <summary>
    ''' Cancelling the printer dialog aborts. Otherwise the chosen printer and page settings are
    ''' copied to a new PrintDocument, and its BeginPrint, PrintPage and EndPrint handlers are
    ''' attached. The preview renders by firing those events, and printing from the preview fires
    ''' them again. Begin_Print therefore reopens the reader and resets the page count each time.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDocument1 = New Printing.PrintDocument()

        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
        Else
            Exit Sub
        End If

        Dim printDoc As New PrintDocument
        printDoc.PrinterSettings = PrintDocument1.PrinterSettings
        printDoc.DefaultPageSettings = PrintDocument1.DefaultPageSettings
        AddHandler printDoc.PrintPage, AddressOf Me.pdRelatorios_PrintPage
        AddHandler printDoc.BeginPrint, AddressOf Me.Begin_Print
        AddHandler printDoc.EndPrint, AddressOf Me.End_Print

        Dim frm As PrintPreviewDialog
        frm = New PrintPreviewDialog

        Try
            With frm
                .Document = printDoc

                ' usa o maximo do formulario disponivel
                .WindowState = FormWindowState.Maximized
                ' configurar visualizacao de impressao para mostrar o documento por inteiro
                .PrintPreviewControl.Zoom = 1  ' mostra uma pagina
                ' configura o titulo da janela
                .Text = "Relacao de  Operação"
                ' mostra o formulario
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The reader is opened without CloseConnection and stays open across all PrintPage calls;
    ''' End_Print closes both the reader and the connection.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Operação "
        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader
        RelatorioTitulo = "Lista de Operação"
        paginaAtual = 1

    End Sub


    ''' <summary>
    ''' Draws the header at fixed vertical positions 60 to 190. It then prints as many rows as fit
    ''' starting at MarginBounds.Top + 100, draws the footer, and decides whether another page
    ''' follows. Fonts and the pen are created on each call and disposed at the end.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim qtdeDeLinhasImpressas As Integer = 0
        Dim numeroDeLinhasPorPagina As Single = 0
        Dim posicaoAtualY As Single = 0
        Dim t As Integer


        Dim margemEsq, margemDir, margemTopo, margemInferior As Single
        Dim fonteTitulo, fonteTituloRel, Titulos, fonte, fonteRodape As Font
        Dim pn As Pen

        margemEsq = e.MarginBounds.Left
        margemTopo = e.MarginBounds.Top + 100
        margemDir = e.MarginBounds.Right
        margemInferior = e.MarginBounds.Bottom

        pn = New Pen(Color.Black, 1)

        fonteTitulo = New Font("Arial", 9, FontStyle.Bold)
        fonteTituloRel = New Font("Arial", 15, FontStyle.Bold)
        Titulos = New Font("Arial", 12, FontStyle.Bold)

        fonteRodape = New Font("Arial", 8)
        fonte = New Font("Arial", 9)


        qtdeDeLinhasImpressas = 0
        t = 0


        e.Graphics.DrawString(RelatorioTitulo, Titulos, Brushes.Black, margemEsq + 250, 120, New StringFormat())

        e.Graphics.DrawLine(pn, margemEsq, 60, margemDir, 60)
        e.Graphics.DrawLine(pn, margemEsq, 160, margemDir, 160)
        e.Graphics.DrawString(NomeEmpresa, fonteTituloRel, Brushes.Blue, margemEsq + 0, 80, New StringFormat())
        e.Graphics.DrawString("Código.", fonteTitulo, Brushes.Black, margemEsq + 100, 170, New StringFormat())
        e.Graphics.DrawString("Descrição", fonteTitulo, Brushes.Black, margemEsq + 250, 170, New StringFormat())
        e.Graphics.DrawString("Estoque", fonteTitulo, Brushes.Black, margemEsq + 400, 170, New StringFormat())
        e.Graphics.DrawLine(pn, margemEsq, 190, margemDir, 190)

        ' Rows per page equal the margin height divided by the row font height, minus 9 for the
        ' header area. For a height of 900 and a font height of 15 that is 900 / 15 - 9 = 51.
        numeroDeLinhasPorPagina = CInt((e.MarginBounds.Height / fonte.GetHeight(e.Graphics)) - 9)


        ' The count is tested before Read, so when the page is full no row is read and discarded;
        ' that row is printed first on the next page.
        While qtdeDeLinhasImpressas < numeroDeLinhasPorPagina AndAlso _
            MyDR.Read()

            CódigoOperação = MyDR("CódigoOperação")
            DescriçãoOperação = MyDR("DescrOperação")
            Estoque = MyDR("Estoque")

            posicaoAtualY = margemTopo + (qtdeDeLinhasImpressas * fonte.GetHeight(e.Graphics))
            e.Graphics.DrawString(CódigoOperação.ToString(), fonte, Brushes.Black, margemEsq + 100, posicaoAtualY, New StringFormat())
            e.Graphics.DrawString(DescriçãoOperação.ToString(), fonte, Brushes.Black, margemEsq + 250, posicaoAtualY, New StringFormat())
            e.Graphics.DrawString(Estoque.ToString(), fonte, Brushes.Black, margemEsq + 400, posicaoAtualY, New StringFormat())

            qtdeDeLinhasImpressas += 1

        End While

        e.Graphics.DrawLine(pn, margemEsq, margemInferior, margemDir, margemInferior)
        e.Graphics.DrawString(Now.ToString, fonteRodape, Brushes.Black, margemEsq, margemInferior, New StringFormat())

        ' Adding the font height plus one and subtracting the same amount in the test below makes
        ' the condition equal to "rows printed reached the page limit". When the rows run out
        ' exactly at the limit, one more page is requested and it carries only the header and
        ' footer.
        qtdeDeLinhasImpressas += CInt(fonte.GetHeight(e.Graphics))
        qtdeDeLinhasImpressas += 1

        e.Graphics.DrawString("Página : " & paginaAtual, fonteRodape, Brushes.Black, margemDir - 50, margemInferior, New StringFormat())
        paginaAtual += 1

        If qtdeDeLinhasImpressas - CInt(fonte.GetHeight(e.Graphics)) - 1 >= numeroDeLinhasPorPagina Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False

        End If

        pn.Dispose()
        fonteTitulo.Dispose()
        fonteTituloRel.Dispose()
        Titulos.Dispose()
        fonteRodape.Dispose()
        fonte.Dispose()

    End Sub

    ''' <summary>
    ''' Closes the reader and connection that Begin_Print left open, once per preview or print run.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
    End Sub
End Class
