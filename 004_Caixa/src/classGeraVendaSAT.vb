Imports System.Runtime.InteropServices
Imports System.IO

''' <summary>
''' The sale counterpart of classGeraCancelamentoSAT: builds and checks SAT\xmlTempVenda.xml for the selected orders,
''' sends it to the SAT device (FuncaoSAT.EnviarDadosVenda), keeps the returned CF-e in SAT\Autorizadas\MM-yyyy and
''' records it (Caixa.InserirRegistroSAT).
''' </summary>
Public Class classGeraVendaSAT

    Public Sub GerandoVendaSAT(ByVal pedido As String)
        NumPedido = pedido
        xmlVENDA = ""
        ErroXML = False
        MsgErro = ""
        Dim GeraXML As New cGeraXMLVenda_Manual
        GeraXML.OrganizandoPedidos()
        If xmlVENDA = "" Then Exit Sub

        Regime_Simples = (Caixa.Empresas.Regime = "1")
        Dim Verifica As New cTratamentoXML_Venda
        Verifica.VerificaXML_Venda(xmlVENDA)
        If ErroXML Then
            MsgBox(MsgErro, MsgBoxStyle.Critical, "Atenção!")
            Exit Sub
        End If

        NumeroSessaoAleatorio = rnd.Next(1, 999999)
        Retorno = FuncaoSAT.EnviarDadosVenda(NumeroSessaoAleatorio, SenhaSAT, xmlVENDA)
        RetornoEx = Marshal.PtrToStringAnsi(Retorno)
        PIPES = Split(RetornoEx, "|")
        log(Now() & " Envio do Cupom SAT, Pedido: " & pedido & " - " & RetornoEx, App_Path() & "logCaixa.txt")

        ' A sale accepted by the SAT answers session|06000|code|message|...|CF-e in Base64|timestamp|CFe key|total|...
        If PIPES.Length > 9 AndAlso PIPES(1) = "06000" Then
            ws_chave = Replace(PIPES(8), "CFe", "")
            Xmotivo = PIPES(3)
            Dim Pasta As String = PastaSistema & "SAT\Autorizadas\" & Format(Today.Month, "#00") & "-" & Today.Year
            If Not Directory.Exists(Pasta) Then Directory.CreateDirectory(Pasta)
            File.WriteAllText(Pasta & "\AD" & ws_chave & ".xml", System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(PIPES(6))))
            cCNPJCPF = ImpCpfCnpj
            Caixa.InserirRegistroSAT(Val(PIPES(9)), pedido)
            MsgBox("Cupom SAT emitido: " & ws_chave, MsgBoxStyle.Information)
        Else
            MsgBox("SAT: " & RetornoEx, MsgBoxStyle.Critical, "Atenção!")
        End If
    End Sub

End Class
