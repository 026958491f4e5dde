' Event handlers for a SAT device configuration form. Each device action draws a random session
' number, calls a FuncaoSAT function, turns the returned pointer into an ANSI string and shows it
' in a results box. All device calls except the code change pass the code held in SenhaSAT.
' Replies are pipe-separated, and the end-to-end test and the code change split them into the
' shared PIPES array to read single fields. Network settings take two steps: cmdGerarXMLRede runs
' classConfiguracaoRede.Parametros, and applying sends C:\Windows\CONFIGREDESAT.xml only while
' classConfiguracaoRede.GeradoXMLConfig is "S". Taxpayer data, the logo path and an accepted new
' code are stored through WritePrivateProfileString into ArquivoIni.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Xml

Partial Public Class frmConfigSAT
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sends a fixed sample sale XML to the device's end-to-end test and shows the result. The
    ''' session number comes from Random.Next(100000, 999999), whose upper bound is exclusive, so it
    ''' lies in 100000..999998.
    ''' </summary>
    Private Sub cmdTesteFimAFim_Click(sender As System.Object, e As System.EventArgs) Handles cmdTesteFimAFim.Click
        Dim XML As String
        Dim iSessao As Integer
        Dim r As New Random
        '--------------------------------------------------------------------------------------------------
        iSessao = r.Next(100000, 999999)
        ' The document is built as one string from fragments and passed as-is to TesteFimAFim. No
        ' XML parser checks it here, so a typo in these pieces only shows up in the device reply.
        XML = "<?xml version='1.0' encoding='UTF-8'?> <CFe> <infCFe versaoDadosEnt='0.06'> <ide> <CNPJ>16716114000172</CNPJ>"
        XML = XML + "<signAC>SGR-SAT SISTEMA DE GESTAO E RETAGUARDA DO SAT"  'ASSINATURA DO AC
        XML = XML + "</signAC><numeroCaixa>115</numeroCaixa> </ide> <emit> <CNPJ>82373077000171</CNPJ><IE>"
        XML = XML + "111111111111</IE> <IM>123123</IM> <cRegTribISSQN>1</cRegTribISSQN><indRatISSQN>N</indRatISSQN> </emit> <dest />"
        XML = XML + "<det nItem='1'> <prod><cProd>01</cProd> <xProd>Carne</xProd> <CFOP>5000</CFOP> <uCom>un</uCom><qCom>1.0000</qCom>"
        XML = XML + "<vUnCom>2.100</vUnCom> <indRegra>A</indRegra> </prod><imposto> <ICMS> <ICMS00> <Orig>0</Orig> <CST>00</CST>"
        XML = XML + " <pICMS>5.00</pICMS></ICMS00> </ICMS> <PIS> <PISAliq> <CST>01</CST> <vBC>2.10</vBC><pPIS>1.0000</pPIS> </PISAliq> "
        XML = XML + "</PIS> <PISST> <vBC>1.10</vBC><pPIS>1.0000</pPIS> </PISST> <COFINS> <COFINSAliq> <CST>01</CST><vBC>1.00</vBC> "
        XML = XML + "<pCOFINS>1.0000</pCOFINS> </COFINSAliq> </COFINS> </imposto></det> <pgto> <MP> <cMP>01</cMP> <vMP>33.00</vMP> </MP> "
        XML = XML + "</pgto> <total /></infCFe> </CFe>"
        '--------------------------------------------------------------------------------------------------

        Me.Cursor = Cursors.WaitCursor
        '-----------------------------------------------------------------------------------------------
        PIPES = Split(Marshal.PtrToStringAnsi(FuncaoSAT.TesteFimAFim(iSessao, SenhaSAT, XML)), "|")
        ' Under six fields there is no Base64 payload at index 5. In that case the raw reply is
        ' echoed back and the cursor restored before leaving.
        If PIPES.Length < 6 Then
            rtxtRetornoFimAFim.Text = Join(PIPES, "|")
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        ' Index 2 holds the reply's message text. "Erro desconhecido" stops here after showing
        ' fields 0 to 4.
        If PIPES(2) = "Erro desconhecido" Then
            MsgBox("Erro desconhecido", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "!")
            rtxtRetornoFimAFim.Text = PIPES(0) + "|" + PIPES(1) + "|" + PIPES(2) + "|" + PIPES(3) + "|" + PIPES(4)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------------------
        Dim XMLRetorno As String = System.Text.UTF8Encoding.UTF8.GetString(Convert.FromBase64String(PIPES(5)))

        'Carrega novo XML
        Dim objReader As StreamWriter
        ' Field 5 is Base64 of UTF-8 XML and is decoded on the line above. It is written to a file
        ' so the browser control can display it by path.
        objReader = File.CreateText("C:\TATemp.xml")
        objReader.WriteLine(XMLRetorno)
        ' Flush and Close must finish before Navigate, or the browser could read a partly written
        ' file.
        objReader.Flush()
        objReader.Close()
        ' The text box then gets fields 0 to 4 and 6 to 8, skipping the Base64 field 5 that the
        ' browser shows.
        wbFimAFim.Navigate("C:\TATemp.xml")
        '-----------------------------------------------------------------------------------------------
        rtxtRetornoFimAFim.Text = PIPES(0) + "|" + PIPES(1) + "|" + PIPES(2) + "|" + PIPES(3) + "|" + PIPES(4) + "|" + PIPES(6) + "|" + PIPES(7) + "|" + PIPES(8)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Passes the certificate text from the box to ComunicarCertificadoICPBRASIL. An empty box
    ''' stops with a message before any device call.
    ''' </summary>
    Private Sub cmdComunicarCertICP_Click(sender As System.Object, e As System.EventArgs) Handles cmdComunicarCertICP.Click
        Dim iSessao As Integer
        Dim r As New Random
        Dim ss As IntPtr

        iSessao = r.Next(100000, 999999)
        If rtxtCertificadoICP.Text = "" Then
            MsgBox("Favor Informar Certificado ICP-BRASIL", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Atenção")
            Exit Sub
        End If
        ss = FuncaoSAT.ComunicarCertificadoICPBRASIL(iSessao, SenhaSAT, rtxtCertificadoICP.Text)

        ' PtrToStringAnsi reads the reply with the system ANSI code page. This Replace repairs
        ' only that one mis-encoded word; any other accented text stays as read.
        rtxtRetornoCertificadoICP.Text = Replace(Marshal.PtrToStringAnsi(ss), "InvÃ¡lido", "Inválido")
    End Sub

    ''' <summary>
    ''' Only runs classConfiguracaoRede.Parametros. Sending the network settings to the device is a
    ''' separate step in cmdAplicarConfigRede.
    ''' </summary>
    Private Sub cmdGerarXMLRede_Click(sender As System.Object, e As System.EventArgs) Handles cmdGerarXMLRede.Click
        classConfiguracaoRede.Parametros()
    End Sub

    ''' <summary>
    ''' Fires on every click of the tab control, not only on a tab change. While the network tab can
    ''' take focus, it refills both combo boxes and resets the IP mode, so unsaved choices there are
    ''' lost. Items are cleared first so repeated clicks add no duplicates.
    ''' </summary>
    Private Sub tabcontrolConfigSAT_Click(sender As Object, e As System.EventArgs) Handles tabcontrolConfigSAT.Click

        If tabConfigRede.CanFocus = True Then

            gpRedeSemFio.Enabled = False

            cboxTipoSegurancaRede.Items.Clear()
            cboxTipoSegurancaRede.Items.Add("NONE")
            cboxTipoSegurancaRede.Items.Add("WEP")
            cboxTipoSegurancaRede.Items.Add("WPA-PERSONAL")
            cboxTipoSegurancaRede.Items.Add("WPA-ENTERPRISE ")
            cboxTipoSegurancaRede.Items.Add("OTHER")
            ' Index 0 is "NONE". limpaRede depends on these lists being filled before it sets
            ' SelectedIndex to 0.
            cboxTipoSegurancaRede.SelectedIndex = 0

            cboxProxySelect.Items.Clear()
            cboxProxySelect.Items.Add("Não Usa Proxy")
            cboxProxySelect.Items.Add("Proxy Com Configuração")
            cboxProxySelect.Items.Add("Proxy Transparente")
            cboxProxySelect.SelectedIndex = 0

            rdbIPAutomatico.Checked = True
            rdbIPManual.Checked = False

            gpIPManual.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Enables the wireless group only while the box is checked.
    ''' </summary>
    Private Sub checkboxRedeSemFio_Click(sender As Object, e As System.EventArgs) Handles checkboxRedeSemFio.Click

        If checkboxRedeSemFio.Checked = True Then
            gpRedeSemFio.Enabled = True

        Else
            gpRedeSemFio.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' This handler and rdbIPManual_Click keep exactly one of the automatic and manual IP groups
    ''' enabled.
    ''' </summary>
    Private Sub rdbIPAutomatico_Click(sender As Object, e As System.EventArgs) Handles rdbIPAutomatico.Click

        gpIPAutomatico.Enabled = True
        gpIPManual.Enabled = False

    End Sub

    Private Sub rdbIPManual_Click(sender As Object, e As System.EventArgs) Handles rdbIPManual.Click

        gpIPAutomatico.Enabled = False
        gpIPManual.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the network XML to the device only when classConfiguracaoRede.GeradoXMLConfig is "S";
    ''' otherwise the click does nothing.
    ''' </summary>
    Private Sub cmdAplicarConfigRede_Click(sender As System.Object, e As System.EventArgs) Handles cmdAplicarConfigRede.Click

        Dim ss As IntPtr
        Dim iSessao As Integer
        Dim Dadosxml As New XmlDocument
        ' With no resolver, Load does not fetch external DTDs or entities that the file refers to.
        Dadosxml.XmlResolver = Nothing
        '
        Dim r As New Random

        iSessao = r.Next(100000, 999999)


        If classConfiguracaoRede.GeradoXMLConfig = "S" Then
            Dadosxml.Load("C:\Windows\CONFIGREDESAT.xml")
            ' The flag drops to "N" before the device call. Even if the call throws, the same file
            ' is not resent until the flag is "S" again.
            classConfiguracaoRede.GeradoXMLConfig = "N"

            Try
                ' InnerXml hands the whole loaded document to the device as one string.
                ss = FuncaoSAT.ConfigurarInterfaceDeRede(iSessao, SenhaSAT, Dadosxml.InnerXml)
                rtxtRetornoREDE.Text = Marshal.PtrToStringAnsi(ss)
            Catch ex As Exception
                MsgBox("Erro Config Rede. " & ex.Message)
            End Try

            ' The form fields are reset whether the call succeeded or failed.
            limpaRede()

        End If
    End Sub

    ''' <summary>
    ''' Returns every network field to its default. Setting SelectedIndex to 0 throws
    ''' ArgumentOutOfRangeException while a combo box is empty, so tabcontrolConfigSAT_Click must
    ''' have filled the lists first.
    ''' </summary>
    Public Sub limpaRede()

        txtNomeRedeSemFio.Clear()
        cboxTipoSegurancaRede.SelectedIndex = 0
        txtSenhaRedeSemFio.Clear()

        txtUsuarioIPAuto.Clear()
        txtSenhaIPAuto.Clear()

        mtxtDNS1.Clear()
        mtxtDNS2.Clear()
        mtxtEnderecoIP.Clear()
        mtxtEnderecoIPProxy.Clear()
        mtxtGateway.Clear()
        mtxtMascaraRede.Clear()
        mtxtPortaProxy.Clear()

        cboxProxySelect.SelectedIndex = 0

        txtUsuarioProxy.Clear()
        txtSenhaProxy.Clear()

        ' Assigning Checked in code raises no Click, so the group-enabling handlers do not run
        ' here.
        checkboxRedeSemFio.Checked = False
        rdbIPAutomatico.Checked = True

    End Sub

    ''' <summary>
    ''' Changes the device activation code. The new code must have at least 8 characters (a
    ''' 7-character entry is refused) and must equal the confirmation. Both checks run, in that
    ''' order, before any device call.
    ''' </summary>
    Private Sub cmdAlterar_Click(sender As System.Object, e As System.EventArgs) Handles cmdAlterarSenha.Click
        Dim ss As IntPtr
        Dim iSessao As Integer

        Dim r As New Random

        iSessao = r.Next(100000, 999999)
        If Len(txtNovaSenha.Text) < 8 Then
            MsgBox("""Nova Senha"", Deve Conter 8 ou Mais Digitos.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Atenção!")
            Exit Sub
        End If
        If txtConfirmaSenha.Text <> txtNovaSenha.Text Then
            MsgBox("Nova Senha, Não Confere Com a Senha De Confirmação.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Atenção!")
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        ' The current code is taken from txtSenhaAtual rather than SenhaSAT. The 1 is passed
        ' unchanged to TrocarCodigoDeAtivacao.
        ss = FuncaoSAT.TrocarCodigoDeAtivacao(iSessao, txtSenhaAtual.Text, 1, txtNovaSenha.Text, txtConfirmaSenha.Text)
        Me.Cursor = Cursors.Default

        '-----------------------------------------------------------------------------------------------
        PIPES = Split(Marshal.PtrToStringAnsi(ss), "|")
        ' The full reply is shown whatever its result code.
        rtxtRetornoOutros.Text = Marshal.PtrToStringAnsi(ss)
        ' The INI and SenhaSAT take the new code only when the device accepts it (18000). Reading
        ' it back keeps later calls on the value actually stored.
        If PIPES.Length > 1 AndAlso PIPES(1) = "18000" Then
            WritePrivateProfileString("SAT", "SenhaSAT", txtConfirmaSenha.Text, ArquivoIni)
            SenhaSAT = Fu_le_Meuini("SAT", "SenhaSAT", 100)
        End If

        ' The three code fields are cleared on every path after the call, whether the device
        ' accepted the change or not.
        txtSenhaAtual.Text = ""
        txtNovaSenha.Text = ""
        txtConfirmaSenha.Text = ""
    End Sub

    ''' <summary>
    ''' Two ErrorProvider controls mark the typed current code as wrong or right against SenhaSAT.
    ''' Each branch clears the other provider so only one icon shows, and because the conditions are
    ''' opposites, exactly one branch runs.
    ''' </summary>
    Private Sub txtSenhaAtual_LostFocus(sender As Object, e As System.EventArgs) Handles txtSenhaAtual.LostFocus

        If SenhaSAT <> txtSenhaAtual.Text Then
            erroSenhaAtual.SetError(txtSenhaAtual, "Senha Errada!")
            erroTotalCharsOK.Clear()
            Exit Sub


        End If

        If SenhaSAT = txtSenhaAtual.Text Then
            erroTotalCharsOK.SetError(txtSenhaAtual, "Senha Correta!")
            erroSenhaAtual.Clear()
            Exit Sub


        End If
    End Sub

    ''' <summary>
    ''' Runs AtualizarSoftwareSAT on the form's own thread. The wait cursor shows while the form is
    ''' blocked, and the reply text appears afterwards.
    ''' </summary>
    Private Sub cmdAtualizaFirmware_Click(sender As System.Object, e As System.EventArgs) Handles cmdAtualizaFirmware.Click
        Dim ss As IntPtr
        Dim iSessao As Integer
        Dim r As New Random

        iSessao = r.Next(100000, 999999)

        Me.Cursor = Cursors.WaitCursor
        ss = FuncaoSAT.AtualizarSoftwareSAT(iSessao, SenhaSAT)
        Me.Cursor = Cursors.Default

        rtxtRetornoOutros.Text = Marshal.PtrToStringAnsi(ss)
    End Sub

    ''' <summary>
    ''' Loads the taxpayer fields from the SAT section of the INI file. signAC is read with 350 as
    ''' the third argument and the others with 20.
    ''' </summary>
    Private Sub preencheDadosContribuinte()

        txtCNPJContribuinte.Text = Fu_le_Meuini("SAT", "CNPJ", 20)
        txtIECrontribuinte.Text = Fu_le_Meuini("SAT", "InscricaoEstadual", 20)
        txtIMContribuinte.Text = Fu_le_Meuini("SAT", "InscricaoMunicipal", 20)
        txtSerialSAT.Text = Fu_le_Meuini("SAT", "SerialSAT", 20)
        rtxtAssinaturaAC.Text = Fu_le_Meuini("SAT", "signAC", 350)

    End Sub

    ''' <summary>
    ''' The CNPJ is saved digits-only: "/", "-" and "." are removed, then spaces are trimmed at the
    ''' ends, so "12.345.678/0001-90" is stored as "12345678000190". The other fields are saved as
    ''' typed.
    ''' </summary>
    Private Sub cmdSalvaDadosContribuinte_Click(sender As System.Object, e As System.EventArgs) Handles cmdSalvaDadosContribuinte.Click
        Try
            WritePrivateProfileString("SAT", "CNPJ", Trim(Replace(txtCNPJContribuinte.Text, "/", "").Replace("-", "").Replace(".", "")), ArquivoIni)
            WritePrivateProfileString("SAT", "InscricaoEstadual", txtIECrontribuinte.Text, ArquivoIni)
            WritePrivateProfileString("SAT", "InscricaoMunicipal", txtIMContribuinte.Text, ArquivoIni)
            WritePrivateProfileString("SAT", "SerialSAT", txtSerialSAT.Text, ArquivoIni)
            WritePrivateProfileString("SAT", "signAC", rtxtAssinaturaAC.Text, ArquivoIni)

            MsgBox("Dados do Contribuinte Atualizados!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Dados Contribuinte")

        Catch ex As Exception
            MsgBox("Erro Salvando dados Contribuinte. " & ex.Message)

        End Try

    End Sub

    Private Sub cmdProcuraLogo_Click(sender As System.Object, e As System.EventArgs) Handles cmdProcuraLogo.Click

        With OpenFileDialog1
            .RestoreDirectory = True
            .InitialDirectory = "C:\"
            .Title = "Localizar LogoMarca CFe"
            .DefaultExt = "jpg"
            .CheckFileExists = True
            .Filter = "jpg (*.JPG)|*.JPG|png (*.PNG)|*.PNG|gif (*.GIF)|*.GIF|All files (*.*)|*.*"
            ' Cancelling the dialog leaves the path and the image unchanged.
            If .ShowDialog() <> DialogResult.OK Then Exit Sub
            CaminhoLogoMarca = .FileName
            txtCaminhoLogo.Text = .FileName
            ' The old image is kept until the new Bitmap is assigned, then disposed. This way the
            ' picture box never holds a disposed image and the old image's resources are released.
            Dim imagemAnterior As Image = PictureBox1.Image
            PictureBox1.Image = New Bitmap(.FileName)
            If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
        End With

    End Sub

    ''' <summary>
    ''' Saves the path CaminhoLogoMarca holds, normally the one chosen in cmdProcuraLogo_Click, then
    ''' closes the form.
    ''' </summary>
    Private Sub cmdSalvaLogo_Click(sender As System.Object, e As System.EventArgs) Handles cmdSalvaLogo.Click

        WritePrivateProfileString("SAT", "LogoMarcaCFe", CaminhoLogoMarca, ArquivoIni)
        MsgBox("Logo alterado com sucesso!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "!")
        Me.Close()

    End Sub

End Class
