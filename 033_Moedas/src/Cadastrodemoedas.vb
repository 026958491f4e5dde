' Lists the Moedas table in a grid, opens a separate moedas dialog form to add or edit records,
' deletes a record only when no Produtos row refers to it, and prints a paged list through a
' preview window. On load, company settings come from the registry. defineConnectionString then
' builds ConnectionString, either as a SQL Server OLE DB string from the ini values or as a Jet
' string taken from the company row in empresa.mdb. CarregaGrid must run after that, because it
' opens ConnectionString. Deletion, grid loading and printing all reuse the shared Conexao, cmd,
' MySql and MyDR variables, and printing relies on Begin_Print, pdRelatorios_PrintPage and
' End_Print firing in that order.
Imports System.Data.OleDb

Public Class Cadastrodemoedas

    ''' <summary>
    ''' Printed page number: Begin_Print resets it to 1 and each PrintPage call increases it after
    ''' drawing the footer.
    ''' </summary>
    Private paginaAtual As Integer = 1
    Dim LinhasPorPagina As Integer
    Dim LinhaAtual As Integer
    Dim PosicaoDaLinha As Integer
    Dim CódigoEmpresa As String
    ''' <summary>
    ''' Filled from the empresa row in AbreBancoDados and drawn as the page title; on the SQL Server
    ''' path nothing in this class sets it.
    ''' </summary>
    Dim NomeEmpresa As String
    Dim fonteTitulo As Font
    Dim fonteRodape As Font
    Dim fonteNormal As Font
    Dim margemEsq, margemSup, margemDir, margemInf As Single
    ''' <summary>
    ''' Set by Begin_Print and drawn as the subtitle on every page.
    ''' </summary>
    Dim RelatorioTitulo As String
  
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Close()
    End Sub

    ''' <summary>
    ''' Prepares the moedas dialog for a new record: Save shown, Update hidden, code box disabled
    ''' and all three text boxes cleared. The 1 written first is overwritten by the empty string
    ''' further down. ShowDialog blocks until the dialog closes.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        Tela = "Novo"

        My.Forms.moedas.txtcodigo.Text = 1
        My.Forms.moedas.txtcodigo.Visible = True

        My.Forms.moedas.btSalvar.Visible = True
        My.Forms.moedas.btAtualizar.Visible = False
        My.Forms.moedas.txtdescricao.Focus()
        My.Forms.moedas.Label2.Visible = True
        My.Forms.moedas.txtcodigo.Enabled = True
        My.Forms.moedas.txtdescricao.Enabled = True
        My.Forms.moedas.txtcodigo.Enabled = False
        My.Forms.moedas.txtdescricao.Text = ""
        My.Forms.moedas.txtcodigo.Text = ""
        My.Forms.moedas.txtvalor.Text = ""
        My.Forms.moedas.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies the current row's cells 0, 1 and 2 into the dialog and locks code and description, so
    ''' only the value box stays editable. The cell order comes from the select in CarregaGrid.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        Tela = "Editar"

        ' With no rows CurrentRow is Nothing, so the cell reads below would throw; the same guard
        ' protects the delete handler.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Moedas.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        My.Forms.moedas.btAtualizar.Visible = True
        My.Forms.moedas.btSalvar.Visible = False
        My.Forms.moedas.txtcodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        My.Forms.moedas.txtdescricao.Text = DataGridView1.CurrentRow.Cells(1).Value
        My.Forms.moedas.txtvalor.Text = DataGridView1.CurrentRow.Cells(2).Value
        My.Forms.moedas.txtvalor.Visible = False
        My.Forms.moedas.txtcodigo.Visible = True
        My.Forms.moedas.Label2.Visible = True
        ' Label3 is hidden and immediately shown again, so it ends up visible.
        My.Forms.moedas.Label3.Visible = False
        My.Forms.moedas.Label3.Visible = True
        My.Forms.moedas.txtvalor.Visible = True
        My.Forms.moedas.txtcodigo.Enabled = False
        My.Forms.moedas.txtdescricao.Enabled = False

        My.Forms.moedas.txtdescricao.Focus()

        My.Forms.moedas.ShowDialog()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Moedas.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        Dim OpçãoEscolhida As Integer
        ' With YesNo buttons, any answer other than No continues to the Produtos check.
        OpçãoEscolhida = MsgBox("Confirma Exclusão da Moeda: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio")
        If OpçãoEscolhida = MsgBoxResult.No Then Exit Sub

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Produtos where Moeda= ?"

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("Moeda", DataGridView1.CurrentRow.Cells(0).Value)
        cmd.Connection.Open()

        ' CloseConnection makes MyDR.Close also close Conexao, so both branches release the first
        ' connection through the reader alone.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        ' A single matching Produtos row is enough to block the delete.
        If MyDR.Read Then
            MyDR.Close()
            MsgBox("Esta Moeda Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        Else
            MyDR.Close()

            ' A new connection is used for the delete.
            Conexao = New OleDbConnection(ConnectionString)

            Dim SqlExclusao As String = "Delete from [Moedas] where código = ?"

            Dim Comando As OleDbCommand = New OleDbCommand(SqlExclusao, Conexao)
            Comando.CommandType = CommandType.Text

            ' OleDb binds parameters to the ? markers by position, so the name given here has no
            ' effect on matching.
            Comando.Parameters.Add(New OleDbParameter("[Moedas]", DataGridView1.CurrentRow.Cells(0).Value))

            Try
                Conexao.Open()
                Comando.ExecuteNonQuery()

                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Catch ex As Exception
                MsgBox("Erro ao Excluir Registro da Tabela Moedas: " & ex.Message.ToString(), MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
                Conexao.Dispose()
            End Try

            ' Reloads even when the delete failed, so the grid always reflects the table's current
            ' contents.
            CarregaGrid()

        End If
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from a fresh DataSet. Fill opens and closes the connection itself, so no
    ''' explicit Open or Close is needed here. Column indices 0, 1 and 2 follow the select order
    ''' Código, Descrição, Valor, and the edit, delete and width settings depend on that order.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código , Descrição , Valor from Moedas "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "Moedas")

        With Me.DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = ds.Tables("Moedas")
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
        DataGridView1.Columns(0).Width = 40
        ' Column 2 is Valor, which gets the wide 500-pixel column.
        DataGridView1.Columns(2).Width = 500

        ' Only drops the reference; Fill has already closed the connection it opened.
        Conexao = Nothing

        WITH Me.DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        END WITH

        WITH Me.DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        END WITH

    End Sub

    ''' <summary>
    ''' Reads the company code, user code and two paths from the registry, with an empty string when
    ''' a key is missing, then fixes the company code used by AbreBancoDados at 1.
    ''' </summary>
    Private Sub Catalagodelocais_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
        PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
        Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")

        Try

            CódigoDaEmpresa = 1
        Catch ex As Exception
            MsgBox("Moeda Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ' Must precede CarregaGrid, which opens whatever ConnectionString holds.
        defineConnectionString()
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' Reads six ini keys with length limits of 100, 50 and 10. A blank server forces the Jet path.
    ''' Otherwise a type whose first three characters are "SQL", such as "SQLSERVER", selects
    ''' SQLOLEDB with the ini user name and password.
    ''' </summary>
    Sub defineConnectionString()

        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        If Trim(Servidor) = "" Then TipoBcoDados = ""
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;" & _
                               "User ID=" & UsuarioSql & ";" & _
                               "Password=" & senhaSQL & ";" & _
                               "Initial Catalog=" & NomeDoBanco & ";" & _
                               "Data Source=" & Servidor
        Else
            AbreBancoDados(CodEmpresa)
        End If

    End Sub

    ''' <summary>
    ''' Walks BancoDeDados backwards to the last backslash. For "C:\Dados\loja.mdb" it stops at
    ''' position 9, giving name "loja.mdb" and folder "C:\Dados\". With no backslash the loop ends
    ''' at 0, so the folder is empty and the name is the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim ContaColunas As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""

        For ContaColunas = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, ContaColunas, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(BancoDeDados, ContaColunas, 1) & NomeDoBancoDados
        Next

        PastaSistema = Mid(BancoDeDados, 1, ContaColunas)

    End Sub

    ''' <summary>
    ''' Opens empresa.mdb in Pathempresa, which must end with a separator because the file name is
    ''' appended directly. It reads the row whose código equals CódigoDaEmpresa and builds the Jet
    ''' ConnectionString from its bancodedados column. If no row matches, ConnectionString keeps its
    ''' previous value.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)

        Dim StringDeConexao As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Pathempresa & "empresa.mdb;User Id=admin;Password=;"

        Dim conn As OleDbConnection

        conn = New OleDbConnection(StringDeConexao)

        ' The company code is concatenated into the SQL text rather than passed as a parameter.
        MySql = " select * from empresa where código=" & CódigoDaEmpresa

        cmd = New OleDbCommand(MySql, conn)

        Try

            cmd.Connection.Open()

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
            MsgBox("Erro Durante Leitura da Tabela Moedas.", MsgBoxStyle.Critical)
        Finally
            ' The reader was opened with CloseConnection, so this only closes the connection when
            ' the open succeeded but reading failed before the reader existed.
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Creates a new PrintDocument on each click, so the three handlers are attached once per
    ''' document. After the printer dialog returns OK, it shows a maximized preview at 100% zoom,
    ''' and the preview renders pages by raising the print events.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDocument1 = New System.Drawing.Printing.PrintDocument()

        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument1

            AddHandler pd.PrintPage, AddressOf pdRelatorios_PrintPage
            AddHandler pd.BeginPrint, AddressOf Begin_Print
            AddHandler pd.EndPrint, AddressOf End_Print

            Dim ppvw As New PrintPreviewDialog

            Try
                With ppvw
                    .Document = pd
                    .WindowState = FormWindowState.Maximized

                    .PrintPreviewControl.Zoom = 1
                    .Text = "Relacao de  Moedas"
                    .ShowDialog()
                End With
            Catch prtEX As Exception
                MessageBox.Show(prtEX.ToString)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Opens a reader over all Moedas rows without CloseConnection, so End_Print must close both
    ''' reader and connection. Resetting the page counter here lets every new rendering, such as
    ''' printing from the preview, start again at page 1 with a fresh reader.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Moedas "

        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()

        MyDR = cmd.ExecuteReader()

        RelatorioTitulo = "Lista de Moedas"

        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Draws a fixed header between y 60 and 190, then data rows starting 100 units below the top
    ''' margin and spaced by the font height. It ends with a footer of date, time and page number at
    ''' the bottom margin.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim LinhasPorPagina As Single = 0
        Dim ContaDasLinhas As Single = 0
        Dim Contador As Integer = 0
        Dim MargemEsquerda As Single = e.MarginBounds.Left
        Dim alturaTopo As Single = e.MarginBounds.Top + 100
        Dim MargemDireita As Single = e.MarginBounds.Right
        Dim AlturaRodape As Single = e.MarginBounds.Bottom
        Dim cneta As Pen = New Pen(Color.Black, 1)
        Dim fonteCabec As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim fonteTituloPagina As Font = New Font("Arial", 15, FontStyle.Bold)
        Dim FonteSubTitulo As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim fonteRodapePagina As Font = New Font("Arial", 8)
        Dim fonte As Font = New Font("Arial", 9)



        Contador = 0


        Dim LinhaAtual As Integer = 0

        e.Graphics.DrawString(RelatorioTitulo, FonteSubTitulo, Brushes.Black, MargemEsquerda + 250, 120, New StringFormat())

        e.Graphics.DrawLine(cneta, MargemEsquerda, 60, MargemDireita, 60)
        e.Graphics.DrawLine(cneta, MargemEsquerda, 160, MargemDireita, 160)

        e.Graphics.DrawString(NomeEmpresa, fonteTituloPagina, Brushes.Blue, MargemEsquerda + 0, 80, New StringFormat())

        e.Graphics.DrawString("Código.", fonteCabec, Brushes.Black, MargemEsquerda + 100, 170, New StringFormat())
        e.Graphics.DrawString("Descrição", fonteCabec, Brushes.Black, MargemEsquerda + 250, 170, New StringFormat())
        e.Graphics.DrawString("Valor", fonteCabec, Brushes.Black, MargemEsquerda + 400, 170, New StringFormat())

        e.Graphics.DrawLine(cneta, MargemEsquerda, 190, MargemDireita, 190)

        ' Rows that fit in the margin height, minus 9 for the header area; for example a height of
        ' 900 with line height 15 gives 900 / 15 - 9 = 51.
        LinhasPorPagina = CInt(e.MarginBounds.Height / fonte.GetHeight(e.Graphics) - 9)

        ' Contador is tested before Read, so when a page is full no row is consumed and lost; it
        ' stays for the next page.
        While Contador < LinhasPorPagina AndAlso MyDR.Read()

            Código = MyDR("Código")
            Descrição = MyDR("Descrição")
            valor = MyDR("valor")

            ' Row y position is the top offset plus row index times line height, such as 200 + 3 *
            ' 15 = 245 for the fourth row.
            ContaDasLinhas = alturaTopo + (Contador * fonte.GetHeight(e.Graphics))

            e.Graphics.DrawString(Código.ToString, fonte, Brushes.Black, MargemEsquerda + 100, ContaDasLinhas, New StringFormat())
            e.Graphics.DrawString(Descrição.ToString, fonte, Brushes.Black, MargemEsquerda + 250, ContaDasLinhas, New StringFormat())
            e.Graphics.DrawString(valor.ToString, fonte, Brushes.Black, MargemEsquerda + 400, ContaDasLinhas, New StringFormat())

            Contador += 1

        End While

        e.Graphics.DrawLine(cneta, MargemEsquerda, AlturaRodape, MargemDireita, AlturaRodape)
        e.Graphics.DrawString(DateTime.Now.ToString, fonteRodapePagina, Brushes.Black, MargemEsquerda, AlturaRodape, New StringFormat())
        ' Another page is requested whenever rows drawn, plus the rounded line height, plus one
        ' exceed LinhasPorPagina plus that height, that is, when the page was filled. With 53 lines
        ' and height 14, a page of 53 rows gives 68 and asks for more; a page of 40 rows gives 55 and ends.
        Contador = Contador + CInt(fonte.GetHeight(e.Graphics))
        Contador = Contador + 1
        e.Graphics.DrawString("Página : " & paginaAtual, fonteRodapePagina, Brushes.Black, MargemDireita - 50, AlturaRodape, New StringFormat())

        paginaAtual += 1

        If Contador > LinhasPorPagina + CInt(fonte.GetHeight(e.Graphics)) Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' The pen and fonts are created on every page, so they are disposed on every page.
        cneta.Dispose()
        fonteCabec.Dispose()
        fonteTituloPagina.Dispose()
        FonteSubTitulo.Dispose()
        fonteRodapePagina.Dispose()
        fonte.Dispose()

    End Sub

    ''' <summary>
    ''' Closes the reader and connection that Begin_Print opened and left open across all pages.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
    End Sub
End Class
