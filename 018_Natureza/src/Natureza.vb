''' <summary>
''' Shows the Natureza table in a grid and lets the user add, edit, delete and print its records. On
''' load it reads the company code and paths from the registry and looks up that company's record
''' through OEmpresas. From that record it builds the shared ConnectionString, for SQL Server
''' through OLE DB or for a Jet database file, and then fills the grid. Add and edit both open the
''' CadastrodeNatureza dialog, first setting the shared Tela value and choosing which of its buttons
''' shows, and reload the grid once it closes. Printing opens two data readers in Begin_Print, draws
''' records page by page in pdRelatorios_PrintPage, and closes the readers in End_Print.
''' </summary>
Public Class Natureza

    ''' <summary>
    ''' OEmpresas performs the company lookups. EMpresas holds the record found, whose server, user,
    ''' password and database fields AbreBancoDados reads to build the connection string.
    ''' </summary>
    Private OEmpresas As New Global.Natureza.BLL.Empresa
    Private EMpresas As New Global.Natureza.Model.Empresa

    ''' <summary>
    ''' Begin_Print resets this to 1 and each printed page increments it after drawing it in the
    ''' footer.
    ''' </summary>
    Private paginaAtual As Integer = 1
    Private LinhasPorPagina As Integer
    Private LinhaAtual As Integer
    Private PosicaoDaLinha As Integer
    Private CódigoEmpresa As String
    Private NomeEmpresa As String
    Private fonteTitulo As Font
    Private fonteRodape As Font
    Private fonteNormal As Font
    Private margemEsq As Single
    Private margemSup As Single
    Private margemDir As Single
    Private margemInf As Single
    Private RelatorioTitulo As String
    ''' <summary>
    ''' True when the previous page already advanced MyDR onto a row it did not print. The next
    ''' page's loop then uses that row instead of calling Read. Begin_Print resets it, and each loop
    ''' pass clears it.
    ''' </summary>
    Private linhaPendente As Boolean

    ''' <summary>
    ''' Every field is cleared because the same dialog instance is reused, so values from an earlier
    ''' edit would otherwise still be showing. Salvar is shown and Atualizar hidden so the dialog
    ''' takes its insert path.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        Tela = "Novo"

        CadastrodeNatureza.btSalvar.Visible = True
        CadastrodeNatureza.btAtualizar.Visible = False
        CadastrodeNatureza.txtdescricao.Focus()
        CadastrodeNatureza.txtcodigo.Visible = True
        CadastrodeNatureza.Label2.Visible = True
        CadastrodeNatureza.txtdescricao.Text = ""
        CadastrodeNatureza.txtentrsaida.Text = ""
        CadastrodeNatureza.txticmssobreipi.Text = ""
        CadastrodeNatureza.txtcodigo.Text = ""
        CadastrodeNatureza.txtcalcularipi.Text = ""
        CadastrodeNatureza.txtcalcularicms.Text = ""
        CadastrodeNatureza.txtbasecalculoicms.Text = ""
        CadastrodeNatureza.txtbasecalculoipi.Text = ""
        CadastrodeNatureza.txtmensagem.Text = ""

        ' ShowDialog is modal, so CarregaGrid runs only after the dialog closes and picks up
        ' whatever it saved.
        CadastrodeNatureza.ShowDialog()

        CarregaGrid()
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Tela is set to "Editar" before the empty-grid check, so it stays "Editar" even when the
    ''' method exits early.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        Tela = "Editar"
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Natureza.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        CadastrodeNatureza.btAtualizar.Visible = True
        CadastrodeNatureza.btSalvar.Visible = False

        ' Cell indices follow the column order of the SELECT in CarregaGrid; reordering that query
        ' means changing these indices too.
        CadastrodeNatureza.txtcodigo.Text = DataGridView1.CurrentRow.Cells(0).Value
        CadastrodeNatureza.txtdescricao.Text = DataGridView1.CurrentRow.Cells(1).Value
        CadastrodeNatureza.txtentrsaida.Text = DataGridView1.CurrentRow.Cells(2).Value
        CadastrodeNatureza.txticmssobreipi.Text = DataGridView1.CurrentRow.Cells(3).Value
        CadastrodeNatureza.txtcalcularipi.Text = DataGridView1.CurrentRow.Cells(4).Value
        CadastrodeNatureza.txtcalcularicms.Text = DataGridView1.CurrentRow.Cells(5).Value
        CadastrodeNatureza.txtbasecalculoicms.Text = DataGridView1.CurrentRow.Cells(6).Value
        CadastrodeNatureza.txtbasecalculoipi.Text = DataGridView1.CurrentRow.Cells(7).Value

        ' Only Mensagem is checked for DBNull here. A NULL becomes a single space rather than an
        ' assignment of DBNull to Text.
        If IsDBNull(DataGridView1.CurrentRow.Cells(8).Value) Then
            CadastrodeNatureza.txtmensagem.Text = " "
        Else
            CadastrodeNatureza.txtmensagem.Text = DataGridView1.CurrentRow.Cells(8).Value
        End If

        ' The code box and its label are hidden in edit mode, but the box still carries the
        ' current row's key into the dialog.
        CadastrodeNatureza.txtcodigo.Visible = False
        CadastrodeNatureza.Label2.Visible = False
        CadastrodeNatureza.Label3.Visible = False

        CadastrodeNatureza.Label3.Visible = True
        CadastrodeNatureza.txtentrsaida.Visible = True

        CadastrodeNatureza.txtdescricao.Focus()


        CadastrodeNatureza.ShowDialog()
        CarregaGrid()

    End Sub


    ''' <summary>
    ''' Fill opens and closes the connection itself, so it is never opened here. The column widths
    ''' and alignments index columns 0 to 8, which requires the nine columns the SELECT returns; a
    ''' shorter query would throw on those lines.
    ''' </summary>
    Private Sub CarregaGrid()
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        MySql = " select código , descrição , EntrSaída , IcmsSobreIpi , CalcularIpi , CalcularIcms , BaseCálculoIcms , BaseCálculoIpi , Mensagem from Natureza "

        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet

        da.Fill(ds, "Natureza")

        ' RowTemplate settings apply to rows created after the change, which is why they come
        ' before DataSource is assigned.
        With (DataGridView1.RowTemplate)

            .Height = 30
            .MinimumHeight = 30
        End With

        DataGridView1.DataSource = ds.Tables("Natureza")

        DataGridView1.GridColor = Color.Red 'Cor das linhas do grid
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None 'Tipo da linha do grid "borda"
        DataGridView1.BackgroundColor = Color.LightGray 'Cor do fundo da parte nao utilizada do grid)
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige 'Cor das linhas alternada
        DataGridView1.Columns(0).Width = 80
        DataGridView1.Columns(1).Width = 500
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns(3).Width = 70
        DataGridView1.Columns(4).Width = 70
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(6).Width = 90
        DataGridView1.Columns(7).Width = 90
        DataGridView1.Columns(8).Width = 180
        ' Only the reference is dropped; the adapter already closed the connection after Fill.
        Conexao = Nothing

        With (DataGridView1.Columns(0))
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter

        End With

        With (DataGridView1.Columns(1))
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub


    ''' <summary>
    ''' GetSetting returns the "" default when a key is missing, so the Catch runs only if the
    ''' registry read itself throws, and End then stops the application. The order below matters:
    ''' CarregarEmpresas sets EMpresas and TipoBcoDados, AbreBancoDados uses them to set
    ''' ConnectionString, and CarregaGrid needs that string.
    ''' </summary>
    Private Sub Catalagodelocais_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Configuração da empresa - Registro do Windows.
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")


        Catch ex As Exception
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        CarregaGrid()
    End Sub

    ''' <summary>
    ''' Walks BancoDeDados from its last character backwards, prepending each one to
    ''' NomeDoBancoDados until it hits a backslash. PastaSistema then takes the first Contador
    ''' characters, backslash included. For "C:\Dados\base.mdb" (17 characters) the backslash is at
    ''' position 9, giving "base.mdb" and "C:\Dados\". With no backslash the loop ends with Contador
    ''' at 0, so PastaSistema is "" and the name is the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim Contador As Integer
        For Contador = BancoDeDados.Length To 1 Step -1
            If Mid$(BancoDeDados, Contador, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid$(BancoDeDados, Contador, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid$(BancoDeDados, 1, Contador)
    End Sub

    ''' <summary>
    ''' If the configured code has no company, it falls back to company 1 and rewrites
    ''' CódigoDaEmpresa to "1" so later calls use the fallback. If company 1 is also missing, the
    ''' application ends. TipoBcoDados is set only for "SQL" or "POSTGRESQL"; any other value leaves
    ''' it as it was.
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

        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The SQL branch ignores the Empresa argument and uses the EMpresas record already loaded.
    ''' Every other TipoBcoDados value, POSTGRESQL included, takes the Jet branch, which looks the
    ''' company up again by Empresa. When that lookup fails, the method exits and ConnectionString
    ''' keeps its previous value.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password goes through CripSenha before it is placed in the connection
                ' string.
                ConnectionString = "Provider=SQLOLEDB.1;" & _
                "Persist Security Info=False;" & _
                "Connect Timeout=900; " & _
                "User ID=" & EMpresas.Usuario & ";" & _
                "Password=" & CripSenha(EMpresas.Senha) & ";" & _
                "Initial Catalog=" & EMpresas.NomeDoBanco & ";" & _
                "Data Source=" & EMpresas.Servidor

                Conexao = New OleDb.OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            ' The connection is opened only to prove the settings work, and a failure ends the
            ' application. Later code creates its own connections from ConnectionString.
            Conexao.Close()
        Else
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                BancoDeDados = EMpresas.BancoDeDados
                VerificarNomeDoBancoDados()
                ' PastaSistema and NomeDoBancoDados concatenate back to the original BancoDeDados
                ' path, so Data Source is that same file.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
                                  "Data Source=" & PastaSistema & NomeDoBancoDados & ";" & _
                                   "User Id=admin;Password=;"
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                ' The file check runs after the connection object is built, because the Jet
                ' provider only fails on Open, not on construction.
                If System.IO.File.Exists(BancoDeDados) = False Then
                    MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation using the description in cell 1, then deletes by the key in cell 0.
    ''' Finally closes and disposes the connection whether or not the delete succeeded, and the grid
    ''' is reloaded in both cases.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click

        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Moedas.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        If (MsgBox("Confirma Exclusão da Natureza: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No) Then
            Exit Sub
        End If

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        Dim MySql As String
        MySql = "Delete from [Natureza] where código = ?"

        Dim cmd As OleDb.OleDbCommand
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.CommandType = CommandType.Text
        ' OLE DB binds "?" placeholders by position, so the parameter name "[Natureza]" plays no
        ' part in matching; only being the first parameter counts.
        cmd.Parameters.Add(New OleDb.OleDbParameter("[Natureza]", DataGridView1.CurrentRow.Cells(0).Value))

        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Excluir Registro da Tabela Centro de Custo: " & ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            Conexao.Dispose()
        End Try

        CarregaGrid()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A fresh PrintDocument on every click means the AddHandler calls below attach to a new
        ' object, so handlers never pile up across clicks. Cancelling the print dialog exits
        ' before any handler is attached.
        PrintDocument1 = New Printing.PrintDocument
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' pd is PrintDocument1, set up in the dialog; it carries the report handlers and goes to the
        ' preview.
        Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument1
        AddHandler pd.PrintPage, AddressOf Me.pdRelatorios_PrintPage
        AddHandler pd.BeginPrint, AddressOf Me.Begin_Print
        AddHandler pd.EndPrint, AddressOf Me.End_Print
        Dim ppvw As New System.Windows.Forms.PrintPreviewDialog
        Try

            With ppvw
                .Document = pd
                .WindowState = FormWindowState.Maximized
                ' Zoom 1 shows the preview at 100%.
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de Natureza"
                .ShowDialog()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens two readers that stay open across every page until End_Print: MyDR over all Natureza
    ''' rows on ConnectionString, and MyDR2 over company names on ConnectionStringempresa. Resetting
    ''' paginaAtual and linhaPendente makes each print run start at page 1 with no carried-over row.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Natureza "
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()

        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringempresa)
        MySql2 = "select Empresa from Empresa"
        cmd2 = New OleDb.OleDbCommand(MySql2, Conexaoempresa)
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader()

        RelatorioTitulo = "Lista de Natureza"
        paginaAtual = 1
        linhaPendente = False

    End Sub


    ''' <summary>
    ''' Each page draws a fixed header, the company name, as many record blocks as fit, and a footer
    ''' with the time and page number. Row positions are slot counts (i) multiplied by the body
    ''' font's line height, measured down from 100 units below the top margin.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim linhasNaPagina As Single = 0
        Dim contLinhas As Single = 0
        Dim i As Integer = 0
        Dim Margemdaesquerda As Single = e.MarginBounds.Left
        Dim Margemdoinicio As Single = e.MarginBounds.Top + 100
        Dim MargemdabDireita As Single = e.MarginBounds.Right
        Dim Margemdobaixo As Single = e.MarginBounds.Bottom
        Dim ApenasCursor As New Pen(Color.Black, 1)
        Dim FonteContorno As New Font("Arial", 9, FontStyle.Bold)
        Dim FonteContorno2 As New Font("Arial", 15, FontStyle.Bold)
        Dim FonteDoTitulo As New Font("Arial", 12, FontStyle.Bold)
        Dim fonteRodape As New Font("Arial", 8)
        Dim fonteCorpo As New Font("Arial", 9)

        i = 0
        Dim k = 0
        'Cabecalho
        e.Graphics.DrawString(RelatorioTitulo, FonteDoTitulo, Brushes.Black, Margemdaesquerda + 210, 120, New StringFormat)
        e.Graphics.DrawLine(ApenasCursor, Margemdaesquerda, 60, MargemdabDireita, 60)
        e.Graphics.DrawLine(ApenasCursor, Margemdaesquerda, 160, MargemdabDireita, 160)

        'Empresa
        While MyDR2.Read
            If IsDBNull(MyDR2.Item("Empresa")) Then
                Empresa = ""
            Else
                Empresa = MyDR2.Item("Empresa")
            End If
        End While
        e.Graphics.DrawString(Empresa, FonteContorno2, Brushes.Blue, Margemdaesquerda + 0, 80, New StringFormat)
        e.Graphics.DrawLine(ApenasCursor, Margemdaesquerda, 190, MargemdabDireita, 190)

        ' The slot limit is the margin height divided by the body line height, minus 9, rounded by
        ' CInt. For example, a 900-unit height with 15-unit lines gives 60 - 9 = 51.
        linhasNaPagina = CInt(e.MarginBounds.Height / fonteCorpo.GetHeight(e.Graphics) - 9)

        ' MyDR is forward-only and stays open between pages, so each page resumes at the row after
        ' the last one printed. A row read ahead below is drawn first.
        While i < linhasNaPagina AndAlso (linhaPendente OrElse MyDR.Read)
            linhaPendente = False

            ' NULL columns get placeholder text so DrawString always receives a string: "0,00" for
            ' most fields, and "" for CalcularIpi and Descrição. Código is read without a DBNull
            ' check.
            If IsDBNull(MyDR.Item("EntrSaída")) Then
                EntrSaída = "0,00"
            Else
                EntrSaída = MyDR.Item("EntrSaída")
            End If

            If IsDBNull(MyDR.Item("IcmsSobreIpi")) Then
                IcmsSobreIpi = "0,00"
            Else
                IcmsSobreIpi = MyDR.Item("IcmsSobreIpi")
            End If

            If IsDBNull(MyDR.Item("CalcularIpi")) Then
                CalcularIpi = ""
            Else
                CalcularIpi = MyDR.Item("CalcularIpi")
            End If

            If IsDBNull(MyDR.Item("CalcularIcms")) Then
                CalcularIcms = "0,00"
            Else
                CalcularIcms = MyDR.Item("CalcularIcms")
            End If

            If IsDBNull(MyDR.Item("BaseCálculoIcms")) Then
                BaseCálculoIcms = "0,00"
            Else
                BaseCálculoIcms = MyDR.Item("BaseCálculoIcms")
            End If

            If IsDBNull(MyDR.Item("BaseCálculoIpi")) Then
                BaseCálculoIpi = "0,00"
            Else
                BaseCálculoIpi = MyDR.Item("BaseCálculoIpi")
            End If

            If IsDBNull(MyDR.Item("Mensagem")) Then
                Mensagem = "0,00"
            Else
                Mensagem = MyDR.Item("Mensagem")
            End If

            Código = MyDR.Item("Código")

            If IsDBNull(MyDR.Item("Descrição")) Then
                descrição = ""
            Else
                descrição = MyDR.Item("Descrição")

            End If

            ' Each record uses 6 slots: two blank spacing slots, three drawn lines at i+3, i+4 and
            ' i+5, and one more slot after them. The limit is checked only before a record starts,
            ' so a block begun just under the limit still finishes on the same page.
            i = i + 3

            contLinhas = Margemdoinicio + (i * fonteCorpo.GetHeight(e.Graphics))
            e.Graphics.DrawString("Código:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 50, contLinhas, New StringFormat)
            e.Graphics.DrawString(Código.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 100, contLinhas, New StringFormat)

            e.Graphics.DrawString("Descrição:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 150, contLinhas, New StringFormat)
            e.Graphics.DrawString(descrição.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 220, contLinhas, New StringFormat)

            e.Graphics.DrawString("CalcularIpi:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 590, contLinhas, New StringFormat)
            e.Graphics.DrawString(CalcularIpi.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 660, contLinhas, New StringFormat)

            i = i + 1
            contLinhas = Margemdoinicio + (i * fonteCorpo.GetHeight(e.Graphics))
            e.Graphics.DrawString("EntrSaída:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 34, contLinhas, New StringFormat)
            e.Graphics.DrawString(EntrSaída.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 100, contLinhas, New StringFormat)

            e.Graphics.DrawString("IcmsSobreIpi:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 575, contLinhas, New StringFormat)
            e.Graphics.DrawString(IcmsSobreIpi.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 660, contLinhas, New StringFormat)

            e.Graphics.DrawString("CalcularIcms:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 150, contLinhas, New StringFormat)
            e.Graphics.DrawString(CalcularIcms.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 235, contLinhas, New StringFormat)

            i = i + 1
            contLinhas = Margemdoinicio + (i * fonteCorpo.GetHeight(e.Graphics))
            e.Graphics.DrawString("BaseCálculoIpi:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 3, contLinhas, New StringFormat)
            e.Graphics.DrawString(BaseCálculoIpi.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 100, contLinhas, New StringFormat)

            e.Graphics.DrawString("Mensagem:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 150, contLinhas, New StringFormat)
            e.Graphics.DrawString(Mensagem.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 230, contLinhas, New StringFormat)

            e.Graphics.DrawString("BaseCálculoIcms:".ToString, FonteContorno, Brushes.Black, Margemdaesquerda + 550, contLinhas, New StringFormat)
            e.Graphics.DrawString(BaseCálculoIcms.ToString, fonteCorpo, Brushes.Black, Margemdaesquerda + 660, contLinhas, New StringFormat)

            i = i + 1
        End While
        'rodapé - linha e texto   
        e.Graphics.DrawLine(ApenasCursor, Margemdaesquerda, Margemdobaixo, MargemdabDireita, Margemdobaixo) 'rodapé
        ' The footer line and text are drawn at the bottom margin, below the last possible record
        ' block.
        e.Graphics.DrawString(System.DateTime.Now.ToString, fonteRodape, Brushes.Black, Margemdaesquerda, Margemdobaixo, New StringFormat) 'data da impressão

        ' A page asks for another only when the slot count plus 1 passes the limit, that is, when
        ' the page was filled, and another record remains; that record, read ahead here, opens the
        ' next page. A page that ran out after one record ends at 6 + 1 = 7, which is under 55, so
        ' printing stops.
        i = i + 1
        e.Graphics.DrawString("Página : " & paginaAtual, fonteRodape, Brushes.Black, MargemdabDireita - 50, Margemdobaixo, New StringFormat) 'numero da pagina
        paginaAtual += 1 'variavel para armazenar quantas paginas for necessario
        ' AndAlso skips the Read when the page was not full, so a short page never consumes a row.
        ' When the page is full but Read finds no row, printing also ends.
        If i > linhasNaPagina AndAlso MyDR.Read Then
            linhaPendente = True
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub

    ''' <summary>
    ''' Runs once after the last page. Each reader is closed before its connection, releasing both
    ''' connections opened in Begin_Print.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)

        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        Conexaoempresa.Close()

    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

End Class
