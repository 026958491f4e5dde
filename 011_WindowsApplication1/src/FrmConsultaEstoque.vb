' Shows the stock of the product selected in the procuraprodutos grid for each company, one grid
' row per company. On load it checks that a product code is selected, sets up a two-column grid
' and then fills it. Filling loops over the companies returned by BLL.Empresa and, for each
' SQL-type company, opens an OLE DB connection to that company's database. Each query adds the
' company's Fantasia with its computed stock or "Não disponível". The connection string,
' connection, command and reader are shared module variables (ConnectionString2, ConexaoSQL, cmd,
' MyDR) that are reassigned on each pass.
Imports System.Data
Imports WindowsApplication1.ComprasModulo
Imports System.Data.OleDb

Public Class FrmConsultaEstoque


    Dim oListadeempresas As New BLL.Empresa
    Dim Listadeempresas As New List(Of Model.Empresa)

    ''' <summary>
    ''' Reads SelectedRows(0) of the search grid, so a row must already be selected there; a DBNull
    ''' code shows a message and returns before the grid is configured, leaving the form empty.
    ''' </summary>
    Private Sub FrmConsultaEstoque_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If IsDBNull(procuraprodutos.DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
            MsgBox("Selecionar produto para pesquisa.", MsgBoxStyle.Information)
            Exit Sub
        End If

        configuraDataGridView()
        preencheDataGridView()

    End Sub

    ''' <summary>
    ''' Companies whose TipoBcoDados is not "SQL" get no row, and a branch that fails to connect
    ''' gets only a message box, so the grid can hold fewer rows than companies.
    ''' </summary>
    Private Sub preencheDataGridView()

        Dim contador As Integer
        DataGridView1.Rows.Clear()

        ' A Nothing result stops here, before the wait cursor is set, so the cursor needs no reset
        ' on this path.
        Listadeempresas = oListadeempresas.ConsultarListaDeEmpresas

        If IsNothing(Listadeempresas) Then
            MsgBox("Empresas não localizadas, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        For contador = 0 To Listadeempresas.Count - 1

            If Listadeempresas(contador).TipoBcoDados = "SQL" Then

                Try
                    ' The stored password goes through CripSenha before use; Connect Timeout=10
                    ' bounds the wait for each offline branch to about ten seconds.
                    ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & Listadeempresas(contador).Usuario & ";" & _
"Password=" & CripSenha(Listadeempresas(contador).Senha) & ";Initial Catalog=" & Listadeempresas(contador).NomeDoBanco & ";" & _
"Data Source=" & Listadeempresas(contador).Servidor

                    ConexaoSQL = New OleDb.OleDbConnection(ConnectionString2)
                    Try

                        If ConexaoSQL.State = ConnectionState.Closed Then ConexaoSQL.Open()

                        ' Stock is derived per row, e.g. estoque_anterior 50, entradas 20, saídas
                        ' 15 gives 35; OLE DB binds the ? placeholder by position, so the
                        ' parameter name added below does not matter.
                        MySql = "select estoque_anterior + entradas - saídas as estoque from produtos where estoque_codigo=?"
                        cmd = New OleDbCommand(MySql, ConexaoSQL)
                        cmd.Parameters.AddWithValue("@estoque_codigo", CStr(procuraprodutos.DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value))
                        ' CloseConnection ties the connection's lifetime to the reader, so closing
                        ' MyDR also closes ConexaoSQL.
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                        If MyDR.HasRows = True Then
                            If MyDR.Read = True Then

                                DataGridView1.Rows.Add(Listadeempresas(contador).Fantasia, MyDR("estoque"))

                            Else

                                DataGridView1.Rows.Add(Listadeempresas(contador).Fantasia, "Não disponível")

                            End If

                        Else

                            DataGridView1.Rows.Add(Listadeempresas(contador).Fantasia, "Não disponível")

                        End If

                    Catch ex As Exception

                        MsgBox("Filial: " & Listadeempresas(contador).Fantasia & " não esta on-Line.", MsgBoxStyle.Critical)

                    Finally

                        ' Runs on success and failure alike, so each company's reader and
                        ' connection are closed before the next pass replaces them.
                        If MyDR IsNot Nothing AndAlso Not MyDR.IsClosed Then MyDR.Close()
                        ConexaoSQL.Close()

                    End Try

                Catch ex As Exception

                    MsgBox("Não foi possível consultar Filial: " & Listadeempresas(contador).Fantasia & " " & Err.Description)

                End Try

            End If

        Next

        ConexaoSQL.Close()
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Rows are added by column position, so this must run before preencheDataGridView; Dock Fill
    ''' makes the grid fill the form regardless of Location and Size.
    ''' </summary>
    Private Sub configuraDataGridView()

        Me.Controls.Add(DataGridView1)
        DataGridView1.ColumnCount = 2


        Dim estiloCabecalho As DataGridViewCellStyle

        estiloCabecalho = DataGridView1.ColumnHeadersDefaultCellStyle

        estiloCabecalho.BackColor = Color.Tomato
        estiloCabecalho.ForeColor = Color.White
        estiloCabecalho.Font = New Font(DataGridView1.Font, FontStyle.Bold)

        With DataGridView1

            .Name = "DataGridView1"
            .Location = New Point(8, 8)
            .Size = New Size(250, 200)
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False

            .Columns(0).Name = "Loja"
            .Columns(0).Width = 300

            .Columns(1).Name = "Estoque"
            .Columns(1).Width = 150
            .Columns(1).DefaultCellStyle.Font = New Font(DataGridView1.DefaultCellStyle.Font, FontStyle.Bold)
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .MultiSelect = False
            .Dock = DockStyle.Fill

        End With

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Escape closes the stock window.
    ''' </summary>
    Private Sub FrmConsultaEstoque_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub FrmConsultaEstoque_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

End Class
