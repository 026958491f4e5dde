' Edits one FormaPagto row in a fixed dialog whose Salvar and Atualizar buttons share the same
' location. Both buttons require a description and then pass their SQL to Gravar. Gravar binds the
' dialog's values by position and closes the dialog after the attempt, whether or not it
' succeeded. The module-level Tela decides whether Gravar also binds the code for the update's
' where. Salvar then calls Pagamentos.CarregaGrid.
Imports System.Data.OleDb

''' <summary>
''' The add/edit dialog of a payment method that Pagamentos opens: btSalvar inserts (Tela "Incluir") and btAtualizar
''' updates the method of txtcodigo (Tela "Editar"). The SAT code is kept as the first two characters of its text.
''' </summary>
Public Class formadepagamento
    Inherits System.Windows.Forms.Form

    Friend Label1 As New Label With {.Text = "Código", .Location = New Point(12, 15), .AutoSize = True}
    ''' <summary>
    ''' Read-only because the code is never typed here; in the update it selects the row to change.
    ''' </summary>
    Friend txtcodigo As New TextBox With {.Location = New Point(150, 12), .Width = 60, .ReadOnly = True}
    Friend Label2 As New Label With {.Text = "Descrição", .Location = New Point(12, 45), .AutoSize = True}
    Friend txtdescricao As New TextBox With {.Location = New Point(150, 42), .Width = 250, .MaxLength = 50}
    Friend label22 As New Label With {.Text = "Tipo / Documento / SAT", .Location = New Point(12, 75), .AutoSize = True}
    Friend cbxFormasPagto As New ComboBox With {.Location = New Point(150, 72), .Width = 60}
    ''' <summary>
    ''' No items are added in this class, and its text is stored through Val, so any non-numeric
    ''' text becomes 0.
    ''' </summary>
    Friend cbxTipoDoc As New ComboBox With {.Location = New Point(215, 72), .Width = 60}
    Friend cboxForPagtoSAT As New ComboBox With {.Location = New Point(280, 72), .Width = 160}
    Friend checkbxGravarReceb As New CheckBox With {.Text = "Gravar Recebimento", .Location = New Point(150, 102), .AutoSize = True}
    Friend checkbxGravarRecebPago As New CheckBox With {.Text = "Gravar Como Pago", .Location = New Point(150, 127), .AutoSize = True}
    Friend WithEvents btSalvar As New Button With {.Text = "Salvar", .Location = New Point(150, 160)}
    Friend WithEvents btAtualizar As New Button With {.Text = "Atualizar", .Location = New Point(150, 160)}
    Friend WithEvents btSair As New Button With {.Text = "Sair", .Location = New Point(240, 160)}

    Public Sub New()
        Text = "Forma de Pagamento"
        ClientSize = New Size(460, 200)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        cbxFormasPagto.Items.AddRange(New Object() {"DIN", "CHE", "CTC", "OUT"})
        ' Each entry starts with its two-character SAT code, which Gravar keeps alone, so "03 -
        ' Cartão de Crédito" stores "03".
        cboxForPagtoSAT.Items.AddRange(New Object() {"01 - Dinheiro", "02 - Cheque", "03 - Cartão de Crédito", "04 - Cartão de Débito", "05 - Crédito Loja",
                                                     "10 - Vale Alimentação", "11 - Vale Refeição", "12 - Vale Presente", "13 - Vale Combustível", "99 - Outros"})
        Controls.AddRange(New Control() {Label1, txtcodigo, Label2, txtdescricao, label22, cbxFormasPagto, cbxTipoDoc, cboxForPagtoSAT,
                                         checkbxGravarReceb, checkbxGravarRecebPago, btSalvar, btAtualizar, btSair})
    End Sub

    Private Sub btSalvar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSalvar.Click
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        ' valor is fixed at 0 for a new method, and CódigoPagto is not supplied by the insert.
        Gravar("insert into FormaPagto(DescriçãoPagto, cupom, Tipo, InsereRecebimento, ReceberPago, Documento, valor) values (?, ?, ?, ?, ?, ?, 0)", "Registro Salvo Com Sucesso.")
        ' Runs after Gravar has already closed the dialog, and also after a failed insert.
        Pagamentos.CarregaGrid()
    End Sub

    Private Sub btAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAtualizar.Click
        If Trim(txtdescricao.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        ' Seven placeholders: the six field values, then the code, which Gravar adds only when
        ' Tela is "Editar".
        Gravar("update FormaPagto set DescriçãoPagto = ?, cupom = ?, Tipo = ?, InsereRecebimento = ?, ReceberPago = ?, Documento = ? where CódigoPagto = ?", "Registro Atualizado Com Sucesso.")
    End Sub

    ''' <summary>
    ''' Runs the insert or update with the dialog's values in the order of their "?" (the code last, for the update's
    ''' where), then closes the dialog.
    ''' </summary>
    Private Sub Gravar(ByVal Comando As String, ByVal Mensagem As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(Comando, Conexao)
        ' OleDb binds "?" by position, not by name, so these calls must follow the column order
        ' shared by both statements.
        cmd.Parameters.AddWithValue("?", Trim(txtdescricao.Text))
        cmd.Parameters.AddWithValue("?", Mid(Trim(cboxForPagtoSAT.Text), 1, 2))
        cmd.Parameters.AddWithValue("?", Trim(cbxFormasPagto.Text))
        cmd.Parameters.AddWithValue("?", checkbxGravarReceb.Checked)
        cmd.Parameters.AddWithValue("?", checkbxGravarRecebPago.Checked)
        ' Val reads the leading number and ignores the rest, so "12ab" gives 12 and "" gives 0.
        cmd.Parameters.AddWithValue("?", Val(cbxTipoDoc.Text))
        ' Outside "Editar" only six values are bound, matching the insert's six placeholders.
        If Tela = "Editar" Then cmd.Parameters.AddWithValue("?", Val(txtcodigo.Text))
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
            MsgBox(Mensagem, MsgBoxStyle.Information, "Garmevio")
        Catch ex As Exception
            MsgBox("Erro ao Gravar Dados na Tabela FormaPagto: " & ex.Message, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Runs on success and on failure, after the message has been shown.
            Conexao.Close()
        End Try
        ' Closes even after a failed write, so the entries are not kept for another attempt.
        Close()
    End Sub

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Close()
    End Sub

End Class
