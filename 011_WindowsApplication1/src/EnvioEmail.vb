' Lets the user review and send a purchase-order email. On load, the form fills the subject,
' recipient and HTML body from the order number, the contact and company 1's name. On send, it
' checks the fields and the file at caminho, then hands them to Email.EnviaEmail. The form closes
' after any send attempt, whether or not it succeeded.
Imports System.Net.Mail
Imports System.IO
Public Class EnvioEmail

    Dim Empresas As New Model.Empresa
    Dim OEmpresas As New BLL.Empresa

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub

    Private Sub btLimpar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btLimpar.Click
        txtDestino.Text = ""
        txtAssunto.Text = ""
        TxtMensagem.Text = ""
    End Sub

    Private Sub btnEnvia_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnvia.Click

        ' Each field is trimmed first, so a field holding only spaces counts as blank.
        If Trim(txtDestino.Text) = "" Or Trim(txtAssunto.Text) = "" Or Trim(TxtMensagem.Text) = "" Then
            MsgBox("Favor Preencher Todos os Campos.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If File.Exists(caminho) = False Then
            MsgBox("Arquivo de compras Não Localizado.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Dim Raio As New Email
        ' The file at caminho becomes the attachment, and the order number is passed as Docto.
        Raio.EnviaEmail(Trim(txtDestino.Text), Trim(txtAssunto.Text), Trim(TxtMensagem.Text), caminho, TxtNúmeroCompra.Text)
        Me.Cursor = Cursors.Default

        Me.Close()


    End Sub


    Private Sub EnvioEmail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
        ' If company 1 is not found, the fields stay empty and the user must fill them before
        ' sending.
        If Empresas Is Nothing Then
            MsgBox("Erro Verificando Empresas.")
            Exit Sub
        Else
            txtAssunto.Text = "Pedido de Compra  Nº " & TxtNúmeroCompra.Text & " de " & Empresas.Nome
            txtDestino.Text = txtemail.Text
            ' Lines end with <br/> because EnviaEmail sends the body as HTML, where vbCrLf alone
            ' does not break lines.
            TxtMensagem.Text = "Segue Anexo, Pedido de Compra Nº " & TxtNúmeroCompra.Text & "<br/>" & vbCrLf
            TxtMensagem.Text &= " <br/>" & vbCrLf
            TxtMensagem.Text &= "Favor Confirmar Recebimento. <br/>" & vbCrLf
            TxtMensagem.Text &= " <br/>" & vbCrLf
            TxtMensagem.Text &= "Atenciosamente<br/>" & vbCrLf
            TxtMensagem.Text &= " <br/>" & vbCrLf
            TxtMensagem.Text &= TxtContato.Text & "<br/>" & vbCrLf

        End If

    End Sub
End Class
