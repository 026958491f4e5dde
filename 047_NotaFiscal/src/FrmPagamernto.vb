' Records a payment date and document number on the invoices selected in the ProcuraNotas grid. On
' load it reads the invoice whose number is in ws_nota and fills in the date, amount and document
' fields. Confirming checks that a document number was typed and that rows are selected. It then
' updates each selected row's fatura record over its own OleDb connection, reports how many
' updates succeeded and closes.
Imports NotaFiscal.BLL.Fatura
Imports NotaFiscal.Model
Public Class FrmPagamernto

    Dim ofatura As New BLL.Fatura
    Dim fatura As New Model.Fatura

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        If txtDocumento.Text.Trim = "" Then
            MsgBox("Informar número do Documento.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If ProcuraNotas.DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If ProcuraNotas.DataGridViewProcuraProduto.RowCount = 0 Then
            Exit Sub
        End If

        NotaFiscalEletronica.contador = 0

        Me.Cursor = Cursors.WaitCursor

        For Each row In ProcuraNotas.DataGridViewProcuraProduto.Rows

            If row.selected = True Then


                ' The grid's número column identifies the fatura row to update, and ws_nota is
                ' overwritten on each iteration.
                ws_nota = Trim(ProcuraNotas.DataGridViewProcuraProduto.Rows(row.index).Cells.Item("número").Value.ToString)

                ConexaoWalleg = New OleDb.OleDbConnection(NotaFiscalEletronica.ConnectionString)

                If ConexaoWalleg.State = ConnectionState.Closed Then ConexaoWalleg.Open()

                Try

                    MySql = "update fatura set" & _
                              " DataPagto=?," & _
                              "DocumentoPago=?" & _
                              " where número =?"

                    cmd = New OleDb.OleDbCommand(MySql, ConexaoWalleg)
                    ' OleDb binds ? placeholders by position, so these three parameters must stay
                    ' in the same order as DataPagto, DocumentoPago and número in the SQL.
                    cmd.Parameters.AddWithValue("?", FormatDateTime(txtDataPago.Value, DateFormat.ShortDate))
                    cmd.Parameters.AddWithValue("?", txtDocumento.Text.Trim)
                    cmd.Parameters.AddWithValue("?", ws_nota)

                    cmd.ExecuteNonQuery()
                    ' This line is reached only when ExecuteNonQuery did not throw, so failed rows
                    ' are left out of the reported total.
                    contador = contador + 1

                Catch ex As Exception
                    MsgBox("Erro atualizando Fatura. " & Err.Description)
                Finally
                    ' The connection is disposed for each row whether or not the update failed, so
                    ' no connection outlives its iteration.
                    ConexaoWalleg.Dispose()
                End Try


            End If
        Next

        MsgBox("Foram atualizadas " & contador & " nota(s). ", MsgBoxStyle.Information)

        Me.Close()

        Exit Sub
    End Sub

    Private Sub FrmPagamernto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        fatura = ofatura.ConsultarFaturaPorNúmero(ws_nota)

        If fatura Is Nothing Then
            MsgBox("Fatura não localizada.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' An unset payment date leaves the picker at its current value.
        If fatura.DataPagto <> Nothing Then txtDataPago.Value = fatura.DataPagto

        txtValor.Text = FormatNumber(fatura.ValorPago, 2)

        txtDocumento.Text = fatura.DocumentoPago

    End Sub
End Class
