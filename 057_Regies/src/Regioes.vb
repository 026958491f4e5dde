' Lists, edits, deletes and prints the regions kept in the Regiao table of the company database.
' On load it reads the company code and paths from the registry, builds the connection string in
' defineConnectionString, and fills the grid. That string points either at a SQL Server catalog or
' at the Access file found through empresa.mdb. Delete, edit and insert act on the grid's current
' row and open the CadRegioes form, while printing runs BeginPrint, then PrintPage once per page,
' then EndPrint, all sharing the module-level readers MyDR and MyDR2.
Imports System.Data.OleDb

Public Class Regioes

    ''' <summary>
    ''' Carries a row across pages: True when PrintPage has already read the next row with MyDR.Read
    ''' but has not drawn it yet.
    ''' </summary>
    Private linhaPendente As Boolean

    ''' <summary>
    ''' End stops the whole application at once rather than only closing this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub

    Private Sub Regioes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' CInt("") throws when the registry value is missing, so an unregistered company lands
            ' in the Catch and the application ends.
            CódigoDaEmpresa = CInt(GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", ""))
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ' The connection string must exist before CarregaGrid, because the grid query opens a
        ' connection with it.
        Call defineConnectionString()

        'efetuar Conexao com Banco de Dados e Carregar Grid...
        Call CarregaGrid()

    End Sub
    Sub defineConnectionString()

        ' Each value comes from the "conexao" section through Fu_le_Meuini and is trimmed, so a
        ' blank entry becomes "".
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))

        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        ' A blank server clears the database type, which forces the Access branch below even when
        ' TipoBcoDados says SQL.
        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If

        ' Only the first three characters are tested, so any type value starting with "SQL"
        ' selects the SQLOLEDB provider.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor & ""
        Else
            ' On this path ConnectionString is set inside AbreBancoDados from the company record.
            Call AbreBancoDados(CodEmpresa)
        End If

    End Sub
    ''' <summary>
    ''' The lookup is driven by CódigoDaEmpresa, read at load, and the Empresa argument is not used
    ''' in the body.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)

        Dim Conexao_local As System.Data.OleDb.OleDbConnection
        Dim Constring As String

        ' empresa.mdb sits in the application folder and holds one row per company, with the path
        ' of that company's data file.
        Constring = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
        Conexao_local = New System.Data.OleDb.OleDbConnection(Constring)


        MySql = " select * from empresa where código=?"

        cmd = New System.Data.OleDb.OleDbCommand(MySql, Conexao_local)
        cmd.Parameters.AddWithValue("código", CódigoDaEmpresa)

        Try
            cmd.Connection.Open()

            ' CloseConnection makes the reader close the connection when it is closed, and the
            ' Finally block closes it if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CodEmpresa = MyDR.Item("Código")
                BancoDeDados = MyDR.Item("BancoDeDados")

                ' This splits BancoDeDados into folder and file name; the connection string is
                ' then rebuilt from those two parts.
                Call VerificarNomeDoBancoDados()
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch MyerError As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
            End
        Finally
            ' This runs whether or not the read failed, so the Access connection is never left
            ' open after this method.
            If Conexao_local.State = ConnectionState.Open Then
                Conexao_local.Close()
            End If
        End Try

        ' Dir$ returns "" for a path that does not exist, so a wrong path in the company record is
        ' reported here but not stopped.
        If Dir$(BancoDeDados) = "" Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não encontrado, Verificar Endereço na Tabela Empresas.", MsgBoxStyle.Critical, "Garmevio")
        End If

    End Sub
    ''' <summary>
    ''' Walks BancoDeDados backwards, collecting characters until the last backslash. For
    ''' "C:\Dados\loja.mdb" the name becomes "loja.mdb" and i stops at 9, giving the folder
    ''' "C:\Dados\".
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""

        Dim i As Integer = BancoDeDados.Length
        ' With no backslash, i reaches 0, so the whole string becomes the name; an empty
        ' BancoDeDados skips the loop and leaves both parts empty.
        While i >= 1
            If Mid((BancoDeDados), i, 1) = "\" Then
                Exit While
            Else
                NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
            End If
            i = i - 1
        End While

        ' Mid with length i keeps the trailing backslash, so folder plus name concatenate back
        ' into the full path.
        PastaSistema = Mid(BancoDeDados, 1, i)

    End Sub
    ''' <summary>
    ''' Rebuilds the data set on every call and rebinds the grid, so the grid refreshes after
    ''' changes.
    ''' </summary>
    Sub CarregaGrid()

        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Codigo as Código, Descricao as Descrição from Regiao "

        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet()
        ' The adapter opens and closes the connection itself during Fill, so no explicit Open or
        ' Close is needed here.
        da.Fill(ds, "Regiao")

        '1-colocar o nome da tabela no dataview, 2-configurar as propriedades da tabela
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With


        DataGridView1.DataSource = ds.Tables("Regiao")
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        'alterar cor da linha do grid, utilizar o gridviewoptions
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Column indexes 0 and 1 are the Código and Descrição aliases of the query, so the select
        ' must keep that order.
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 332

        Conexao = Nothing


        With DataGridView1.Columns.Item(0)
            .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With DataGridView1.Columns.Item(1)
            .DefaultCellStyle.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub

    Private Sub btExcluir_Click(sender As System.Object, e As System.EventArgs) Handles btExcluir.Click

        ' An empty grid ends here without any query, and no grid reload follows.
        If DataGridView1.Rows.Count = 0 Then


            MsgBox("Nao Existe Dados Cadastrados na Tabela Regiao.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub

        Else 'TEM DADOS


            ' The prompt shows the description from cell 1, but the checks and the delete below
            ' use the code in cell 1's neighbour, cell 0.
            If MsgBox("Confirma Exclusão da Regiao: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then Exit Sub

            'Verificar se a Região Possui Dados em Clientes...
            Conexao = New OleDbConnection(ConnectionString)
            ' Any client row that still references this region code blocks the delete, which keeps
            ' clients from pointing at a removed region.
            MySql = "select * from Clientes where Regiao=?"
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("Regiao", Trim(DataGridView1.CurrentRow.Cells(0).Value))
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                MsgBox("Esta Regiao Possui Dados Cadastrados em Clientes, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
                MyDR.Close()
                Exit Sub
            End If
            MyDR.Close()

            'Monta Conexao com Banco de Dados
            Conexao = New OleDbConnection(ConnectionString)

            Dim Mycmd As OleDbCommand
            ' The delete runs on a fresh connection, because the reader above closed the first one
            ' together with its own Close.
            Mycmd = New OleDbCommand("Delete from Regiao where Codigo = ?", Conexao)
            Mycmd.CommandType = CommandType.Text
            Try
                Mycmd.Parameters.Add(New OleDbParameter("Regiao", Trim(DataGridView1.CurrentRow.Cells(0).Value)))

                Conexao.Open()
                Mycmd.ExecuteNonQuery()
                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")

            Catch ex As Exception
                ' A failed delete is only reported; execution still falls through to the grid
                ' reload.
                MsgBox("Erro ao Excluir Registro da Tabela Regiao: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Finally
                'fecha conexão
                Conexao.Close()
                Mycmd.Dispose()
                Conexao.Dispose()
            End Try
        End If

        'carrega grid
        Call CarregaGrid()
    End Sub

    Private Sub btAlterar_Click(sender As System.Object, e As System.EventArgs) Handles btAlterar.Click

        ' Tela is shared state set before the empty check, so it is left as "Editar" even when no
        ' row can be edited.
        Tela = "Editar"

        If DataGridView1.Rows.Count = 0 Then

            MsgBox("Nao Existe Dados Cadastrados na Tabela: Regioes.", MsgBoxStyle.Information, "Garmevio")

        Else ' Tem Dados

            'CARREGA REGISTRO NA TELA DE CADASTRO...
            CadRegioes.btAtualizar.Visible = True 'Button de Atualizar
            ' Showing Atualizar and hiding Salvar is how this form puts CadRegioes into edit mode,
            ' the reverse of btIncluir.
            CadRegioes.btSalvar.Visible = False

            'Carregar Dados da Tabela na Tela de Cadastro

            CadRegioes.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
            CadRegioes.txtCadRegiao.Text = DataGridView1.CurrentRow.Cells(1).Value

            CadRegioes.txtCadRegiao.Focus()
            CadRegioes.txtCodigo.Visible = False
            ' ComparaRegiao keeps the trimmed original description taken from the grid before the
            ' dialog opens, so it holds the value as it was before editing.
            RegioesModulo.ComparaRegiao = ""

            RegioesModulo.ComparaRegiao = Trim(CadRegioes.txtCadRegiao.Text)

            CadRegioes.ShowDialog()


        End If

    End Sub

    Private Sub btIncluir_Click(sender As System.Object, e As System.EventArgs) Handles btIncluir.Click

        ' Clears both text boxes so that values left from an earlier edit do not carry into a new
        ' record.
        Tela = "Novo"
        'EXIBE O BOTAO SALVAR
        CadRegioes.btSalvar.Visible = True
        CadRegioes.btAtualizar.Visible = False

        CadRegioes.txtCadRegiao.Focus()
        ' The code field stays hidden because the code is not typed in here.
        CadRegioes.txtCodigo.Visible = False 'CAMPO CODIGO AUTONUMERAÇÃO....
        CadRegioes.txtCadRegiao.Text = ""
        CadRegioes.txtCodigo.Text = ""

        CadRegioes.ShowDialog()
    End Sub

    Private Sub btImrimir_Click(sender As Object, e As EventArgs) Handles btImrimir.Click


        ' A new PrintDocument per click means the handlers below are attached once to each
        ' document, never added twice.
        PrintDocument = New System.Drawing.Printing.PrintDocument

        PrintDialog.Document = PrintDocument
        ' Cancelling the printer choice aborts before any handler is attached or any query is
        ' opened.
        If PrintDialog.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        'Declaração de Variaveis para Impressão...
        Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument
        Dim dlg As PrintPreviewDialog



        'Define as Propriedades do Printdocument, ou seja, instancia a classe Printpage...
        AddHandler pd.PrintPage, New System.Drawing.Printing.PrintPageEventHandler(AddressOf pdRelatorios_PrintPage)
        ' BeginPrint and EndPrint bracket every print run, so the preview and a later print from
        ' the preview each reopen and close the readers.
        AddHandler pd.BeginPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf Begin_Print)
        AddHandler pd.EndPrint, New System.Drawing.Printing.PrintEventHandler(AddressOf End_Print)

        dlg = New PrintPreviewDialog

        Try
            With dlg
                .Document = pd
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de Regiões"
                .ShowDialog()
            End With
        Catch ex As Exception
            ' Errors during preview are shown in full with their stack trace.
            MessageBox.Show(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Opens the two readers used by PrintPage: MyDR walks all regions, and MyDR2 fetches the
    ''' company name through ConnectionStringEmpresa.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)


        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Regiao "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader

        'AQUI LE A TABELA EMPRESA, PARA COLOCAR O NOME DA EMPRESA  NO CABEÇALHO...
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        Mysql2 = "select Empresa from Empresa where código = ? "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        ' CodEmpresa is the code read from empresa.mdb, trimmed to text for the parameter.
        cmd2.Parameters.AddWithValue("código", Trim(CodEmpresa))
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader

        RelatorioTitulo = "Lista de Regiões"

        ' The page number and pending flag are reset here so that a second run after the preview
        ' starts again at page 1.
        paginaAtual = 1
        linhaPendente = False
    End Sub


    Private Sub pdRelatorios_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        'Declaração de Variáveis...
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        ' The row area starts 100 units below the top margin, while the header is drawn at fixed
        ' heights of 60 to 190.
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottonMargin As Single = e.MarginBounds.Bottom
        'Define Pen...
        Dim pen1 As New Pen(Color.Black, 1)
        'Fontes...
        Dim fontCabec As New Font("Arial", 9, FontStyle.Bold)
        Dim fontTitulo As New Font("Arial", 15, FontStyle.Bold)
        Dim fontTitulo14 As New Font("Arial", 12, FontStyle.Bold)
        Dim fontRodape As New Font("Arial", 8)
        Dim fontItens As New Font("Arial", 9)

        count = 0
        Dim controle As Integer = 0

        '*************************Cabeçalho da Página********************************
        'Bordas..
        e.Graphics.DrawString(RelatorioTitulo, fontTitulo14, Brushes.Black, leftMargin + 250, 120, New StringFormat)
        e.Graphics.DrawLine(pen1, leftMargin, 60, rightMargin, 60)
        e.Graphics.DrawLine(pen1, leftMargin, 160, rightMargin, 160)
        '
        If MyDR2.Read Then
            If IsDBNull(MyDR2.Item("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2.Item("Empresa")
            End If
        End If

        e.Graphics.DrawString(EmpresaRPT, fontTitulo, Brushes.Blue, leftMargin + 0, 80, New StringFormat)

        'Coloca o Nome das Colunas...
        e.Graphics.DrawString("Código.", fontCabec, Brushes.Black, leftMargin + 245, 170, New StringFormat)
        e.Graphics.DrawString("Nome", fontCabec, Brushes.Black, leftMargin + 340, 170, New StringFormat)
        e.Graphics.DrawLine(pen1, leftMargin, 190, rightMargin, 190)

        'Determina o Número de Linhas, e as Coloca nas suas Posições...
        linesPerPage = CInt(e.MarginBounds.Height / fontItens.GetHeight(e.Graphics) - 9.0F)
        ' The page-full test comes before MyDR.Read, and AndAlso skips the Read once the page is
        ' full, so no row is consumed without being drawn. A row read ahead below is drawn first.
        While count < linesPerPage AndAlso (linhaPendente OrElse MyDR.Read)
            linhaPendente = False
            'Determina o número de cada linha, pois leva em conta a fonte, ...
            yPos = topMargin + (count * fontItens.GetHeight(e.Graphics))

            ' DESCRIBE EACH CURRENT ROW AS FOLLOWS: "[FIELD NAME]"
            e.Graphics.DrawString(MyDR.Item("Codigo").ToString(), fontItens, Brushes.Black, leftMargin + 250, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR.Item("Descricao").ToString(), fontItens, Brushes.Black, leftMargin + 340, yPos, New StringFormat)

            ' INCREMENT THE COUNT VARIABLE, AND 
            ' GET THE NEXT RECORD, [LOOPING]
            count += 1
        End While

        '************************Rodapé da Página**********************************
        'Bordas...
        e.Graphics.DrawLine(pen1, leftMargin, bottonMargin, rightMargin, bottonMargin)
        e.Graphics.DrawString(DateTime.Now.ToString(), fontRodape, Brushes.Black, leftMargin, bottonMargin, New StringFormat)

        ' After the loop, this extra increment makes count exceed linesPerPage only when the loop
        ' stopped because the page was full. With 51 lines, a full page gives 52 > 51, while 30
        ' rows give 31, which ends the report.
        count += 1

        e.Graphics.DrawString("Página : " & paginaAtual, fontRodape, Brushes.Black, rightMargin - 50, bottonMargin, New StringFormat)
        paginaAtual = paginaAtual + 1

        ' More pages are requested only when the rows filled this page and another row remains;
        ' that row, read ahead here, opens the next page.
        If count > linesPerPage AndAlso MyDR.Read Then
            linhaPendente = True
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If


    End Sub
    ''' <summary>
    ''' MyDR was opened without CloseConnection, so each connection must be closed here as well as
    ''' each reader.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        ' Closes the readers and connections opened in Begin_Print.
        MyDR.Close()

        Conexao.Close()

        MyDR2.Close()
        ConexaoEmpresa.Close()

    End Sub

End Class
