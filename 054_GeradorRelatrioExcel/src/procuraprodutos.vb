' Product lookup form. A search lists every product from the main database in the upper grid,
' selects the first row, and loads the services for that product's code into the lower grid. The
' servico key in the ini's Produtos section decides whether the services grid is shown and whether
' clicking a product refreshes it. Double-click or Enter on a product copies its code and
' description into FrmMenu and closes the form, and F5 clears the search. Queries go through the
' shared Conexao and mysql fields of Module1.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing
Imports Gerador_Relatório_Excel.Module1
Public Class procuraprodutos
    Private Sub procuraprodutos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' F5 reuses the clear button's handler, so both paths reset the same state.
            btLimpar.PerformClick()
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim Service As String
        ' A buffer size of 3 reads at most two characters; "S" in either case enlarges the product
        ' grid, and any other value hides the services grid.
        Service = Trim(Fu_le_Meuini("Produtos", "servico", 3))
        If UCase(Service) = "S" Then
            DataGridViewProcuraProduto.Height = 450
        Else
            DataGridViewServiços.Visible = False
        End If

    End Sub
    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click


        Conexao = New OleDbConnection(ConnectionString)

        ' No WHERE clause, so every product comes back, sorted by description. Stock is derived as
        ' estoque_anterior + entradas - saídas. The column order fixes the indexes used below and
        ' in the selection handlers: 0 code, 2 description, 6 image file.
        mysql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_tabela,'##0.00') as [Preço] ,format(estoque_anterior+entradas-saídas,'##0') as [Estoque],estoque_memo as[Obs],estoque_figura from produtos   order by estoque_descrição "

        Dim mydr6 As New OleDbDataAdapter(mysql, Conexao)

        Dim ds As New DataSet
        ' Fill opens the connection itself and closes it afterwards, so no explicit Open or Close
        ' is needed.
        mydr6.Fill(ds, "produtos")

        DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")


        DataGridViewProcuraProduto.RowTemplate.Height = 30
        DataGridViewProcuraProduto.RowTemplate.MinimumHeight = 30
        DataGridViewProcuraProduto.GridColor = Color.Red
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False

        ' esta faz o datagrid ficar listrado
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Widths are set by position and follow the order of the SELECT list.
        DataGridViewProcuraProduto.Columns(0).Width = 50

        DataGridViewProcuraProduto.Columns(1).Width = 100

        DataGridViewProcuraProduto.Columns(2).Width = 350
        'Preço
        DataGridViewProcuraProduto.Columns(3).Width = 70
        'Estoque Atual
        DataGridViewProcuraProduto.Columns(4).Width = 60
        'Obs
        DataGridViewProcuraProduto.Columns(5).Width = 600

        'Ocultando esse campo para segunda fase
        DataGridViewProcuraProduto.Columns(6).Visible = False

        DataGridViewProcuraProduto.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Conexao = Nothing

        ' Selecting the first row has to come before VisualizarServiços, which reads the code from
        ' SelectedRows(0); with no products, Rows(0) raises an exception.
        DataGridViewProcuraProduto.Rows(0).Selected = True
        VisualizarServiços()
        DataGridViewProcuraProduto.Focus()

    End Sub

    Private Sub txtProcurarPor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProcurarPor.KeyPress
        ' Enter in the search box is swallowed and runs the search instead.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If e.KeyChar = Convert.ToChar(13) Then
                e.Handled = True
                btProcurar.PerformClick()
            End If
        End If
    End Sub

    Private Sub txtProcurarPor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcurarPor.TextChanged

    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        ' Only the product grid and the search text are cleared; the services grid keeps its last
        ' contents.
        DataGridViewProcuraProduto.DataSource = Nothing
        txtProcurarPor.Text = ""

        txtProcurarPor.Focus()
    End Sub
    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)

    End Sub
    Private Sub VerificarCombos(Nome As String, Chave As String, campo As String, CódigoRetorno As String)

    End Sub
    ''' <summary>
    ''' Loads the services for the code in column 0 of the selected product row. Three local names
    ''' supply the column aliases for the three formatted price values.
    ''' </summary>
    Private Sub VisualizarServiços()
        Conexao = New OleDbConnection(ConnectionString)

        Dim Retifica As String = "Retifica"
        Dim Mecenica As String = "Mecanica"
        Dim Balcao As String = "Balcao"

        mysql = "select codpro,Servico as Serviço,format(Valor1,'0.00') as " & Retifica & " ,format(valor2,'0.00') as " & Mecenica & ",format(valor3,'0.00') as " & Balcao & " from servicos where codpro=?"
        Dim mydr6 As New OleDbDataAdapter(mysql, Conexao)
        ' OLE DB binds ? parameters by position, so the parameter name is irrelevant; the code is
        ' sent as a string.
        mydr6.SelectCommand.Parameters.AddWithValue("?", Convert.ToString(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value))

        Dim ds As New DataSet
        mydr6.Fill(ds, "Serviço")

        DataGridViewServiços.DataSource = ds.Tables("Serviço")


        DataGridViewProcuraProduto.RowTemplate.Height = 30
        DataGridViewProcuraProduto.RowTemplate.MinimumHeight = 30
        DataGridViewServiços.GridColor = Color.Red
        DataGridViewServiços.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewServiços.BackgroundColor = Color.LightGray
        DataGridViewServiços.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewServiços.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewServiços.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewServiços.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewServiços.AllowUserToResizeColumns = False

        ' esta faz o datagrid ficar listrado
        DataGridViewServiços.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewServiços.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Column 0 repeats the product code used for the filter, so it is hidden; the three price
        ' columns at 2 to 4 are right-aligned.
        DataGridViewServiços.Columns(0).Visible = False

        DataGridViewServiços.Columns(1).Width = 500

        DataGridViewServiços.Columns(2).Width = 100

        DataGridViewServiços.Columns(3).Width = 100

        DataGridViewServiços.Columns(4).Width = 100
        DataGridViewServiços.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewServiços.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewServiços.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Conexao = Nothing
        DataGridViewServiços.Focus()

    End Sub

    Private Sub DataGridViewProcuraProduto_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellClick
        ' Header clicks report row -1 and are ignored.
        If e.RowIndex = -1 Then
            Exit Sub
        End If
        ' The ini is read again on every click, so changing servico takes effect without reopening
        ' the form; ini keys are case-insensitive, so "Servico" matches the key read at load.
        Dim Servico = UCase(Fu_le_Meuini("Produtos", "Servico", 3))
        If Servico = "S" Then
            VisualizarServiços()
        End If

    End Sub

    Private Sub DataGridViewProcuraProduto_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentDoubleClick

    End Sub

    Private Sub txtLinha_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Focusing btProcurar and then sending Enter makes the focused button handle the key,
        ' which runs the search.
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub txtSetor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub txtmarca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        btProcurar.Focus()
        SendKeys.Send("{ENTER}")
    End Sub

    Private Sub DataGridViewProcuraProduto_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentClick

    End Sub

    Private Sub DataGridViewProcuraProduto_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellDoubleClick
        ' Only the code cell is checked for DBNull; the description is copied as it is. FrmMenu
        ' here is the project's default instance of that form.
        If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
            FrmMenu.txtCodpro.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
            FrmMenu.txtDescriçãoProduto.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(2).Value
            Me.Close()

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells(6).Value) Then
            ' The image path is the application folder, a figuras subfolder and the file name held
            ' in hidden column 6; Process.Start opens it with whatever program is associated with
            ' its type.
            Process.Start(Module1.App_Path() & "figuras\" & DataGridViewProcuraProduto.SelectedRows(0).Cells(6).Value)
        End If
    End Sub

    ''' <summary>
    ''' Enter on the grid has the same effect as a double-click: code and description go to FrmMenu
    ''' and the form closes.
    ''' </summary>
    Private Sub DataGridViewProcuraProduto_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridViewProcuraProduto.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not IsDBNull(DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value) Then
                FrmMenu.txtCodpro.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
                FrmMenu.txtDescriçãoProduto.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(2).Value
                Me.Close()

            End If
        End If
    End Sub
End Class
