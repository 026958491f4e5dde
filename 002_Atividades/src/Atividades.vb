' Lists the records of the "atividade" table (code and description) in a grid and lets the user
' add, edit, delete and print them. Add and edit both open the modal CadAtividade dialog, showing
' only its save or its update button. Deletion is refused while any Fornecedores row points at the
' activity. On load, the form picks either a SQL Server connection built from INI settings or a
' Jet database path looked up in empresa.mdb. All of this goes through shared variables such as
' Conexao, cmd, MyDR and ConnectionString. Printing relies on the order BeginPrint, then PrintPage
' repeatedly, then EndPrint, because the readers opened first are consumed page by page and closed
' last.
Imports System.Data.OleDb

Public Class Atividades
    Private Sub btSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub

    ''' <summary>
    ''' Builds a new DataSet on every call, so a reload after a delete replaces the rows instead of
    ''' appending to them. Fill opens and closes the connection by itself, which is why Conexao is
    ''' never opened here. The column widths and alignments come after DataSource is set because the
    ''' grid only creates its two columns (Código, Descrição) when it binds.
    ''' </summary>
    Public Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = " select Código, Atividade as Descrição from atividade "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "Atividades")
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        DataGridView1.DataSource = ds.Tables("Atividades")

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

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' Showing btSalvar and hiding btAtualizar puts the shared dialog in insert mode, and the
        ' description box is cleared so no text is left over from an earlier edit.
        CadAtividade.btSalvar.Visible = True
        CadAtividade.btAtualizar.Visible = False
        CadAtividade.txtCadAtividade.Text = ""
        CadAtividade.txtCadAtividade.Focus()
        CadAtividade.ShowDialog()
    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        ' CurrentRow is read just below, so an empty grid has to be rejected first.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Atividade.", MsgBoxStyle.Information, "Garmevio")
            Return
        End If
        CadAtividade.btAtualizar.Visible = True
        CadAtividade.btSalvar.Visible = False

        CadAtividade.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadAtividade.txtCadAtividade.Text = DataGridView1.CurrentRow.Cells(1).Value
        CadAtividade.txtCadAtividade.Focus()
        ' Keeps the trimmed description as it was loaded in a shared variable, set before the
        ' modal dialog opens.
        ComparaAtividade = ""
        ComparaAtividade = Trim(CadAtividade.txtCadAtividade.Text)
        CadAtividade.ShowDialog()
    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Atividade.", MsgBoxStyle.Information, "Garmevio")
            Return
        Else
            ' Answering No leaves before any database access.
            If MsgBox("Confirma Exclusão da Atividade: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = vbNo Then
                Return
            End If
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' The "?" marker is positional in OleDb, so the one parameter added below fills it
        ' whatever name it is given.
        MySql = "select * from Fornecedores where forn_ramo=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("forn_ramo", Trim(DataGridView1.CurrentRow.Cells(0).Value))
        cmd.Connection.Open()
        ' CloseConnection makes MyDR.Close also close Conexao, so no explicit close is needed on
        ' this path.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' Read returns True as soon as one referencing supplier exists, which is enough to block
        ' the delete.
        Dim ExisteFornecedor As Boolean = MyDR.Read
        MyDR.Close()
        If ExisteFornecedor = True Then
            MsgBox("Esta Atividade Possui Dados Cadastrados em Fornecedores, Não Pode Ser Excluído.", MsgBoxStyle.Information, "Garmevio")
        Else
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            ' The code from the grid's first column is concatenated straight into the DELETE text.
            Dim strSql As String = "Delete from atividade where Código =" & Trim(DataGridView1.CurrentRow.Cells(0).Value) & ""
            Dim myCommand As New OleDb.OleDbCommand(strSql, Conexao)
            myCommand.CommandType = CommandType.Text
            Try
                myCommand.Parameters.Add(New OleDbParameter("atividade", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
                Conexao.Open()
                myCommand.ExecuteNonQuery()
                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Catch ex As Exception
                MsgBox("Erro ao Excluir Registro da Tabela Atividade: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Runs whether or not ExecuteNonQuery failed, so the connection and command are
                ' always released.
                Conexao.Close()
                myCommand.Dispose()
                Conexao.Dispose()
            End Try
            ' Runs after both success and failure, so the grid always reflects what is now in the
            ' table.
            CarregaGrid()
        End If
    End Sub

    Private Sub Atividades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' GetSetting returns "" when a key is missing, so missing entries do not raise. The
            ' Catch ends the application if reading the settings fails.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", 16)
            End
        End Try
        Call defineConnectionString()
        ' ConnectionString stays empty when AbreBancoDados finds no company, and in that case the
        ' grid is never loaded.
        If ConnectionString <> "" Then CarregaGrid()
    End Sub

    Sub defineConnectionString()
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))

        ' An empty server forces TipoBcoDados to "", so the Jet branch below is taken even if the
        ' INI asks for SQL.
        If Trim(Servidor) = "" Then TipoBcoDados = ""

        ' Only the first three characters are compared, so for example "SQLSERVER" also selects
        ' the SQLOLEDB provider.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ConnectionString = "Provider=SQLOLEDB.1;" _
                             & "Persist Security Info=False;" _
                             & "User ID=" & UsuarioSql & ";" _
                             & "Password=" & senhaSQL & ";" _
                             & "Initial Catalog=" & NomeDoBanco & ";" _
                             & "Data Source=" & Servidor
        Else
            AbreBancoDados(CodEmpresa)
        End If
    End Sub

    ''' <summary>
    ''' Splits BancoDeDados at its last backslash by walking backwards. For "C:\Dados\loja.mdb" it
    ''' collects "loja.mdb" and stops at I = 9, giving PastaSistema "C:\Dados\" with the backslash
    ''' kept. With no backslash the loop ends at I = 0, so PastaSistema is "" and the name is the
    ''' whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim I As Integer
        For I = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, I, 1) <> "\" Then
                NomeDoBancoDados = Mid(BancoDeDados, I, 1) & NomeDoBancoDados
            Else
                Exit For
            End If
        Next
        PastaSistema = Mid(BancoDeDados, 1, I)
    End Sub

    Sub AbreBancoDados(ByVal Empresa As String)
        Dim strProv As String
        Dim cn As OleDb.OleDbConnection
        ' The company table always lives in empresa.mdb in the application folder, regardless of
        ' which company database is opened afterwards.
        strProv = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\empresa.mdb;User Id=admin;Password=;"
        ' Cleared first so that a failed lookup leaves it empty, and Atividades_Load then skips
        ' CarregaGrid.
        ConnectionString = ""
        cn = New OleDb.OleDbConnection(strProv)
        ' The lookup uses CódigoDaEmpresa read from the registry, and the argument passed in is
        ' not used.
        MySql = " select * from empresa where código=" & CódigoDaEmpresa
        cmd = New OleDbCommand(MySql, cn)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                CodEmpresa = MyDR("Código")
                BancoDeDados = MyDR("BancoDeDados")
                Call VerificarNomeDoBancoDados()
                ' PastaSistema plus NomeDoBancoDados rebuilds the full path read from the company
                ' row.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Checked because the reader's CloseConnection may already have closed cn, or Open may
            ' have failed.
            If cn.State = ConnectionState.Open Then
                cn.Close()
            End If
        End Try
        ' Checked only for a company that was read; this only warns, ConnectionString keeps whatever was set above.
        If ConnectionString <> "" AndAlso Dir(BancoDeDados, vbNormal) = "" Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não encontrado, Verificar Endereço na Tabela Empresas.", MsgBoxStyle.Critical, "Garmevio")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImrimir.Click

        ' A new PrintDocument on each click means the handlers added below attach only once per
        ' document and do not pile up across clicks.
        PrintDocument = New Printing.PrintDocument
        PrintDialog.Document = PrintDocument

        If PrintDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            Return
        End If

        Dim pdm As Printing.PrintDocument = PrintDocument
        AddHandler pdm.PrintPage, AddressOf Me.pdRelatorios_PrintPage
        AddHandler pdm.BeginPrint, AddressOf Begin_Print
        AddHandler pdm.EndPrint, AddressOf End_Print

        Dim ppv As New PrintPreviewDialog
        Try
            With ppv
                .Document = pdm                   ' Atribui Ao Objeto o Documento do Objeto PrintDocument
                .WindowState = FormWindowState.Maximized
                ' A zoom of 1 shows the page at 100%. The preview itself runs the BeginPrint,
                ' PrintPage and EndPrint handlers to render the pages.
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de Atividades"                ' Título Da Janela De Impressão
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Both readers are opened here and stay open across pages, because PrintPage pulls rows from
    ''' them and End_Print closes them.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New OleDbConnection(ConnectionString)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        MySql = "select * from Atividade "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()
        MySql2 = "select Empresa from Empresa where código = " & Trim(CodEmpresa) & " "
        cmd2 = New OleDbCommand(MySql2, ConexaoEmpresa)
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader
        RelatorioTitulo = "Lista de Atividades"
        ' Resetting the counter makes every print or preview run start numbering at page 1.
        paginaAtual = 1
    End Sub

    ''' <summary>
    ''' Header lines and texts use fixed Y positions (60 to 190), while rows start 100 units below
    ''' the top margin. Each call prints as many rows as fit and leaves the reader positioned at the
    ''' next unread row.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim LinesPerPage As Single = 0
        Dim YPos As Single = 0
        Dim count As Integer = 0
        Dim CIMargem As Single = e.MarginBounds.Left     'Margem Esquerda
        Dim BAMargem As Single = e.MarginBounds.Top + 100      '  Margem Superior +100 para o Titulo do Relatorio
        Dim CDMargem As Single = e.MarginBounds.Right    'Margem Direita
        Dim CareMargem As Single = e.MarginBounds.Bottom  'Margem Inferior 
        Dim myPen As Pen
        Dim FonteSistema As Font
        Dim FonteItem As Font
        Dim FonteTitulo As Font
        Dim FonteEmpresa As Font
        Dim FonteRodaPe As Font
        Dim J As Integer

        myPen = New Pen(Drawing.Color.Black, 1)                'Define Caneta
        FonteSistema = New Font("Arial", 9, FontStyle.Bold)
        FonteEmpresa = New Font("Arial", 15, FontStyle.Bold)
        FonteTitulo = New Font("Arial", 12, FontStyle.Bold)     'Define Fontes
        FonteRodaPe = New Font("Arial", 8)
        FonteItem = New Font("Arial", 9)
        count = 0
        J = 0
        e.Graphics.DrawString(RelatorioTitulo, FonteTitulo, System.Drawing.Brushes.Black, CIMargem + 250, 120, New StringFormat)
        e.Graphics.DrawLine(myPen, CIMargem, 60, CDMargem, 60)
        ' Subtítulo que aparece em todas as páginas do relatório ------------------------------------
        e.Graphics.DrawLine(myPen, CIMargem, 160, CDMargem, 160)
        ' Only the first page finds a company row. On later pages Read returns False, and
        ' EmpresaRPT keeps the value set on page one.
        If MyDR2.Read Then
            If IsDBNull(MyDR2("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If
        e.Graphics.DrawString(EmpresaRPT, FonteEmpresa, System.Drawing.Brushes.Blue, CIMargem + 0, 80, New StringFormat)
        e.Graphics.DrawString("Código", FonteSistema, System.Drawing.Brushes.Black, CIMargem + 245, 170, New StringFormat)
        e.Graphics.DrawString("Descrição", FonteSistema, System.Drawing.Brushes.Black, CIMargem + 340, 170, New StringFormat)
        e.Graphics.DrawLine(myPen, CIMargem, 190, CDMargem, 190)
        Dim myStringFormat As New StringFormat
        myStringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
        ' Usable height divided by the line height, minus 9 lines, rounded by CInt. For example, a
        ' height of 900 and a line height of 14.5 give 62.07 - 9, which rounds to 53 rows.
        LinesPerPage = CInt(e.MarginBounds.Height / FonteItem.GetHeight(e.Graphics) - 9)
        ' count is tested before Read, so when the page is full no row is read and lost; it is
        ' printed first on the next page.
        While count < LinesPerPage AndAlso MyDR.Read
            YPos = BAMargem + (count * FonteItem.GetHeight(e.Graphics))
            e.Graphics.DrawString(MyDR.Item("Código").ToString, FonteItem, System.Drawing.Brushes.Black, CIMargem + 245, YPos, New StringFormat)
            e.Graphics.DrawString(MyDR.Item("Atividade").ToString, FonteItem, System.Drawing.Brushes.Black, CIMargem + 340, YPos, New StringFormat)

            myStringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft
            count = count + 1
        End While
        e.Graphics.DrawLine(myPen, CIMargem, CareMargem, CDMargem, CareMargem)
        e.Graphics.DrawString(DateTime.Now.ToString(), FonteRodaPe, System.Drawing.Brushes.Black, CIMargem, CareMargem, New StringFormat)
        YPos = YPos + FonteItem.GetHeight(e.Graphics)             'Incrementa Y Apenas Uma Vez, 
        count = count + 1
        e.Graphics.DrawString("Página : " & paginaAtual, FonteRodaPe, System.Drawing.Brushes.Black, CDMargem - 50, CareMargem, New StringFormat)
        paginaAtual = paginaAtual + 1
        ' After the extra increment, a full page gives count = LinesPerPage + 1, for example 54 >
        ' 53, which requests another page. A page that ran out of rows, such as 20 rows giving 21,
        ' ends the job.
        If count > LinesPerPage Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        ' MyDR was opened without CloseConnection, so Conexao has to be closed explicitly along
        ' with the company reader and its connection.
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub
End Class
