' Handles the item grid of an incoming invoice form and the invoice totals built from its items.
' Pressing Enter on a grid row fills the ItensNota dialog from that row's cells and opens it
' modally. Pressing Delete removes the item from the itens_in table, reloads the grid and
' reselects a nearby row. Recalcula_Totais sums the stored items of one note into the header
' fields, and Limpar resets the header and both lists. ws_ItemAtual carries the selected item's
' entry number from the grid handlers into ExcluirItem, so it must be set before that call.
Imports System.Data.OleDb
Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub TotalNota_KeyPress(ByVal sender As Object, _
ByVal e As System.Windows.Forms.KeyPressEventArgs) _
Handles TotalNota.KeyPress

        ' Character 13 is Enter. Marking it handled suppresses the keystroke, and sending TAB
        ' moves focus to the next control instead.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Copies the first selected grid row into the ItensNota dialog's fields, mostly by fixed
    ''' column index, so it needs at least one selected row. Both callers check for this before
    ''' calling.
    ''' </summary>
    Private Sub EditarItens()

        ItensNota.codfor.Text = Trim(CodFor.Text)
        ItensNota.Notafiscal.Text = Trim(NotaFiscal.Text)
        ItensNota.Codpro.Text = DataGridView1.SelectedRows(0).Cells(2).Value

        ' A row with a blank product code is flagged with ws_Vazio = "Vazio", its column 26 value
        ' is kept in ws_lançto, and the code field is unlocked so it can be filled in. Otherwise
        ' the code is locked and the flag is cleared.
        If Trim(ItensNota.Codpro.Text) = "" Then
            ws_Vazio = "Vazio"

            ws_lançto = DataGridView1.SelectedRows(0).Cells(26).Value
            ItensNota.Codpro.Enabled = True
        Else
            ws_Vazio = ""
            ItensNota.Codpro.Enabled = False
        End If

        ItensNota.Descrição.Text = DataGridView1.SelectedRows(0).Cells(3).Value
        ItensNota.Descrição.Enabled = False
        ItensNota.ClassFiscalPro.Text = DataGridView1.SelectedRows(0).Cells(10).Value


        ' Blank cells are skipped, so the dialog keeps its existing text. Removing "." strips the
        ' group separators from FormatNumber's output under a comma-decimal culture, for example
        ' 1234.5 becomes "1.234,50" and then "1234,50".
        If DataGridView1.SelectedRows(0).Cells(22).Value.ToString.Trim <> "" Then

            ItensNota.AtacadoQte.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(22).Value, 2).Replace(".", "")
        End If

        If DataGridView1.SelectedRows(0).Cells(18).Value.ToString.Trim <> "" Then
            ItensNota.ValorAvista.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(18).Value, 2).Replace(".", "")
        End If

        If DataGridView1.SelectedRows(0).Cells(20).Value.ToString.Trim <> "" Then
            ItensNota.ValorPromoção.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(20).Value, 2).Replace(".", "")
        End If

        ' With SQL, the quantity cell's text has "." turned into "," before FormatNumber is
        ' applied, and FormatNumber uses its default digit count.
        If TipoBcoDados = "SQL" Then
            ItensNota.Quantidade.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(5).Value.replace(".", ","))
        Else
            ItensNota.Quantidade.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(5).Value, 2)
        End If
        ItensNota.Unitário.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(6).Value, 2).Replace(".", "")
        ItensNota.TotalItem.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(7).Value, 2).Replace(".", "")
        ItensNota.PercIcms.Text = DataGridView1.SelectedRows(0).Cells(11).Value
        ' Null ICMS and substitution values in the database are shown as 0 rather than being
        ' passed to FormatNumber.
        If IsDBNull(DataGridView1.SelectedRows(0).Cells(12).Value) Then
            ItensNota.BaseIcms.Text = 0
        Else
            ItensNota.BaseIcms.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(12).Value, 2).Replace(".", "")
        End If
        If IsDBNull(DataGridView1.SelectedRows(0).Cells(13).Value) Then
            ItensNota.ValIcms.Text = 0
        Else
            ItensNota.ValIcms.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(13).Value, 2).Replace(".", "")
        End If

        ItensNota.PercIPI.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(14).Value, 2)
        ItensNota.ValorIpi.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(15).Value, 2).Replace(".", "")


        If IsDBNull(DataGridView1.SelectedRows(0).Cells(16).Value) Then
            ItensNota.BaseIcmsSubst.Text = 0
        Else
            ItensNota.BaseIcmsSubst.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(16).Value, 2).Replace(".", "")
        End If

        If IsDBNull(DataGridView1.SelectedRows(0).Cells(17).Value) Then
            ItensNota.ValorIcmsSubst.Text = 0
        Else
            ItensNota.ValorIcmsSubst.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(17).Value, 2).Replace(".", "")
        End If

        If IsDBNull(DataGridView1.SelectedRows(0).Cells(29).Value) Then
            ItensNota.Encargos.Text = 0
        Else
            ItensNota.Encargos.Text = DataGridView1.SelectedRows(0).Cells(29).Value.ToString.Replace(".", "")
        End If

        ItensNota.CfopEntrada.Text = DataGridView1.SelectedRows(0).Cells(9).Value
        ItensNota.SitTribEntrada.Text = DataGridView1.SelectedRows(0).Cells(8).Value
        If Not IsDBNull(DataGridView1.SelectedRows(0).Cells(30).Value) Then
            If DataGridView1.SelectedRows(0).Cells(30).Value.ToString.Trim <> "" Then
                ItensNota.PercIcmsSubst.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells(30).Value, 2)
            End If
        End If
        ' Discount and supplier original code are looked up by column name rather than by index,
        ' and null values leave those fields unchanged.
        If Not IsDBNull(DataGridView1.SelectedRows(0).Cells("Desconto").Value) Then
            ItensNota.TxtDesconto.Text = FormatNumber(DataGridView1.SelectedRows(0).Cells("Desconto").Value, 2).Replace(".", "")
        End If

        If Not IsDBNull(DataGridView1.SelectedRows(0).Cells("CodOrigFor").Value) Then
            ItensNota.TxtCodOrigFor.Text = DataGridView1.SelectedRows(0).Cells("CodOrigFor").Value
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the header totals from the item rows stored for the given note and supplier. If no
    ''' list comes back, it shows a message and leaves every total as it was.
    ''' </summary>
    Public Sub Recalcula_Totais(ByVal Nota As String, ByVal CódigoFor As String)

        Dim Recalc_TotalNota As Double
        Dim RecalcTotalItens As Double
        Dim RecalcIPi As Double
        Dim ws_Desconto As Double = 0
        Dim ws_frete As Double = 0
        Dim RecalcBaseIcms As Double
        Dim RecalcValIcms As Double
        Dim RecalcValorIcmsSubst As Double
        Dim RecalcBaseIcmsSubst As Double
        Dim Recalc_VOutro As Double

        listaItensNota = OItensNotaIn.ConsultarItensNota(Nota, Val(CódigoFor))

        If listaItensNota Is Nothing Then
            MsgBox("Itens da Nota: " + Nota + ", não foram localizados.", MsgBoxStyle.Critical)
            Exit Sub
        Else
            For i As Integer = 0 To listaItensNota.Count - 1
                ' FormatNumber returns a string, which is converted back to a number when added.
                ' As a result, discount, freight, product total, substitution base and other
                ' charges are rounded to 2 places per item, while RecalcTotalItens, the base for
                ' BaseIpi, is summed unrounded.
                ws_Desconto = ws_Desconto + FormatNumber(listaItensNota(i).desconto, 2)
                ws_frete = ws_frete + FormatNumber(listaItensNota(i).frete, 2)
                Recalc_TotalNota = Recalc_TotalNota + FormatNumber(listaItensNota(i).totitem, 2)
                RecalcTotalItens = RecalcTotalItens + listaItensNota(i).totitem
                RecalcIPi = RecalcIPi + listaItensNota(i).valipi
                RecalcValIcms = RecalcValIcms + listaItensNota(i).ValIcms
                RecalcBaseIcms = RecalcBaseIcms + listaItensNota(i).BaseIcms
                RecalcValorIcmsSubst = RecalcValorIcmsSubst + listaItensNota(i).ValorIcmsSubst
                RecalcBaseIcmsSubst = RecalcBaseIcmsSubst + FormatNumber(listaItensNota(i).BaseIcmsSubst, 2)
                Recalc_VOutro = Recalc_VOutro + FormatNumber(listaItensNota(i).VOutro, 2)
            Next
        End If

        ' A discount typed in the header is kept only when the items carry no discount at all. For
        ' example, item discounts summing to 0 with Desconto "15" gives "15,00" and ws_Desconto
        ' 15. Otherwise the item sum overwrites the field. Freight follows the same rule below.
        If CDbl(ws_Desconto) = 0 And Val(Desconto.Text) > 0 Then
            Desconto.Text = FormatNumber(Desconto.Text, 2)
            ws_Desconto = Desconto.Text
        Else
            Desconto.Text = FormatNumber(ws_Desconto, 2)
        End If

        If CDbl(ws_frete) = 0 And Val(Frete.Text) > 0 Then
            Frete.Text = FormatNumber(Frete.Text, 2)
            ws_frete = Frete.Text
        Else
            Frete.Text = FormatNumber(ws_frete, 2)
        End If

        BaseIcms.Text = Format(RecalcBaseIcms, "##0.00")
        ValorIcms.Text = Format(RecalcValIcms, "##0.00")
        BaseIpi.Text = Format(RecalcTotalItens, "##0.00")
        BaseIcmsSubst.Text = Format(RecalcBaseIcmsSubst, "##0.00")
        ValorIcmsSubst.Text = Format(RecalcValorIcmsSubst, "##0.00")
        ValorIpi.Text = Format(RecalcIPi, "##0.00")
        TxtVOutro.Text = Format(Recalc_VOutro, "##0.00")
        ValorProdutos.Text = Format(Recalc_TotalNota, "##0.00")

        ' Freight is parsed back from its field so the total uses the displayed two-decimal value,
        ' then rewritten without group separators.
        If Trim(Frete.Text) <> "" Then
            ws_frete = CDbl(Frete.Text)
            Frete.Text = Format(ws_frete, "#0.00")
        End If

        ' Example: products 100, IPI 10, ICMS substitution 5, freight 8, other charges 2 and
        ' discount 15 give 110,00. ICMS itself is not added.
        TotalNota.Text = Format(Recalc_TotalNota + RecalcIPi + RecalcValorIcmsSubst + _
        ws_frete + Recalc_VOutro - ws_Desconto, "##0.00")

    End Sub

    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

    End Sub


    ''' <summary>
    ''' Enter on a row opens the item dialog unless Itens is disabled. Focus goes to the product
    ''' code when the code is editable, or to quantity otherwise, before ShowDialog blocks.
    ''' </summary>
    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress

        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            If Itens.Enabled = False Then
                MsgBox("Nota Fiscal Já Atualizada, Item Não Pode Ser Alterado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If DataGridView1.SelectedRows.Count = 0 Then
                Exit Sub
            End If
            ' Column 26 is the same value EditarItens stores in ws_lançto for blank-code rows.
            ws_ItemAtual = DataGridView1.SelectedRows(0).Cells(26).Value

            EditarItens()
            If ItensNota.Codpro.Enabled = True Then
                ItensNota.Codpro.Focus()
            Else
                ItensNota.Quantidade.Focus()
            End If
            ItensNota.ShowDialog()
        End If

    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown

        Dim ws_Resposta As Integer

        ' Key code 46 is Delete.
        If e.KeyCode = "46" Then
            If Itens.Enabled = False Then
                MsgBox("Nota Fiscal Já Atualizada, Item Não Pode Ser Alterado.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            If DataGridView1.SelectedRows.Count = 0 Then
                Exit Sub
            End If
            ws_Resposta = MsgBox("Confirma Exclusão do Produto: " & DataGridView1.SelectedRows(0).Cells(2).Value & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            ' 6 is the Yes result of MsgBox.
            If ws_Resposta = 6 Then

                ' The entry number read here is used both as the delete key's last parameter in
                ' ExcluirItem and to reposition the selection afterwards.
                ws_ItemAtual = DataGridView1.SelectedRows(0).Cells("lançamento").Value

                ExcluirItem(DataGridView1.SelectedRows(0).Cells("código").Value)

                ' Reloads the grid from the database so it shows the row count after the delete.
                MostrarItens(NotaFiscal.Text, CodFor.Text)

                If DataGridView1.RowCount() = 0 Then
                    Exit Sub
                End If

                ' Tries to select the row at the deleted entry's position, or the last row if
                ' fewer rows remain. For example, after deleting entry 5 with 4 rows left, row
                ' index 3 is selected. After deleting entry 2, row index 1 is selected.
                If DataGridView1.RowCount() < ws_ItemAtual Then
                    DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.RowCount() - 1).Cells(0)
                Else
                    DataGridView1.CurrentCell = DataGridView1.Rows(ws_ItemAtual - 1).Cells(0)
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes one item identified by note, supplier, product code and ws_ItemAtual. The shared
    ''' connection is opened if it is closed and is left open afterwards.
    ''' </summary>
    Private Sub ExcluirItem(ByVal codproduto As String)


        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If

        ' The two branches differ only in DELETE syntax: SQL Server takes "delete from", while the
        ' Access form uses "delete *".
        If TipoBcoDados = "SQL" Then
            cmd = New OleDbCommand("delete  from itens_in where nfiscal=? and codfor=? and coditem=? and lançamento =?", Conexao)
        Else
            cmd = New OleDbCommand("delete * from itens_in where nfiscal=? and codfor=? and coditem=? and lançamento =?", Conexao)
        End If
        ' OleDb binds "?" placeholders by position, so these four additions must stay in the same
        ' order as the WHERE clause.
        cmd.Parameters.AddWithValue("?", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("?", CodFor.Text)
        cmd.Parameters.AddWithValue("?", codproduto)
        cmd.Parameters.AddWithValue("?", ws_ItemAtual)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception

            ' On failure, the message shows the product code and error text, and ws_erro is set to
            ' 1. The caller still reloads the grid.
            MsgBox("Erro Durante Exclusão do Item. " + codproduto + Err.Description, MsgBoxStyle.Critical)
            ws_erro = 1
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Resets the header fields to empty text, "0,00" or today, and disables item editing until a
    ''' note is loaded.
    ''' </summary>
    Private Sub Limpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Limpar.Click
        NotaFiscal.Text = ""
        CodFor.Text = ""
        TotalNota.Text = "0,00"
        ValorIcms.Text = "0,00"
        ValorIcmsSubst.Text = "0,00"
        ValorIpi.Text = "0,00"
        ValorProdutos.Text = "0,00"
        Desconto.Text = "0,00"
        BaseIcms.Text = "0,00"
        BaseIcmsSubst.Text = "0,00"
        BaseIpi.Text = "0,00"
        Frete.Text = "0,00"
        DataEntrada.Value = Today
        Emissão.Value = Today
        NomeFor.Text = ""
        Cfop.Text = ""
        CfopDescrição.Text = ""
        Condição.Text = ""
        txtPedidoCompra.Text = ""
        Itens.Enabled = False
        Atualizar.Enabled = True
        Excluir.Enabled = True
        Novo.Enabled = True
        Atualizar.Enabled = False
        ' The duplicates query and the MostrarItens call both use supplier 0 and note "0", so both
        ' lists are reloaded for those keys rather than for the note just cleared.
        MySql = " SELECT * from  DuplicatasIn  WHERE CodFor=0  and NFiscal='0'"
        Button3.PerformClick()
        MostrarItens("0", "0")
        TabControl1.SelectTab(0)
        NotaFiscal.Focus()
    End Sub

End Class
