''' <summary>
''' Lets the user pick one carrier quote for the current budget and copies it into the Orcamento
''' form. Load runs the freight calculation for CódigoDaEmpresa and ws_NumOrçamento, rebuilds the
''' grid with three columns and adds one row for each carrier whose result is present. The confirm
''' button then needs exactly one selected row. It writes that row's freight value into
''' Orcamento.txtFrete, sets Orcamento.cmbtransportadora to the full name for the carrier label, and
''' closes the form.
''' </summary>
Public Class FrmSelecionarFrete
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim row As Object

        ' If no row is selected, for example when no quotes were listed, the user is told to
        ' choose one and nothing is copied.
        If DataGridViewSelecionarFrete.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Frete.", MsgBoxStyle.Information)
            Exit Sub
        End If

        If DataGridViewSelecionarFrete.SelectedRows.Count > 1 Then
            MsgBox("Selecionar somente um valor de Frete.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' All rows are scanned instead of reading SelectedRows(0); after the two count checks only
        ' one row can match, so the Orcamento fields are written once.
        For Each row In DataGridViewSelecionarFrete.Rows
            If row.selected Then
                ' The cell value is assigned straight to Text, so it goes through an implicit
                ' conversion to a string.
                Orcamento.txtFrete.Text = DataGridViewSelecionarFrete.Rows(row.index).Cells("vr frete").Value
                ' The label is uppercased first, so "Welranex" from Load matches Case "WELRANEX"; a
                ' label with no Case still copies the freight but leaves cmbtransportadora
                ' unchanged.
                Select Case DataGridViewSelecionarFrete.Rows(row.index).Cells("Transportadora").Value.ToString.ToUpper
                    Case "WELRANEX"
                        Orcamento.cmbtransportadora.Text = "TAM LINHAS AEREAS S/A"
                    Case "TNT"
                        Orcamento.cmbtransportadora.Text = "TNT MERCURIO CAR. E ENC. EXPRESSAS S/A"
                    Case "SEDEX"
                        Orcamento.cmbtransportadora.Text = "EMPRESA BRAS. DE CORREIOS E TELEGRAFOS"
                    Case "RODOMAX"
                        Orcamento.cmbtransportadora.Text = "RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA"
                End Select
            End If
        Next
        Me.Close()

    End Sub

    Private Sub FrmSelecionarFrete_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim frete As Frete_Calcular.Frete = New Frete_Calcular.Frete

        ' Called with the company code, the budget number and the text "Orçamento"; its results
        ' are read back through frete.Municípios.
        frete.CalcularFretePedido(CódigoDaEmpresa, ws_NumOrçamento, "Orçamento")

        ' When no results come back the grid is left as it was: no columns are built and no rows
        ' are added.
        If frete.Municípios Is Nothing Then
            Exit Sub
        End If

        ' Visual settings only: selected rows show yellow text on green, and rows alternate Bisque
        ' and Beige backgrounds.
        DataGridViewSelecionarFrete.GridColor = Color.Red
        DataGridViewSelecionarFrete.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridViewSelecionarFrete.BackgroundColor = Color.LightGray
        DataGridViewSelecionarFrete.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridViewSelecionarFrete.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridViewSelecionarFrete.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridViewSelecionarFrete.AllowUserToResizeColumns = False
        DataGridViewSelecionarFrete.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridViewSelecionarFrete.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' The user cannot edit, add or delete rows and can select only one full row, which the
        ' confirm handler's count checks rely on.
        DataGridViewSelecionarFrete.AllowUserToAddRows = False
        DataGridViewSelecionarFrete.AllowUserToDeleteRows = False
        Me.DataGridViewSelecionarFrete.EditMode = DataGridViewEditMode.EditProgrammatically
        DataGridViewSelecionarFrete.MultiSelect = False
        DataGridViewSelecionarFrete.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ' Columns and rows are cleared before they are added again, so every load gives the same
        ' layout whatever the designer defined.
        DataGridViewSelecionarFrete.Columns.Clear()
        DataGridViewSelecionarFrete.Rows.Clear()
        ' The name Transportadora must match the name the confirm handler reads.
        DataGridViewSelecionarFrete.Columns.Add("Transportadora", "Transportadora")
        DataGridViewSelecionarFrete.Columns.Add("Vr Frete", "Vr Frete")
        DataGridViewSelecionarFrete.Columns.Add("Prazo", "Prazo")

        DataGridViewSelecionarFrete.Columns("Transportadora").Width = 140
        DataGridViewSelecionarFrete.Columns("Vr Frete").Width = 100
        DataGridViewSelecionarFrete.Columns("Vr Frete").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewSelecionarFrete.Columns("Prazo").Width = 60
        DataGridViewSelecionarFrete.Columns("Prazo").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' One row is added for each carrier whose entry is not Nothing, in the fixed order
        ' Welranex, Rodomax, Sedex, TNT, holding label, freight value and deadline in column
        ' order. For example, if only Sedex and TNT are set, two rows appear and Sedex is first.
        If Not frete.Municípios.Welranex Is Nothing Then
            DataGridViewSelecionarFrete.Rows.Add("Welranex", frete.Municípios.VFreteWelranex, frete.Municípios.Welranex_Prazo)
        End If
        If Not frete.Municípios.Rodomax Is Nothing Then
            DataGridViewSelecionarFrete.Rows.Add("Rodomax", frete.Municípios.VFreteRodomax, frete.Municípios.Rodomax_Prazo)
        End If
        If Not frete.Municípios.Sedex Is Nothing Then
            DataGridViewSelecionarFrete.Rows.Add("Sedex", frete.Municípios.VFreteSedex, frete.Municípios.Sedex_Prazo)
        End If
        If Not frete.Municípios.TNT Is Nothing Then
            DataGridViewSelecionarFrete.Rows.Add("TNT", frete.Municípios.VFreteTNT, frete.Municípios.TNT_Prazo)
        End If


    End Sub

    Private Sub DataGridViewSelecionarFrete_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSelecionarFrete.CellContentClick

    End Sub

    Private Sub DataGridViewSelecionarFrete_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewSelecionarFrete.CellDoubleClick

    End Sub

    Private Sub DataGridViewSelecionarFrete_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridViewSelecionarFrete.KeyDown

    End Sub

    Private Sub DataGridViewSelecionarFrete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DataGridViewSelecionarFrete.KeyPress

    End Sub
End Class
