' Adds one service to the Servicos table of the NFSe database, then rebuilds frmGeraNFSe's code,
' description and rate lists from the reloaded ServicosNota. All three fields are required. The
' code is stored as a number and must not exist yet, which a count checks before the insert. A
' database error is shown and ends the click without touching the lists or closing the form.
Imports System.Data.OleDb

''' <summary>
''' Adds a service (code, description, rate) to Servicos and reloads frmGeraNFSe's three service lists.
''' </summary>
Public Class frmCadastroCodServ
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCodServico As New TextBox With {.Location = New Point(90, 12), .Width = 80}
    Friend WithEvents txtDescricaoServico As New TextBox With {.Location = New Point(90, 40), .Width = 380}
    Friend WithEvents txtAliquotaServico As New TextBox With {.Location = New Point(90, 68), .Width = 80}
    Friend WithEvents cmdGravar As New Button With {.Text = "Gravar", .Location = New Point(314, 100)}
    Friend WithEvents cmdSair As New Button With {.Text = "Sair", .Location = New Point(395, 100)}

    Public Sub New()
        Me.Text = "Cadastro de Código de Serviço"
        Me.ClientSize = New Size(484, 134)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Controls.AddRange(New Control() {
            New Label With {.Text = "Código", .Location = New Point(12, 15), .AutoSize = True}, txtCodServico,
            New Label With {.Text = "Descrição", .Location = New Point(12, 43), .AutoSize = True}, txtDescricaoServico,
            New Label With {.Text = "Alíquota", .Location = New Point(12, 71), .AutoSize = True}, txtAliquotaServico,
            cmdGravar, cmdSair})
    End Sub

    Private Sub cmdGravar_Click(sender As Object, e As EventArgs) Handles cmdGravar.Click

        ' Or evaluates all three tests; any field that is blank or only spaces stops the save
        ' before the database is opened.
        If Trim(txtCodServico.Text) = "" Or Trim(txtDescricaoServico.Text) = "" Or Trim(txtAliquotaServico.Text) = "" Then
            MsgBox("Informar Código, Descrição e Alíquota do Serviço.", vbCritical)
            Exit Sub
        End If

        Try
            ConexaoNFSe = New OleDbConnection(ConnectionStringNFSe)
            ConexaoNFSe.Open()

            Cmd = New OleDbCommand("Select count(*) from Servicos where Codigo_Servico = ?", ConexaoNFSe)
            ' Val makes the code numeric, so "012" and "12" are the same code 12, and non-numeric
            ' text becomes 0.
            Cmd.Parameters.AddWithValue("?", Val(txtCodServico.Text))
            ' A count above 0 means the numeric code is taken. The connection is closed here
            ' because Exit Sub skips the close that follows the insert.
            If Cmd.ExecuteScalar() > 0 Then
                ConexaoNFSe.Close()
                MsgBox("Código de serviço ja existe", vbInformation, "Aviso")
                Exit Sub
            End If

            Cmd = New OleDbCommand("Insert into Servicos(Codigo_Servico, Descricao_Servico, Aliquota_Servico) Values(?, ?, ?)", ConexaoNFSe)
            Cmd.Parameters.AddWithValue("?", Val(txtCodServico.Text))
            Cmd.Parameters.AddWithValue("?", Trim(txtDescricaoServico.Text))
            ' The rate goes in as the trimmed text, not through Val as the code does.
            Cmd.Parameters.AddWithValue("?", Trim(txtAliquotaServico.Text))
            Cmd.ExecuteNonQuery()
            ConexaoNFSe.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            ' Leaving here keeps the form open with what was typed, so it can be corrected and
            ' saved again.
            Exit Sub
        End Try

        MsgBox("Serviço incluido", vbInformation, "Aviso")

        ' The three lists are filled at the same index, as at start.
        carregaBancosControll.CarregaServicosNota()
        ' The lists are cleared before refilling, so the reloaded ServicosNota is not appended to
        ' the old entries.
        With frmGeraNFSe
            .cboxCodServicos.Items.Clear()
            .cboxDescicaoServicos.Items.Clear()
            .cboxAliquota.Items.Clear()
            For i As Integer = 0 To ServicosNota.Count - 1
                .cboxCodServicos.Items.Add(ServicosNota(i).Codigo_Servico)
                .cboxDescicaoServicos.Items.Add(ServicosNota(i).Descricao_Servico)
                .cboxAliquota.Items.Add(ServicosNota(i).Aliquota_Servico)
            Next
        End With

        ' The form closes only after a successful insert and the list refresh.
        Me.Close()
    End Sub

    Private Sub cmdSair_Click(sender As Object, e As EventArgs) Handles cmdSair.Click
        Me.Close()
    End Sub

End Class
