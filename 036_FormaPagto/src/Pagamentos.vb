' Keeps the payment-method table of a company's Access database and prints it as a report, with
' the company chosen from a combo filled from Empresa.mdb beside the application. On load and on
' each company change, AbreBancoDados looks up the company row, splits its database path and
' builds the shared ConnectionString. CarregaGrid, the edit and delete handlers and the report all
' use that ConnectionString. Inclusion and editing go through the formadepagamento dialog, which
' this form prepares by setting Tela and filling its controls before showing it modally. The
' report runs through a PrintDocument: BeginPrint opens a shared reader, PrintPage drains it page
' by page, and EndPrint closes it.
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Printing
Public Class Pagamentos

    ''' <summary>
    ''' Page number printed in the report footer; Begin_Print resets it to 1 and each PrintPage call
    ''' increments it after drawing, so a reprint from the preview restarts at 1.
    ''' </summary>
    Dim paginaAtual As Integer = 1
    Dim LinhasPorPagina As Integer
    Dim LinhaAtual As Integer
    Dim PosicaoDaLinha As Integer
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
    ''' Report heading, assigned in Begin_Print and drawn near the top of every page by
    ''' pdRelatorios_PrintPage.
    ''' </summary>
    Dim RelatorioTitulo As String
    ''' <summary>
    ''' Looks up one company by código in Empresa.mdb. When it is found, the method fills
    ''' CodEmpresa, NomeEmpresa and BancoDeDados, splits the path and rebuilds ConnectionString for
    ''' the company's own database. If no row matches, those shared values keep their previous
    ''' contents and only a message is shown. Either way, the path held in BancoDeDados must then
    ''' exist on disk, or the application ends.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        Dim ConexaoEmpresa As OleDbConnection
        Dim StringConexao As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "Empresa.mdb;User Id=admin;Password=;"
        ConexaoEmpresa = New OleDbConnection(StringConexao)

        MySql = " select código,empresa,bancodedados from empresa where código=?"

        cmd = New OleDbCommand(MySql, ConexaoEmpresa)
        ' Jet binds parameters by position, so this value fills the single ? placeholder whatever
        ' name it is given.
        cmd.Parameters.AddWithValue("?", Empresa)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                CodEmpresa = MyDR.Item("código")
                NomeEmpresa = MyDR.Item("empresa")
                BancoDeDados = MyDR.Item("bancodedados")
                ' Splits BancoDeDados into file name and folder for other parts of the program;
                ' the connection string below still uses the full path.
                VerificarNomeDoBancoDados()
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & BancoDeDados & ";User Id=admin;Password=;"
            Else
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Catálogo de Produtos")
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical)
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try

        'Verifica se Arquivo Existe no Drive e Diretório Especificados.

        If Dir(BancoDeDados) = "" Then
            ' Dir returns an empty string when the file is absent; End then stops the whole
            ' application, not only this form.
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End
        End If
    End Sub
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim I As Integer = BancoDeDados.Length
        While I >= 1
            If Mid(BancoDeDados, I, 1) = "\" Then
                Exit While
            End If
            NomeDoBancoDados = Mid(BancoDeDados, I, 1) & NomeDoBancoDados
            I = I - 1
        End While
        PastaSistema = Mid(BancoDeDados, 1, I)
    End Sub

    ''' <summary>
    ''' Reads the registry settings, then opens the starting company's database, fills the grid and
    ''' binds the company combo. CarregarEmpresas runs last, and binding the combo can raise
    ''' SelectedIndexChanged, which opens the selected company again and reloads the grid.
    ''' </summary>
    Private Sub Catalagodelocais_Load_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' ====================================================================================================================
        'Recupera Dados Cadastrais Da Tabela Empresa
        ' ====================================================================================================================

        Try
            ' The company code is fixed at 1 here, and this value, not CodEmpresa read from the
            ' registry below, is what AbreBancoDados receives.
            CódigodaEmpresa = 1
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário")
        PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema")
        Pathempresa = GetSetting("Garmevio", "Empresa", "Path")
        ' =============================================================================================================================
        AbreBancoDados(CódigodaEmpresa)
        CarregaGrid()
        CarregarEmpresas()
    End Sub
    ''' <summary>
    ''' Binds cbxSelecionaEmpresa to every row of the empresa table, showing Fantasia and returning
    ''' código as SelectedValue.
    ''' </summary>
    Private Sub CarregarEmpresas()

        ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        Conexao = New OleDbConnection(ConnectionStringempresa)

        MySql = "select * from empresa "
        Dim da As New OleDbDataAdapter(MySql, Conexao)
        Dim ds As New DataSet
        da.Fill(ds, "Empresas")
        ' ValueMember and DisplayMember are set before DataSource so that the SelectedIndexChanged
        ' raised during binding already gets the código value rather than a row object.
        cbxSelecionaEmpresa.ValueMember = "código"
        cbxSelecionaEmpresa.DisplayMember = "Fantasia"
        ' The table was filled as Empresas; DataSet name lookup ignores case when only one table
        ' matches.
        cbxSelecionaEmpresa.DataSource = ds.Tables("empresas")

    End Sub
    Private Sub cbxSelecionaEmpresa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbxSelecionaEmpresa.KeyPress
        Dim iKey As Short

        ' Asc turns the typed character into its code; when Sonada returns 0 the key is marked
        ' handled and never reaches the combo.
        iKey = Asc(e.KeyChar)
        iKey = Sonada(iKey)

        If iKey = 0 Then e.Handled = True

    End Sub
    ''' <summary>
    ''' Switching company reopens Empresa.mdb for the chosen código and reloads the grid from that
    ''' company's database through the new ConnectionString.
    ''' </summary>
    Private Sub cbxSelecionaEmpresa_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxSelecionaEmpresa.SelectedIndexChanged
        AbreBancoDados(cbxSelecionaEmpresa.SelectedValue.ToString)
        CarregaGrid()

    End Sub
    Private Sub btSair_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' Prepares formadepagamento for a new record: Tela tells it to insert, Salvar replaces
    ''' Atualizar, the code field stays hidden and every input is cleared before the modal dialog
    ''' opens.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        Tela = "Incluir"
        formadepagamento.btSalvar.Visible = True
        formadepagamento.btAtualizar.Visible = False
        formadepagamento.txtdescricao.Focus()
        formadepagamento.Label2.Visible = True
        formadepagamento.txtdescricao.Text = ""

        formadepagamento.Label1.Visible = False
        formadepagamento.label22.Visible = True
        formadepagamento.txtcodigo.Visible = False
        formadepagamento.cbxFormasPagto.Text = ""
        formadepagamento.cbxTipoDoc.Text = ""
        formadepagamento.checkbxGravarReceb.Checked = False
        formadepagamento.cboxForPagtoSAT.Text = ""

        formadepagamento.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reloads all FormaPagto rows into DataGridView1 through a DataAdapter, which opens and closes
    ''' the connection itself, then restyles the grid. Column indexes 0 to 3, used here and by the
    ''' edit and delete handlers, follow the SELECT order: code, description, Tipo and document
    ''' type.
    ''' </summary>
    Public Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select CódigoPagto as [Código], DescriçãoPagto as [Descrição], Tipo, Documento as [Tipo Documento] from [FormaPagto] "
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet
        ' The bracketed name is used literally as the DataTable name, so the lookup below must
        ' spell it the same way.
        da.Fill(ds, "[FormaPagto]")
        With DataGridView1.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With

        DataGridView1.DataSource = ds.Tables("[FormaPagto]")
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

        DataGridView1.Columns(0).Width = 52
        DataGridView1.Columns(1).Width = 180
        DataGridView1.Columns(2).Width = 52
        DataGridView1.Columns(3).Width = 158

        ' Only the reference is dropped; Fill already closed the connection it opened.
        Conexao = Nothing

        With DataGridView1.Columns(0)

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With

        With DataGridView1.Columns(1)

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With

        With DataGridView1.Columns(2)

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With
        With DataGridView1.Columns(3)

            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

        End With


    End Sub

    ''' <summary>
    ''' Loads the current grid row into formadepagamento for editing. The grid supplies code,
    ''' description and Tipo. The full record is then read again by CódigoPagto to get Cupom and the
    ''' two Yes/No flags, which the grid does not show.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btAlterar.Click

        Dim cupom As String

        ' An empty grid has no current row, so the handler stops before reading any cells.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela FormaPagto.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        Tela = "Editar"

        formadepagamento.btAtualizar.Visible = True
        formadepagamento.btSalvar.Visible = False
        formadepagamento.txtdescricao.Text = DataGridView1.CurrentRow.Cells(1).Value
        formadepagamento.txtcodigo.Text = DataGridView1.CurrentRow.Cells(0).Value

        ' A null Tipo becomes a single space, so the combo text is never assigned a DBNull.
        If IsDBNull(DataGridView1.CurrentRow.Cells(2).Value) Then
            formadepagamento.cbxFormasPagto.Text = " "
        Else
            formadepagamento.cbxFormasPagto.Text = DataGridView1.CurrentRow.Cells(2).Value
        End If

        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        MySql = " select * from [FormaPagto] where CódigoPagto = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", DataGridView1.CurrentRow.Cells(0).Value)
        MyDR = cmd.ExecuteReader()
        cupom = ""
        If MyDR.Read Then
            If IsDBNull(MyDR.Item("Cupom")) Then
                cupom = ""
            Else
                cupom = MyDR.Item("Cupom")
            End If
            ' The Yes/No fields are copied straight into the two check boxes of the dialog.
            If MyDR.Item("InsereRecebimento") = True Then
                formadepagamento.checkbxGravarReceb.Checked = True
            Else
                formadepagamento.checkbxGravarReceb.Checked = False
            End If
            If MyDR.Item("ReceberPago") = True Then
                formadepagamento.checkbxGravarRecebPago.Checked = True
            Else
                formadepagamento.checkbxGravarRecebPago.Checked = False
            End If
            If IsDBNull(MyDR.Item("Documento")) Then
                formadepagamento.cbxTipoDoc.Text = " "
            Else
                formadepagamento.cbxTipoDoc.Text = MyDR.Item("Documento")
            End If
            ' Tipo read from the record overrides the value taken from the grid cell above.
            If IsDBNull(MyDR.Item("Tipo")) Then
                formadepagamento.cbxFormasPagto.Text = " "
            Else
                formadepagamento.cbxFormasPagto.Text = MyDR.Item("tipo")
            End If
        End If
        ' Maps the stored two-character Cupom code to the matching SAT combo item; for example 03
        ' selects 03 - Cartão de Crédito. A code outside this list leaves the combo text
        ' unchanged.
        Select Case cupom
            Case "01"
                formadepagamento.cboxForPagtoSAT.Text = "01 - Dinheiro"
            Case "02"
                formadepagamento.cboxForPagtoSAT.Text = "02 - Cheque"
            Case "03"
                formadepagamento.cboxForPagtoSAT.Text = "03 - Cartão de Crédito"
            Case "04"
                formadepagamento.cboxForPagtoSAT.Text = "04 - Cartão de Débito"
            Case "05"
                formadepagamento.cboxForPagtoSAT.Text = "05 - Crédito Loja"
            Case "10"
                formadepagamento.cboxForPagtoSAT.Text = "10 - Vale Alimentação"
            Case "11"
                formadepagamento.cboxForPagtoSAT.Text = "11 - Vale Refeição"
            Case "12"
                formadepagamento.cboxForPagtoSAT.Text = "12 - Vale Presente"
            Case "13"
                formadepagamento.cboxForPagtoSAT.Text = "13 - Vale Combustível"
            Case "99"
                formadepagamento.cboxForPagtoSAT.Text = "99 - Outros"
            Case ""
                formadepagamento.cboxForPagtoSAT.Text = ""
        End Select
        formadepagamento.label22.Visible = False
        formadepagamento.txtcodigo.Visible = False
        formadepagamento.txtdescricao.Focus()
        formadepagamento.Label1.Visible = False
        formadepagamento.label22.Visible = True
        formadepagamento.ShowDialog()

        ' Runs after the modal dialog closes, so any update it saved appears in the grid.
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' Deletes the selected payment method after a Yes/No confirmation that names its description,
    ''' then reloads the grid. A failed delete is reported in a message, and the grid is reloaded
    ''' anyway.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        Dim cmdDeleta As OleDbCommand
        Dim Comando As String
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Moedas.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        If MsgBox("Confirma Exclusão da Moeda: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.YesNo + _
                  MsgBoxStyle.Question, "Garmevio") = MsgBoxResult.No Then

            Exit Sub

        End If


        Conexao = New OleDbConnection(ConnectionString)

        Comando = "Delete from [FormaPagto] where CódigoPagto = ?"
        cmdDeleta = New OleDbCommand(Comando, Conexao)
        cmdDeleta.CommandType = CommandType.Text
        ' OleDb ignores the parameter name; the value binds by position to the single ?
        ' placeholder as the row's CódigoPagto.
        cmdDeleta.Parameters.Add(New OleDbParameter("[FormaPagto]", DataGridView1.CurrentRow.Cells(0).Value))
        Try
            Conexao.Open()
            cmdDeleta.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Moedas: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Close and Dispose run whether or not the delete succeeded; CarregaGrid below creates
            ' its own connection.
            Conexao.Close()
            Conexao.Dispose()
        End Try


        CarregaGrid()
    End Sub

    ''' <summary>
    ''' Asks for a printer first, and cancelling stops without a preview. The chosen settings stay
    ''' on PrintDocument1, which the preview then renders and can send to that printer.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        PrintDocument1 = New Printing.PrintDocument

        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() <> DialogResult.OK Then
            Exit Sub
        End If
        Dim p As PrintPreviewDialog
        Dim document As PrintDocument = PrintDocument1
        ' PrintDocument1, set in the dialog, is new on every click, so handlers never stack.
        ' BeginPrint opens the reader, PrintPage consumes it, and EndPrint closes it.
        AddHandler document.PrintPage, AddressOf pdRelatorios_PrintPage
        AddHandler document.BeginPrint, AddressOf Begin_Print
        AddHandler document.EndPrint, AddressOf End_Print
        ' The preview dialog drives the print events. Printing from its toolbar runs BeginPrint,
        ' PrintPage and EndPrint again, so the reader is reopened and page numbers restart.
        p = New PrintPreviewDialog()
        Try
            With p
                .Document = document
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relacao de  Formas de Pagamentos"
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Opens a reader over all FormaPagto rows in the shared Conexao and MyDR, which stay open
    ''' across every PrintPage call until End_Print closes them.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As Printing.PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)

        MySql = "select * from Formapagto "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()

        ' ============================================================================

        RelatorioTitulo = "Lista de Forma de Pagamentos"


        paginaAtual = 1
    End Sub
    ''' <summary>
    ''' Draws one page: a fixed header, up to LinesPerPage records taken from the reader opened in
    ''' Begin_Print, then a footer with the current date and page number. Header positions are
    ''' absolute y values, while rows start 100 units below the top margin; with the default 1-inch
    ''' margin that is y = 200, just under the line at 190.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim LinesPerPage As Single = 0
        Dim yPos As Single = 0
        Dim count As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom
        ' =============================================================================
        Dim pen As New Pen(Color.Black, 1)

        Dim FontCabecalho As New Font("Arial", 9, FontStyle.Bold)
        Dim litleIniciais As New Font("Arial", 15, FontStyle.Bold)
        Dim suCabecalho As New Font("Arial", 12, FontStyle.Bold)
        Dim littleRodape As New Font("Arial", 8)
        Dim litleConteudo As New Font("Arial", 9)


        ' ==========================================================================================================
        count = 0
        Dim Itens As Integer = 0

        e.Graphics.DrawString(RelatorioTitulo, suCabecalho, Brushes.Black, leftMargin + 200, 120, _
                                         New StringFormat())
        e.Graphics.DrawLine(pen, leftMargin - 50, 60, rightMargin + 50, 60)
        e.Graphics.DrawLine(pen, leftMargin - 50, 160, rightMargin + 50, 160)

        e.Graphics.DrawString(NomeEmpresa, litleIniciais, Brushes.Blue, leftMargin + 0, 80, _
                                        New StringFormat())


        e.Graphics.DrawString("Código", FontCabecalho, Brushes.Black, leftMargin - 50, 170, _
                                        New StringFormat())

        e.Graphics.DrawString("Descrição", FontCabecalho, Brushes.Black, leftMargin + 30, 170, _
                                       New StringFormat())
        e.Graphics.DrawString("Tipo", FontCabecalho, Brushes.Black, leftMargin + 180, 170, _
                                      New StringFormat())
        e.Graphics.DrawString("Documento", FontCabecalho, Brushes.Black, leftMargin + 230, 170, _
                                      New StringFormat())

        e.Graphics.DrawString("Gravar Recebimento", FontCabecalho, Brushes.Black, leftMargin + 390, 170, _
                                       New StringFormat())
        e.Graphics.DrawString("Gravar Como Pago", FontCabecalho, Brushes.Black, leftMargin + 560, 170, _
                                     New StringFormat())
        '######################################################################################################################################
        e.Graphics.DrawLine(pen, leftMargin - 50, 190, rightMargin + 50, 190)
        ' Rows that fit in the margin height, less 9 lines of room. For example, a 900-unit height
        ' and a 15-unit line give 900 / 15 - 9 = 51 rows per page.
        LinesPerPage = CInt(e.MarginBounds.Height / litleConteudo.GetHeight(e.Graphics) - 9)
        ' The count test comes first, so a full page stops without calling Read and leaves the
        ' next record for the next page.
        While count < LinesPerPage AndAlso MyDR.Read()
            '
            Código = MyDR.Item("CódigoPagto")


            descrição = MyDR.Item("DescriçãoPagto")

            If IsDBNull(MyDR.Item("Tipo")) Then
                Tipo = " "
            Else
                Tipo = MyDR.Item("Tipo")
            End If


            If IsDBNull(MyDR.Item("Documento")) Then
                Documento = " "
            Else
                Documento = MyDR.Item("Documento")
            End If

            ' Any nonzero flag prints Sim, so Jet's True value of -1 is covered.
            If MyDR.Item("InsereRecebimento") = 0 Then
                GRecebimento = "Não"
            Else
                GRecebimento = "Sim"
            End If

            If MyDR.Item("ReceberPago") = 0 Then
                Gravar_Pago = "Não"
            Else
                Gravar_Pago = "Sim"
            End If


            ' Each row goes one line height lower; with a 15-unit line, the tenth row (count 9)
            ' lands 135 units below topMargin.
            yPos = topMargin + (count * litleConteudo.GetHeight(e.Graphics))

            e.Graphics.DrawString(Código.ToString(), litleConteudo, Brushes.Black, leftMargin - 45, yPos, _
                                     New StringFormat())
            e.Graphics.DrawString(descrição.ToString(), litleConteudo, Brushes.Black, leftMargin + 30, yPos, _
                                     New StringFormat())
            e.Graphics.DrawString(Tipo.ToString(), litleConteudo, Brushes.Black, leftMargin + 180, yPos, _
                                     New StringFormat())
            e.Graphics.DrawString(Documento.ToString(), litleConteudo, Brushes.Black, leftMargin + 230, yPos, _
                                            New StringFormat())


            e.Graphics.DrawString(GRecebimento.ToString(), litleConteudo, Brushes.Black, leftMargin + 443, yPos, _
                                            New StringFormat())
            e.Graphics.DrawString(Gravar_Pago.ToString(), litleConteudo, Brushes.Black, leftMargin + 610, yPos, _
                                              New StringFormat())
            count = count + 1
        End While
        e.Graphics.DrawLine(pen, leftMargin - 50, bottomMargin, rightMargin + 50, bottomMargin)
        ' Date and page number are drawn at bottomMargin, so they sit just below the closing line,
        ' inside the bottom margin.
        e.Graphics.DrawString(Date.Now.ToString(), littleRodape, Brushes.Black, leftMargin - 50, bottomMargin, _
                                         New StringFormat())

        ' Increase the count.
        count = count + 1
        e.Graphics.DrawString("Página : " & paginaAtual, littleRodape, Brushes.Black, rightMargin - 50, bottomMargin, _
                                       New StringFormat())

        ' Increase the page count.
        paginaAtual += 1

        ' count was raised once more after the loop, so it exceeds LinesPerPage only when the loop
        ' stopped because the page filled. With 51 rows per page and exactly 51 records left,
        ' count reaches 52 and another page is requested; that page finds no records and prints
        ' only header and footer.
        If (count > LinesPerPage) = True Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        '===================================================================================================================================


    End Sub

    ''' <summary>
    ''' Releases the reader and connection opened in Begin_Print once the preview or print job
    ''' finishes.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()

    End Sub
End Class
