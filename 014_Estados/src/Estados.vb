' Shows the records of the Estados table in a grid and lets the user add, edit, delete and print
' them. On load it reads company and user settings from the registry, looks up the company through
' BLL.Empresa, builds ConnectionString, fills the carrier combo of CadEstados and loads the grid,
' in that order, because every later query uses ConnectionString. Adding and editing both open the
' CadEstados dialog, with the shared Tela value set to "Novo" or "Editar". Printing opens a reader
' in BeginPrint, reads it page by page in PrintPage and closes it in EndPrint. Conexao, cmd, MyDR
' and MySql are shared variables declared outside this class, so each handler replaces what the
' previous one left there.
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.IO
Public Class Estados
    ''' <summary>
    ''' Business object used for every company lookup by code.
    ''' </summary>
    Dim OEmpresas As New BLL.Empresa
    ''' <summary>
    ''' Current company record. CarregarEmpresas replaces it, and the Jet branch of AbreBancoDados
    ''' replaces it again; its fields supply the connection settings.
    ''' </summary>
    Dim EMpresas As New Model.Empresa
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' "Novo" tells the dialog to insert. Sigla is enabled because the user types the key only
        ' when creating a record; EditaEstado disables it again.
        Tela = "Novo"
        CadEstados.txtSigla.Enabled = True
        CadEstados.ShowDialog()
    End Sub

    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        EditaEstado()
    End Sub

    Sub EditaEstado()
        ' On an empty grid CurrentRow would be Nothing, so the method stops here before any cell
        ' is read.
        If DataEstados.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Centro de Custo.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        Tela = "Editar"
        ' Cell names match the column aliases produced by CarregaGrid, such as [Aliq Interna] and
        ' ST. A null cell leaves the matching dialog field as it was, because CadEstados is a
        ' shared instance whose fields are not cleared here.
        If (IsDBNull(DataEstados.CurrentRow.Cells("sigla").Value) = False) Then
            CadEstados.txtSigla.Text = Trim(DataEstados.CurrentRow.Cells("sigla").Value)
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("estado").Value) = False) Then
            CadEstados.txtDescEstado.Text = Trim(DataEstados.CurrentRow.Cells("estado").Value)
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("icms").Value) = False) Then
            ' The grid holds these numbers as text, because CarregaGrid formats them with Format()
            ' in SQL. That is why they are compared with "" and converted back to Double. For
            ' example, the text "18.50" becomes 18.5 and then "18.50" again.
            If (DataEstados.CurrentRow.Cells("icms").Value <> "") Then
                CadEstados.txtICMS.Text = Format$(Convert.ToDouble(DataEstados.CurrentRow.Cells("icms").Value), "#0.00")
            End If
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("aliq Interna").Value) = False) Then
            If (DataEstados.CurrentRow.Cells("aliq Interna").Value <> "") Then
                CadEstados.txtAliqInter.Text = Format$(Convert.ToDouble(DataEstados.CurrentRow.Cells("aliq Interna").Value), "#0.00")
            End If
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("FCP").Value) = False) Then
            If (DataEstados.CurrentRow.Cells("fcp").Value <> "") Then
                CadEstados.TxtFCP.Text = Format$(Convert.ToDouble(DataEstados.CurrentRow.Cells("fcp").Value), "#0.00")
            End If
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("ST").Value) = False) Then
            ' The table stores ST as S or N. These become the combo texts Sim and Não, and any
            ' other non-null value clears the combo.
            If Trim(DataEstados.CurrentRow.Cells("ST").Value) = "S" Then
                CadEstados.cbSitTributaria.Text = "Sim"
            ElseIf Trim(DataEstados.CurrentRow.Cells("ST").Value) = "N" Then
                CadEstados.cbSitTributaria.Text = "Não"
            Else
                CadEstados.cbSitTributaria.Text = ""
            End If
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("margem").Value) = False) Then
            CadEstados.txtMargem.Text = Trim(DataEstados.CurrentRow.Cells("margem").Value)
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("transporte").Value) = False) Then
            ' The carrier is looked up by its numeric code, and Val turns non-numeric text into 0.
            ' CloseConnection ties the connection's lifetime to the reader's.
            MySql = " select * from transportadora where código=" & Val(DataEstados.CurrentRow.Cells("transporte").Value)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read() Then
                CadEstados.ComboTransporte.Text = MyDR("empresa")
                ' CodTransp keeps the carrier code for the dialog. It is 0 when the code is not
                ' found in transportadora.
                CodTransp = MyDR("código")
            Else
                CadEstados.ComboTransporte.Text = "Não Catalogada."
                CodTransp = 0
            End If
        Else
            ' With no carrier stored, SelectedIndex -1 leaves the combo with no item chosen.
            CadEstados.ComboTransporte.SelectedIndex = -1
        End If

        If (IsDBNull(DataEstados.CurrentRow.Cells("IEST").Value) = False) Then
            If (DataEstados.CurrentRow.Cells("IEST").Value <> "") Then
                CadEstados.TextIEST.Text = DataEstados.CurrentRow.Cells("IEST").Value.ToString()
            End If
        End If
        If (IsDBNull(DataEstados.CurrentRow.Cells("Protocolo").Value) = False) Then
            If (DataEstados.CurrentRow.Cells("Protocolo").Value <> "") Then
                CadEstados.TxtProtocolo.Text = DataEstados.CurrentRow.Cells("Protocolo").Value.ToString()
            End If
        End If
        ' Sigla is the key that the delete matches on, so it is locked while an existing record is
        ' edited.
        CadEstados.txtSigla.Enabled = False
        CadEstados.txtDescEstado.Focus()
        CadEstados.ShowDialog()
    End Sub

    Private Sub VerificarCombos(ByVal NomeCombo As ComboBox, ByVal NomeCampo As String, ByVal ws_cod As String, ByVal NomeTabela As String, ByVal Sql As String)

    End Sub

    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        ExcluirEstado()
    End Sub

    Public Sub ExcluirEstado()

        ' Guard against an empty grid, so that CurrentRow is not read when there is no row.
        If DataEstados.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Estados.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' Column 1 is Estado, used only in the prompt. Answering No returns before any database
        ' work.
        If MsgBox("Confirma Exclusão do Estado: " & DataEstados.CurrentRow.Cells(1).Value & " ?", vbQuestion + vbYesNo,
                                                                 "Garmevio") = vbNo Then Exit Sub

        Conexao = New OleDbConnection(ConnectionString)
        ' OLE DB binds ? placeholders by position, so the parameter name "Estados" below has no
        ' effect. The value is the Sigla in column 0 of the current row.
        Dim sql As String = "Delete * from Estados where Sigla = ?"
        Dim cmds As New OleDbCommand(sql, Conexao)
        cmds.CommandType = CommandType.Text
        cmds.Parameters.Add(New OleDbParameter("Estados", DataEstados.CurrentRow.Cells(0).Value))

        Conexao.Open()
        Try
            cmds.ExecuteNonQuery()
            MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
        Catch excp As Exception
            ' Err.Description holds the text of the exception caught here.
            MsgBox("Erro ao Excluir Registro da Tabela Estados: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            Conexao.Close()
            Conexao.Dispose()
        End Try
        ' The grid reloads after both success and failure, so it shows what is in the table now.
        CarregaGrid()
    End Sub


    Public Sub CarregaGrid()
        Dim x As DataGridViewRow

        Try
            Conexao = New OleDbConnection(ConnectionString)
            ' Format() returns text, so ICMS, Aliq Interna and FCP arrive as strings. The column
            ' indexes used below depend on this select order: 0 Sigla, 1 Estado, 2 ICMS, 3 Aliq
            ' Interna, 4 FCP, 5 ST.
            MySql = " select Sigla, Estado, Format(ICMS, '#0.00') as ICMS,   Format(AliqInterna, '#0.00') as [Aliq Interna],Format(FCP, '0.00') as FCP,SitTributária as [ST],Transporte,IEST,margem,Protocolo from Estados Order By Sigla"
            da = New OleDbDataAdapter(MySql, Conexao)
            ds = New DataSet
            ' Fill opens and closes a closed connection by itself, so no explicit Open is needed
            ' here.
            da.Fill(ds, "Estados")


            ' The row template is set before binding so that each generated row gets a height of
            ' 20.
            x = DataEstados.RowTemplate
            x.Height = 20
            x.MinimumHeight = 20

            DataEstados.DataSource = ds.Tables("Estados")

            DataEstados.GridColor = Color.Red
            DataEstados.CellBorderStyle = DataGridViewCellBorderStyle.None
            DataEstados.BackgroundColor = Color.LightGray
            DataEstados.DefaultCellStyle.SelectionBackColor = Color.Green
            DataEstados.DefaultCellStyle.SelectionForeColor = Color.Yellow
            DataEstados.DefaultCellStyle.WrapMode = DataGridViewTriState.True
            DataEstados.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            DataEstados.AllowUserToResizeColumns = False
            DataEstados.RowsDefaultCellStyle.BackColor = Color.Bisque
            DataEstados.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
            DataEstados.Columns(0).Width = 40
            DataEstados.Columns(1).Width = 180
            DataEstados.Columns(2).Width = 40
            DataEstados.Columns(3).Width = 50
            DataEstados.Columns(4).Width = 40
            DataEstados.Columns(5).Width = 40
            Conexao = Nothing
            With DataEstados.Columns(0)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With

            ' Columns 2 to 5 hold the formatted numbers and ST, and they are right-aligned
            ' together with their headers.
            With DataEstados.Columns(2)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            With DataEstados.Columns(3)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            With DataEstados.Columns(4)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With

            With DataEstados.Columns(5)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With


        Catch excp As Exception
            MsgBox("Erro Durante Leitura da Tabela Estados: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        End Try
    End Sub

    Private Sub Estados_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' The Delete key goes through the same confirmation as the Excluir button.
            Case Keys.Delete
                ExcluirEstado()
        End Select
    End Sub

    Private Sub Catalagodelocais_Load_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' GetSetting returns the "" default when a key is absent. End stops the whole
            ' application, not just this form.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try
        ' This must run before AbreBancoDados, because it fills EMpresas and TipoBcoDados, which
        ' the connection string is built from.
        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)
        ' The carrier combo on CadEstados is filled once here, so the dialog's combo is already
        ' bound before add or edit opens it.
        EncheCombo("Transportadora", "código", "empresa", "select * from transportadora", CadEstados.ComboTransporte)
        CarregaGrid()
    End Sub
    Private Sub EncheCombo(ByVal Tabela As String, ByVal Chave As String, ByVal Campo As String, ByVal Sql As String,
                           ByVal Combo As ComboBox)
        ' Sql runs as given. Tabela only names the DataSet table that the combo is bound to.
        MySql = Sql
        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Dim Adaptador As OleDbDataAdapter = New OleDbDataAdapter(MySql, Conexao)
        Dim DsCombo As DataSet = New DataSet
        Adaptador.Fill(DsCombo, Tabela)
        ' Setting Text to "" after binding leaves no item shown as chosen, so a new record starts
        ' with a blank carrier.
        Combo.ValueMember = Chave
        Combo.DisplayMember = Campo
        Combo.DataSource = DsCombo.Tables(Tabela)
        Combo.Text = ""
    End Sub

    Private Sub VerificarNomeDoBancoDados()
        Dim Pos As Integer
        NomeDoBancoDados = ""
        PastaSistema = ""

        ' Scans from the last character back to the nearest backslash, building the file name one
        ' character at a time. For "C:\Dados\base.mdb" it collects "base.mdb" and stops at Pos 9,
        ' so PastaSistema becomes "C:\Dados\". With no backslash, Pos ends at 0, the whole string
        ' is the name, and the folder is "".
        For Pos = BancoDeDados.Length To 1 Step -1
            If Mid$(BancoDeDados, Pos, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid$(BancoDeDados, Pos, 1) & NomeDoBancoDados
        Next Pos
        PastaSistema = Mid$(BancoDeDados, 1, Pos)
    End Sub

    Private Sub CarregarEmpresas()
        ' If the saved code is not found, the method falls back to company 1 and saves "1" as the
        ' current code. If that also fails, End terminates the application.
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
        NomeEmpresa = EMpresas.Empresa
        ' TipoBcoDados changes only for SQL or POSTGRESQL. Any other value keeps whatever the
        ' shared variable already held.
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub AbreBancoDados(ByVal Empresa As String)
        ' Only "SQL" uses the SQLOLEDB provider. Every other type, POSTGRESQL included, goes to
        ' the Jet branch.
        If TipoBcoDados = "SQL" Then
            Try
                ' This branch uses the EMpresas loaded by CarregarEmpresas and ignores the Empresa
                ' argument. The test connection is opened and then closed, and a failure ends the
                ' application.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & EMpresas.Usuario & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & EMpresas.NomeDoBanco & ";Data Source=" & EMpresas.Servidor
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                Conexao.Open()
            Catch excp As Exception
                MsgBox(Err.Description)
                End
            End Try
            Conexao.Close()
        Else
            ' The company is looked up again by the given code. If it is missing, the method
            ' returns and ConnectionString keeps its previous value.
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)

            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            BancoDeDados = EMpresas.BancoDeDados
            VerificarNomeDoBancoDados()

            ' The folder and file name split by VerificarNomeDoBancoDados are joined back into the
            ' full path stored in BancoDeDados.
            ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Conexao = New OleDbConnection(ConnectionString)
            If File.Exists(BancoDeDados) = False Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' A new PrintDocument is made on each click, so the handlers below attach once per
        ' document instead of piling up on one object.
        PrintDocument1 = New PrintDocument()
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.ShowDialog()


        Dim printDoc As Printing.PrintDocument = PrintDocument1
        AddHandler printDoc.PrintPage, AddressOf pdRelatorios_PrintPage
        AddHandler printDoc.BeginPrint, AddressOf Begin_Print
        AddHandler printDoc.EndPrint, AddressOf End_Print

        ' The preview runs BeginPrint, PrintPage and EndPrint to render the pages. Printing from
        ' the preview runs them all again, which is why BeginPrint reopens the reader each time.
        Dim ppvw As New PrintPreviewDialog

        Try
            With ppvw
                .Document = printDoc
                .WindowState = FormWindowState.Maximized
                .PrintPreviewControl.Zoom = 1
                .Text = "Relação de  Estado"
                .ShowDialog()
            End With
        Catch excp As Exception
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub Begin_Print(ByVal sender As Object, ByVal e As PrintEventArgs)
        ' The reader opened here stays open across every PrintPage call. End_Print closes it.
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from Estados order by sigla "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader()
        RelatorioTitulo = "Lista de Estados"
        ' Page numbering restarts for each render, whether it is the preview or a print.
        paginaAtual = 1

    End Sub

    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        Dim printLinhas As Single = 0
        Dim yPos As Single = 0
        Dim contLinhas As Integer = 0
        Dim leftMargin As Single = e.MarginBounds.Left
        ' Data rows start 100 units below the top margin, which leaves room for the title and
        ' column headers drawn at fixed heights.
        Dim topMargin As Single = e.MarginBounds.Top + 100
        Dim rightMargin As Single = e.MarginBounds.Right
        Dim bottomMargin As Single = e.MarginBounds.Bottom

        Dim caneta As New Pen(Color.Black, 1)
        Dim fonteCabecalho As New Font("Arial", 9, FontStyle.Bold)
        Dim fonteTitulo1 As New Font("Arial", 15, FontStyle.Bold)
        Dim fonteTitulo2 As New Font("Arial", 12, FontStyle.Bold)
        Dim fonteRodape As New Font("Arial", 8)
        Dim fontePadrao As New Font("Arial", 9)

        contLinhas = 0

        Dim itens As Integer = 0

        e.Graphics.DrawString(RelatorioTitulo, fonteTitulo2, System.Drawing.Brushes.Black, leftMargin + 250, 120, New StringFormat())
        e.Graphics.DrawLine(caneta, leftMargin, 60, rightMargin, 60)
        e.Graphics.DrawLine(caneta, leftMargin, 160, rightMargin, 160)
        e.Graphics.DrawString(NomeEmpresa, fonteTitulo1, System.Drawing.Brushes.Blue, 100, 80, New StringFormat())
        e.Graphics.DrawString("Sigla", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 0, 170, New StringFormat())
        e.Graphics.DrawString("Estado", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 100, 170, New StringFormat())
        e.Graphics.DrawString("Icms", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 300, 170, New StringFormat())
        e.Graphics.DrawString("Aliq Interna", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 350, 170, New StringFormat())
        e.Graphics.DrawString("FCP", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 450, 170, New StringFormat())
        e.Graphics.DrawString("Transportadora", fonteCabecalho, System.Drawing.Brushes.Black, leftMargin + 520, 170, New StringFormat())
        e.Graphics.DrawLine(caneta, leftMargin, 190, rightMargin, 190)

        ' Rows per page equal the margin height divided by the line height, minus 9 for the header
        ' area. For example, 1000 / 15 - 9 = 57.67, which CInt rounds to 58.
        printLinhas = CInt(e.MarginBounds.Height / fontePadrao.GetHeight(e.Graphics) - 9)

        While contLinhas < printLinhas
            If MyDR.Read() = False Then
                Exit While
            Else
                ' Sigla, Estado and Icms are shared variables. They are overwritten on every row.
                Sigla = MyDR("Sigla")
                Estado = MyDR("Estado")
                Icms = MyDR("Icms")

                yPos = topMargin + (contLinhas * fontePadrao.GetHeight(e.Graphics))
                e.Graphics.DrawString(Sigla.ToString(), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 0, yPos, New StringFormat())
                e.Graphics.DrawString(Estado.ToString(), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 100, yPos, New StringFormat())
                e.Graphics.DrawString(Icms.ToString(), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 300, yPos, New StringFormat())
                e.Graphics.DrawString(MyDR("AliqInterna").ToString(), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 360, yPos, New StringFormat())
                e.Graphics.DrawString(MyDR("FCP").ToString(), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 450, yPos, New StringFormat())
                ' Each row that has a carrier runs its own lookup, on a new connection with a
                ' second reader, MyDR2. The name is cut to 25 characters so it fits the last
                ' column.
                If (IsDBNull(MyDR("Transporte")) = False) Then
                    MySql = " select * from transportadora where código=?"
                    Conexao = New OleDbConnection(ConnectionString)
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.Add(New OleDbParameter("código", MyDR("Transporte")))
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR2.Read() Then
                        e.Graphics.DrawString(Mid(MyDR2("empresa"), 1, 25), fontePadrao, System.Drawing.Brushes.Black, leftMargin + 500, yPos, New StringFormat())
                    Else
                        e.Graphics.DrawString("Não Catalogada", fontePadrao, System.Drawing.Brushes.Black, leftMargin + 500, yPos, New StringFormat())
                    End If
                    MyDR2.Close()
                End If
            End If
            ' This is reached only after a successful Read, because Exit While skips it when the
            ' rows run out.
            contLinhas = contLinhas + 1
        End While

        e.Graphics.DrawLine(caneta, leftMargin, bottomMargin, rightMargin, bottomMargin)
        ' The footer shows the current date and time at the bottom margin, with the page number on
        ' the right.
        e.Graphics.DrawString(Date.Now.ToString(), fonteRodape, System.Drawing.Brushes.Black, leftMargin, bottomMargin, New StringFormat())
        contLinhas = contLinhas + 1
        e.Graphics.DrawString("Página : " & paginaAtual, fonteRodape, System.Drawing.Brushes.Black, rightMargin - 50, bottomMargin, New StringFormat())

        paginaAtual = paginaAtual + 1

        ' This is decided from contLinhas after 1 is added, not from whether the reader has rows
        ' left. For example, with printLinhas 55, a full page gives 55+1 = 56 > 55, so another
        ' page follows.
        If contLinhas > printLinhas Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As PrintEventArgs)
        ' Closes the report reader opened in Begin_Print, along with whatever connection the
        ' shared Conexao holds at that moment.
        MyDR.Close()
        Conexao.Close()
    End Sub

    Private Sub DataEstados_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataEstados.CellClick

    End Sub


    Private Sub DataEstados_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataEstados.CellContentClick

    End Sub


    Private Sub DataEstados_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataEstados.DoubleClick
        ' Double-clicking a row opens it for editing, like the Alterar button.
        EditaEstado()
    End Sub
End Class
