' Lists product lines from the company database in a grid, deletes a line only when no product
' references it, opens the CadLinha dialog to add or change one, and prints the list through a
' preview window. On load it reads company and user settings from the registry, looks up the
' company record, builds the shared ConnectionString, and only then fills the grid. All data
' access goes through module-level shared variables such as Conexao, MySql, cmd, MyDR, da and ds,
' so each handler overwrites what the previous one left. Printing needs Begin_Print to open two
' readers, which pdRelatorios_PrintPage consumes page by page and End_Print closes.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Public Class Linha

    ''' <summary>
    ''' OEmpresas performs the company lookups, and EMpresas holds the current company record, which
    ''' is set by CarregarEmpresas and set again by AbreBancoDados on the file-database path.
    ''' </summary>
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa


    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh DataSet on each call, using ConnectionString as set by
    ''' AbreBancoDados. The select aliases the code and description columns, and the rest of the
    ''' form reads them by index 0 and 1, so this column order must be kept.
    ''' </summary>
    Private Sub CarregaGrid()

        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Linha_Codigo as Código, Linha_Descricao as Descrição from Linha "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        ' Fill opens the closed connection itself and closes it again afterwards, so no explicit
        ' Open or Close is needed.
        da.Fill(ds, "Linha")
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = ds.Tables("Linha")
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
        ' Widths are set only after binding, because the grid generates its columns when
        ' DataSource is assigned.
        DataGridView1.Columns(0).Width = 50
        DataGridView1.Columns(1).Width = 537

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

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        ' On an empty grid CurrentRow is Nothing, so this guard must run before any cell is read.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Linha.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão da Linha: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Garmevio") = vbNo Then
            Exit Sub
        End If

        Conexao = New OleDbConnection(ConnectionString)
        ' A single matching product is enough to block deletion, so Read is called only once.
        MySql = "select * from Produtos where Estoque_Linha = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb binds the ? placeholders by position, not by name, so the parameter name has no
        ' effect.
        cmd.Parameters.Add(New OleDbParameter("Linha", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
        cmd.Connection.Open()
        ' CloseConnection makes closing the reader also close the connection, so each of the two
        ' Close calls below releases it on its own branch.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            MsgBox("Esta Linha Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            MyDR.Close()
            Exit Sub
        End If
        MyDR.Close()

        ' The delete uses a new connection, which Finally closes and disposes whether or not
        ' ExecuteNonQuery throws.
        Conexao = New OleDbConnection(ConnectionString)
        Dim Sql As String = "Delete from Linha where Linha_Codigo = ?"
        Dim cmdExcluir As New OleDbCommand(Sql, Conexao)
        cmdExcluir.CommandType = CommandType.Text
        Try
            cmdExcluir.Parameters.Add(New OleDbParameter("Linha", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
            Conexao.Open()
            cmdExcluir.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Linha: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            cmdExcluir.Dispose()
            Conexao.Dispose()
        End Try

        ' The grid is reloaded after both a successful and a failed delete.
        CarregaGrid()

    End Sub

    ''' <summary>
    ''' Puts the dialog in update mode by showing Atualizar and hiding Salvar, then fills it from
    ''' the selected row.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Linha.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        CadLinha.btAtualizar.Visible = True
        CadLinha.btSalvar.Visible = False
        CadLinha.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadLinha.txtCadLinha.Text = DataGridView1.CurrentRow.Cells(1).Value


        CadLinha.txtCadLinha.Focus()


        ' The trimmed description is stored before ShowDialog, so ComparaLinha holds the value as
        ' it was before any edit in the dialog.
        ComparaLinha = ""
        ComparaLinha = Trim(CadLinha.txtCadLinha.Text)
        CadLinha.ShowDialog()


    End Sub

    ''' <summary>
    ''' Puts the same dialog in insert mode, with Salvar showing, and clears only the description
    ''' box.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click

        CadLinha.btSalvar.Visible = True
        CadLinha.btAtualizar.Visible = False
        CadLinha.txtCadLinha.Text = ""

        CadLinha.txtCadLinha.Focus()

        CadLinha.ShowDialog()
    End Sub

    ''' <summary>
    ''' The order matters here: the settings give CódigoDaEmpresa, CarregarEmpresas sets
    ''' TipoBcoDados, AbreBancoDados builds ConnectionString, and only then can CarregaGrid query.
    ''' </summary>
    Private Sub Linha_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        CarregaGrid()

    End Sub
    ''' <summary>
    ''' Tries the configured company first; if it is missing, it falls back to company 1 and ends
    ''' the application if that is missing too. TipoBcoDados changes only for SQL or POSTGRESQL, so
    ''' any other value keeps whatever it held before.
    ''' </summary>
    Private Sub CarregarEmpresas()

        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                ' CódigoDaEmpresa has not yet been set to 1 here, so the message shows the code
                ' that was originally requested.
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            CódigoDaEmpresa = 1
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
    ''' For SQL it builds a SQLOLEDB string, test-opens it, ends the application on failure and
    ''' returns without using Empresa. Any other type, including POSTGRESQL, reloads the company by
    ''' Empresa and builds a Jet string from the BancoDeDados file path.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()

            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try

            ' The open only checks the credentials; later handlers build their own connections
            ' from ConnectionString.
            Conexao.Close()
            Exit Sub
        End If
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

        If EMpresas Is Nothing Then
            MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        BancoDeDados = EMpresas.BancoDeDados
        VerificarNomeDoBancoDados()

        ' PastaSistema followed by NomeDoBancoDados rebuilds the full BancoDeDados path.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"

        Conexao = New OleDbConnection(ConnectionString)

        ' A missing database file ends the application.
        If Not System.IO.File.Exists(BancoDeDados) Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If


    End Sub
    ''' <summary>
    ''' Splits BancoDeDados at its last backslash. For "C:\Dados\loja.mdb" (17 characters) the loop
    ''' collects characters 17 down to 10, stops at i = 9, and gives NomeDoBancoDados "loja.mdb" and
    ''' PastaSistema "C:\Dados\". With no backslash, i ends at 0, so PastaSistema is empty and the
    ''' name is the whole path.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        For i = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, i, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
            End If
        Next


        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub


