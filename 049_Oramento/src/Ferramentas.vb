' Fills the settings form's printer and maximum-discount fields from the INI file.
Imports Orçamento.OrcamentoModulo

Public Class Ferramentas

    Public Sub CarregaEstoqueIni()

        FrmConfiguraçãoINI.ComboImpressoras.Text = Trim(Fu_le_Meuini("Orcamento", "ImpressoraPadrao", 100))

        ' A zero, blank or non-numeric discount leaves the box unchanged.
        If Val(Fu_le_Meuini("Orcamento", "DescontoMaximo", 10)) > 0 Then FrmConfiguraçãoINI.txtDescontoMax.Text = FormatNumber(Fu_le_Meuini("Orcamento", "DescontoMaximo", 10), 2)

    End Sub

End Class
