Imports System.IO
Imports TestSupport
Imports Xunit
Imports NotaFiscal

' The settings screen (FrmConfiguraçãoINI) as the program opens it: Configurações, then the password box (frmsenha).
Partial Public Class NotaFiscalTests

    ' Runs ação on the settings screen, then closes it; outra drives any other dialog the screen opens.
    Private Shared Sub Configurar(ação As Action(Of Form), Optional outra As Action(Of Form) = Nothing)
        Dim f = Tela()
        Caixas.AoAbrir = Sub(x As Form)
                             If TypeOf x Is frmsenha Then
                                 Partes.Controle(Of TextBox)(x, "TxtSenha").Text = "SenhaNova"
                                 Partes.Controle(Of Button)(x, "Button1").PerformClick()
                             ElseIf TypeOf x Is FrmConfiguraçãoINI Then
                                 ação(x)
                                 x.Close()
                             ElseIf outra IsNot Nothing Then
                                 outra(x)
                             End If
                         End Sub
        Partes.Controle(Of ToolStrip)(f, "ComboMenu").Items("Configurações").PerformClick()
        f.Dispose()
    End Sub

    ' Gravar writes both number boxes into status: the counters shown on opening are kept.
    <Fact>
    Public Sub GravarConfiguracoesMantemNumeros()
        Dados.Consultar("emp01.mdb", "update status set NúmeroFatura='00000123', NúmeroConsumo='00000045'")
        Configurar(Sub(x) Partes.Controle(Of Button)(x, "Button1").PerformClick())
        Assert.Equal("00000123", Dados.Consultar("emp01.mdb", "select NúmeroFatura from status"))
        Assert.Equal("00000045", Dados.Consultar("emp01.mdb", "select NúmeroConsumo from status"))
    End Sub

    ' ">>>" brings the counters as status holds them now.
    <Fact>
    Public Sub BotoesTrazemNumerosDoStatus()
        Dim nota = "", nfce = ""
        Configurar(Sub(x)
                       Dados.Consultar("emp01.mdb", "update status set NúmeroFatura='00000124', NúmeroConsumo='00000046'")
                       Partes.Chamar(x, "Button4_Click", Nothing, EventArgs.Empty)
                       Partes.Chamar(x, "Button5_Click", Nothing, EventArgs.Empty)
                       nota = Partes.Controle(Of TextBox)(x, "txtÚltimaNota").Text
                       nfce = Partes.Controle(Of TextBox)(x, "txtUltimoNFCe").Text
                   End Sub)
        Assert.Equal("00000124", nota)
        Assert.Equal("00000046", nfce)
    End Sub

    ' Procurar lists the store's certificates; the serial of the one chosen goes to both certificate boxes.
    <Fact>
    Public Sub ProcurarCertificado()
        Using ambiente As New ValvoDorTests.Ambiente()
            Dim serial = ambiente.Certificado.SerialNumber
            Dim número = "", cert = ""
            Configurar(Sub(x)
                           Partes.Chamar(x, "Button3_Click", Nothing, EventArgs.Empty)
                           número = Partes.Controle(Of TextBox)(x, "TxtNumCertificado").Text
                           cert = Partes.Controle(Of TextBox)(x, "rTextCertDigital").Text
                       End Sub,
                       Sub(escolha)
                           Dim lista = escolha.Controls.OfType(Of ListBox).Single()
                           lista.SelectedIndex = lista.Items.Cast(Of String).ToList().FindIndex(Function(i) i.Contains(serial))
                           CType(escolha.AcceptButton, Button).PerformClick()
                       End Sub)
            Assert.Equal(serial, número)
            Assert.Equal(serial, cert)
        End Using
    End Sub

    ' Testar sends a message with the typed SMTP settings (not yet saved) to the typed address.
    <Fact>
    Public Sub TestarEmail()
        Dim porta As Integer
        Dim caixa = Dados.Pasta & "mensagens"
        Dim servidor = Correio.Iniciar(caixa, porta)
        Try
            Configurar(Sub(x)
                           Partes.Controle(Of ComboBox)(x, "txtemail").Text = "nfe@empresa.com.br"
                           Partes.Controle(Of TextBox)(x, "TxtSMTP").Text = "127.0.0.1"
                           Partes.Controle(Of TextBox)(x, "TxtPorta").Text = CStr(porta)
                           Partes.Controle(Of TextBox)(x, "TxtTimeOut").Text = "20000"
                           Partes.Chamar(x, "Button6_Click", Nothing, EventArgs.Empty)
                       End Sub)
            Dim mensagem = File.ReadAllText(Directory.GetFiles(caixa).Single())
            Assert.Contains("To: nfe@empresa.com.br", mensagem)
            Assert.Contains("Email enviado com sucesso!", Caixas.Textos)
        Finally
            servidor.Kill()
        End Try
    End Sub

End Class
