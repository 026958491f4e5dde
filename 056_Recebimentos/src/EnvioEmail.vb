' Emails a receivable's PDF boleto, with the subject, recipient and message prefilled from the
' open Recebimentos form and the company record. Sending needs all three fields filled and the PDF
' on disk. It then calls Email.EnviaEmail, and only when ws_erro is 0 does it set boleto=1 on the
' matching recebimento row.
Imports System.Data.OleDb
Imports System.IO


Public Class EnvioEmail
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Me.Close()
    End Sub
    Private Sub btLimpar_Click(sender As Object, e As EventArgs) Handles btLimpar.Click
        txtDestino.Text = ""
        txtAssunto.Text = ""
        TxtMensagem.Text = ""
    End Sub

    Private Sub btnEnvia_Click(sender As Object, e As EventArgs) Handles btnEnvia.Click
        ' Trim makes fields holding only spaces count as empty.
        If Trim(txtDestino.Text) = "" Or Trim(txtAssunto.Text) = "" Or Trim(TxtMensagem.Text) = "" Then
            MsgBox("Favor Preencher Todos os Campos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' For document number "123" this checks App_Path() & "\nfe\boletos\123.pdf". The
        ' attachment path passed to EnviaEmail must match it.
        If File.Exists(App_Path() & "\nfe\boletos\" & Trim(Recebimentos.txtNumDoc.Text) & ".pdf") <> True Then
            MsgBox("Boleto Não Encontrado: " & App_Path() & "\nfe\boletos\" & Trim(Recebimentos.txtNumDoc.Text) & ".pdf", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim ws_envia As New Email
        ws_envia.EnviaEmail(Trim(txtDestino.Text), Trim(txtAssunto.Text), Trim(TxtMensagem.Text), App_Path() & "\nfe\boletos\" & Trim(Recebimentos.txtNumDoc.Text) & ".pdf", Trim(Recebimentos.txtNumDoc.Text))
        ' ws_erro is read right after the send, and any nonzero value skips the status update.
        If ws_erro = 0 Then
            MySql = "update recebimento set boleto=1 where numerotitulo=? And  idcliente =?"
            Try
                ' ABRE CONEXAO
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDbCommand(MySql, Conexao)
                ' OleDb binds "?" placeholders by position, so the document number must be added
                ' before the client code.
                cmd.Parameters.AddWithValue("?", Trim(Recebimentos.txtNumDoc.Text))
                cmd.Parameters.AddWithValue("?", Recebimentos.txtCodigo.Text)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro atualizando status do boleto." & Err.Description)
            Finally
                ' This closes the shared connection even if it was already open before this
                ' handler ran.
                Conexao.Close()
            End Try
        End If
        Me.Cursor = Cursors.Default
        ' The form closes after any send attempt, even if ws_erro is nonzero or the update failed.
        Me.Close()
    End Sub

    Private Sub EnvioEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim prod As New BLL.Empresa
        Dim ws_prod As New Model.Empresa
        ws_prod = prod.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        ' On this early exit the fields stay blank, so sending is rejected until they are typed
        ' in.
        If ws_prod Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        txtAssunto.Text = ws_prod.Fantasia & " - Boleto " & Trim(Recebimentos.txtNumDoc.Text)
        txtDestino.Text = Trim(Recebimentos.txtemail.Text)
        TxtMensagem.Text = Recebimentos.ws_mensagem
    End Sub



End Class
