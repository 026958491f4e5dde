' Lets the user deal with duplicated receivable titles shown in a grid whose first column is the
' client code and whose second is the title number. Double-clicking a row sends that pair back to
' the Recebimentos form and closes this form. Pressing Delete removes the title after the user
' confirms, writes a log line and closes the form.
Imports System
Imports System.Data.OleDb
Imports System.Runtime.CompilerServices

Public Class Duplicidades
    Private Sub DataGridView1_DoubleClick(sender As Object, e As EventArgs) Handles DataDuplicidades.DoubleClick
        Recebimentos.txtCodigo.Text = DataDuplicidades.CurrentRow.Cells(0).Value
        Recebimentos.txtNumDoc.Text = DataDuplicidades.CurrentRow.Cells(1).Value
        Recebimentos.txtNumDoc.Focus()
        ' The Enter keystroke goes to txtNumDoc, which has just received focus, so its Enter
        ' handling runs as if the user had typed the number.
        SendKeys.Send("{ENTER}")
        Me.Close()
    End Sub


    Private Sub DataDuplicidades_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataDuplicidades.CellContentClick

    End Sub

    Private Sub Duplicidades_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub DataDuplicidades_KeyDown(sender As Object, e As KeyEventArgs) Handles DataDuplicidades.KeyDown
        If e.KeyCode = Keys.Delete Then
            If MsgBox("Confirma Exclusão do Titulo: " & DataDuplicidades.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Garmevio") = MsgBoxResult.No Then
                Exit Sub
            End If
            ' The shared Conexao is reused and opened only if it is closed; Finally closes it
            ' whether the delete succeeds or fails.
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Sql = "Delete from Recebimento where NumeroTitulo = ? and IdCliente = ?"
            Dim SqlCmd As New OleDbCommand(Sql, Conexao)
            SqlCmd.CommandType = CommandType.Text
            Try
                ' Parameters are added title first, then client, to match the placeholder order;
                ' OLE DB ignores their names.
                SqlCmd.Parameters.Add(New OleDbParameter("Recebimento", DataDuplicidades.CurrentRow.Cells(1).Value))
                SqlCmd.Parameters.Add(New OleDbParameter("IdCliente", DataDuplicidades.CurrentRow.Cells(0).Value))
                ' Once the delete runs, a log line is appended with the time, module, user name,
                ' title, client and SQL. Math.Max keeps the padding at zero for names longer than
                ' 20 characters, while a name like "ANA" gets 17 spaces.
                SqlCmd.ExecuteNonQuery()
                ' The user name is padded to 20 characters.
                MeuLog.log(String.Format("{0}", Now & " - " & "recebimentos" & " - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - " & "Excluindo recebimento duplicidade. " & DataDuplicidades.CurrentRow.Cells(1).Value & " - " & DataDuplicidades.CurrentRow.Cells(0).Value & " - " & Sql), App_Path() & "LOGWALLEG.dat")
                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                ' The form closes only on success; after an error it stays open with the row still
                ' selected.
                Me.Close()
            Catch ex As Exception
                MsgBox("Erro ao Excluir Registro da Tabela Recebimento em duplicidade: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                Conexao.Close()
                SqlCmd.Dispose()
            End Try
        End If
    End Sub

End Class
