''' <summary>
''' Loads the cash desk's settings from estoque.ini, each from [caixa] under its own name, and formats money boxes.
''' </summary>
Public Class Utils

    Public Sub Carrega_Dados_do_EstoqueIni()
        PerguntarImprimirCFe = Fu_le_Meuini("caixa", "PerguntarImprimirCFe", 3).Trim.ToUpper
        PerguntarSatAposReceber = Fu_le_Meuini("caixa", "PerguntarSatAposReceber", 3).Trim.ToUpper
        BaixaEstoqueCaixa = Fu_le_Meuini("caixa", "BaixaEstoqueCaixa", 3).Trim.ToUpper
        MostraBaixados = Fu_le_Meuini("caixa", "MostraBaixados", 3).Trim.ToUpper
        baixaNoPedido = (MostraBaixados = "S")
        TempoAtualizaPedidos = Fu_le_Meuini("caixa", "TempoAtualizaPedAuto", 10).Trim
        ImpressoraFiscalUtl = Fu_le_Meuini("caixa", "ImpressoraFiscal", 20).Trim
        ImpressoraFiscal = ImpressoraFiscalUtl
        SATEcfAtivo = Fu_le_Meuini("caixa", "SATEcfAtivo", 3).Trim.ToUpper
        ModuloSATutl = Fu_le_Meuini("caixa", "ModuloSAT", 20).Trim.ToUpper
        SenhaSAT = Fu_le_Meuini("SAT", "SenhaSAT", 100).Trim

        ' The SAT device's library, chosen by its maker.
        Select Case ModuloSATutl
            Case "DIMEP"
                FuncaoSAT = New ClassFuncoesSAT_Dimep
            Case "ELGIN"
                FuncaoSAT = New classFuncoesSAT_Elgin
            Case "SWEDA"
                FuncaoSAT = New classFuncoesSAT_Sweda
            Case "BEMATECH", "BEMASAT"
                FuncaoSAT = New classFuncoesSAT_BemaSAT
            Case Else
                FuncaoSAT = New classFuncoesSAT_DSAT
        End Select
    End Sub

    ''' <summary>Keeps a text box as money while typing: its digits read as cents, e.g. "1234" shows "12,34".</summary>
    Public Shared Sub TextBoxMoeda(ByVal txt As TextBox)
        Dim n As String = txt.Text.Replace(",", "").Replace(".", "").Trim
        If n = "" OrElse Not IsNumeric(n) Then Exit Sub
        Dim texto As String = Format(CDec(n) / 100, "###,##0.00")
        If txt.Text <> texto Then
            txt.Text = texto
            txt.SelectionStart = txt.Text.Length
        End If
    End Sub

End Class
