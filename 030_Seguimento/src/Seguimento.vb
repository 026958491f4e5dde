' Lists segments from the Seguimento table in a grid and lets the user add, edit, delete and print
' them. On load, connection settings choose between a SQL Server OLE DB string and a Jet database
' whose path is looked up in empresa.mdb by company code. Either way the result lands in the
' shared ConnectionString, which every later query uses. Adding and editing hand off to the
' CadSeguimento dialog, and deletion is refused while any Clientes row still points at the
' segment. Printing keeps data readers open from BeginPrint through each PrintPage to EndPrint, so
' those handlers depend on running in that order.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Public Class Seguimento

    ''' <summary>
    ''' True while MyDR sits on a row that has been read but not yet drawn; Begin_Print primes it
    ''' and each page's loop advances it.
    ''' </summary>
    Private haMaisLinhas As Boolean

    ''' <summary>
    ''' Copies the selected row into CadSeguimento and shows it in update mode; the empty check
    ''' keeps CurrentRow from being read when the grid has no rows.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Seguimento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        CadSeguimento.btAtualizar.Visible = True
        CadSeguimento.btSalvar.Visible = False
        ' Cells(0) and Cells(1) are the Código and Descrição columns, in the order CarregaGrid's
        ' SELECT produces them.
        CadSeguimento.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadSeguimento.txtCadSeguimento.Text = DataGridView1.CurrentRow.Cells(1).Value
        CadSeguimento.txtCadSeguimento.Focus()
        ' Keeps the code and description as they were before editing in shared variables, so they
        ' survive while the dialog changes the text boxes.
        ComparaCodigo = "" : ComparaCodigo = Trim(CadSeguimento.txtCodigo.Text)
        ComparaSeguimentos = "" : ComparaSeguimentos = Trim(CadSeguimento.txtCadSeguimento.Text)
        CadSeguimento.ShowDialog()

    End Sub

    ''' <summary>
    ''' Shows CadSeguimento in insert mode with Salvar visible, Atualizar hidden and an empty
    ''' description.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        CadSeguimento.btSalvar.Visible = True
        CadSeguimento.btAtualizar.Visible = False
        CadSeguimento.txtCadSeguimento.Text = ""
        CadSeguimento.txtCadSeguimento.Focus()
        CadSeguimento.ShowDialog()
    End Sub
    ''' <summary>
    ''' Registry settings read by GetSetting default to an empty string, so a missing company code
    ''' still reaches defineConnectionString.
    ''' </summary>
    Private Sub Seguimento_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsurio", "")
        defineConnectionString()
        ' An empty ConnectionString means neither the SQL settings nor the company lookup produced
        ' one, so the grid is left unloaded.
        If ConnectionString <> "" Then CarregaGrid()

    End Sub
    ''' <summary>
    ''' Reads server, database, credentials and type values through Fu_le_Meuini, then builds a SQL
    ''' Server string or defers to AbreBancoDados.
    ''' </summary>
    Public Sub defineConnectionString()
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        ' A blank server clears the type, forcing the Jet path even if the settings name SQL.
        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If

        ' Only the first three characters are compared, so any type value beginning with SQL
        ' selects the SQLOLEDB provider.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" & UsuarioSql & ";Password=" & senhaSQL & ";Initial Catalog=" & NomeDoBanco & ";Data Source=" & Servidor
        Else
            AbreBancoDados(CodEmpresa)
        End If
    End Sub
    ''' <summary>
    ''' Splits BancoDeDados into folder and file name by scanning backwards to the last backslash.
    ''' For "C:\Dados\loja.mdb" the name builds up as "loja.mdb", the loop stops at position 9, and
    ''' PastaSistema becomes "C:\Dados\". With no backslash, Passo ends at 0, so the folder is empty
    ''' and the name is the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        Dim Passo As Integer
        NomeDoBancoDados = "" : PastaSistema = ""
        For Passo = BancoDeDados.Length To 1 Step -1
            If Mid$(BancoDeDados, Passo, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid$(BancoDeDados, Passo, 1) & NomeDoBancoDados
            End If
        Next Passo
        PastaSistema = Mid(BancoDeDados, 1, Passo)
    End Sub
    ''' <summary>
    ''' Looks up the company row by code in empresa.mdb beside the application and builds a Jet
    ''' connection string to the database file it names.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        Dim ConexaoEmpresa As OleDbConnection
        Dim ConectorEmpresa As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
        ConexaoEmpresa = New OleDbConnection(ConectorEmpresa)
        MySql = " select * from empresa where código=?"
        cmd = New OleDbCommand(MySql, ConexaoEmpresa)
        cmd.Parameters.Add(New OleDbParameter("código", Empresa))
        ' Cleared before the lookup so that any failure leaves it empty and Seguimento_Load skips
        ' loading the grid.
        ConnectionString = ""
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader; the Finally block also
            ' closes it if the reader was never created.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CodEmpresa = MyDR.Item("Código")
                BancoDeDados = MyDR.Item("BancoDeDados")
                VerificarNomeDoBancoDados()
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
        ' Runs whether or not the lookup succeeded; Dir returns an empty string when no file
        ' matches the stored path.
        If Dir(BancoDeDados) = "" Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não encontrado, Verificar Endereço na Tabela Empresas.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the dataset from Seguimento and restyles the grid; Fill opens and closes the
    ''' connection itself, so none is held open afterwards.
    ''' </summary>
    Public Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        ' The aliases become the grid headers, and the column order is what the edit and delete
        ' handlers rely on through Cells(0) and Cells(1).
        MySql = " select Seg_Codigo as Código, Seg_Descrição as Descrição from Seguimento "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "Seguimento")
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = ds.Tables("Seguimento")
        DataGridView1.GridColor = System.Drawing.Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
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
    ''' Deletes the selected segment after confirmation, but only if no Clientes row references its
    ''' code.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Seguimento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        If MsgBox("Confirma Exclusão do Seguimento: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Garmevio") = MsgBoxResult.No Then
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        ' Any matching customer row is enough to block the delete; one Read decides it.
        MySql = "select * from Clientes where Seguimento=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.Add(New OleDbParameter("Seguimento", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read Then
            ' Closing the reader also closes Conexao because of CloseConnection.
            MyDR.Close()
            MsgBox("Este Seguimento Possui Dados Cadastrados em Clientes, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()
        ' The delete uses a new connection, separate from the one used by the customer
        ' reader.
        Conexao = New OleDbConnection(ConnectionString)
        Dim SqlExclusao As String = "Delete from Seguimento where Seg_Codigo = ?"
        Dim dbcmd As New OleDbCommand(SqlExclusao, Conexao)
        dbcmd.CommandType = CommandType.Text
        Try
            dbcmd.Parameters.Add(New OleDbParameter("Seguimento", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
            Conexao.Open()
            dbcmd.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Seguimento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            dbcmd.Dispose()
            Conexao.Dispose()
        End Try
        ' Reloads the grid even when the delete failed, so the view always reflects the table.
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' End terminates the whole application, not just this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub
    ''' <summary>
    ''' The preview dialog drives the PrintDocument, which raises BeginPrint, the PrintPage calls
    ''' and EndPrint for each rendering, including a print started from the preview.
    ''' </summary>
    Private Sub btImrimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImrimir.Click
        PrintDocument = New System.Drawing.Printing.PrintDocument
        PrintDialog.Document = PrintDocument
        If PrintDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim objPrint As System.Drawing.Printing.PrintDocument = PrintDocument
            AddHandler objPrint.PrintPage, New PrintPageEventHandler(AddressOf pdRelatorios_PrintPage)
            AddHandler objPrint.BeginPrint, New PrintEventHandler(AddressOf Begin_Print)
            AddHandler objPrint.EndPrint, New PrintEventHandler(AddressOf End_Print)
            Dim objPreview As New System.Windows.Forms.PrintPreviewDialog()
            Try
                objPreview.Document = objPrint
                objPreview.WindowState = FormWindowState.Maximized
                With objPreview
                    .PrintPreviewControl.Zoom = 1
                    .Text = "Relação de Seguimentos"
                    .ShowDialog()
                End With
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens two readers that stay open until End_Print: the segment rows, and the company name
    ''' from ConnectionStringEmpresa. The first segment Read here tells the first page whether there
    ''' is anything to draw.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from Seguimento"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader
        haMaisLinhas = MyDR.Read()
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        Mysql2 = "select Empresa from Empresa where código = ? "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        cmd2.Parameters.Add(New OleDbParameter("código", Trim(CodEmpresa)))
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader
        RelatorioTitulo = "Lista de Seguimentos"
        ' Page numbering restarts at 1 for every rendering, including a print made from the
        ' preview.
        paginaAtual = 1
    End Sub
    ''' <summary>
    ''' Draws the header, then as many segment rows as fit, continuing from where MyDR was left by
    ''' the previous page.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim marginLeft As Single = e.MarginBounds.Left
        ' Rows start 100 units below the top margin, leaving room for the title and column
        ' headers.
        Dim marginTop As Single = e.MarginBounds.Top + 100
        Dim marginRight As Single = e.MarginBounds.Right
        Dim marginBottom As Single = e.MarginBounds.Bottom
        Dim pn As New Pen(Color.Black, 1.0F)
        Dim fontCabec As New Font("Arial", 9, FontStyle.Bold)
        Dim fontTitulo As New Font("Arial", 15, FontStyle.Bold)
        Dim fontRodape As New Font("Arial", 12, FontStyle.Bold)
        Dim fontRodapeDataEHora As New Font("Arial", 8)
        Dim fontItens As New Font("Arial", 9)
        count = 0
        e.Graphics.DrawString(RelatorioTitulo, fontRodape, Brushes.Black, marginLeft + 250, 120, New StringFormat)
        'Desenha Cabeçalho
        e.Graphics.DrawLine(pn, marginLeft, 60, marginRight, 60)
        e.Graphics.DrawLine(pn, marginLeft, 160, marginRight, 160)
        ' Only the first page finds a company row; on later pages Read returns False and
        ' EmpresaRPT keeps its earlier value.
        If MyDR2.Read Then
            If IsDBNull(MyDR2.Item("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2.Item("Empresa")
            End If
        End If
        e.Graphics.DrawString(EmpresaRPT, fontTitulo, Brushes.Blue, marginLeft, 80, New StringFormat)
        e.Graphics.DrawString("Código", fontCabec, Brushes.Black, marginLeft + 245, 170, New StringFormat)
        e.Graphics.DrawString("Descrição", fontCabec, Brushes.Black, marginLeft + 340, 170, New StringFormat)
        e.Graphics.DrawLine(pn, marginLeft, 190, marginRight, 190)
        ' calula quantidade de linhas a serem impressas por página
        linesPerPage = CInt(e.MarginBounds.Height / fontItens.GetHeight(e.Graphics) - 9)
        ' The reader opened in Begin_Print stays open across pages, so each page resumes at the
        ' next segment row rather than starting over.
        While count < linesPerPage AndAlso haMaisLinhas
            ' Row height comes from the item font, for example 15 units per line; with a 900-unit
            ' margin area, the row limit above is 900 / 15 - 9 = 51.
            yPos = marginTop + (count * fontItens.GetHeight(e.Graphics))
            e.Graphics.DrawString(MyDR.Item("Seg_Codigo").ToString, fontItens, Brushes.Black, marginLeft + 250, yPos, New StringFormat)
            e.Graphics.DrawString(MyDR.Item("Seg_Descrição").ToString, fontItens, Brushes.Black, marginLeft + 340, yPos, New StringFormat)
            count += 1
            haMaisLinhas = MyDR.Read()
        End While
        'Desenhar Rodapé
        e.Graphics.DrawLine(pn, marginLeft, marginBottom, marginRight, marginBottom)
        e.Graphics.DrawString(DateTime.Now.ToString(), fontRodapeDataEHora, Brushes.Black, marginLeft, marginBottom, New StringFormat)
        count = count + CInt(fontItens.GetHeight(e.Graphics))
        count = count + 1
        e.Graphics.DrawString("Página : " & paginaAtual, fontRodapeDataEHora, Brushes.Black, marginRight - 50, marginBottom, New StringFormat)
        paginaAtual += 1
        ' Because the loop has already read one row ahead, True here means a row is waiting for
        ' the next page.
        If haMaisLinhas Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        pn.Dispose()
        fontCabec.Dispose()
        fontTitulo.Dispose()
        fontRodape.Dispose()
        fontRodapeDataEHora.Dispose()
        fontItens.Dispose()
    End Sub
    ''' <summary>
    ''' Closes both readers and both connections opened in Begin_Print once the print job ends.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub
End Class
