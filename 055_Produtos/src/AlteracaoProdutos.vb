' Runs a product-alteration form that fills its drop-down lists from database tables and resets
' its inputs to a default state. Load fills every list through EncheCombo, which reads the rows
' with an OleDb adapter and binds them to the list. The clear button empties the text fields and
' restores the same default check boxes that Load sets. The filter lists stay disabled until their
' check boxes are ticked.
Imports System.Data.OleDb
Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    Private Sub btsair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Clears every field and check box first, then re-checks the default options, so the order of
    ''' steps matters.
    ''' </summary>
    Private Sub btlimpartela_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        txtCodigo1.Text = ""
        txtCodigo2.Text = ""
        txtReferencia1.Text = ""
        txtReferencia2.Text = ""
        txtEstoqueMinimo.Text = ""
        txtICMS.Text = ""
        txtClassFiscal.Text = ""
        txtUnidade.Text = ""
        txtMoeda.Text = ""
        txtSitTrib.Text = ""
        txtIVA.Text = ""
        txtCodSitTrib.Text = ""
        txtClassFiscalNfe.Text = ""
        txtCustoMedio.Text = ""
        txtPrecoAVista.Text = ""
        txtPrecoTabela.Text = ""
        txtPrecoPromocao.Text = ""
        txtLinha.Text = ""
        txtSetor.Text = ""
        txtMarca.Text = ""
        TxtPrecoAtacado.Text = ""
        TxtQtdeAtacado.Text = ""
        CheckClassFiscal.Checked = False
        CheckClassFiscalNfe.Checked = False
        CheckCodSitTrib.Checked = False
        CheckCustoMedio.Checked = False
        CheckEstoqueMinimo.Checked = False
        CheckICMS.Checked = False
        CheckIVA.Checked = False
        CheckMoeda.Checked = False
        CheckPorCódigo.Checked = False
        CheckPorPercentual.Checked = False
        CheckPorReferencia.Checked = False
        CheckPorValor.Checked = False
        CheckPrecoAVista.Checked = False
        CheckPrecoPromocao.Checked = False
        CheckPrecoTabela.Checked = False
        CheckSitTrib.Checked = False
        CheckUnidade.Checked = False
        ChkPrecoAtacado.Checked = False
        CheckQteAtacado.Checked = False
        ' Setting these after the mass clear restores the default mode Load starts with: by code
        ' and by value.
        CheckPorValor.Checked = True
        CheckPorCódigo.Checked = True
        ChkPacote.Checked = False
        chkInativo.Checked = False
        ChkEcfAliquota.Checked = False
        ChkPrecoAtacado.Checked = False
        CheckZerarEstoque.Checked = False
        CheckMargemAvista.Checked = False
        CheckMargemTabela.Checked = False
        CheckMargemPromoção.Checked = False
        txtMargemAvista.Text = ""
        txtMargemTabela.Text = ""
        txtMargemPromoção.Text = ""
        txtCodigo1.Focus()
    End Sub

    ''' <summary>
    ''' Fills each list before setting defaults. The filter combos are disabled here to match their
    ''' CheckedChanged handlers, which enable a combo only while its box is checked.
    ''' </summary>
    Private Sub AlteracaoProdutos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CheckPorCódigo.Select()
        ' The text-side and Combo-side lists read the same linha, setor and marca tables. Each
        ' call builds its own DataTable, so choosing a row in one list does not move the other.
        EncheCombo(txtLinha, "select * from linha", "Linha_descricao", "linha_codigo")
        EncheCombo(txtSetor, "select * from setor", "setor_descricao", "setor_codigo")
        EncheCombo(txtMarca, "select * from marca", "marca", "código")
        EncheCombo(txtUnidade, "select * from unidade", "unidade_descricao", "unidade_codigo")
        EncheCombo(txtMoeda, "select * from moedas", "descrição", "código")
        EncheCombo(txtClassFiscal, "select * from syneza", "descricao", "codigo")
        EncheCombo(ComboLinha, "select * from linha", "Linha_descricao", "linha_codigo")
        EncheCombo(ComboSetor, "select * from setor", "setor_descricao", "setor_codigo")
        EncheCombo(ComboMarca, "select * from marca", "marca", "código")
        EncheCombo(ComboLocal, "select * from localização", "descrição", "código")
        ComboLinha.Enabled = False
        ComboSetor.Enabled = False
        ComboMarca.Enabled = False
        ComboLocal.Enabled = False
        ComboSinal.Text = "="
        CheckPorCódigo.Checked = True
        CheckPorValor.Checked = True
        Label1.Text = ""
        txtCodigo1.Focus()

    End Sub

    Private Sub EncheCombo(NomeCombo As ComboBox, Sql As String, NomeCampo As String, Indice As String)

        ' Fill opens the closed connection for the query and closes it again, so no explicit Open
        ' or Close is needed here.
        Conexao = New OleDbConnection(ConnectionString)
        Try
            cmd = New OleDbCommand((Sql), Conexao)
            Dim adapter As New OleDbDataAdapter(Sql, Conexao)
            Dim table As New DataTable()
            adapter.Fill(table)
            ' Clearing DataSource first drops any earlier binding before the new table is
            ' attached.
            NomeCombo.DataSource = Nothing
            NomeCombo.DataSource = table
            ' The list shows the NomeCampo column, while SelectedValue returns the Indice column,
            ' such as a code for a description.
            NomeCombo.DisplayMember = NomeCampo
            NomeCombo.ValueMember = Indice
        Catch ex As Exception

            ' On a failed query the error is reported, and the combo keeps whatever source it had
            ' before.
            MsgBox("Erro na Busca de FormaPagto(Combo). " & Err.Description, MsgBoxStyle.OkOnly, "ERRO")
        End Try
        ' Binding a table selects its first row. Setting -1 afterwards, on success or failure,
        ' leaves every list with no selection.
        NomeCombo.SelectedIndex = -1
    End Sub

    ' Each list is chosen only while its box is checked (btProcessar reads it then).
    Private Sub CheckLinha_CheckedChanged(sender As Object, e As EventArgs) Handles CheckLinha.CheckedChanged
        ComboLinha.Enabled = CheckLinha.Checked
    End Sub

    Private Sub CheckSetor_CheckedChanged(sender As Object, e As EventArgs) Handles CheckSetor.CheckedChanged
        ComboSetor.Enabled = CheckSetor.Checked
    End Sub

    Private Sub CheckMarca_CheckedChanged(sender As Object, e As EventArgs) Handles CheckMarca.CheckedChanged
        ComboMarca.Enabled = CheckMarca.Checked
    End Sub

    Private Sub CheckLocal_CheckedChanged(sender As Object, e As EventArgs) Handles CheckLocal.CheckedChanged
        ComboLocal.Enabled = CheckLocal.Checked
    End Sub

End Class
