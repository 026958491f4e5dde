Imports System.IO
Imports System.Convert
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

Partial Public Class frmConfigSAT
    Inherits System.Windows.Forms.Form

    Private Sub frmConfigSAT_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        cboxTipoCerti.Items.Clear()
        With cboxTipoCerti.Items
            .Add("AC-SAT")
            .Add("ICP-BRASIL")
            .Add("RENOVACAO DO CERTIFICADO ICP-BRASIL")
        End With

        cboxUF.Items.Clear()
        With cboxUF.Items
            .Add("Sao Paulo")
            .Add("Minas Gerais")
            .Add("Parana")
            .Add("Rio de Janeiro")
        End With

        ' Setting Checked raises CheckedChanged when the value changes, and those handlers write
        ' ModoSAT to the INI.
        If modoSAT = "Producao" Then
            Me.rdioProducaoSAT.Checked = True
        Else
            Me.rdioHomologacaoSAT.Checked = True
        End If

        ' Comparing a String with Nothing in VB treats Nothing as empty, so this skips both a
        ' missing and a blank entry.
        If Fu_le_Meuini("SAT", "LogoMarcaCFe", 500) <> Nothing Then
            ' Aqui Carregamos a logo para o Folder de Configuracao
            ModuloSAT.CaminhoLogoMarca = Fu_le_Meuini("SAT", "LogoMarcaCFe", 500)

            If ModuloSAT.CaminhoLogoMarca <> "" Then
                ' New Bitmap keeps the image file open while the bitmap lives and throws if the
                ' path does not exist.
                If File.Exists(ModuloSAT.CaminhoLogoMarca) Then
                    Using imgLogo As New Bitmap(ModuloSAT.CaminhoLogoMarca)
                        Me.PictureBox1.Image = New Bitmap(imgLogo)
                    End Using
                End If
                Me.txtCaminhoLogo.Text = ModuloSAT.CaminhoLogoMarca
            Else
                Me.PictureBox1.Image = Nothing
            End If

        End If

        ' Aqui chamamos o preencheDadosContribuinte para o img da logo buscar as "frames" corretas que foram salvas.
        Call preencheDadosContribuinte()

    End Sub

    Private Sub cmdStatusSat_Click(sender As Object, e As EventArgs) Handles cmdStatusSat.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer

        ' Random.Next excludes its upper bound, so the session number is always six digits, from
        ' 100000 to 999998; each click builds a new Random, so each command gets its own number.
        numCaixaLogado = New Random().Next(100000, 999999)
        oRetorno = FuncaoSAT.ConsultarSAT(numCaixaLogado)

        'Espaço será impresso na tela de consulta e sal.
        Me.rtxtRetornoGeral.Text = Replace(Marshal.PtrToStringAnsi(oRetorno), "operaÃ§Ã£o", "operação")

    End Sub

    Private Sub cmdStatusOperacional_Click(sender As Object, e As EventArgs) Handles cmdStatusOperacional.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer

        numCaixaLogado = New Random().Next(100000, 999999)

        ' Perameto Senha que apos acionar o Certificador solicitara a Senha, esta pode 
        ' Ser Editada no Arquivo ...\CAIXA.INI trocando a opcao FALSE para TRUE.
        oRetorno = FuncaoSAT.ConsultarStatusOperacional(numCaixaLogado, SenhaSAT)

        ' More than five fields shows the raw reply and then stores the serial of field 5; three
        ' or fewer shows only field 1, the return code.
        PIPES = Split(Marshal.PtrToStringAnsi(oRetorno), "|")

        'Se vier o retorno por completo ele imprimira de forma simples e intacta.
        If PIPES.Count > 5 Then
            Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)
        End If

        'Caso a versão atualizada do SAT não retornar o resto, aqui ele vai tratar para fazer 
        'aparecer apenas o Código de Retorno na Tela de Visualização (07000).
        If PIPES.Count <= 3 Then
            Me.rtxtRetornoGeral.Text = PIPES(1)
            Exit Sub
        Else
            'É retornado para o Software o PIPES(5) N_SERIE de fabricação do equipamento sat, caso este campo venha vazio o Interlacing pode ter ocorrido no fabricante
            'Neste caso deve ser pedido o cadastro do equipamento e enviado por e-mail para o Desenvolvedor, forçando a gravação no Arquivo ...\Caixa.Ini
            If PIPES.Count > 5 AndAlso Not IsNothing(PIPES(5)) AndAlso PIPES(5) <> "" Then
                'Como o Número de Série retorna bem a primeira vez, aqui estamos gravando ele de vez no Arquivo INI que é a base do Software.
                WritePrivateProfileString("SAT", "SerialSAT", PIPES(5), ArquivoIni)
            End If
        End If


    End Sub

    Private Sub cmdBloquear_Click(sender As Object, e As EventArgs) Handles cmdBloquear.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer

        numCaixaLogado = New Random().Next(100000, 999999)

        Cursor.Current = Cursors.WaitCursor

        'Parametro SenhaSAT([String]) -> Perameto Senha que apos acionar o Certificador solicitara a Senha, esta pode Ser Editada
        'no Arquivo ...\CAIXA.INI trocando a opcao FALSE para TRUE.
        oRetorno = FuncaoSAT.BloquearSAT(numCaixaLogado, SenhaSAT)

        Cursor.Current = Cursors.Default

        Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)

    End Sub

    Private Sub cmdDesbloquear_Click(sender As Object, e As EventArgs) Handles cmdDesbloquear.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer

        numCaixaLogado = New Random().Next(100000, 999999)

        Cursor.Current = Cursors.WaitCursor

        'Parametro SenhaSAT([String]) -> Perameto Senha que apos acionar o Certificador solicitara a Senha, esta pode Ser Editada
        'no Arquivo ...\CAIXA.INI trocando a opcao FALSE para TRUE.
        oRetorno = FuncaoSAT.DesbloquearSAT(numCaixaLogado, SenhaSAT)

        Cursor.Current = Cursors.Default

        Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)

    End Sub

    Private Sub rdioProducaoSAT_CheckedChanged(sender As Object, e As EventArgs) Handles rdioProducaoSAT.CheckedChanged
        modoSAT = "Producao"
        WritePrivateProfileString("SAT", "ModoSAT", "Producao", ArquivoIni)
    End Sub

    Private Sub rdioHomologacaoSAT_CheckedChanged(sender As Object, e As EventArgs) Handles rdioHomologacaoSAT.CheckedChanged
        modoSAT = "Homologacao"
        WritePrivateProfileString("SAT", "ModoSAT", "Homologacao", ArquivoIni)
    End Sub

    Private Sub cmdConsultarSessao_Click(sender As Object, e As EventArgs) Handles cmdConsultarSessao.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer
        Dim numSessao As Integer

        numCaixaLogado = New Random().Next(100000, 999999)
        ' The text must be a whole number; an empty or non-numeric entry stops the query here.
        If Not Integer.TryParse(txtNumSessao.Text, numSessao) Then
            MsgBox("Favor Verificar o Campo ""Sessão""", vbCritical, "Atenção!")
            Exit Sub
        End If

        'Parametro SessaoSAT([Integer]) -> Serie Recebida no Pipe do SAT CONSULTAR SESSÂOSAT(5) = [Base64String]
        'Ele faz a consulta e retorna a Log de erros do SAT no formato de Base64String apenas JOGAR EM BASE64TOSTRING
        'amarrar esta funcao com os filtro St. Sat.
        oRetorno = FuncaoSAT.ConsultarNumeroSessao(numCaixaLogado, SenhaSAT, numSessao)

        Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)

    End Sub

    Private Sub cmdExtrairLogs_Click(sender As Object, e As EventArgs) Handles cmdExtrairLogs.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer

        numCaixaLogado = New Random().Next(100000, 999999)

        Cursor.Current = Cursors.WaitCursor

        'Parametro SenhaSAT([String]) -> Perameto Senha que apos ter pressionado o terminal solicitara a Senha, esta pode Ser 
        'Editada no Arquivo ...\CAIXA.INI trocando a opcao FALSE para TRUE.
        oRetorno = FuncaoSAT.ExtrairLogs(numCaixaLogado, SenhaSAT)

        PIPES = Split(Marshal.PtrToStringAnsi(oRetorno), "|")

        ' Exactly two fields means only a code came back; with six or more, field 5 holds the log as
        ' Base64 of UTF-8 text; any other reply is shown as it came.
        If PIPES.Count = 2 Then

            Me.rtxtRetornoGeral.Text = PIPES(1)

        ElseIf PIPES.Count < 6 Then

            Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)

        Else

            frmLogSAT.rtxtLogSAT.Text = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(PIPES(5)))
            frmLogSAT.Show()

        End If

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdExportarLogs_Click(sender As Object, e As EventArgs) Handles cmdExportarLogs.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer
        Dim base64 As String

        ' Apresenta o DialogBox para Salvar o Arquivo!.
        With Me.SaveFileDialog1
            .Title = "Salvar LogSAT"
            ' Today formats with the current culture, and slashes are not allowed in file names,
            ' so they become dashes.
            .FileName = "LogSAT " & Replace(Today, "/", "-") & ".txt"
            .Filter = "txt (*.TXT)|*.TXT|All files (*.*)|*.*"
            .InitialDirectory = "C:\Users\" & Environment.UserName & "\Desktop"
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
        End With


        numCaixaLogado = New Random().Next(100000, 999999)

        Cursor.Current = Cursors.WaitCursor

        'Parametro SenhaSAT([String]) -> Perameto Senha que apos ter pressionado o terminal solicitara a Senha, esta pode Ser 
        'Editada no Arquivo ...\CAIXA.INI trocando a opcao FALSE para TRUE.
        oRetorno = FuncaoSAT.ExtrairLogs(numCaixaLogado, SenhaSAT)

        PIPES = Split(Marshal.PtrToStringAnsi(oRetorno), "|")

        If PIPES.Count < 6 Then
            Cursor.Current = Cursors.Default
            Me.rtxtRetornoGeral.Text = Marshal.PtrToStringAnsi(oRetorno)
            Exit Sub
        End If

        ' Grava o Arquivo na Extensão .txt após escolher o caminho na Dialog Salvar
        Dim SW As New StreamWriter(Me.SaveFileDialog1.FileName)
        Try
            ' Despite its name, base64 holds the decoded log text, not the Base64 string.
            base64 = System.Text.Encoding.UTF8.GetString(System.Convert.FromBase64String(PIPES(5)))
            SW.Write(base64)
        Finally
            SW.Close()
            SW.Dispose()
        End Try

        Cursor.Current = Cursors.Default

        MsgBox("Exportação Concluída!", vbInformation, "")

    End Sub

    Private Sub cmdAtivarSAT_Click(sender As Object, e As EventArgs) Handles cmdAtivarSAT.Click

        Dim oRetorno As IntPtr
        Dim numCaixaLogado As Integer
        Dim numTPcertificado As Integer
        Dim numUF As Integer

        numCaixaLogado = New Random().Next(100000, 999999)

        ' Integer variables receive these strings by implicit conversion; a blank or unlisted
        ' selection leaves the code at 0.
        Select Case Me.cboxTipoCerti.Text
            Case "AC-SAT"
                numTPcertificado = "1"
            Case "ICP-BRASIL"
                numTPcertificado = "2"
            Case "RENOVACAO DO CERTIFICADO ICP-BRASIL"
                numTPcertificado = "3"
        End Select

        ' These are the IBGE state codes: 35 SP, 31 MG, 41 PR, 33 RJ.
        Select Case Me.cboxUF.Text
            Case "Sao Paulo"
                numUF = "35"
            Case "Minas Gerais"
                numUF = "31"
            Case "Parana"
                numUF = "41"
            Case "Rio de Janeiro"
                numUF = "33"
        End Select

        Cursor.Current = Cursors.WaitCursor

        oRetorno = FuncaoSAT.AtivarSAT(numCaixaLogado, numTPcertificado, Me.txtCodAtivacao.Text, Me.txtCNPJAtivacao.Text, numUF)

        Me.rtxtRetornoAtivacao.Text = Marshal.PtrToStringAnsi(oRetorno)

        Cursor.Current = Cursors.Default

    End Sub

    Private Sub cmdAssociarCNPJs_Click(sender As Object, e As EventArgs) Handles cmdGeraAssinatura.Click

        ' A CNPJ has 14 characters; only the length is checked, not that they are digits. An empty
        ' field already fails the length test.
        If Len(Me.txtCNPJSoftwareHouse.Text) <> "14" Or Me.txtCNPJSoftwareHouse.Text = "" Then
            MsgBox("Favor Verificar o Campo ""CNPJ Software House""", vbCritical, "Atenção!")
            Exit Sub
        End If

        If Len(Me.txtCNPJEmpresa.Text) <> "14" Or Me.txtCNPJEmpresa.Text = "" Then
            MsgBox("Favor Verificar o Campo ""CNPJ Contribuinte""", vbCritical, "Atenção!")
            Exit Sub
        End If

        ' BuscaCertificados runs once, so the selection dialog opens once. Both methods
        ' write rtxtChaveGerada, and AssinaCNPJs runs last, so its value stays.
        Dim certSelecionado As X509Certificate2 = TryCast(BuscaCertificados(), X509Certificate2)
        If IsNothing(certSelecionado) Then Exit Sub
        TESTE(certSelecionado)
        AssinaCNPJs(certSelecionado)

        labelTotalChars.Text = Len(Me.rtxtChaveGerada.Text)

        ' A 2048-bit RSA key gives a 256-byte signature, and Base64 of 256 bytes is ceil(256/3)*4
        ' = 344 characters; any other key size gives another length.
        If Len(Me.rtxtChaveGerada.Text) = "344" Then
            erroTotalCharsOK.SetError(labelTotalChars, 1)
            MsgBox("CNPJ's Assinados Com Sucesso!", vbInformation, "Sucesso!")
        Else
            MsgBox("Certificado Incorreto! Diferente de A1", vbCritical, "Atenção!")
            erroTotalCharsDif.SetError(labelTotalChars, 1)
        End If

    End Sub

    Function BuscaCertificados() As X509Certificates.X509Certificate
        Dim store As X509Store
        Dim FilteredCollection As X509CertificateCollection
        Dim e As X509CertificateCollection.X509CertificateEnumerator
        ' Only the current user's personal store is searched, and OpenExistingOnly keeps a missing
        ' store from being created.
        store = New X509Store(X509Certificates.StoreName.My, X509Certificates.StoreLocation.CurrentUser)

        store.Open(System.Security.Cryptography.X509Certificates.OpenFlags.OpenExistingOnly)

        FilteredCollection = X509Certificate2UI.SelectFromCollection(store.Certificates, _
                             "Selecione Um Certificado", _
                             "Certificado a Assinar...", _
                             X509SelectionFlag.SingleSelection)

        store.Close()

        ' Count is 0 when the user cancels the dialog or picks nothing.
        If FilteredCollection.Count = 0 Then
            Return Nothing
        Else
            e = FilteredCollection.GetEnumerator
            e.MoveNext()
            ' The store returns X509Certificate2 objects, so the caller's narrowing to
            ' X509Certificate2 succeeds.
            Return e.Current()
        End If

    End Function

    Sub AssinaCNPJs(ByVal Certificado As X509Certificates.X509Certificate2)
        If Not IsNothing(Certificado) Then
            Certificado.Verify()

            Dim bytesParaAssinatura() As Byte

            ' The signed text is software-house CNPJ followed by company CNPJ: 28 characters, 28
            ' UTF-8 bytes.
            bytesParaAssinatura = System.Text.Encoding.UTF8.GetBytes(Me.txtCNPJSoftwareHouse.Text & Me.txtCNPJEmpresa.Text)

            'Esta linha estará obsoleta em breve, porém até o Software ser trocado para uma versao acima do NET.4.7 ficará assim.
            Dim seguranca As RSACryptoServiceProvider = Certificado.PrivateKey

            Dim hash As New System.Security.Cryptography.SHA1Managed()

            Dim hashbytes() As Byte = hash.ComputeHash(bytesParaAssinatura)

            ' SignHash produces a PKCS#1 v1.5 signature whose length equals the key size in bytes.
            Dim bytesAssinado As Byte() = seguranca.SignHash(hashbytes, "SHA1")

            Me.rtxtChaveGerada.Text = ToBase64String(bytesAssinado)

        End If

    End Sub

    Sub TESTE(ByVal Certificado As X509Certificates.X509Certificate2)

        ' Encoding.Unicode is UTF-16, so the same 28 characters become 56 bytes here, unlike the
        ' UTF-8 bytes in AssinaCNPJs.
        Dim bytesASer() As Byte = Encoding.Unicode.GetBytes((Me.txtCNPJEmpresa.Text & Me.txtCNPJSoftwareHouse.Text).ToString)

        Dim bytesAssinado() As Byte

        Dim seguranca As RSACryptoServiceProvider = Certificado.PrivateKey
        Dim pkcs1Formatter = New RSAPKCS1SignatureFormatter(seguranca)

        ' A assinatura com apenas SHA1 não funcionou como deveria; aqui ela é gerada com SHA256.
        ' Meramente tratado e Meio errado porém no Caixa.exe funciona mais adequadamente...

        pkcs1Formatter.SetHashAlgorithm("SHA256")

        bytesAssinado = pkcs1Formatter.CreateSignature(New SHA256Managed().ComputeHash(bytesASer))

        ' A linha abaixo coloca a Hash na Txt converto em Base64 para Encriptografar a Hash gerada.
        Me.rtxtChaveGerada.Text = System.Convert.ToBase64String(bytesAssinado)

    End Sub

    Private Sub cmdEnviarAssinatura_Click(sender As Object, e As EventArgs) Handles cmdEnviarAssinatura.Click

        Dim numCaixaLogado As Integer
        Dim oRetorno As IntPtr
        Dim cnpjSHCNPJE As String

        numCaixaLogado = New Random().Next(100000, 999999)

        ' The string sent puts the software-house CNPJ first, the same order as the signed
        ' bytes.
        cnpjSHCNPJE = Me.txtCNPJSoftwareHouse.Text & Me.txtCNPJEmpresa.Text

        oRetorno = FuncaoSAT.AssociarAssinatura(numCaixaLogado, SenhaSAT, cnpjSHCNPJE, Me.rtxtChaveGerada.Text)

        ' The same ANSI reading as in the status query; these Replace calls repair the curly
        ' quotes and the word "comunicação".
        Me.rtxtRetornoAssinatura.Text = Replace(Marshal.PtrToStringAnsi(oRetorno), "â€" & ChrW(&H9D), """").Replace("â€œ", """").Replace("comunicaÃ§Ã£o", "comunicação")

    End Sub

End Class
