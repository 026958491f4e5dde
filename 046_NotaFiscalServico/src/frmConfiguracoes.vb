' Configuration window for the service invoice settings: on opening it loads the service list and
' the saved choices, it can look up a digital certificate, and it writes the settings back on
' confirm. The three service combo boxes are filled from mGeral.ServicosNota in the same order, so
' the selection handlers can keep code, description and rate in step by index. The other settings
' are read and saved through mGeral.configControll. The environment choice is kept in the shared
' mGeral.wsHomologacao flag.
Imports System.Security.Cryptography.X509Certificates

Public Class frmConfiguracoes

    Private Sub cmdProcuraCert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProcuraCert.Click
        Dim cert As X509Certificate2

        cert = mGeral.configControll.buscaCert("")
        ' Shows the subject, the validity range (NotBefore ~ NotAfter) and the serial number of
        ' the certificate returned by buscaCert.
        rTextCertDigital.Text = cert.SubjectName.Name & vbNewLine & vbNewLine & _
                                cert.NotBefore & " ~ " & cert.NotAfter & vbNewLine & vbNewLine & _
                                "Serial*" & cert.SerialNumber
    End Sub

    Private Sub frmConfiguracoes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service list has to be loaded before the loop below reads mGeral.ServicosNota.
        mGeral.carregaBancosControll.CarregaServicosNota()
        cboxCodigoConfig.Items.Clear()
        cboxDescricaoServConfig.Items.Clear()
        cboxAliquotaConfig.Items.Clear()

        ' Index i holds the same service in all three combos, and the selection handlers at the
        ' end depend on that.
        For i As Integer = 0 To mGeral.ServicosNota.Count - 1
            cboxCodigoConfig.Items.Add(mGeral.ServicosNota(i).Codigo_Servico)
            cboxDescricaoServConfig.Items.Add(mGeral.ServicosNota(i).Descricao_Servico)
            cboxAliquotaConfig.Items.Add(mGeral.ServicosNota(i).Aliquota_Servico)
        Next

        ' The saved selections are read from the NotaFiscalServico section and shown as text,
        ' whether or not they match a listed item.
        Me.cboxCodigoConfig.Text = mGeral.Fu_le_Meuini("NotaFiscalServico", "CodigoServico", 10)
        Me.cboxDescricaoServConfig.Text = mGeral.Fu_le_Meuini("NotaFiscalServico", "DescricaoServico", 200)
        Me.cboxAliquotaConfig.Text = mGeral.Fu_le_Meuini("NotaFiscalServico", "AliquotaServico", 2)
        Me.cboxTipoTribConfig.Text = mGeral.Fu_le_Meuini("NotaFiscalServico", "TributacaoServico", 100)
        Me.cboxStatusConfig.Text = mGeral.Fu_le_Meuini("NotaFiscalServico", "StatusNotaServico", 50)

        ' metodos de configuraçao
        mGeral.configControll.carregaDadosIniConfig()
        ' The stored data is loaded first, so the form is filled from the current values.
        mGeral.configControll.preencheFormConfig()

    End Sub

    Private Sub cmdConfirma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConfirma.Click
        ' The settings are saved before the form closes. Closing through cmdSair saves nothing.
        mGeral.configControll.gravaDadosIniConfig()
        Me.Close()

    End Sub

    Private Sub cmdSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSair.Click
        Me.Close()

    End Sub

    Private Sub rbHomologacao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbHomologacao.CheckedChanged
        ' "S" marks the homologation environment and "N" marks production.
        mGeral.wsHomologacao = "S"
    End Sub

    Private Sub rbProducao_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbProducao.CheckedChanged
        mGeral.wsHomologacao = "N"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only the displayed text is cleared. The combo items and the saved settings stay as they
        ' are.
        cboxCodigoConfig.Text = ""
        cboxDescricaoServConfig.Text = ""
        cboxAliquotaConfig.Text = ""
        cboxTipoTribConfig.Text = ""
        cboxStatusConfig.Text = ""
    End Sub

    Private Sub cboxCodigoConfig_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboxCodigoConfig.SelectedValueChanged
        ' Code, description and rate are kept on the same index. Tax type and status are not
        ' linked.
        cboxDescricaoServConfig.SelectedIndex = cboxCodigoConfig.SelectedIndex
        cboxAliquotaConfig.SelectedIndex = cboxCodigoConfig.SelectedIndex

    End Sub

    Private Sub cboxDescricaoServConfig_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboxDescricaoServConfig.SelectedValueChanged
        cboxCodigoConfig.SelectedIndex = cboxDescricaoServConfig.SelectedIndex
        cboxAliquotaConfig.SelectedIndex = cboxDescricaoServConfig.SelectedIndex
    End Sub
End Class
