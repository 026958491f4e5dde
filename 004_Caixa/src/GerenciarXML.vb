''' <summary>
''' The monthly sending of the XMLs to the accountant is 047_NotaFiscal's GerenciarXML screen. It reads its program's
''' globals (company database and its type, ACBrMonitor's folder of authorised notes, the company): they are handed
''' the till's before it is shown.
''' </summary>
Module GerenciarXML
    Public Function ShowDialog() As DialogResult
        Dim tela As New Global.NotaFiscal.GerenciarXML
        ' NotaFiscal's globals module is its program's own (Friend): its fields are set by name.
        Dim globais As Type = tela.GetType.Assembly.GetType("NotaFiscal.NotaFiscalEletronica")
        globais.GetField("ConnectionString").SetValue(Nothing, ConnectionString)
        globais.GetField("TipoBcoDados").SetValue(Nothing, TipoBcoDados)
        globais.GetField("PathResposta").SetValue(Nothing, My.Forms.Caixa.Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200))
        globais.GetField("Empresas").SetValue(Nothing, New Global.NotaFiscal.BLL.Empresa().ConsultarEmpresaPorCódigo(CódigoDaEmpresa))
        Return tela.ShowDialog()
    End Function
End Module
