''' <summary>
''' Windows form that e-mails a SAT fiscal coupon to a customer and keeps the SAT section of the ini
''' file stocked with SMTP settings. On load it reads company record 1, builds the subject from the
''' order number and company name, builds an HTML-tagged body from the order number and contact
''' text, and writes a default for each SAT e-mail key that is still empty. The send button checks
''' four fields, then hands them to Email.EnviaEmail with the attachment names held by
''' frmSATExplore. Button1 overwrites the SMTP keys with a second preset, and the clear button
''' empties destination, subject and message.
''' </summary>
Public Class EnvioEmail
    Dim Empresas As New Global.Caixa.Model.Empresa
    Dim OEmpresas As New Global.Caixa.BLL.Empresa
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Me.Close()
    End Sub


    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        txtDestino.Text = ""
        txtAssunto.Text = ""
        TxtMensagem.Text = ""

    End Sub

    Private Sub btnEnvia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnvia.Click
        ' Because Or does not short-circuit, every field is trimmed and tested; the order number
        ' is not trimmed, so blanks alone pass that check.
        If Trim(txtDestino.Text) = "" Or Trim(txtAssunto.Text) = "" Or _
            Trim(TxtMensagem.Text) = "" Or TxtNúmeroOrçamento.Text = "" Then
            MsgBox("Favor Preencher Todos os Campos.", vbCritical)
            Exit Sub
        Else

            Me.Cursor = Cursors.WaitCursor
            Dim EnviaEmail As New Email()
            ' The attachment file names come from shared fields of frmSATExplore, so that form
            ' must set them before this button is pressed.
            EnviaEmail.EnviaEmail(Trim(txtDestino.Text), Trim(txtAssunto.Text), Trim(TxtMensagem.Text), _
                                  frmSATExplore.nomearquivosat, frmSATExplore.nomearquivoPdf, TxtNúmeroOrçamento.Text)
            Me.Cursor = Cursors.Default


        End If
        
    End Sub

    Private Sub EnvioEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim SenhaCriptografada As String
        ' Only company code 1 is read; when it is missing, Load stops here, so the subject, body
        ' and ini defaults are all skipped.
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(1)

        If Empresas Is Nothing Then
            MsgBox("Erro Verificando Empresas.")
            Exit Sub
        End If

        ' Load reads TxtNúmeroOrçamento, txtemail and TxtContato, so the caller has to fill them
        ' before the form is shown.
        txtAssunto.Text = "Cupom Fiscal - SAT  Nº " & TxtNúmeroOrçamento.Text & " Ref a sua compra em " & Empresas.Empresa
        txtDestino.Text = txtemail.Text
        ' Each line carries both a <br/> tag and a newline, so the text breaks into lines whether
        ' it is read as HTML or as plain text.
        TxtMensagem.Text = "Prezado cliente, <br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine
        TxtMensagem.Text &= "Segue Anexo, Cupom Fiscal - SAT Nº " & TxtNúmeroOrçamento.Text & "<br/>" & vbNewLine
        TxtMensagem.Text &= "referente a sua compra em nosso estabelecimento<br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine
        TxtMensagem.Text &= "Atenciosamente<br/>" & vbNewLine
        TxtMensagem.Text &= " <br/>" & vbNewLine
        TxtMensagem.Text &= TxtContato.Text & "<br/>" & vbNewLine

        ' These are the defaults of the SAT section's e-mail keys: each is written only where the
        ' key is empty. The password is stored as CripSenha output.
        SenhaCriptografada = CripSenha("<SMTP_PASSWORD>")
        If Fu_le_Meuini("SAT", "smtp", 100).Trim = "" Then WritePrivateProfileString("SAT", "smtp", "smtp.mailhost.example", ArquivoIni)
        If Fu_le_Meuini("SAT", "email", 100).Trim = "" Then WritePrivateProfileString("SAT", "email", "suporte@mailhost.example", ArquivoIni)
        If Fu_le_Meuini("SAT", "usuario", 100).Trim = "" Then WritePrivateProfileString("SAT", "usuario", "suporte@mailhost.example", ArquivoIni)
        ' SenhaCriptografada is computed on every load but is only written when the senha key is
        ' empty.
        If Fu_le_Meuini("SAT", "senha", 100).Trim = "" Then WritePrivateProfileString("SAT", "senha", SenhaCriptografada, ArquivoIni)
        If Fu_le_Meuini("SAT", "timeout", 100).Trim = "" Then WritePrivateProfileString("SAT", "timeout", "60000", ArquivoIni)
        If Fu_le_Meuini("SAT", "porta", 100).Trim = "" Then WritePrivateProfileString("SAT", "porta", "587", ArquivoIni)
        If Fu_le_Meuini("SAT", "SSL", 100).Trim = "" Then WritePrivateProfileString("SAT", "SSL", "N", ArquivoIni)
        If Fu_le_Meuini("SAT", "autenticar", 100).Trim = "" Then WritePrivateProfileString("SAT", "autenticar", "N", ArquivoIni)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim SenhaCriptografada As String


        ' Unlike the load defaults, every key here is written unconditionally, and autenticar is
        ' not written at all, so it keeps whatever value it already had.
        SenhaCriptografada = CripSenha("<SMTP_PASSWORD_PADRAO>")
        WritePrivateProfileString("SAT", "smtp", "smtp.gmail.com", ArquivoIni)
        WritePrivateProfileString("SAT", "email", "sistema@mailhost.example", ArquivoIni)
        WritePrivateProfileString("SAT", "usuario", "sistema@mailhost.example", ArquivoIni)
        WritePrivateProfileString("SAT", "senha", SenhaCriptografada, ArquivoIni)
        WritePrivateProfileString("SAT", "timeout", "30000", ArquivoIni)
        WritePrivateProfileString("SAT", "porta", "587", ArquivoIni)
        WritePrivateProfileString("SAT", "SSL", "S", ArquivoIni)
        MsgBox("configuração padrão atualizada.", vbInformation)

    End Sub
End Class
