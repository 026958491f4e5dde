' Lets the user search products by description, notes, reference or barcode, filter by line,
' sector and brand, and hand the chosen product's code to another form. On load, each filter combo
' is filled from its lookup table. A search turns the chosen combo descriptions into codes, builds
' a WHERE clause in the shared ws_opção string with OleDb "?" placeholders, and binds the result
' to the grid. A double-click on a row sends the code to FrmMenu or ItensNota, depending on
' ws_tela.
Imports System.Data.OleDb

Public Class procuraprodutos

    ''' <summary>
    ''' F5 runs the same reset as the Limpar button.
    ''' </summary>
    Private Sub procuraprodutos_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F5 Then
            btLimpar.PerformClick()
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each combo is filled once, and its first item is left blank so the filter can be
        ' cleared.
        EncheCombo(txtLinha, "select * from linha", "Linha_descricao")
        EncheCombo(txtSetor, "select * from setor", "setor_descricao")
        EncheCombo(txtmarca, "select * from marca", "marca")
    End Sub

    Private Sub btProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btProcurar.Click
        ' The same "%text%" value feeds every LIKE placeholder. When the box is empty it becomes
        ' "%%".
        Dim filtro As String = "%" & Trim(txtProcurarPor.Text) & "%"
        Dim parametros As New List(Of String)
        Me.Cursor = Cursors.WaitCursor
        ' ws_opção is shared state, so it is reset before each search. Otherwise clauses from the
        ' last search would pile up.
        ws_opção = ""

        If CheckNaoListarZero.Checked = True Then
            ' Current stock is estoque_anterior + entradas − saídas. For example, 10 + 5 − 15 = 0,
            ' so that product is left out.
            ws_opção = " where estoque_anterior+entradas-saídas <> 0 "
        End If
        If txtLinha.Text <> "" Then
            ' Turns the shown description into its code through ws_codigocombo. The code is then
            ' put into the SQL text directly, not passed as a parameter.
            VerificarCombos("linha", txtLinha.Text, "linha_descricao", "linha_codigo")
            ws_codLinha = ws_codigocombo
            ws_opção = ws_opção & " and  estoque_linha=" & ws_codLinha & " "

        End If
        If txtSetor.Text <> "" Then
            VerificarCombos("setor", txtSetor.Text, "setor_descricao", "setor_codigo")
            ws_codSetor = ws_codigocombo
            ws_opção = ws_opção & " and estoque_setor=" & ws_codSetor & " "

        End If
        If txtmarca.Text <> "" Then
            VerificarCombos("marca", txtmarca.Text, "marca", "código")
            ws_CodMarca = ws_codigocombo
            ws_opção = ws_opção & " and estoque_marca=" & ws_CodMarca & " "

        End If
        If Trim(txtProcurarPor.Text) <> "" Then
            ' In VB, an empty string equals Nothing, so this branch runs when no clause has been
            ' added yet.
            If ws_opção = Nothing Then
                ws_opção = ws_opção & " where  estoque_descrição  like ? "

            Else
                ws_opção = ws_opção & " and estoque_descrição  like ? "
            End If
            ' OleDb placeholders are matched by position. Parameters must be added in the same
            ' order their "?" marks appear in ws_opção.
            parametros.Add(filtro)
        End If


        If CheckProcurarOBS.Checked = True Then
            ' This is ANDed with the description filter, so a row must match the text in both
            ' fields when both apply.
            ws_opção = ws_opção & "  and  estoque_memo like ? "
            parametros.Add(filtro)
        End If
        If CheckProcurarREFCodBarras.Checked = True Then
            ' Two placeholders need two copies of the filter, added in order.
            ws_opção = ws_opção & "  and (estoque_codbarras like ? or estoque_referência like ?)"
            parametros.Add(filtro)
            parametros.Add(filtro)

        End If
        ' The code always appends clauses with " and". If the stock checkbox was off, the first
        ' clause needs rewriting. Example: " and  estoque_linha=3 " trims to "and  estoque_linha=3
        ' ", Substring(4) gives " estoque_linha=3 ", and the result is " where  estoque_linha=3 ".
        If ws_opção.TrimStart().StartsWith("and ") Then
            ws_opção = " where " & ws_opção.TrimStart().Substring(4)
        End If
        ' The seven aliased columns fix the grid's column order. The width and alignment indexes
        ' below depend on it.
        MySql = "select estoque_codigo as [Código], estoque_Referência as [Referência],estoque_descrição as [Descrição],format(estoque_tabela,'##0.00') as [Preço] ,format(estoque_anterior+entradas-saídas,'##0') as [Estoque],estoque_local as  [Localização],estoque_memo as[Obs] from produtos " & ws_opção

        Dim comando As New OleDbCommand(MySql, Conexao)
        For Each parametro As String In parametros
            comando.Parameters.AddWithValue("?", parametro)
        Next
        da = New OleDbDataAdapter(comando)
        ds = New DataSet()
        ' Fill opens and closes Conexao itself if it is closed.
        da.Fill(ds, "produtos")
        DataGridViewProcuraProduto.DataSource = ds.Tables("produtos")

        DataGridViewProcuraProduto.RowTemplate.Height = 40
        DataGridViewProcuraProduto.RowTemplate.MinimumHeight = 40

        DataGridViewProcuraProduto.GridColor = Color.Red
        DataGridViewProcuraProduto.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewProcuraProduto.BackgroundColor = Color.LightGray
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewProcuraProduto.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewProcuraProduto.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewProcuraProduto.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewProcuraProduto.AllowUserToResizeColumns = False
        DataGridViewProcuraProduto.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewProcuraProduto.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' Indexes 0–6 match Código through Obs in the SELECT. Columns 3 (Preço) and 4 (Estoque)
        ' are numeric and right-aligned.
        DataGridViewProcuraProduto.Columns(0).Width = 50
        DataGridViewProcuraProduto.Columns(1).Width = 100
        DataGridViewProcuraProduto.Columns(2).Width = 250
        DataGridViewProcuraProduto.Columns(3).Width = 70
        DataGridViewProcuraProduto.Columns(4).Width = 60
        DataGridViewProcuraProduto.Columns(5).Width = 70
        DataGridViewProcuraProduto.Columns(6).Width = 200
        DataGridViewProcuraProduto.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewProcuraProduto.Focus()
        Me.Cursor = Cursors.Default


    End Sub

    Private Sub txtProcurarPor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtProcurarPor.KeyPress
        ' Enter runs the search. Marking the key handled stops the TextBox from processing it.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                e.Handled = True
                btProcurar.PerformClick()
            End If
        End If

    End Sub

    Private Sub txtProcurarPor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcurarPor.TextChanged

    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        ' Unbinds the grid and clears the filter texts. Checkbox states are kept.
        DataGridViewProcuraProduto.DataSource = Nothing
        txtLinha.Text = ""
        txtSetor.Text = ""
        txtmarca.Text = ""
        txtProcurarPor.Text = ""
        txtProcurarPor.Focus()

    End Sub

    Private Sub EncheCombo(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        NomeCombo.Items.Add("")
        Dim ConexaoCombo As New OleDb.OleDbConnection(ConnectionString)
        MySql = Sql
        cmd = New OleDb.OleDbCommand(MySql, ConexaoCombo)
        Try
            cmd.Connection.Open()
            ' CloseConnection closes the dedicated ConexaoCombo when the reader is closed.
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first Read loads row one. The loop then adds each later row until Read returns
            ' False, so an empty table leaves only the blank item.
            If MyDrCombo.Read = True Then
                NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                Do Until MyDrCombo.Read = False
                    NomeCombo.Items.Add(MyDrCombo(NomeCampo))
                Loop
            End If
            MyDrCombo.Close()
        Catch ex As Exception
            ' On any error the combo keeps only the rows added so far, and the search still works
            ' without that filter.
            MsgBox("Erro Durante Leitura da Tabela " & NomeCampo & ".", MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the row whose campo equals Chave and stores its CódigoRetorno column in the shared
    ''' ws_codigocombo, which btProcurar_Click then reads.
    ''' </summary>
    Private Sub VerificarCombos(ByVal Nome As String, ByVal Chave As String, ByVal campo As String, ByVal CódigoRetorno As String)
        MySql = " select * from " & Nome & " where " & campo & "=?;"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Chave)
        Try
            ' The reader below uses CloseConnection, so Conexao may be closed on entry and is
            ' reopened here.
            If Conexao.State <> ConnectionState.Open Then Conexao.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                ws_codigocombo = MyDR(CódigoRetorno)
            Else
                ' If no row has that description, ws_codigocombo becomes the highest existing code
                ' plus one. For example, codes 1–7 give 8.
                MySql = " select max(" & CódigoRetorno & ") as [CodigoMax] from " & Nome
                cmd = New OleDb.OleDbCommand(MySql, Conexao)
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    ws_codigocombo = MyDR("CodigoMax") + 1
                End If

                Exit Sub
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela: " & Nome, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub DataGridViewProcuraProduto_CellContentDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentDoubleClick


    End Sub

    Private Sub txtLinha_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLinha.SelectedIndexChanged
        ' Choosing a combo item starts a search right away. Focus goes to btProcurar, and the
        ' Enter keystroke clicks it.
        btProcurar.Focus()
        System.Windows.Forms.SendKeys.Send("{ENTER}")
    End Sub

    Private Sub txtSetor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSetor.SelectedIndexChanged
        btProcurar.Focus()
        System.Windows.Forms.SendKeys.Send("{ENTER}")
    End Sub
    Private Sub txtmarca_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtmarca.SelectedIndexChanged
        btProcurar.Focus()
        System.Windows.Forms.SendKeys.Send("{ENTER}")
    End Sub
    Private Sub DataGridViewProcuraProduto_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellContentClick

    End Sub
    Private Sub DataGridViewProcuraProduto_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellClick
    End Sub
    Private Sub DataGridViewProcuraProduto_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewProcuraProduto.CellDoubleClick
        ' FullRowSelect means a double-click normally selects the row. This guard covers the case
        ' where nothing is selected.
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then Exit Sub
        ' ws_tela says which form opened the search. "Relatórios" fills the menu's code and
        ' description fields (grid cells 0 and 2), and every other value feeds the invoice item
        ' form.
        If ws_tela = "Relatórios" Then
            FrmMenu.txtCodpro.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
            FrmMenu.txtDescriçãoProduto.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(2).Value
            FrmMenu.txtCodpro.Focus()
            Me.Close()
            Exit Sub

        End If
        ItensNota.Codpro.Enabled = True
        ItensNota.Codpro.Text = DataGridViewProcuraProduto.SelectedRows(0).Cells(0).Value
        ItensNota.Codpro.Focus()
        ' The sent Enter reaches ItensNota.Codpro, which has focus. That lets its own Enter
        ' handling load the product for the code just set.
        System.Windows.Forms.SendKeys.Send("{ENTER}")
        Me.Close()

    End Sub
End Class
