Imports Root.Reports
Imports System.Net.Mail

Partial Public Class NFePDF

#Region "Variáveis gerais"

#End Region

#Region "Funções"

    'Desenha a caixa de dados dos produtos
    Private Sub caixaTituloProdutos(y As Double)

        'Linha superior da caixa de protudos
        yLinhaCimaCaixa = y + 3.2
        ' Y grows down the page. The header box is 6 mm tall, and its vertical separators are
        ' drawn 5.9 mm long from the top line. The horizontal lines start at x=9 and are 191 mm
        ' wide, so they end exactly at the right edge, x=200.
        yLinhaBaixoCaixa = yLinhaCimaCaixa + 6
        ' Header text sits 2.4 mm below the top line. The two-line ALIQ. headers use this value −1
        ' and +1 (1.4 and 3.4 mm below the top), which keeps both lines inside the 6 mm box.
        Dim cabecalhoTexto = yLinhaCimaCaixa + 2.4
        Dim cabecalhoTitulo = cabecalhoTexto + 1.2

        ' FonteMédia is shared, so bold is switched on only for this title and switched off right
        ' after. Later text that uses FonteMédia then draws regular.
        FonteMédia.bBold = True

        ' Every x position used for the header separators (9, 25, 75, 88 … 192.5, 200) must match
        ' the ones in linhasDaCaixaProdutos, so the body lines continue the header columns. Move a
        ' column in both places.
        page.AddLT_MM(10, y, New RepString(FonteMédia, "DADOS DO PRODUTO / SERVIÇO"))
        FonteMédia.bBold = False
        'Linha superior da caixa de protudos
        page.AddLT_MM(9, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 191, 0))
        'linha inferior da caixa de protudos
        page.AddLT_MM(9, yLinhaBaixoCaixa, New RepLineMM(LinhaPreta, 191, 0))
        'Linha inicial codigo
        page.AddLT_MM(9, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho código
        page.AddLT_MM(13.5, cabecalhoTexto, New RepString(FonteMenor, "CÓDIGO"))

        'Linha vertical abaixo do titulo código
        page.AddLT_MM(25, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho descrição
        page.AddLT_MM(35, cabecalhoTexto, New RepString(FonteMenor, "DESCRIÇÃO DO PRODUTO / SERVIÇO"))

        'Linha vertical abaixo do titulo descrição
        page.AddLT_MM(75, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho NCM
        page.AddLT_MM(78, cabecalhoTexto, New RepString(FonteMenor, "NCM/SH"))

        'Linha vertical abaixo do titulo NCM
        page.AddLT_MM(88, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho CST
        page.AddLT_MM(90, cabecalhoTexto, New RepString(FonteMenor, "CST"))

        'Linha vertical abaixo do titulo CST
        page.AddLT_MM(95, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho CFOP
        page.AddLT_MM(96, cabecalhoTexto, New RepString(FonteMenor, "CFOP"))

        'Linha vertical abaixo do titulo CFOP
        page.AddLT_MM(102, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho UNIDADE
        page.AddLT_MM(103.4, cabecalhoTexto, New RepString(FonteMenor, "UNID."))

        'Linha vertical abaixo do titulo UNIDADE
        page.AddLT_MM(110, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho QTD.
        page.AddLT_MM(111.5, cabecalhoTexto, New RepString(FonteMenor, "QTD."))

        'Linha vertical abaixo do titulo QTD.
        page.AddLT_MM(117, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho VLR. UNIT.
        page.AddLT_MM(119.7, cabecalhoTexto, New RepString(FonteMenor, "VLR. UNIT."))

        'Linha vertical abaixo do titulo VLR. UNIT.
        page.AddLT_MM(133, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho VLR. TOTAL
        page.AddLT_MM(134.5, cabecalhoTexto, New RepString(FonteMenor, "VLR. TOTAL"))

        'Linha vertical abaixo do titulo VLR. TOTAL
        page.AddLT_MM(146, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho BC ICMS
        page.AddLT_MM(149, cabecalhoTexto, New RepString(FonteMenor, "BC ICMS"))

        'Linha vertical abaixo do titulo BC ICMS
        page.AddLT_MM(159, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho VLR. ICMS
        page.AddLT_MM(161, cabecalhoTexto, New RepString(FonteMenor, "VLR. ICMS"))

        'Linha vertical abaixo do titulo VLR. ICMS
        page.AddLT_MM(172, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho VLR. IPI
        page.AddLT_MM(175, cabecalhoTexto, New RepString(FonteMenor, "VLR. IPI"))

        'Linha vertical abaixo do titulo VLR. IPI
        page.AddLT_MM(185, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho ALIQ ICMS
        page.AddLT_MM(186.3, cabecalhoTexto - 1, New RepString(FonteMenor, "ALIQ."))
        'Titulo cabeçalho ICMS
        page.AddLT_MM(186.5, cabecalhoTexto + 1, New RepString(FonteMenor, "ICMS"))

        'Linha vertical abaixo do titulo ICMS
        page.AddLT_MM(192.5, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Fim da linha vertical da caixa de produtos
        page.AddLT_MM(200, yLinhaCimaCaixa, New RepLineMM(LinhaPreta, 0, 5.9))
        'Titulo cabeçalho ALIQ IPI
        page.AddLT_MM(193.7, cabecalhoTexto - 1, New RepString(FonteMenor, "ALIQ."))
        'Titulo cabeçalho IPI
        page.AddLT_MM(194.6, cabecalhoTexto + 1, New RepString(FonteMenor, "IPI"))

    End Sub

    'Define a linha em que cada elemento horizontal da caixa de produtos ira''
    Private Sub linhasDaCaixaProdutos(LinhaFinal As Double, posLinhaLateral As Double, totalItens As Integer, itensComDuasLinhas As Integer)

        Dim Acrecimo = 2.51 * itensComDuasLinhas
        ' LinhaHorizontal is class state. The bottom border of the table is drawn at LinhaFinal.
        LinhaHorizontal = LinhaFinal
        LinhaLateral = (totalItens * 2.51) + Acrecimo


        LinhaLateral = LinhaHorizontal - posLinhaLateral

        'Linha horizontal INFERIOR que delimita a caixa de produtos
        page.AddLT_MM(9, LinhaHorizontal, New RepLineMM(LinhaPreta, 191, 0))
        'Linha vertical lateral esquerda
        page.AddLT_MM(9, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna código
        page.AddLT_MM(25, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))

        'Linha vertical que delimita o fim da coluna descrição
        page.AddLT_MM(75, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna NCM
        page.AddLT_MM(88, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna CST
        page.AddLT_MM(95, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))

        'Linha vertical que delimita o fim da coluna CFOP
        page.AddLT_MM(102, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna UNID.
        page.AddLT_MM(110, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna QTD
        page.AddLT_MM(117, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))

        'Linha vertical que delimita o fim da coluna VLR. UNIT.
        page.AddLT_MM(133, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna VLR. TOTAL
        page.AddLT_MM(146, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna BC ICMS
        page.AddLT_MM(159, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))

        'Linha vertical que delimita o fim da coluna VLR ICMS
        page.AddLT_MM(172, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna VLR IPI
        page.AddLT_MM(185, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna ALIQ ICMS
        page.AddLT_MM(192.5, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))
        'Linha vertical que delimita o fim da coluna ALIQ IPI
        'Linha vertical lateral direita
        page.AddLT_MM(200, posLinhaLateral, New RepLineMM(LinhaPreta, 0, LinhaLateral))

    End Sub

#End Region


End Class