#Region " Controle de Impressão "

    ''' <summary>
    ''' Runs once per print job, before the first page, including the job started from the preview.
    ''' Both readers stay open across pages, and paginaAtual restarts at 1 for each job.
    ''' </summary>
    Private Sub Begin_Print(sender As Object, e As PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Linha"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()

        MyDR = cmd.ExecuteReader

        ' The company name comes from a separate database, reached through
        ' ConnectionStringEmpresa.
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        Mysql2 = "select Empresa from Empresa where código = ? "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        cmd2.Parameters.Add(New OleDbParameter("Empresa", Trim(CodEmpresa)))
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader


        RelatorioTitulo = "Lista de Linhas"


        paginaAtual = 1
    End Sub

    Private Sub pdRelatorios_PrintPage(sender As Object, e As PrintPageEventArgs)

        Dim lines As Single = 0
        Dim pos As Single = 0
        Dim count As Integer = 0
        Dim headerEspecial As Integer

        Dim leftMargin As Single = e.MarginBounds.Left
        ' With the default one-inch margins, Top is 100, so rows start at 200, just below the
        ' header rule drawn at 190.
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom


        Dim linePen As New Pen(Color.Black, 1)
        Dim headerFont As New Font("Arial", 9, System.Drawing.FontStyle.Bold)
        Dim headerEmpresa As New Font("Arial", 15, System.Drawing.FontStyle.Bold)
        Dim headerRelatorio As New Font("Arial", 12, System.Drawing.FontStyle.Bold)
        Dim footerFont As New Font("Arial", 8)
        Dim bodyFont As New Font("Arial", 9)
        count = 0
        headerEspecial = 0

        e.Graphics.DrawString(RelatorioTitulo, headerRelatorio, Brushes.Black, leftMargin + 250, 120, New StringFormat)
        e.Graphics.DrawLine(linePen, leftMargin, 60, rightMargin, 60)
        e.Graphics.DrawLine(linePen, leftMargin, 160, rightMargin, 160)
        ' MyDR2 yields a row only on the first page; on later pages Read returns False and
        ' EmpresaRPT keeps the first page's value, so the name repeats.
        If MyDR2.Read Then
            If IsDBNull(MyDR2("Empresa")) = True Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If

        e.Graphics.DrawString(EmpresaRPT, headerEmpresa, Brushes.Blue, leftMargin + 0, 80, New StringFormat)
        e.Graphics.DrawString("Código", headerFont, Brushes.Black, leftMargin + 120, 170, New StringFormat)
        e.Graphics.DrawString("Descrição", headerFont, Brushes.Black, leftMargin + 170, 170, New StringFormat)
        e.Graphics.DrawLine(linePen, leftMargin, 190, rightMargin, 190)
        ' Page capacity in rows, minus 9 kept for the header area. For example, a margin height of
        ' 900 and a font height of 15 give 60 - 9 = 51 rows.
        lines = CInt(e.MarginBounds.Height / bodyFont.GetHeight(e.Graphics) - 9)

        ' Because AndAlso checks count first, Read is not called on a full page, so no row is
        ' consumed without being printed.
        While count < lines AndAlso MyDR.Read

            pos = topMargin + (count * bodyFont.GetHeight(e.Graphics))
            e.Graphics.DrawString(MyDR("Linha_Codigo").ToString.ToString, bodyFont, Brushes.Black, leftMargin + 120, pos, New StringFormat)
            e.Graphics.DrawString(MyDR("Linha_Descricao"), bodyFont, Brushes.Black, leftMargin + 170, pos, New StringFormat)

            count += 1
        End While

        e.Graphics.DrawLine(linePen, leftMargin, bottomMargin, rightMargin, bottomMargin)
        e.Graphics.DrawString(Date.Now.ToString, footerFont, Brushes.Black, leftMargin, bottomMargin, New StringFormat)
        ' A full page ends with count = lines, and this addition pushes count above lines so that
        ' another page is requested.
        count += 1


        e.Graphics.DrawString("Página : " & paginaAtual, footerFont, Brushes.Black, rightMargin - 50, bottomMargin, New StringFormat)
        paginaAtual += 1
        ' If we have more lines ready, print another page. 
        If count > lines Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' Pens and fonts are created on each page, so they are disposed on each page.
        linePen.Dispose()
        headerFont.Dispose()
        headerEmpresa.Dispose()
        headerRelatorio.Dispose()
        footerFont.Dispose()
        bodyFont.Dispose()

    End Sub


    ''' <summary>
    ''' MyDR was opened without CloseConnection, so each connection must be closed on its own after
    ''' its reader.
    ''' </summary>
    Private Sub End_Print(sender As Object, byvale As PrintEventArgs)

        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub

    ''' <summary>
    ''' Cancelling the printer choice stops here, before any handler is attached or any reader is
    ''' opened.
    ''' </summary>
    Private Sub btImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btImprimir.Click

        PrintDocument = New PrintDocument
        PrintDialog.Document = PrintDocument
        If PrintDialog.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        Dim pd As PrintDocument = PrintDocument
        ' The handlers go on a new PrintDocument on each click, so they never pile up on one
        ' document.
        AddHandler pd.PrintPage, AddressOf pdRelatorios_PrintPage
        AddHandler pd.BeginPrint, AddressOf Begin_Print
        AddHandler pd.EndPrint, AddressOf End_Print
        Dim ppvw As PrintPreviewDialog = New PrintPreviewDialog()
        Try

            With ppvw
                .Document = pd
                .WindowState = FormWindowState.Maximized
                '  TENTA AJUSTAR AO ZOOM
                .PrintPreviewControl.Zoom = 1.0
                .Text = "Relação de Linhas"
                .ShowDialog()
            End With
        Catch ex As Exception
            ' Any failure while showing the preview is reported with its full exception text.
            MessageBox.Show(ex.ToString())
        End Try

    End Sub

#End Region

End Class
