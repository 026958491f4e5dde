' Handles two parts of the incoming-invoice form: mapping an entry tax-situation code to an
' internal code, and the items and installments grids. AtualizarST queries CstEntrada through the
' shared ConexaoNfe connection. It stores the internal code in ws_sittrib, or appends a warning to
' mensagem, and reports success or failure through ws_erro. The items button colours each grid row
' by comparing margin-adjusted landed cost with the table price. Double-clicking an installment
' row opens the Duplicata dialog prefilled from that row.
Imports System.Data.OleDb
Imports System.Xml.XPath
Imports System.Math
Imports System.Runtime.InteropServices

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Private Sub AtualizarST(ByVal codpro As String, ByVal cst As String)
        ' Pesquisando Regra de Tributação 
        Sql = " select * from CstEntrada where cstentrada=?" 'que satisfaz essas condições
        cmd = New OleDbCommand(MySql, ConexaoNfe)
        Try
            cmd = New OleDbCommand(Sql, ConexaoNfe)
            cmd.CommandText = Sql
            cmd.Parameters.AddWithValue("?", Trim(cst))
            ' CloseConnection ties ConexaoNfe to this reader, so closing MyDRNfe also closes the
            ' connection.
            MyDRNfe = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDRNfe.Read Then
                ws_sittrib = Trim(MyDRNfe.Item("cstinterno"))
            Else
                ' A missing rule does not abort: the warning accumulates in mensagem, ws_sittrib
                ' keeps its previous value, and ws_erro is still set to 0.
                mensagem = mensagem & "Atenção! Regra Para ST de Entrada : " & cst & ", Não Localizada, Verificar Produto: " & (listaItensNota(IndexItendaNota).coditem) & vbNewLine
            End If
            ws_erro = 0
            Exit Sub
        Catch ex As Exception
            MsgBox("Erro Durante Atualização de Cadastro do Produto - Situação Tributária: " & ws_sittrib & " " & Err.Description, MsgBoxStyle.Critical)
            ' Callers see ws_erro = 1 as a failed lookup, in contrast to the 0 set on the normal
            ' path.
            ws_erro = 1
            Exit Sub
        End Try
    End Sub
#Region "Grid"
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub ItensEntrada_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItensEntrada.Click
        Dim item As Object

        ' An empty margin setting stops the check before any row is coloured.
        If Fu_le_Meuini("Notafiscalentrada", "MargemPadrao", 10).Trim = "" Then
            MsgBox("Verificar configuração de margem padrão para conferência.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The setting is a percentage, so 10 becomes 0.10 here and 1.10 as the multiplier below.
        Dim margem As Decimal = CDbl(Fu_le_Meuini("Notafiscalentrada", "MargemPadrao", 10)) / 100
        margem = 1 + margem

        DataGridView1.ClearSelection()

        For Each item In DataGridView1.Rows

            ' Landed unit cost is the unit price plus per-unit IPI and per-unit ST, rounded to 2
            ' places and then raised by the margin. For example, unit 10 with IPI 5 and ST 2 over
            ' qte 5 gives 11.40, and 11.40 × 1.10 = 12.54. That is below a tabela of 13, so the
            ' row turns green; otherwise it turns orange.
            If CDec(FormatNumber(CDbl(item.Cells("unitário").Value.ToString) + (CDbl(item.Cells("R$ ipi").Value.ToString) / CDbl(item.Cells("qte").Value.ToString)) + (CDbl(item.Cells("icmsSubsT").Value.ToString) / CDbl(item.Cells("qte").Value.ToString)), 2)) * margem < CDbl(item.Cells("tabela").Value.ToString) Then
                DataGridView1.Rows(item.Index).DefaultCellStyle.BackColor = Color.GreenYellow
            Else
                DataGridView1.Rows(item.Index).DefaultCellStyle.BackColor = Color.Orange
            End If
        Next
    End Sub

    Private Sub DataGridView2_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        If DataGridView2.CurrentRow Is Nothing Then Exit Sub
        ' Column 2 fills both the document and duplicate fields, while columns 3 and 4 supply the
        ' date and value. The dialog opens modally.
        Duplicata.Txtdocumento.Text = DataGridView2.CurrentRow.Cells(2).Value.ToString
        Duplicata.TxtData.Value = CDate(DataGridView2.CurrentRow.Cells(3).Value.ToString)
        Duplicata.TxtValor.Text = DataGridView2.CurrentRow.Cells(4).Value.ToString
        Duplicata.TxtDuplicata.Text = DataGridView2.CurrentRow.Cells(2).Value.ToString
        Duplicata.ShowDialog()

    End Sub

    Private Sub DataGridView2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.LostFocus

    End Sub

    Private Sub DataGridView2_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView2.Validated

    End Sub

    Private Sub DataGridView2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles DataGridView2.Validating

    End Sub

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellContentClick

    End Sub

#End Region


End Class
