' Records one contact for the client currently shown in the CadClientes form. The details box must
' hold more than whitespace, and then a parameterized insert adds codcli, date and details to the
' contatos table. A successful insert refreshes the client form's contacts grid and closes this
' window. A failed one shows the error and leaves the window open so the user can retry.
Imports System.Data.OleDb

''' <summary>
''' A new contact (date and details) of the client open in CadClientes, written to Contatos.
''' </summary>
Public Class CadContato
    Inherits System.Windows.Forms.Form

    Friend WithEvents DataContato As New DateTimePicker With {.Name = "DataContato", .Format = DateTimePickerFormat.Short, .Location = New Point(10, 10)}
    Friend WithEvents txtDetalhes As New TextBox With {.Name = "txtDetalhes", .Multiline = True, .Location = New Point(10, 40), .Size = New Size(400, 150)}
    Friend WithEvents btGravar As New Button With {.Name = "btGravar", .Text = "Gravar", .Location = New Point(250, 200)}
    Friend WithEvents btSair As New Button With {.Name = "btSair", .Text = "Sair", .Location = New Point(335, 200)}

    Public Sub New()
        ' The title is read once, when the form is built, from the CadClientes default instance,
        ' so that form must already hold the client.
        Text = "Contato do Cliente " & CadClientes.txtCodigoCliente.Text & " - " & CadClientes.txtNome.Text
        ClientSize = New Size(420, 235)
        Controls.AddRange(New Control() {DataContato, txtDetalhes, btGravar, btSair})
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' Whitespace-only details count as empty, although the text is saved untrimmed.
        If Trim(txtDetalhes.Text) = "" Then
            MsgBox("Favor Informar Detalhes do Contato.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        ' OleDb binds the three ? placeholders by position, so the AddWithValue calls below must
        ' stay in column order.
        cmd = New OleDbCommand("insert into contatos (codcli,data,detalhes) values (?,?,?)", Conexao)
        ' Val keeps only the leading number of the code box, so "12" and "12abc" both give 12,
        ' which is then passed as the string "12".
        cmd.Parameters.AddWithValue("?", CStr(Val(CadClientes.txtCodigoCliente.Text)))
        ' .Date drops the time of day the picker carries.
        cmd.Parameters.AddWithValue("?", DataContato.Value.Date)
        cmd.Parameters.AddWithValue("?", txtDetalhes.Text)
        Try
            Conexao.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Gravação do Contato. " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            Conexao.Close()
        End Try
        ' Reached only after a successful insert, because the Catch exits before it; the grid is
        ' refreshed before this window closes.
        CadClientes.VerificarDataGridContatos()
        Close()
    End Sub

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Close()
    End Sub
End Class
