''' <summary>
''' Prepares the NFSe generation form by running startup and loading steps for company data, NFSe
''' data, services, service descriptions and ini settings. It then shows the current note number and
''' series, and fills the combo boxes with fixed options and with the loaded services.
''' </summary>
Public Class cCarrega_FrmNFSe_Home_view

    Public Sub CarregandoObjetosForm()

        Call IniciaEmpresa()

        carregaBancosControll.CarregaDBEmpresa()
        Call IniciaNFSe()
        ' The loops at the end read ServicosNota and DiscriminacaoNota, so these must already be
        ' filled by the time they run.
        carregaBancosControll.CarregaServicosNota()
        carregaBancosControll.CarregaDiscriminacaoNota()

        configControll.carregaDadosIniConfig()
        Call IniciaEmp01()
        frmGeraNFSe.txtNumNota.Text = PosicaoNota.NumNotaAtual
        frmGeraNFSe.txtNumSerie.Text = PosicaoNota.NumSerieAtual

        ' Items are only appended and never cleared, so running this method twice lists every
        ' option twice.
        frmGeraNFSe.cboxTipoTributacao.Items.Add("T – Tributado em São Paulo")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("F – Tributado Fora de São Paulo")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("A – Tributado em São Paulo, porém Isento")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("B – Tributado Fora de São Paulo, porém Isento")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("M – Tributado em São Paulo, porém Imune")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("N – Tributado Fora de São Paulo, porém Imune")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("X – Tributado em São Paulo, porém Exigibilidade Suspensa")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("V – Tributado Fora de São Paulo, porém Exigibilidade Suspensa")
        frmGeraNFSe.cboxTipoTributacao.Items.Add("P – Exportação de Serviços")

        frmGeraNFSe.cboxStatusNota.Items.Add("N - Normal")
        frmGeraNFSe.cboxStatusNota.Items.Add("C - Cancelado")

        frmGeraNFSe.rdbNao.Checked = True

        ' The three combos get one entry per service in the same order, so a given index refers to
        ' the same service in each.
        For i As Integer = 0 To ServicosNota.Count - 1
            frmGeraNFSe.cboxCodServicos.Items.Add(ServicosNota(i).Codigo_Servico)
            frmGeraNFSe.cboxDescicaoServicos.Items.Add(ServicosNota(i).Descricao_Servico)
            frmGeraNFSe.cboxAliquota.Items.Add(ServicosNota(i).Aliquota_Servico)
        Next

        For j As Integer = 0 To DiscriminacaoNota.Count - 1
            frmGeraNFSe.cboxDiscriminacaoServ.Items.Add(DiscriminacaoNota(j).Discriminacao_Servico)
        Next

    End Sub

End Class
