' Turns one order's XML text into a Model.Pedido that holds customer, billing and delivery
' address, line items, a freight line and payment and transport codes. LerXML first rewrites the
' raw text so XDocument can parse it, then reads fixed elements under the root, "user", "addrShip"
' and "body". Several codes are chosen by searching the free-text "notes" field. LerXML passes
' most text fields through EliminaAspas and NCM codes through EliminaPontoseBarras before storing
' them.
Imports Model
Imports DAO
Imports System.IO
Imports System.Xml
Imports System.IO.Path
Imports System.Xml.Linq
Public Class PedidoSite


    Public Shared WebserviceToken As String = "YOUR_WEBSERVICE_TOKEN"
    Public CodSit As String
    Public CodPag As String

    Public Function LerXML(ByVal Arquivo As String)


        ' The "No record found" reply, with or without the declaration prefix, gives Nothing
        ' instead of an order, so callers must check for Nothing.
        If Trim(Arquivo) = "<?xml version='1.0' encoding='ISO-8859-1' ?>No record found" Or Trim(Arquivo) = "No record found" Then
            Return Nothing
        End If
        ' The incoming text has no XML declaration, so one is prepended before parsing.
        Arquivo = "<?xml version='1.0' encoding='ISO-8859-1' ?>" & Arquivo
        'Eliminando as tags <![CDATA[]]><br><b> dos arquivos XML
        Arquivo = Replace(Arquivo, "<![CDATA[", "")
        ' With the CDATA markers gone, any markup inside them is parsed as XML. The later Replace
        ' calls are case-sensitive, so only uppercase <BR>, <B> and </B> are stripped. Every
        ' square bracket in the text is removed as well.
        Arquivo = Replace(Arquivo, "]]>", "")
        Arquivo = Replace(Arquivo, "[", "")
        Arquivo = Replace(Arquivo, "]", "")
        Arquivo = Replace(Arquivo, "<BR>", "")
        Arquivo = Replace(Arquivo, "<B>", "")
        Arquivo = Replace(Arquivo, "</B>", "")

        'Leitura do XML
        Dim Pedido As New Model.Pedido
        Dim cliente As New Clientes
        Dim Telefones As New Telefone
        Dim Endereços As New Endereco
        Dim ItensDoPedido As New Model.ItensDoPedido
        Dim sr As New StringReader(Arquivo)
        Dim xmlDoc As XDocument = XDocument.Load(sr)
        Dim Root As XElement = CType(xmlDoc.Root, XElement)

        ' Decimal.Parse uses the current culture, so the decimal separator in "total" must match
        ' the machine's settings.
        Pedido.TotalDoPedido = Decimal.Parse(Root.Element("total"))
        Pedido.TotalDeItens = Decimal.Parse(Root.Element("body").Element("totalItems"))
        Pedido.desconto = 0.0
        Pedido.número = CType(Root.Element("ref").Value, Double)
        Pedido.TipoPagamento = Root.Element("payment").Value
        Pedido.Situação = Root.Element("status").Value
        Pedido.Anotações = EliminaAspas(Root.Element("notes").Value)
        Pedido.produto = "00000"
        Pedido.referência = " "
        Pedido.Descrição = " "
        Pedido.SeuPedido = " "
        Pedido.flag = "0"
        Pedido.valor = CDec(Root.Element("charge").Value)
        Pedido.qte = 0.0
        ' The order date comes from dtInsert as a short date string, but the time is the moment of
        ' import, not a value from the XML.
        Pedido.data = FormatDateTime(CType(Root.Element("dtInsert").Value, Date), DateFormat.ShortDate)
        Pedido.hora = FormatDateTime(Date.Now, DateFormat.LongTime)


        ' A non-empty company marks a legal entity ("J") named by the company, otherwise a person
        ' ("F") named by the user's name.
        If Root.Element("user").Element("company").Value <> "" Then
            Pedido.ModelCliente.Pessoa = "J"
            Pedido.ModelCliente.RazaoSocial = EliminaAspas(Root.Element("user").Element("company").Value)
        Else
            Pedido.ModelCliente.Pessoa = "F"
            Pedido.ModelCliente.RazaoSocial = EliminaAspas(Root.Element("user").Element("name").Value)
        End If

        Pedido.ModelCliente.CgcCpf = Root.Element("user").Element("id1").Value
        Pedido.ModelCliente.Rg_inscr = Root.Element("user").Element("id2").Value
        Pedido.nome = Root.Element("user").Element("name").Value
        Pedido.ModelCliente.Email = Root.Element("user").Element("email").Value & " "
        Pedido.email = Root.Element("user").Element("email").Value & " "
        Pedido.ModelCliente.nascto = CType(Root.Element("user").Element("birthday").Value, Date)
        Pedido.ModelCliente.sexo = Root.Element("user").Element("sex").Value
        Pedido.ModelCliente.anotações.Append(EliminaAspas(Root.Element("notes").Value))
        Pedido.ModelCliente.seguimento = 0
        Pedido.ModelCliente.classificação = 0
        Pedido.ModelCliente.Regiao = 0
        Pedido.ModelCliente.Situação = 0
        Pedido.ModelCliente.UltCompra = FormatDateTime(CType(Root.Element("dtInsert").Value, Date), DateFormat.ShortDate)
        ' phone2 is cut to at most 20 characters; phone1 is stored as given.
        Pedido.Fone2 = Mid(Root.Element("user").Element("phone2").Value, 1, 20)
        Pedido.Fone1 = Root.Element("user").Element("phone1").Value


        Pedido.ModelEndereço.Rua = EliminaAspas(Root.Element("user").Element("address").Value)
        Pedido.ModelEndereço.Numero = Root.Element("user").Element("number").Value
        Pedido.ModelEndereço.Complemento = EliminaAspas(Root.Element("user").Element("additional").Value & " ")
        Pedido.ModelEndereço.Bairro = EliminaAspas(Root.Element("user").Element("district").Value & " ")
        Pedido.ModelEndereço.Cidade = EliminaAspas(Root.Element("user").Element("city").Value & " ")
        ' The state is cut to 2 characters and the CEP to 8, so "SP " becomes "SP".
        Pedido.ModelEndereço.Estado = Mid(Trim(Trim(Root.Element("user").Element("state").Value)), 1, 2)
        Pedido.ModelEndereço.CEP = Mid((Root.Element("user").Element("zipcode").Value), 1, 8)


        '--------------------------- Endereço da Entrega ----------------------------------------------------------------
        Pedido.NomeEntrega = EliminaAspas(Root.Element("addrShip").Element("contact").Value & " ")
        ' addrBill's Value joins the text of all its child elements into the free-form delivery
        ' address.
        Pedido.EndEntrega.Append(EliminaAspas(Root.Element("addrBill").Value))

        Pedido.RuaEntrega = EliminaAspas(Root.Element("addrShip").Element("address").Value & " ")
        Pedido.NumeroEntrega = EliminaAspas(Mid((Root.Element("addrShip").Element("number").Value), 1, 10)) & " "
        Pedido.BairroEntrega = EliminaAspas(Root.Element("addrShip").Element("district").Value & " ")
        Pedido.CidadeEntrega = EliminaAspas(Root.Element("addrShip").Element("city").Value & " ")
        Pedido.EstadoEntrega = Mid(Trim(Root.Element("addrShip").Element("state").Value), 1, 2)
        Pedido.ComplementoEntrega = EliminaAspas(Root.Element("addrShip").Element("additional").Value) & " "
        Pedido.CepEntrega = Mid(Root.Element("addrShip").Element("zipcode").Value & " ", 1, 8)
        ' When addrBill gave only blanks, the delivery address is assembled from the separate
        ' addrShip parts instead.
        If Trim(Pedido.EndEntrega.ToString()) = "" Then
            Pedido.EndEntrega.Append(Me.EliminaAspas(Pedido.RuaEntrega & ", " & Pedido.NumeroEntrega & " " & Pedido.ComplementoEntrega & " " & Pedido.BairroEntrega & " " & Pedido.CidadeEntrega & " " & Pedido.EstadoEntrega & " " & Pedido.CepEntrega))
        End If
        'TAG dentro do XML parcels
        If InStr(1, Pedido.Anotações, "CARTãO DE CRÉDITO", CompareMethod.Text) Then

            ' Only orders whose notes mention the credit-card text get a brand note. If neither
            ' Mastercard nor Visa appears, obs is left as it was.
            If InStr(1, Pedido.Anotações, "Mastercard", CompareMethod.Text) Then
                Pedido.obs = "CARTAO DE CREDITO - MarterCard - " & Root.Element("parcels").Value & " Parcela(s) "
            ElseIf InStr(1, Pedido.Anotações, "Visa", CompareMethod.Text) Then
                Pedido.obs = "CARTAO DE CREDITO - Visa " & Root.Element("parcels").Value & " Parcela(s)"
            End If

            ' Instalment counts 1 to 4 map to fixed payment codes, so "3" gives 741. Any other
            ' count is stored as the code itself, so "6" gives 6.
            Select Case Root.Element("parcels").Value
                Case 1
                    Pedido.Pagto = 738
                Case 2
                    Pedido.Pagto = 740
                Case 3
                    Pedido.Pagto = 741
                Case 4
                    Pedido.Pagto = 745
                Case Else
                    Pedido.Pagto = Root.Element("parcels").Value
            End Select
        Else
            ' All non-card payments share code 1, and only the obs text tells them apart.
            If InStr(1, Pedido.Anotações, "BOLETO", CompareMethod.Text) Then
                Pedido.obs = "BOLETO "
                Pedido.Pagto = 1
            ElseIf InStr(1, Pedido.Anotações, "TRANFERENCIA", CompareMethod.Text) Then
                Pedido.obs = "TRANFERENCIA "
                Pedido.Pagto = 1
            Else
                Pedido.obs = " "
                Pedido.Pagto = 1
            End If
        End If

        Pedido.RgEntrega = " "
        Pedido.CPFEntrega = " "
        Pedido.Parcelas = Root.Element("parcels").Value
        Pedido.Requisição = 0
        ' The tracking label is read as the 13 characters starting 10 past the start of
        ' "CORREIOS". For notes "CORREIOS: AB123456789BR", that is position 11, giving
        ' "AB123456789BR".
        Dim contaletras As Integer = InStr(EliminaAspas(Root.Element("notes").Value), "CORREIOS")
        If contaletras > 0 Then
            Pedido.EtiquetaCorreio = Mid(EliminaAspas(Root.Element("notes").Value), contaletras + 10, 13)
        Else
            Pedido.EtiquetaCorreio = ""

        End If

        Pedido.Lote = " "
        Pedido.vendedor = 1
        Dim ContaItem As Integer = 0

        ' Each <item> under <body> becomes one line, numbered from 1 through ContaItem in document
        ' order.
        For Each FruteirasData As XElement In Root.Element("body").Elements("item")

            Dim ItensDoPedido1 As New Model.ItensDoPedido

            'código ref 
            'Descrição name 
            'valor price 
            'qte quantity 


            ItensDoPedido1.número = Pedido.número
            ItensDoPedido1.produto = FruteirasData.Element("ref").Value & " "
            ItensDoPedido1.Descrição = EliminaAspas(FruteirasData.Element("name").Value) & " "
            ' Going through FormatNumber rounds the price to two decimals before it is converted
            ' back to Decimal.
            ItensDoPedido1.valor = CDec(FormatNumber(FruteirasData.Element("price").Value, 2))

            ItensDoPedido1.qte = FruteirasData.Element("quantity").Value

            ' An item without <ncm> gets blank tax codes. An item with <ncm> must also carry
            ' <cst>, or reading its Value fails.
            If FruteirasData.Element("ncm") Is Nothing Then
                ItensDoPedido1.NCM = ""
                ItensDoPedido1.CST = ""
                ItensDoPedido1.CEST = ""
            Else
                ' Separators are dropped from the NCM, so "84/71" is stored as "8471".
                ItensDoPedido1.NCM = EliminaPontoseBarras(FruteirasData.Element("ncm").Value)
                ItensDoPedido1.CST = FruteirasData.Element("cst").Value
                ItensDoPedido1.CEST = ""
            End If


            ContaItem = ContaItem + 1
            ItensDoPedido1.lançamento = ContaItem
            Pedido.ModelItensDoPedido.Add(ItensDoPedido1)

        Next

        If Pedido.valor > 0 Then
            Dim ItensDoPedido1 As New Model.ItensDoPedido
            ItensDoPedido1.número = Pedido.número
            ItensDoPedido1.produto = "00001"
            ItensDoPedido1.Descrição = "Frete"
            ItensDoPedido1.valor = Pedido.valor
            ItensDoPedido1.qte = 1
            ContaItem = ContaItem + 1
            ItensDoPedido1.lançamento = ContaItem
            Pedido.ModelItensDoPedido.Add(ItensDoPedido1)
        End If


        ' "E-Sedex" is tested before "Sedex" because the text compare would also find "Sedex"
        ' inside "E-Sedex". The order of these tests decides which code is chosen.
        If InStr(1, Pedido.Anotações, "Retirar na loja", CompareMethod.Text) Then
            Pedido.Transporte = CInt("2")
        ElseIf InStr(1, Pedido.Anotações, "E-Sedex", CompareMethod.Text) Then
            Pedido.Transporte = CInt("4")
        ElseIf InStr(1, Pedido.Anotações, "Sedex", CompareMethod.Text) Then
            Pedido.Transporte = CInt("3")
        ElseIf InStr(1, Pedido.Anotações, "Pac", CompareMethod.Text) Then
            Pedido.Transporte = CInt("5")
        ElseIf InStr(1, Pedido.Anotações, "Frete Grátis", CompareMethod.Text) Then
            Pedido.Transporte = CInt("6")
        Else
            Pedido.Transporte = CInt("0")
        End If


        Return Pedido

    End Function

    ''' <summary>
    ''' Returns the application domain's base directory, the folder the running program was loaded
    ''' from.
    ''' </summary>
    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory()
    End Function

    ''' <summary>
    ''' The text is trimmed, then copied character by character while every apostrophe, acute accent
    ''' and ampersand is skipped, so "D'Ávila &amp; Cia" becomes "DÁvila  Cia".
    ''' </summary>
    Public Function EliminaAspas(ByVal texto As String)

        Dim r As String
        Dim x, i As Integer
        i = 1
        texto = Trim(texto)
        x = Len(texto)

        For i = 1 To x
            If Mid(texto, i, 1) = "'" Or Mid(texto, i, 1) = "´" Or Mid(texto, i, 1) = "&" Then
                ' nada fazer é para eliminar a letra
            Else
                r = r & Mid(texto, i, 1)
            End If
        Next

        Return r

    End Function

    ''' <summary>
    ''' Each character of the trimmed input is kept only when IsNumeric accepts it on its own, as
    ''' digits are, so "84/71" gives "8471".
    ''' </summary>
    Public Function EliminaPontoseBarras(ByVal texto As String) As String
        Dim Ntexto As String
        Dim x, i As Integer
        Ntexto = Trim(texto)
        texto = ""
        i = 1
        x = Len(Ntexto)

        For i = 1 To x
            If IsNumeric(Mid(Ntexto, i, 1)) Then
                texto = texto + Mid(Ntexto, i, 1)
            End If

        Next
        Return texto
    End Function

End Class
