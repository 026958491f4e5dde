' Windows form for the [Tipo de Documento] table: it lists codes and descriptions in a grid, opens
' the shared CadastrodeDocumento dialog to add or edit a row, deletes the selected row and prints
' a paged report. On load it reads registry settings, resolves the company record, builds the
' shared ConnectionString and fills the grid, and that order matters because CarregaGrid and the
' delete use ConnectionString and TipoBcoDados set by the earlier steps. Printing spreads one data
' reader over three print events: Begin_Print opens it, pdRelatorios_PrintPage consumes rows page
' by page, and End_Print closes it.
Imports System.Data.OleDb
Imports System.IO

Partial Class Documento

    ''' <summary>
    ''' OEmpresas performs the company lookups; EMpresas holds the current company record, replaced
    ''' by CarregarEmpresas and again by the Jet branch of AbreBancoDados.
    ''' </summary>
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa


    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Close()

    End Sub

    ''' <summary>
    ''' Prepares the shared dialog for a new record: Save is shown, Update hidden, and the code
    ''' field is cleared and left editable. ShowDialog blocks until the dialog closes, and the grid
    ''' is not reloaded here.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        CadastrodeDocumento.btSalvar.Visible = True
        CadastrodeDocumento.btAtualizar.Visible = False
        CadastrodeDocumento.txtdescricao.Focus()
        CadastrodeDocumento.txtcodigo.Visible = True
        CadastrodeDocumento.Label2.Visible = True
        CadastrodeDocumento.txtdescricao.Text = ""
        CadastrodeDocumento.txtcodigo.Text = ""
        CadastrodeDocumento.txtcodigo.Enabled = True
        CadastrodeDocumento.ShowDialog()
    End Sub

    ''' <summary>
    ''' Edit mode copies the current row into the dialog. Cells 0 and 1 are Código and Descrição
    ''' because CarregaGrid selects the columns in that order. The code box is disabled so the key
    ''' cannot change during an update.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Tipo de Documento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        CadastrodeDocumento.btAtualizar.Visible = True
        CadastrodeDocumento.btSalvar.Visible = False
        CadastrodeDocumento.txtcodigo.Text = DataGridView1.CurrentRow.Cells.Item(0).Value
        CadastrodeDocumento.txtdescricao.Text = DataGridView1.CurrentRow.Cells.Item(1).Value
        CadastrodeDocumento.txtcodigo.Visible = True
        CadastrodeDocumento.txtcodigo.Enabled = False
        CadastrodeDocumento.Label2.Visible = True

        CadastrodeDocumento.txtdescricao.Focus()
        CadastrodeDocumento.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deletes the selected row after a Yes/No confirmation that shows its description. An empty
    ''' grid is rejected first, because CurrentRow would have no row to read.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        Dim TextoSQL As String
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao existe dados cadastrados na tabela tipo de documento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        If MsgBox("Confirma exclusão do tipo de documento: " & DataGridView1.CurrentRow.Cells.Item(1).Value & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Garmevio") = MsgBoxResult.No Then
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        ' The "Delete *" form is Jet syntax that SQL Server does not accept, so the statement text
        ' depends on the database type chosen in CarregarEmpresas.
        If TipoBcoDados = "SQL" Then
            TextoSQL = "Delete from [Tipo de Documento] where Código = ?"
        Else
            TextoSQL = "Delete * from [Tipo de Documento] where Código = ?"
        End If
        Dim cmd As New OleDbCommand(TextoSQL, Conexao)
        cmd.CommandType = CommandType.Text
        ' OLE DB parameters bind by position to the "?" placeholder, so the parameter name is not
        ' matched against anything.
        cmd.Parameters.Add(New OleDbParameter("[Tipo de Documento]", DataGridView1.CurrentRow.Cells.Item(0).Value))
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            MsgBox("Registro excluido com sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao excluir registro da tabela Tipo de documento: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            Conexao.Dispose()
        End Try
        ' The grid is reloaded whether the delete succeeded or failed.
        CarregaGrid()


    End Sub

    Private RelatorioTitulo As String

    ''' <summary>
    ''' PrintDocument1 only feeds the printer dialog. Its chosen settings are copied to a new
    ''' document, and the preview dialog renders that document. Because a fresh document is built on
    ''' each click, the handlers are never attached twice to the same object.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        PrintDocument1 = New System.Drawing.Printing.PrintDocument
        PrintDialog1.Document = PrintDocument1

        If PrintDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If

        Dim pdRelatorios As System.Drawing.Printing.PrintDocument = New System.Drawing.Printing.PrintDocument
        pdRelatorios.PrinterSettings = PrintDialog1.PrinterSettings
        AddHandler pdRelatorios.PrintPage, AddressOf Me.pdRelatorios_PrintPage
        AddHandler pdRelatorios.BeginPrint, AddressOf Me.Begin_Print
        AddHandler pdRelatorios.EndPrint, AddressOf Me.End_Print

        Dim PrintPreviewDialog1 As PrintPreviewDialog = New PrintPreviewDialog
        Try
            With PrintPreviewDialog1
                .Document = pdRelatorios
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1.0
                .Text = "Tipo de Documento"
                .ShowDialog()
            End With
        Catch exp As Exception
            MessageBox.Show(exp.ToString())
        End Try
    End Sub

    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        ' Cria e abre conexão com a base de dados
        Conexao = New OleDbConnection(ConnectionString)
        ' Executa a consulta SQL
        MySql = "select * from [Tipo de Documento] "
        ' cmd and MyDR are shared fields, so the reader stays open across every PrintPage call
        ' until End_Print closes it.
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        ' Retorna um DataReader
        MyDR = cmd.ExecuteReader
        ' Titulo apresentado no Relatório
        RelatorioTitulo = "Lista de Tipo de Documento"
        ' Resetting the page counter here matters because each render of the document, such as the
        ' preview and then printing from the preview, starts again with BeginPrint.
        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Page number shown in the footer. It is advanced once per printed page and reset by
    ''' Begin_Print.
    ''' </summary>
    Dim paginaAtual As Int32 = 1
    Dim LinhasPorPagina As Integer
    Dim LinhaAtual As Integer
    Dim PosicaoDaLinha As Int32
    Dim CódigoEmpresa As String
    Dim NomeEmpresa As String


    Dim fonteTitulo As Font
    Dim fonteRodape As Font
    Dim fonteNormal As Font
    Dim margemEsq As Single
    Dim margemSup As Single
    Dim margemDir As Single
    Dim margemInf As Single

    ''' <summary>
    ''' Draws one page. The header is placed at fixed vertical positions (60, 80, 120, 160, 170,
    ''' 190) in page units, and data rows start 100 units below the top margin. Fonts and the pen
    ''' are created per page and disposed at the end.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim linhasDaPagina As Single = 0
        Dim yPos As Single = 0
        Dim conTotalDeLinhas As Integer = 0
        ' margem esquerda do papel
        Dim leftMargin As Single = e.MarginBounds.Left
        ' margem topo do papel
        Dim topMargin As Single = e.MarginBounds.Top + 100

        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom

        Dim pn As New Pen(Color.Black, 1)
        Dim Fontkey As New Font("Arial", 9, FontStyle.Bold)
        Dim FontCod As New Font("Arial", 15, FontStyle.Bold)
        Dim FontTitle As New Font("Arial", 12, FontStyle.Bold)
        Dim FontSmall As New Font("Arial", 8)
        Dim FontNormal As New Font("Arial", 9)

        Dim rodape As String
        Dim indentaTexto As Boolean

        conTotalDeLinhas = 0
        Dim linhaCorrente As Int32 = 0

        ' Titulo do Relatório
        e.Graphics.DrawString(RelatorioTitulo, FontTitle, Brushes.Black, leftMargin + 250, 120, New StringFormat)

        ' Desenho da caixa de cabeçalho
        e.Graphics.DrawLine(pn, leftMargin, 60, rightMargin, 60)
        e.Graphics.DrawLine(pn, leftMargin, 160, rightMargin, 160)

        ' NomeEmpresa comes from the company record loaded in CarregarEmpresas.
        e.Graphics.DrawString(NomeEmpresa, FontCod, Brushes.Blue, leftMargin + 0, 80, New StringFormat)

        e.Graphics.DrawString("Código", Fontkey, Brushes.Black, leftMargin + 100, 170, New StringFormat)
        e.Graphics.DrawString("Descrição", Fontkey, Brushes.Black, leftMargin + 300, 170, New StringFormat)

        e.Graphics.DrawLine(pn, leftMargin, 190, rightMargin, 190)

        ' Calcula o total de linhas que serão impressas
        linhasDaPagina = CInt(e.MarginBounds.Height / FontNormal.GetHeight(e.Graphics) - 9)

        ' Imprime as linhas
        While conTotalDeLinhas < linhasDaPagina AndAlso MyDR.Read
            codigo = MyDR("Código")
            descrição = MyDR("Descrição")
            ' Each row's y position is the top margin plus its index times the font height, so
            ' rows on each page restart at the same place.
            yPos = topMargin + (conTotalDeLinhas * FontNormal.GetHeight(e.Graphics))

            e.Graphics.DrawString(codigo.ToString, FontNormal, Brushes.Black, leftMargin + 100, yPos, New StringFormat)
            e.Graphics.DrawString(descrição.ToString, FontNormal, Brushes.Black, leftMargin + 300, yPos, New StringFormat)
            conTotalDeLinhas = conTotalDeLinhas + 1
        End While

        ' Desenho da caixa do Rodapé
        e.Graphics.DrawLine(pn, leftMargin, bottomMargin, rightMargin, bottomMargin)

        ' The print time and page number sit on the footer line, at the bottom margin.
        e.Graphics.DrawString(DateTime.Now.ToString, FontSmall, Brushes.Black, leftMargin, bottomMargin, New StringFormat)

        ' Avalia se existem mais páginas
        conTotalDeLinhas = (conTotalDeLinhas + 1)

        e.Graphics.DrawString("Página : " & paginaAtual, FontSmall, Brushes.Black, rightMargin - 50, bottomMargin, New StringFormat)
        paginaAtual += 1

        If conTotalDeLinhas > linhasDaPagina Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        pn.Dispose()
        Fontkey.Dispose()
        FontCod.Dispose()
        FontTitle.Dispose()
        FontSmall.Dispose()
        FontNormal.Dispose()
    End Sub

    ''' <summary>
    ''' Closing the reader and the connection after each render lets the next Begin_Print open them
    ''' again.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
    End Sub

    ''' <summary>
    ''' Loads the grid. The data adapter opens and closes the connection itself. The bracketed table
    ''' name is only the DataSet key and must match the one used at DataSource. The fixed widths and
    ''' alignments expect exactly the two selected columns.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Código , Descrição  from [Tipo de Documento] "

        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        da.Fill(ds, "[Tipo de Documento]")

        Dim padraolinhas As DataGridViewRow
        padraolinhas = DataGridView1.RowTemplate
        padraolinhas.Height = 20
        padraolinhas.MinimumHeight = 20
        DataGridView1.DataSource = ds.Tables("[Tipo de Documento]")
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
        DataGridView1.Columns.Item(0).Width = 70
        DataGridView1.Columns.Item(1).Width = 332
        Conexao = Nothing

        'alinhamento das colunas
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
    ''' GetSetting returns "" for missing keys instead of failing. After that, the company record,
    ''' the connection string and the grid are loaded in that order.
    ''' </summary>
    Private Sub Catalagodelocais_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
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
    ''' Looks up the company code from the registry and falls back to company 1 if it is not found,
    ''' ending the application if neither exists. TipoBcoDados is assigned only for "SQL" or
    ''' "POSTGRESQL"; any other value leaves it unchanged.
    ''' </summary>
    Private Sub CarregarEmpresas()
        Dim Conexaoempresa As New OleDb.OleDbConnection
        ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            CódigoDaEmpresa = 1
        End If
        NomeEmpresa = EMpresas.Empresa

        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
    End Sub

    ''' <summary>
    ''' For "SQL" it builds a SQLOLEDB connection string and opens and closes it as a check, ending
    ''' the application on failure. Any other type, including "POSTGRESQL", takes the Jet branch,
    ''' which reloads the company by the given code and ends the application if its database file
    ''' does not exist.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        Dim continua As Boolean
        If TipoBcoDados = "SQL" Then
            Try
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDb.OleDbConnection(ConnectionString)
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
            Else
                BancoDeDados = EMpresas.BancoDeDados
                VerificarNomeDoBancoDados()
                ' PastaSistema keeps its trailing backslash, so plain concatenation with the file
                ' name rebuilds the full path.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                If Not File.Exists(BancoDeDados) Then
                    MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits BancoDeDados at the last backslash by scanning backward. For "C:\Dados\base.mdb", the
    ''' scan collects "base.mdb" and stops at position 9, so PastaSistema becomes "C:\Dados\". With
    ''' no backslash, i ends at 0, the folder is empty and the name is the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        Dim TamanhoDoNomeDoBanco As Integer

        TamanhoDoNomeDoBanco = BancoDeDados.Length
        i = TamanhoDoNomeDoBanco
        While i >= 1
            If Mid(BancoDeDados, i, 1) = "\" Then
                Exit While
            End If
            NomeDoBancoDados = Mid(BancoDeDados, i, 1) & NomeDoBancoDados
            i = i - 1
        End While
        PastaSistema = Mid(BancoDeDados, 1, i)
    End Sub
End Class
