''' <summary>
''' Writes the settings form back to the NotaFiscalServico section: the keys cCarregaDadosIniConfig and the forms read.
''' The certificate's serial is the text after "Serial*" in rTextCertDigital.
''' </summary>
Public Class cGravaDadosIniConfig

    Public Sub GravaDadosIni()
        With frmConfiguracoes
            ' InStr is 1-based and returns 0 when the marker is absent. For "Nome Serial* 01AB" it
            ' returns 6, Mid starts at 6+7=13 and gives " 01AB", and Trim leaves "01AB".
            Dim posSerial As Integer = InStr(.rTextCertDigital.Text, "Serial*")
            If posSerial > 0 Then
                serialCertDigital = Trim(Mid(.rTextCertDigital.Text, posSerial + Len("Serial*")))
            End If
            ' Without the marker, the shared serialCertDigital keeps its earlier value and that
            ' value is written.
            EscreveIni("NotaFiscalServico", "SerialCert", serialCertDigital)

            ' Homologacao is stored as "S" unless the production option is checked, and the shared
            ' wsHomologacao gets the same letter.
            wsHomologacao = IIf(.rbProducao.Checked, "N", "S")
            EscreveIni("NotaFiscalServico", "Homologacao", wsHomologacao)

            EscreveIni("NotaFiscalServico", "email", .TxtEmail.Text)
            EscreveIni("NotaFiscalServico", "porta", .TxtPorta.Text)
            EscreveIni("NotaFiscalServico", "SMTP", .txtSMTP.Text)
            EscreveIni("NotaFiscalServico", "senha", .TxtSenha.Text)
            EscreveIni("NotaFiscalServico", "Usuario", .TxtUsuário.Text)
            EscreveIni("NotaFiscalServico", "SSL", IIf(.CheckSSL.Checked, "S", "N"))
            EscreveIni("NotaFiscalServico", "Autenticar", IIf(.CheckAutenticar.Checked, "S", "N"))

            EscreveIni("NotaFiscalServico", "CodigoServico", .cboxCodigoConfig.Text)
            EscreveIni("NotaFiscalServico", "DescricaoServico", .cboxDescricaoServConfig.Text)
            EscreveIni("NotaFiscalServico", "AliquotaServico", .cboxAliquotaConfig.Text)
            EscreveIni("NotaFiscalServico", "TributacaoServico", .cboxTipoTribConfig.Text)
            EscreveIni("NotaFiscalServico", "StatusNotaServico", .cboxStatusConfig.Text)
        End With
    End Sub

End Class
