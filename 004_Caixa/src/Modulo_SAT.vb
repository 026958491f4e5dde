' Declares entry points into the BemaSAT native library and checks the temporary sale XML before
' it goes to the SAT device. cTratamentoXML_Venda loads xmlTempVenda.xml from the system folder,
' then checks each "det" product's tax fields and NCM, and checks the payment method only if no
' XML error was flagged. Results go into the shared globals ErroXML, MsgErro and StatusSat rather
' than return values, so callers read those after VerificaXML_Venda returns. Each check stops at
' the first faulty product.
Imports System.Runtime.InteropServices
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Drawing.Printing

Public Class classFuncoesSAT_BemaSAT

#Region "Funções SAT"
    ''' <summary>
    ''' Every import loads the DLL from this fixed System32 path and returns a raw IntPtr that is
    ''' not converted to text here. No CharSet or calling convention is given, so the DllImport
    ''' defaults apply to every string argument.
    ''' </summary>
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ConsultarSAT(ByVal numeroSessao As Integer) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function AtivarSAT(ByVal numeroSessao As Integer, ByVal subComando As Integer, ByVal codigoDeAtivacao As String, ByVal CNPJ As String, ByVal cUF As Integer) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function BloquearSAT(ByVal numeroSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function DesbloquearSAT(ByVal numeroSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function CodigoErro() As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ConsultarNumeroSessao(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal cNumeroDeSessao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function TesteFimAFim(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function EnviarDadosVenda(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ConsultarStatusOperacional(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function AssociarAssinatura(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal CNPJvalue As String, ByVal assinaturaCNPJs As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ExtrairLogs(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ComunicarCertificadoICPBRASIL(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal Certificado As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function CancelarUltimaVenda(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal chave As String, ByVal dadosCancelamento As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function ConfigurarInterfaceDeRede(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal DadosConfiguracao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function TrocarCodigoDeAtivacao(ByVal nSessao As Integer, ByVal CodigoAtivacao As String, ByVal opcao As Integer, ByVal novoCodigo As String, ByVal confNovoCodigo As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\BemaSAT.dll")>
    Public Shared Function AtualizarSoftwareSAT(ByVal nSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function

#End Region

End Class

Public Class cTratamentoXML_Venda

    ''' <summary>
    ''' TotalCaracteres is a String initialised from 0, so it starts as "0". Within one product it
    ''' holds text, then a length, then that length with the NCM appended.
    ''' </summary>
    Dim Contador_Prod As Integer = 0, TotalCaracteres As String = 0

    ''' <summary>
    ''' Runs the product check first, because the payment check only happens while ErroXML is still
    ''' False. ErroXML is never cleared here, so a True left from an earlier call also skips the
    ''' payment step.
    ''' </summary>
    Public Sub VerificaXML_Venda(ByVal xml As String)
        log(Now() & " Verificando XMLTempVenda.xml. ", App_Path() & "logCaixa.txt")
        ' The document always comes from PastaSistema\SAT\xmlTempVenda.xml, and a missing file
        ' makes XDocument.Load throw.
        Dim Xml_document As XDocument = XDocument.Load(PastaSistema & "\SAT\" & "xmlTempVenda.xml")
        log(Now() & " Verificado XMLTempVenda.xml. ", App_Path() & "logCaixa.txt")

        StatusSat = "Verificando Produto_XML"
        log(Now() & " Verificando Produto XML ", App_Path() & "logCaixa.txt")
        Verifica_Produto_XML(Xml_document)
        log(Now() & " Verificado Produto XML ", App_Path() & "logCaixa.txt")
        If ErroXML = False Then
            StatusSat = "Verifica Forma Pagto."
            log(Now() & " Verificando Forma de Pagto. ", App_Path() & "logCaixa.txt")
            Verifica_FormaPagto(Xml_document)
            log(Now() & " Verificado Forma de Pagto. ", App_Path() & "logCaixa.txt")
        End If

        ' Resets the per-run counters so the next call starts from zero.
        TotalCaracteres = 0
        Contador_Prod = 0
    End Sub

    Public Sub Verifica_Produto_XML(ByVal Xml_document As XDocument)
        ' Exits on the first failing product, so MsgErro names at most one product per run. The
        ' text is appended to MsgErro, never replaced.
        For Each produtos In Xml_document.Descendants("det")
            Contador_Prod += 1
            ' The length of Orig joined with the tax code tells the regime apart. For example,
            ' Orig "0" with CSOSN "102" gives "0102", which has length 4. Orig "0" with CST "00"
            ' gives "000", which has length 3.
            TotalCaracteres = produtos.Descendants("Orig").Value
            ' VB compares strings with Nothing as if they were empty, so a missing or an empty
            ' CSOSN both fall through to CST.
            If produtos.Descendants("CSOSN").Value <> Nothing Then
                TotalCaracteres &= produtos.Descendants("CSOSN").Value
            ElseIf produtos.Descendants("CST").Value <> Nothing Then
                TotalCaracteres &= produtos.Descendants("CST").Value
            Else
                ' This case shows a message box at once, while the later checks only add text to
                ' MsgErro.
                MsgBox("Erro na Estrutura de de Impostos do produto na XML VENDA_TEMP", MsgBoxStyle.Critical, "Atenção!")
                ErroXML = True
                Exit For
            End If
            TotalCaracteres = Len(TotalCaracteres)
            If Existe_CST_no_Produto(TotalCaracteres) = False Then
                MsgErro &= "Produto " & produtos.Descendants("cProd").Value & " Sem CST!"
                ErroXML = True
                Exit For
            Else
                ' Verifica_Regime returns True on a mismatch, so True here means an error.
                If Verifica_Regime(TotalCaracteres) Then
                    MsgErro &= "Produto " & produtos.Descendants("cProd").Value & " Com CST diferente do Regime da EMPRESA: " & produtos.Descendants("CSOSN").Value
                    ErroXML = True
                    Exit For
                End If
            End If
            TotalCaracteres &= produtos.Descendants("NCM").Value
            If Verifica_NCM_do_Produto(produtos.Descendants("NCM").Value) Then
                MsgErro &= "Produto " & produtos.Descendants("cProd").Value & " Com NCM Inválido: " & produtos.Descendants("NCM").Value
                ErroXML = True
                log(Now() & "Erro de NCM no Produto: " & produtos.Descendants("cProd").Value, App_Path() & "logCaixa.txt")
                Exit For
            Else
                log(Now() & " Finalizado Verificado o Produto. ", App_Path() & "logCaixa.txt")
            End If
        Next
    End Sub

    Public Function Verifica_NCM_do_Produto(ByVal NCM As String) As Boolean
        ' The pattern "########" needs exactly eight digits after trimming. A value such as
        ' "2202.10.00" fails, so the function returns True and the product is rejected.
        If Not (Trim(NCM) Like "########") Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function Existe_CST_no_Produto(ByVal CST As String) As Boolean
        ' The caller passes this same field, so this checks that the computed length is not zero.
        If Trim(TotalCaracteres) = 0 Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Simples Nacional expects a length of 4 (origin plus a 3-digit CSOSN), and any other regime
    ''' expects 3 (origin plus a 2-digit CST). When the length matches, no Return runs and the
    ''' function gives its default, False.
    ''' </summary>
    Public Function Verifica_Regime(ByVal TotalChars As String) As Boolean
        If Regime_Simples Then
            If TotalChars <> "4" Then
                Return True
            End If
        Else
            If Not Regime_Simples Then
                If TotalChars <> "3" Then
                    Return True
                End If
            End If
        End If
    End Function

    Public Sub Verifica_FormaPagto(ByVal Xml_document As XDocument)
        ' Only the first MP element is read. A missing or empty value flags the order as having no
        ' payment method.
        If Xml_document.Descendants("MP").Value = Nothing Then
            MsgErro &= "Pedido sem forma de pagamento!"
            ErroXML = True
        End If
    End Sub

End Class
