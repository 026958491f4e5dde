''' <summary>
''' Loads NotaFiscalServico settings from the INI file into shared variables and the configuration
''' form's controls. Missing certificate-serial and homologation keys get defaults written back to
''' ArquivoIni, while the email values are copied into frmConfiguracoes without defaults.
''' </summary>
Public Class cCarregaDadosIniConfig

    Public Sub LoadIni()
        'Serial Certificado Digital 
        If Fu_le_Meuini("NotaFiscalServico", "SerialCert", 100) = Nothing Then
            WritePrivateProfileString("NotaFiscalServico", "SerialCert", "", ArquivoIni)
            serialCertDigital = String.Empty
        Else
            ' The key is read a second time here rather than reusing the first result.
            serialCertDigital = Fu_le_Meuini("NotaFiscalServico", "SerialCert", 100)
        End If

        'Homologação
        If Fu_le_Meuini("NotaFiscalServico", "Homologacao", 3) = Nothing Then
            ' With no stored value, homologation mode "S" is both assumed and saved.
            WritePrivateProfileString("NotaFiscalServico", "Homologacao", "S", ArquivoIni)
            wsHomologacao = "S"
        Else
            wsHomologacao = Fu_le_Meuini("NotaFiscalServico", "Homologacao", 3)
        End If

        With frmConfiguracoes
            '*** Configuração de Envio de Email
            .TxtEmail.Text = Fu_le_Meuini("NotaFiscalServico", "email", 100)
            .TxtPorta.Text = Fu_le_Meuini("NotaFiscalServico", "porta", 10)
            .txtSMTP.Text = Fu_le_Meuini("NotaFiscalServico", "SMTP", 100)
            .TxtSenha.Text = Fu_le_Meuini("NotaFiscalServico", "senha", 20)
            .TxtUsuário.Text = Fu_le_Meuini("NotaFiscalServico", "Usuario", 100)
            ' Only an exact "S" checks the box; "s", "N" or a missing key leave it unchecked.
            If Fu_le_Meuini("NotaFiscalServico", "SSL", 2) = "S" Then
                .CheckSSL.Checked = True
            Else
                .CheckSSL.Checked = False
            End If
            If Fu_le_Meuini("NotaFiscalServico", "Autenticar", 2) = "S" Then
                .CheckAutenticar.Checked = True
            Else
                .CheckAutenticar.Checked = False
            End If

        End With
    End Sub

End Class
