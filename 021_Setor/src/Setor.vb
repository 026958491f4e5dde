' A Windows Forms screen lists sector rows from the Setor table in a grid and lets the user add,
' edit, delete and print them. On load it reads company settings with GetSetting, looks the
' company up through the BLL, builds the shared ConnectionString for either SQL Server over OLE DB
' or a Jet database file, and then fills the grid. Adding and editing are handed to the modal
' CadSetor form, while deleting first checks Produtos for rows that use the sector. Printing opens
' readers in Begin_Print, draws pages from them in pdRelatorios_PrintPage, carries one read-ahead
' row between pages in LinhaPendente, and closes the readers in End_Print. Shared variables such
' as Conexao, cmd, MyDR and MySql are overwritten by each method in turn.
Imports Setor.BLL
Imports Setor.Model
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.IO
Imports System.Data.SqlClient
Imports System.Drawing.Printing

Public Class Setor

    Private OEmpresas As New BLL.Empresa
    Private EMpresas As New Model.Empresa
    ''' <summary>
    ''' True when the previous page read one row past its last printed line; the next page draws
    ''' that row first instead of calling Read again.
    ''' </summary>
    Private LinhaPendente As Boolean

    ''' <summary>
    ''' End stops the whole application at once, not just this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub


    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        ' Without this guard CurrentRow would be Nothing on an empty grid, and the cell reads
        ' below would fail.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Setor.", vbInformation, "Garmevio")
            Exit Sub
        End If

        ' Cells(1) is the description shown to the user; Cells(0) is the sector code used as the
        ' key in both queries below.
        If MsgBox("Confirma Exclusão da Setor: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", vbQuestion + vbYesNo, "Garmevio") = vbNo Then Exit Sub
        Conexao = New OleDbConnection(ConnectionString)
        ' Any product whose Estoque_Setor matches the selected code blocks the delete; a single
        ' match is enough.
        MySql = "select * from Produtos where Estoque_Setor=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.Add(New OleDbParameter("Setor", Trim(DataGridView1.CurrentRow.Cells(0).Value)))

        cmd.Connection.Open()
        ' CloseConnection makes MyDR.Close also close this connection, so both exit paths below
        ' release it.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        If MyDR.Read() = True Then
            MyDR.Close()
            MsgBox("Esta Setor Possui Dados Cadastrados em Produtos, Não Pode Ser Excluído.", vbInformation, "Garmevio")
            Exit Sub
        End If
        MyDR.Close()
        ' The delete runs on its own new connection, apart from the one used by MyDR.
        Conexao = New OleDbConnection(ConnectionString)

        Dim SqlExclusao As String
        SqlExclusao = "Delete from Setor where Setor_Codigo =?"


        Dim cmdExcluir As New OleDbCommand(SqlExclusao, Conexao)
        cmdExcluir.CommandType = System.Data.CommandType.Text


        ' A failed delete is only reported; the grid is reloaded afterwards either way.
        Try
            cmdExcluir.Parameters.Add(New OleDbParameter("Setor", Trim(DataGridView1.CurrentRow.Cells(0).Value)))

            Conexao.Open()
            cmdExcluir.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", vbInformation, "Garmevio")
        Catch vErro As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Setor: " & vErro.Message.ToString, vbCritical, "Garmevio")
        Finally
            Conexao.Close()
            cmdExcluir.Dispose()
            Conexao.Dispose()
        End Try
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' DataAdapter.Fill opens and closes the connection on its own, so no Open call is needed here.
    ''' The column aliases become the grid headers, and the two selected columns are what Columns(0)
    ''' and Columns(1) refer to below.
    ''' </summary>
    Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Setor_Codigo as Código, Setor_Descricao as Descrição from Setor "

        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "Setor")

        ' The row template is set before DataSource is bound, so that the rows created by binding
        ' take this height.
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        DataGridView1.DataSource = ds.Tables("Setor")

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

        ' Widths and alignments are applied after binding, because the columns only exist once
        ' DataSource is set.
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
    ''' The current row is copied into CadSetor, which is switched to update mode. ComparaSetor
    ''' keeps the trimmed description as it was before the dialog opens.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela: Setor.", vbInformation, "Garmevio")
            Exit Sub
        End If

        CadSetor.btAtualizar.Visible = True
        CadSetor.btSalvar.Visible = False

        CadSetor.txtCodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadSetor.txtCadSetor.Text = DataGridView1.CurrentRow.Cells(1).Value
        CadSetor.txtCadSetor.Focus()
        ComparaSetor = ""
        ComparaSetor = Trim(CadSetor.txtCadSetor.Text)
        CadSetor.ShowDialog()
    End Sub

    ''' <summary>
    ''' Only the description box is cleared; txtCodigo keeps whatever text it already had.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        CadSetor.btSalvar.Visible = True
        CadSetor.btAtualizar.Visible = False
        CadSetor.txtCadSetor.Text = ""
        CadSetor.txtCadSetor.Focus()
        CadSetor.ShowDialog()
    End Sub

    ''' <summary>
    ''' The order matters: the settings give the company code, CarregarEmpresas sets TipoBcoDados,
    ''' AbreBancoDados builds ConnectionString, and CarregaGrid needs that string.
    ''' </summary>
    Private Sub Setor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", vbCritical)
            End
        End Try

        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)

        CarregaGrid()

    End Sub
    ''' <summary>
    ''' A missing company falls back to company 1, and CódigoDaEmpresa is rewritten to "1" so that
    ''' AbreBancoDados looks up the same record. If company 1 is also missing, the application ends.
    ''' </summary>
    Private Sub CarregarEmpresas()

        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", vbCritical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", vbCritical)
                End
            End If
            CódigoDaEmpresa = "1"
        End If
        CodEmpresa = EMpresas.Código

        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados; any other value leaves it unchanged.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Only TipoBcoDados = "SQL" takes the SQL Server path. Every other value, POSTGRESQL included,
    ''' builds a Jet connection from the company's BancoDeDados path.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password is passed through CripSenha before it is placed in the
                ' connection string.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                ' The connection is opened only as a test; any failure shows the error and ends
                ' the application, and success closes it again straight away.
                Conexao.Open()
            Catch exc As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()
        Else
            ' If the company is not found, the method exits without setting ConnectionString, so
            ' later queries use whatever value it already held.
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", vbCritical)
                Exit Sub
            End If
            BancoDeDados = EMpresas.BancoDeDados
            VerificarNomeDoBancoDados()

            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
             "Data Source=" & PastaSistema & NomeDoBancoDados & ";" & _
            "User Id=admin;" & _
            "Password=;"
            Conexao = New OleDbConnection(ConnectionString)

            ' The existence check uses the full BancoDeDados path, not the folder and name split
            ' out above.
            If Not File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", vbCritical)
                End
            End If

        End If
    End Sub

    ''' <summary>
    ''' The loop walks BancoDeDados from the right, collecting characters until it meets a
    ''' backslash. For "C:\Dados\base.mdb" it stops at position 9, giving NomeDoBancoDados
    ''' "base.mdb" and PastaSistema "C:\Dados\" with the trailing backslash. With no backslash,
    ''' Letra ends at 0, so the folder is "" and the whole string is the name; an empty path leaves
    ''' both empty.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim Letra As Integer
        For Letra = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, Letra, 1) = "\" Then
                Exit For
            Else
                NomeDoBancoDados = Mid(BancoDeDados, Letra, 1) + NomeDoBancoDados
            End If
        Next
        PastaSistema = Mid(BancoDeDados, 1, Letra)
    End Sub

    Private Sub btImrimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImrimir.Click

        ' A new PrintDocument on each click keeps handlers from earlier clicks from being added
        ' twice to the same document.
        PrintDocument = New System.Drawing.Printing.PrintDocument
        PrintDialog.Document = PrintDocument

        If PrintDialog.ShowDialog <> DialogResult.OK Then
            Exit Sub
        End If

        Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument
        AddHandler pd.PrintPage, AddressOf Me.pdRelatorios_PrintPage
        AddHandler pd.BeginPrint, AddressOf Me.Begin_Print
        AddHandler pd.EndPrint, AddressOf Me.End_Print

        Dim ppDialog As New System.Windows.Forms.PrintPreviewDialog

        Try
            With ppDialog
                .Document = pd
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de Setores"
                ' The preview raises BeginPrint, then PrintPage once per page, then EndPrint on
                ' the handlers attached above.
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Both readers stay open across all pages and are closed in End_Print. The second reader
    ''' fetches the company name from ConnectionStringEmpresa using CodEmpresa.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Setor "

        cmd = New OleDbCommand(MySql, Conexao)

        cmd.Connection.Open()

        MyDR = cmd.ExecuteReader

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        Mysql2 = "select Empresa from Empresa where código = ? "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        cmd2.Parameters.Add(New OleDbParameter("Codigo", Trim(CodEmpresa)))
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader

        RelatorioTitulo = "Lista de Setores"
        ' The page counter and the pending-row flag are reset, so each print run starts from page
        ' 1.
        paginaAtual = 1
        LinhaPendente = False

    End Sub

    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim yPos As Single = 0
        Dim Linha As Integer = 0
        Dim LeftMargin As Single = e.MarginBounds.Left
        Dim Linhastotais As Single = 0
        ' Data rows start 100 units below the top margin, under the header block. The header
        ' itself is drawn at fixed positions (60 to 190).
        Dim TopMargin As Single = e.MarginBounds.Top + 100
        Dim RightMargin As Single = e.MarginBounds.Right
        Dim BottomMargin As Single = e.MarginBounds.Bottom
        Dim ObjPen As Pen = New Pen(Color.Black, 1)
        Dim fonte8 As Font = New Font("Arial", 9, FontStyle.Bold)
        Dim fonteTitulo As Font = New Font("Arial", 15, FontStyle.Bold)
        Dim FonteNormal As Font = New Font("Arial", 12, FontStyle.Bold)
        Dim Fonte9 As Font = New Font("Arial", 8)
        Dim FonteNormal9 As Font = New Font("Arial", 9)

        Linha = 0
        Dim Coluna As Integer = 0
        e.Graphics.DrawString(RelatorioTitulo, FonteNormal, Brushes.Black, LeftMargin + 250, 115 + 5, New StringFormat())
        e.Graphics.DrawLine(ObjPen, LeftMargin, 60, RightMargin, 60) 'Linha
        e.Graphics.DrawLine(ObjPen, LeftMargin, 160, RightMargin, 160) 'Linha

        ' Only the first page gets a row from MyDR2; on later pages Read returns False and
        ' EmpresaRPT keeps the name read earlier.
        If MyDR2.Read() Then
            If IsDBNull(MyDR2("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End If

        e.Graphics.DrawString(EmpresaRPT, fonteTitulo, Brushes.Blue, LeftMargin, 80, New StringFormat())
        e.Graphics.DrawString("Código", fonte8, Brushes.Black, LeftMargin + 245, 160 + 10, New StringFormat())
        e.Graphics.DrawString("Descrição", fonte8, Brushes.Black, LeftMargin + 340, 160 + 10, New StringFormat())
        e.Graphics.DrawLine(ObjPen, LeftMargin, 160 + 30, RightMargin, 160 + 30) 'Linha

        ' Rows per page are the margin height divided by the line height, minus 9, rounded by
        ' CInt. For example, a height of 900 and a line height of 15 give 60 - 9 = 51 rows.
        Linhastotais = CInt(e.MarginBounds.Height / FonteNormal9.GetHeight(e.Graphics) - 9)
        ' Linha is tested before Read because AndAlso stops early; a row read ahead at the end of
        ' the previous page is drawn first and starts this page.
        While (Linha < Linhastotais) AndAlso (LinhaPendente OrElse MyDR.Read())
            LinhaPendente = False
            yPos = TopMargin + ((Linha) * FonteNormal9.GetHeight(e.Graphics))

            e.Graphics.DrawString(MyDR("Setor_Codigo").ToString(), FonteNormal9, Brushes.Black, LeftMargin + 250, yPos, New StringFormat())
            e.Graphics.DrawString(MyDR("Setor_Descricao").ToString(), FonteNormal9, Brushes.Black, LeftMargin + 340, yPos, New StringFormat())
            Linha = Linha + 1
        End While

        'LINHAS DE RODAPE
        e.Graphics.DrawLine(ObjPen, LeftMargin, BottomMargin, RightMargin, BottomMargin)
        e.Graphics.DrawString(Date.Now.ToString(), Fonte9, Brushes.Black, LeftMargin, BottomMargin, New StringFormat())

        e.Graphics.DrawString("Página : " & paginaAtual, Fonte9, Brushes.Black, RightMargin - 50, BottomMargin, New StringFormat())
        paginaAtual = paginaAtual + 1

        ' The read ahead decides HasMorePages. A row found here is not drawn on this page; it is
        ' kept for the next page through LinhaPendente.
        If MyDR.Read() Then
            LinhaPendente = True
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        ' Pens and fonts are created again on every page, so they are disposed at the end of each
        ' call.
        ObjPen.Dispose()
        fonte8.Dispose()
        fonteTitulo.Dispose()
        FonteNormal.Dispose()
        Fonte9.Dispose()
        FonteNormal9.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the Setor and company readers and their connections from Begin_Print.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        ' The readers are closed before their connections.
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()

    End Sub

End Class
