' Estimates shipping for the order whose number is in frmTelaPedidos.txtPedNumTB1, or gives a
' quick quote when that number is 0 or blank. Load adds up the order's billable items and fills
' the volume grid from pedidosvolume. The user adds or deletes volumes and may add the value of
' other orders. BtnCalcularFrete then stores the packing value, copies quote data into the rows
' keyed 0 when in quote mode, and opens FrmSelecionaFrete. Button2 posts TxtValorDoFrete as a
' freight item in Pedido1. The methods share the module-level Sql, cmd, Conexao, MyDR and
' Lançamento, so each one sets them again before use.
Imports Pedidos.Model

Public Class CalcularFrete
    Public Cubagem As Double
    Public Fator1 As Double
    Public Fator2 As Double
    Public FreteKilo As Decimal
    Public FreteIcms As Decimal
    Public FreteMargem As Decimal
    Public FreteValor As Decimal
    Public PesoCúbico As Decimal
    Public FreteParcial As Decimal
    Public TaxaSobreNfe As Decimal
    Public TxDespacho As Decimal
    Public TaxaGris As Decimal
    Public TaxaPedágio As Decimal
    Public TaxaTAS As Decimal
    Public TaxaTRT As Decimal
    Public TaxaICMS As Decimal
    Public ValorICms As Decimal
    ''' <summary>
    ''' Sum of qte × valor over the loaded order's items whose Faturar is above 0, skipping
    ''' descriptions that contain "FRETE". Only Load sets it, and it is shown as the base order
    ''' value.
    ''' </summary>
    Public ValorFaturar As Decimal
    ''' <summary>
    ''' Running sum for one extra order, reset at the start of each VerificarValorFaturar call. The
    ''' total across all extra orders is kept in txtValorAdicional, not here.
    ''' </summary>
    Public ValorFaturarAdicional As Decimal
    Public ws_calculo As Decimal
    Public ws_pesoAdicional As Decimal
    Public ws_pesoAdicionalInteiro As Integer
    ''' <summary>
    ''' Each BLL object is paired with the model it returns. Load chains ListadePedidos to Endereços
    ''' (from the first item's cliente) and then to Estados (from the address's Estado), and stops
    ''' at the first Nothing.
    ''' </summary>
    Public Oestados As New BLL.Estados
    Public Estados As New Model.Estados
    Public OClientes As New BLL.Clientes
    Public Clientes As New Model.Clientes
    Public oCliTransp As New BLL.clitransp
    Public Clitransp As New Model.CliTransp
    Public OTransportadora As New BLL.Transporte
    Public Transportadora As New Model.Transporte
    Public OListadepedidos As New BLL.Pedidos
    ''' <summary>
    ''' Load replaces this list, and so does every VerificarValorFaturar call. After an extra order
    ''' is added, it holds that order's items rather than the main order's.
    ''' </summary>
    Public ListadePedidos As New List(Of Model.Pedidos)
    Public OEndereços As New BLL.Endereços
    Public Endereços As New Model.Endereços
    Public OEmpresa As New BLL.Empresa
    Public Empresa As New Model.Empresa
    Private CodigoFormatoInt As Integer
    Private ComprimentoDecimal As Decimal
    Private AlturaDecimal As Decimal
    Private LarguraDecimal As Decimal
    Private DiametroDecimal As Decimal
    Private ValorDeclaradoDecimal As Decimal
    Private TipoEnvio As String
    Private CepOrigem As String
    Private cepDestino As String
    Private Peso As Decimal
    Private MaoPropria As String
    Private AvisoRecebimento As String
    Public PesoTotal As Decimal

    ''' <summary>
    ''' Checks the input and stores the packing value on the order. In quote mode it also copies the
    ''' typed state, city and value into the rows keyed 0, then opens FrmSelecionaFrete modally. The
    ''' typed fields are checked only in quote mode, but the volume check always runs.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnCalcularFrete.Click

        ' Val returns 0 for empty or non-numeric text, so a blank order number also selects quote
        ' mode.
        If Val(frmTelaPedidos.txtPedNumTB1.Text) = 0 Then
            If txtValorPedido.Text.Trim = "" Then
                ' A blank becomes 0 so the comparison below has something to convert. With late
                ' binding, comparing Text with 0 converts the text to a number, and non-numeric
                ' text raises an exception there.
                txtValorPedido.Text = 0
            End If
            If txtCep.Text.Trim = "" Then
                MsgBox("Informar Cep do destinatário.", MsgBoxStyle.Information)
                txtCep.Focus() : Exit Sub
            End If
            If txtValorPedido.Text = 0 Then
                MsgBox("Informar valor do pedido.", MsgBoxStyle.Information)
                txtValorPedido.Focus() : Exit Sub
            End If
            If TxtEstado.Text.Trim = "" Or TxtCidade.Text = "" Then
                MsgBox("Informar Cidade e Estado.", MsgBoxStyle.Information)
                txtCep.Focus() : Exit Sub
            End If
        End If
        ' Runs in both modes: without at least one volume row in the grid, the calculation stops
        ' here.
        If DataGridVolumes.Rows.Count = 0 Then
            MsgBox("Preencher volumes.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The freight box is zeroed before the selection dialog opens, so a value from an earlier
        ' run does not carry over.
        TxtValorDoFrete.Text = 0
        If txtEmbalagem.Text.Trim = "" Then txtEmbalagem.Text = 0

        ' This is a numeric comparison. A negative packing value skips the update, while 0 is
        ' stored.
        If txtEmbalagem.Text >= 0 Then
            Sql = " update pedidos set valorembalagem=? where número=" & Val(frmTelaPedidos.txtPedNumTB1.Text)
            Try
                ' Uses the shared Conexao without opening it. CarregaGridVolumes, which runs at
                ' Load, opens it, and DataAdapter.Fill leaves an already open connection open.
                cmd = New OleDb.OleDbCommand(Sql, Conexao)

                cmd.CommandText = Sql
                ' OleDb binds ? placeholders by position, so the parameter name is only a label.
                ' The text is passed as typed and the provider converts it.
                cmd.Parameters.AddWithValue("@valorembalagem", txtEmbalagem.Text)
                cmd.ExecuteNonQuery()
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro na atualização do valor da embalagem." & Err.Description)
            End Try
        End If

        ' Quote mode writes the destination into the enderecos row with codcli 0 and the value
        ' into the pedidos row with número 0. The command created above is reused after its
        ' parameters are cleared.
        If Val(frmTelaPedidos.txtPedNumTB1.Text) = 0 Then
            Sql = " update enderecos set estado=?,cidade=? where codcli =0  "
            Try
                cmd.CommandText = Sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@estado", TxtEstado.Text.Trim)
                cmd.Parameters.AddWithValue("@cidade", TxtCidade.Text)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando cliente para calculo." & Err.Description)
                Exit Sub
            End Try

            ' Setting faturar to '1' and qte to '1' makes the typed amount count as one billable
            ' item under the qte × valor rule used by Load and VerificarValorFaturar. For example,
            ' a value of 250 sums to 1 × 250 = 250.
            Sql = " update pedidos set faturar='1',valor=?,qte='1' where número =0 "
            Try
                cmd.CommandText = Sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@valor", txtValorPedido.Text)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando pedido para calculo." & Err.Description)
                Exit Sub
            End Try
        End If
        ' Modal: this handler resumes only after the selection form closes.
        FrmSelecionaFrete.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clears the quote fields and empties the transport and region lists before closing. Load
    ''' fills the lists again the next time the form loads.
    ''' </summary>
    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        txtValorPedido.Text = ""
        txtCep.Text = ""
        TxtEstado.Text = ""
        TxtCidade.Text = ""
        ComboTipoTransporte.SelectedIndex = -1
        ComboTipoTransporte.Items.Clear()
        TxtRegião.Items.Clear()
        ComboTipoTransporte.Items.Clear()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Posts the chosen freight as an item of the open order. It inserts a Pedido1 row with a fixed
    ''' product code and the "FRETE(MP)" description, reloads frmTelaPedidos, and adds the freight
    ''' to its displayed total.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Me.Cursor = Cursors.WaitCursor
        ' Called right before the insert, because the Lançamento bound below is the shared
        ' module-level value, not one computed in this handler.
        frmTelaPedidos.VerificarLançamento("pedido1")

        ' The fixed code and description go into frmTelaPedidos' product boxes as well as into the
        ' new row. The description is also a literal in the SQL text.
        frmTelaPedidos.txtCodProdTB1.Text = "01000"
        frmTelaPedidos.txtDescriProdTB1.Text = "FRETE(MP)"
        ' The column list has 20 entries, seven of them ? placeholders. The rest are literals,
        ' with Qte fixed at '1', faturar at '1' and Desconto at '0'.
        Sql = " INSERT INTO Pedido1(Produto, Lançamento, Descrição, Cliente, Qte, valor, Desconto, total, Data, pagto, Status, PerIcms, PerIpi, ValIcms, ValIpi, tabela, Descrição2, faturar, faturado, faltas)"
        Sql = Sql & "values (?,?,'FRETE(MP)', ? , '1', ?,"
        Sql = Sql & "'0',?,?,"
        Sql = Sql & "0,0,'0','0','0','0',?,' ','1','0','0')"

        Try
            cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
            cmd.CommandText = Sql
            ' Parameters are added in placeholder order: produto, lançamento, cliente, valor,
            ' total, data, tabela. Because qte is 1, valor and total both receive the freight
            ' text, for example 35,50 in each.
            cmd.Parameters.AddWithValue("@produto", frmTelaPedidos.txtCodProdTB1.Text)
            cmd.Parameters.AddWithValue("@lancamento", Lançamento)
            cmd.Parameters.AddWithValue("@cliente", Val(frmTelaPedidos.txtCodClienteTB1.Text))
            cmd.Parameters.AddWithValue("@valor", TxtValorDoFrete.Text)
            cmd.Parameters.AddWithValue("@total", TxtValorDoFrete.Text)
            ' The date is sent as dd/MM/yyyy text, not as a Date value.
            cmd.Parameters.AddWithValue("@data", Format(Today, "dd/MM/yyyy"))
            ' Concatenating "" turns a Nothing TabelaTabela1 into an empty string.
            cmd.Parameters.AddWithValue("@tabela", TabelaTabela1 & "")
            cmd.ExecuteNonQuery()
            ' Blocks the UI thread for three seconds before frmTelaPedidos reloads its items.
            System.Threading.Thread.Sleep(3000)
            frmTelaPedidos.AdicionaProdWped01_TB1()
            frmTelaPedidos.AtualizaTela_TB1()
            ' Both values are parsed with CDbl under the current culture. The sum is written back
            ' as currency with two decimals.
            frmTelaPedidos.lblTotalPedido.Text = FormatCurrency(CDbl(frmTelaPedidos.lblTotalPedido.Text) + CDbl(TxtValorDoFrete.Text), 2)
            frmTelaPedidos.Refresh()
            Me.Close()
        Catch ex As Exception
            MsgBox("Erro Gerando Lançamento do Frete no Pedido. " & Err.Description)
        End Try
        ' Reached on both success and failure, and the form is closed again at the end, so an
        ' error also closes it.
        ConexaoWped.Close()
        Me.Cursor = Cursors.Default
        Me.Close()
    End Sub


    Private Sub TxtCubagem_KeyDown(sender As Object, e As KeyEventArgs)

    End Sub

    Private Sub TxtCubagem_LostFocus(sender As Object, e As EventArgs)

    End Sub

    Private Sub TxtCubagem_TextChanged(sender As Object, e As EventArgs)

    End Sub


    Private Sub txtQtdeVolumes_LostFocus(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtQtdeVolumes_TextChanged(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Fills the three lists with fixed texts. When an order number is present, it then loads the
    ''' order, its client address and state, and sums the billable value. Finally it defaults the
    ''' volume count to 1 and loads the volume grid. The transport texts must match the literals
    ''' tested in ComboTipoTransporte_SelectedIndexChanged.
    ''' </summary>
    Private Sub CalcularFrete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboTipoTransporte.Items.Clear()
        ComboTipoTransporte.Items.Add(" ")
        ComboTipoTransporte.Items.Add("Aéreo - TAM")
        ComboTipoTransporte.Items.Add("Correios - SEDEX")
        ComboTipoTransporte.Items.Add("Terrestre - Jamef")
        ComboTipoTransporte.Items.Add("Terrestre - Sedex")
        ComboTipoTransporte.Items.Add("Terrestre - TNT")
        ComboTipoTransporte.Items.Add("Terrestre - Rodomax")
        ComboTipoTransporte.Items.Add("Correios - 40010 - SEDEX Varejo")
        ComboTipoTransporte.Items.Add("Correios - 40025 - SEDEX à Cobrar Varejo")
        ComboTipoTransporte.Items.Add("Correios - 40215 - SEDEX 10 Varejo")
        ComboTipoTransporte.Items.Add("Correios - 40290 - SEDEX Hoje Varejo")
        ComboTipoTransporte.Items.Add("Correios - 41106 - PAC Varejo")

        ComboTipoDestino.Items.Clear()
        ComboTipoDestino.Items.Add(" ")
        ComboTipoDestino.Items.Add("Capital")
        ComboTipoDestino.Items.Add("Interior")
        ComboTipoDestino.Items.Add("Outras")

        ComboTipoDestino.Items.Add("Interior 0")
        ComboTipoDestino.Items.Add("Interior 1")
        ComboTipoDestino.Items.Add("Interior 2")

        TxtRegião.Items.Clear()
        TxtRegião.Items.Add(" ")
        TxtRegião.Items.Add("Grande São Paulo")
        TxtRegião.Items.Add("CAMPINAS - SANTOS - SÃO JOSÉ DOS CAMPOS - SOROCABA")
        TxtRegião.Items.Add("BAURU - RIBEIRÃO PRETO - ARARAQUARA - SÃO JOSÉ DO RIO PRETO")
        TxtRegião.Items.Add("DEMAIS CIDADES")
        TxtRegião.Items.Add("Local")
        TxtRegião.Items.Add("Estadual-Divisa")
        ' Text "0" passes this test too, so quote mode loads order 0 here. Any Exit Sub inside
        ' this block also skips the volume default and the grid load below.
        If frmTelaPedidos.txtPedNumTB1.Text.Trim() <> "" Then
            ListadePedidos = OListadepedidos.ConsultarPedido(Val(frmTelaPedidos.txtPedNumTB1.Text))
            If ListadePedidos Is Nothing Then
                MsgBox("Pedido do Cliente Não Localizado, icms sobre o frete não calculado.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                ' The client code is taken from the item at index 0 of the order's list.
                Endereços = OEndereços.ConsultarEndereçoPorCódigo(ListadePedidos.Item(0).cliente, 1)
                If Endereços Is Nothing Then
                    MsgBox("Erro na leitura do endereço do cliente, icms sobre o frete não calculado.", MsgBoxStyle.Critical)
                    Exit Sub
                Else
                    Estados = Oestados.ConsultarEstadoPorsigla(Endereços.Estado)
                    If Estados Is Nothing Then
                        MsgBox("Erro na leitura do estado do cliente, icms sobre o frete não calculado.", MsgBoxStyle.Critical)
                        Exit Sub
                    End If
                End If
            End If
            ValorFaturar = 0
            'verificar se o valor faturar e >0
            For i As Integer = 1 To ListadePedidos.Count - 1
                If ListadePedidos.Item(i).Descrição.Contains("FRETE") Then
                    Continue For
                End If
                If ListadePedidos.Item(i).Faturar > 0 Then
                    ValorFaturar = ValorFaturar + (ListadePedidos.Item(i).qte * ListadePedidos.Item(i).valor)
                End If
            Next
            ' The sum is also copied to txtTotalCalcular, the base to which extra orders are
            ' added.
            txtValorPedido.Text = ValorFaturar
            txtTotalCalcular.Text = txtValorPedido.Text
        End If

        ' Defaults to one volume so Button6 can add a volume without a count being typed.
        If txtQtdeVolumes.Text = "" Then
            txtQtdeVolumes.Text = "1"
        End If
        CarregaGridVolumes()

    End Sub


    Private Sub TxtCidade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TxtRegião.SelectedIndexChanged


    End Sub

    ''' <summary>
    ''' Resets every calculator field, the extra-order list and both totals. Volumes stored in
    ''' pedidosvolume are not touched.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ComboTipoTransporte.Text = ""
        TxtRegião.Text = ""
        TxtEstado.Text = ""
        TxtCidade.Text = ""
        ComboTipoDestino.Text = ""
        txtQtdeVolumes.Text = ""
        txtValorPedido.Text = ""
        TxtValorDoFrete.Text = ""
        txtCompFrete.Text = ""
        txtCompTRT.Text = ""
        txtCompDespacho.Text = ""
        txtCompSobreNfe.Text = ""
        txtCompGris.Text = ""
        ListaPedidos.Items.Clear()
        txtPedidoAdicional.Text = ""
        txtValorAdicional.Text = 0
        txtTotalCalcular.Text = 0

    End Sub

    ''' <summary>
    ''' For two carrier options, the destination city is looked up in a carrier table to fill the
    ''' destination class or the region. Any option containing "Correio" sets the packing type
    ''' instead. Focus then moves to the height box.
    ''' </summary>
    Private Sub ComboTipoTransporte_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboTipoTransporte.SelectedIndexChanged
        If ComboTipoTransporte.Text = "Terrestre - TNT" Then
            ' The city comes from the Endereços loaded at Load, not from TxtCidade, with accents
            ' stripped by SubstituiAcentos. The state comes from TxtEstado.
            Dim cidadeTnt As String = SubstituiAcentos(Endereços.Cidade)
            Sql = "select * from TNT_Cidades where uf =? and  municípios= ?"
            ConexaoTransporte = New OleDb.OleDbConnection(ConnectionStringTransporte)
            If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
            Try
                cmd = New OleDb.OleDbCommand(Sql, ConexaoTransporte)
                cmd.Parameters.AddWithValue("@uf", TxtEstado.Text.Trim)
                cmd.Parameters.AddWithValue("@municipio", cidadeTnt)
                ' CloseConnection closes ConexaoTransporte when the reader closes, so on the
                ' normal path the Close after the Try finds it already closed.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    ' Only the first matching row is read, and its classificação text becomes the
                    ' destination class.
                    ComboTipoDestino.Text = MyDR.Item("classificação")
                Else
                    MsgBox("Cidade não localizada: " & Endereços.Cidade, MsgBoxStyle.Critical)
                End If
                MyDR.Close()
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical)
            End Try
            ConexaoTransporte.Close()
        ElseIf ComboTipoTransporte.Text = "Terrestre - Rodomax" Then
            Dim cidadeRodomax As String = SubstituiAcentos(Endereços.Cidade)
            Sql = "select * from Rodomax where cidade=?"
            ConexaoTransporte = New OleDb.OleDbConnection(ConnectionStringTransporte)
            If ConexaoTransporte.State = ConnectionState.Closed Then ConexaoTransporte.Open()
            Try
                cmd = New OleDb.OleDbCommand(Sql, ConexaoTransporte)
                cmd.Parameters.AddWithValue("@cidade", cidadeRodomax)
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read = True Then
                    ' A null tipo, or any value other than "GSP", leaves the region as it was.
                    If IsDBNull(MyDR.Item("tipo")) Then
                    Else
                        If MyDR.Item("tipo") = "GSP" Then
                            TxtRegião.Text = "Grande São Paulo"
                        End If
                    End If
                Else
                    MsgBox("Cidade não localizada: " & Endereços.Cidade, MsgBoxStyle.Critical)
                End If
                MyDR.Close()
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.Critical)
            End Try
            ConexaoTransporte.Close()
        ElseIf ComboTipoTransporte.Text.Contains("Correio") Then
            ' Matches any option whose text contains "Correio", which covers every postal entry
            ' added at Load.
            ComboTipoEmbalagem.Text = "1 – Formato caixa/pacote"
        End If
        txtAltura.Focus()

    End Sub

    Private Sub TxtPesoCubagem_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub TxtPesoCubagem_LostFocus(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtValorPedido_TextChanged(sender As Object, e As EventArgs) Handles txtValorPedido.TextChanged

    End Sub

    Private Sub txtValorPedido_GotFocus(sender As Object, e As EventArgs) Handles txtValorPedido.GotFocus

    End Sub

    ''' <summary>
    ''' Opens FrmTransporte non-modally, so this handler doesn't wait for it.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        FrmTransporte.Show()
    End Sub

    ''' <summary>
    ''' Builds a quotation request for the web service wrapper using only literal values; nothing is
    ''' read from the form. It sends the request synchronously on the UI thread and shows the
    ''' response in a message box.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        'consultar cotação por cliente
        '
        'parametros
        Dim username As String = 1
        Dim password As Integer = "123"
        Dim clientCnpj As String = "11222333000181"
        Dim wsWelranex As New WebserviceWelranexWrapper
        Dim req As New WebServiceWelranex.DisplayQuotationByClientRQ()
        '
        'cabeçalho
        req.Client = New WebServiceWelranex.DisplayQuotationByClientRQClient()
        Dim packing As WebServiceWelranex.DisplayQuotationByClientRQCargoPacking
        Dim res As WebServiceWelranex.DisplayQuotationByClientRS
        With req.Client
            .Type = 1 'Tipo do Cliente
            .isPayer = True 'booleano
            .LegalPerson = New WebServiceWelranex.DisplayQuotationByClientRQClientLegalPerson()
            .LegalPerson.identification = New WebServiceWelranex.CargoIdentificationType()
            .LegalPerson.identification.id = "23232332" 'Número da Identificação
            .LegalPerson.identification.code = "CNPJ" 'Sigla de identificação
            .LegalPerson.identification.description = "WALLEG" 'Descrição o tipo de identificação
        End With
        '
        'detalhes
        req.Document = New WebServiceWelranex.DisplayQuotationByClientRQDocument()
        With req.Document
            .Insurance = New WebServiceWelranex.DisplayQuotationByClientRQDocumentInsurance
            .Insurance.type = "1" 'Tipo do Seguro, consultar tabela Tipo do Seguro
            .Location = New WebServiceWelranex.DisplayQuotationByClientRQDocumentLocation()
            .Location.StationIata = New WebServiceWelranex.DisplayQuotationByClientRQDocumentLocationStationIata()
            .Location.StationIata.origin = "SAO" 'Codigo da Estação IATA de Origem, consultar tabela Estação
            .Location.StationIata.destination = "GIG" 'Codigo da Estação de Destino, consultar tabela Estação
            .comercialProduct = "24" 'Tipo do Produto Comercial, consultar tabela Tipo do Produto Comercial
        End With
        '
        'pacotes
        packing = New WebServiceWelranex.DisplayQuotationByClientRQCargoPacking()
        packing.Package = New WebServiceWelranex.CargoPackingType()
        With packing.Package
            .Identificator = New WebServiceWelranex.CargoPackingTypeIdentificator()
            .Identificator.code = "1" 'Codigo do Tipo de Embalagem, consultar tabela Tipo de Embalagem
            .Identificator.description = "Descrição Do Tipo de Embalagem"
            .Dimensions = New WebServiceWelranex.CargoPackingTypeDimensions()
            .Dimensions.height = New WebServiceWelranex.CargoPackingTypeDimensionsHeight()
            .Dimensions.height.unitDimentionCode = "1" 'Altura da Embalagem, consultar Altura
            .Dimensions.length = New WebServiceWelranex.CargoPackingTypeDimensionsLength()
            .Dimensions.length.unitDimentionCode = "1" 'Comprimento da Embalagem, consultar Comprimento
            .Dimensions.width = New WebServiceWelranex.CargoPackingTypeDimensionsWidth()
            .Dimensions.width.unitDimentionCode = "1" 'Largura da Embalagem, consultar Largura
        End With
        '
        'pacote-peças - para esse exemplo, um pacote e uma peça apenas
        packing.Pieces = New WebServiceWelranex.DisplayQuotationByClientRQCargoPackingPieces()
        With packing.Pieces
            .quatity = "1"
            .weight = New WebServiceWelranex.CargoDocumentPiecesTypeWeight()
            .weight.unitWeightCode = "10" 'Código do Peso da Peça, consultar Peso
            .isParcial = True 'indica se a remessa é parcial (booleano)
        End With
        '
        '
        req.Cargo = New WebServiceWelranex.DisplayQuotationByClientRQCargo()
        With req.Cargo
            .Collect = New WebServiceWelranex.DisplayQuotationByClientRQCargoCollect()
            .Collect.code = "N" 'Indica se o tipo de entrega é local ou fora do campus, consultar Tipo de Entrega
            .Collect.postalCode = "99999000" 'CEP
            .Delivery = New WebServiceWelranex.DisplayQuotationByClientRQCargoDelivery()
            .Delivery.code = "N" 'Indica se o tipo de retirada é local ou fora do campus, consultar Tipo de Retirada
            .Delivery.postalCode = "99999001" 'Codigo do CEP de Retirada
            .Commodity = New WebServiceWelranex.CargoCommodityType()
            .Commodity.code = "1" 'Codigo da Mercadoria, consultar Mercadoria
            .Commodity.name = "ewqewqew" 'Nome da Mercadoria
            .Commodity.groupCode = "1212" 'Codigo do Grupo ao qual pertence
            .Commodity.groupName = "1212" 'Descrição do Grupo ao qual o Codigo da Mercadoria pertence
        End With
        'junção dos pacotes
        req.Cargo.PackingList = {packing}
        '
        res = wsWelranex.displayQuotationByClient(req)
        MsgBox(res)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtAltura_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtLargura_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtcomprimento_TextChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label18_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Label19_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button6_Click_1(sender As Object, e As EventArgs)

    End Sub
    ''' <summary>
    ''' Sets the shared Lançamento to the highest volume number stored for the current order, which
    ''' is the base Button6 numbers new volumes from. This is separate from
    ''' frmTelaPedidos.VerificarLançamento, which Button2 calls.
    ''' </summary>
    Private Sub VerificarLançamento()
        ' Zeroed first, so a failure swallowed by the empty Catch leaves numbering to start at 1.
        Lançamento = 0
        Sql = "Select max(volumes) as Volume from pedidosvolume where número =?"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Try
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.Parameters.AddWithValue("@numero", Val(frmTelaPedidos.txtPedNumTB1.Text))
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read = True Then
                Lançamento = MyDR.Item("volume")
            Else
                Lançamento = 0
            End If
            MyDR.Close()
        Catch ex As Exception

        End Try
        Conexao.Close()
    End Sub

    ''' <summary>
    ''' Reloads the volume grid for the current order and restyles it. It runs after every add or
    ''' delete so the grid matches the table.
    ''' </summary>
    Private Sub CarregaGridVolumes()
        ' The aliases fix the column order used below by index: 0 Número, 1 Volume, 2 largura, 3
        ' Altura, 4 Comprimento, 5 Peso, 6 Embalagem, 7 PesoTotal. Button8 reads cells 0 and 1 as
        ' the delete keys.
        Sql = "Select Número, volumes as Volume, largura,Altura,Profundidade as Comprimento,PesoProduto as Peso,PesoEmbalagem as Embalagem,PesoTotal from pedidosvolume where número =" & Val(frmTelaPedidos.txtPedNumTB1.Text) & " order by volumes "
        DataGridVolumes.DataSource = Nothing
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        Dim rowTemplate As DataGridViewRow
        Try
            da = New OleDb.OleDbDataAdapter(Sql, Conexao)
            ds = New DataSet
            ' Fill leaves the newly opened Conexao open, and BtnCalcularFrete relies on that.
            da.Fill(ds, "PedidosVolume")
        Catch ex As Exception
            ' After the message, End terminates the whole application, not just this form.
            MsgBox("Erro Durante Abertura de Pedidos volume. " & Err.Description)
            End
        End Try
        DataGridVolumes.DataSource = ds.Tables("PedidosVolume")

        rowTemplate = DataGridVolumes.RowTemplate
        rowTemplate.Height = 20
        rowTemplate.MinimumHeight = 20

        DataGridVolumes.GridColor = Color.Red
        DataGridVolumes.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridVolumes.BackgroundColor = Color.LightGray
        DataGridVolumes.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridVolumes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridVolumes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridVolumes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridVolumes.AllowUserToResizeColumns = False
        DataGridVolumes.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridVolumes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' The order-number column shrinks to its minimum width, since every row shows the same
        ' order.
        DataGridVolumes.Columns(0).Width = DataGridVolumes.Columns(0).MinimumWidth

        DataGridVolumes.Columns(1).Width = 50
        DataGridVolumes.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(2).Width = 60
        DataGridVolumes.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(3).Width = 60
        DataGridVolumes.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(4).Width = 60
        DataGridVolumes.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(5).Width = 60
        DataGridVolumes.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(6).Width = 70
        DataGridVolumes.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataGridVolumes.Columns(7).Width = 60
        DataGridVolumes.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

    End Sub
    ''' <summary>
    ''' Enter moves from height to width to length to weight, and Enter on weight triggers Button6
    ''' to add the volume.
    ''' </summary>
    Private Sub txtAltura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtAltura.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtLargura.Focus()
        End If
    End Sub

    Private Sub txtLargura_TextChanged_1(sender As Object, e As EventArgs) Handles txtLargura.TextChanged

    End Sub

    Private Sub txtLargura_KeyDown(sender As Object, e As KeyEventArgs) Handles txtLargura.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtComprimento.Focus()
        End If
    End Sub

    Private Sub txtComprimento_TextChanged_1(sender As Object, e As EventArgs) Handles txtComprimento.TextChanged

    End Sub

    Private Sub txtComprimento_KeyDown(sender As Object, e As KeyEventArgs) Handles txtComprimento.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPeso.Focus()
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub txtPeso_TextChanged(sender As Object, e As EventArgs) Handles txtPeso.TextChanged

    End Sub

    Private Sub txtPeso_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPeso.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button6.PerformClick()
        End If
    End Sub
    Private Sub Button8_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Adds the typed extra order number to the list and adds its billable value to the totals. The
    ''' same number entered twice is listed and summed twice.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If txtPedidoAdicional.Text.Trim <> "" Then
            ListaPedidos.Items.Add(txtPedidoAdicional.Text.Trim)
            ' The text is converted to Double for the call, so non-numeric text raises an
            ' exception here.
            VerificarValorFaturar(txtPedidoAdicional.Text)
            txtPedidoAdicional.Text = ""
            txtPedidoAdicional.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same billable rule as Load: index 0 and "FRETE" items are skipped, and qte × valor
    ''' is summed where Faturar is above 0. Example: with a base of 100, an extra order worth 30
    ''' gives adicional 30 and a total of 130; another worth 20 gives 50 and 150.
    ''' </summary>
    Private Sub VerificarValorFaturar(ByVal numPedido As Double)
        If txtValorAdicional.Text.Trim = "" Then
            txtValorAdicional.Text = 0
        End If
        ListadePedidos = OListadepedidos.ConsultarPedido(numPedido)
        If ListadePedidos Is Nothing Then
            MsgBox("Pedido Não Localizado.", MsgBoxStyle.Critical)
            Exit Sub
        Else
            ValorFaturarAdicional = 0
            'verificar se o valor faturar e >0
            For i As Integer = 1 To ListadePedidos.Count - 1
                If ListadePedidos.Item(i).Descrição.Contains("FRETE") Then
                    Continue For
                End If
                If ListadePedidos.Item(i).Faturar > 0 Then
                    ValorFaturarAdicional = ValorFaturarAdicional + (ListadePedidos.Item(i).qte * ListadePedidos.Item(i).valor)
                End If
            Next
            ' FormatNumber adds thousands separators and two decimals. CDbl parses them back under
            ' the same culture on the next call.
            txtValorAdicional.Text = FormatNumber(CDbl(txtValorAdicional.Text) + ValorFaturarAdicional, 2)
            txtTotalCalcular.Text = FormatNumber(CDbl(txtValorPedido.Text) + CDbl(txtValorAdicional.Text), 2)
        End If
    End Sub

    Private Sub ListaPedidos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListaPedidos.SelectedIndexChanged

    End Sub

    Private Sub ListaPedidos_KeyDown(sender As Object, e As KeyEventArgs) Handles ListaPedidos.KeyDown

    End Sub
    Private Sub txtAltura_TextChanged_1(sender As Object, e As EventArgs) Handles txtAltura.TextChanged

    End Sub

    ''' <summary>
    ''' Deletes every volume of the current order, choosing the DELETE syntax by TipoBcoDados
    ''' because the non-SQL form uses "delete *". It then reloads the grid.
    ''' </summary>
    Private Sub Button7_Click_1(sender As Object, e As EventArgs) Handles Button7.Click
        'Apaga todos volumes
        If TipoBcoDados = "SQL" Then
            Sql = "  delete  from pedidosVolume where número =?"
        Else
            Sql = "  delete * from pedidosVolume where número =?"
        End If

        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            cmd.CommandText = Sql
            cmd.Parameters.AddWithValue("@numero", Val(frmTelaPedidos.txtPedNumTB1.Text))
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro criando volumes. " & Err.Description)
        End Try
        CarregaGridVolumes()
    End Sub

    ''' <summary>
    ''' Deletes each selected volume with its own statement and reloads the grid once afterwards.
    ''' The keys are concatenated into the SQL as text.
    ''' </summary>
    Private Sub Button8_Click_1(sender As Object, e As EventArgs) Handles Button8.Click

        ' Grid rows stay unchanged during the loop even as table rows are deleted, so row.index
        ' keeps pointing at the right row. Cells 0 and 1 are Número and Volume from
        ' CarregaGridVolumes's select list.
        For Each row In DataGridVolumes.Rows
            If row.selected = True Then
                If TipoBcoDados = "SQL" Then
                    Sql = "  delete  from pedidosVolume where número =" & DataGridVolumes.Rows(row.index).Cells(0).Value.ToString & " and volumes =" & DataGridVolumes.Rows(row.index).Cells(1).Value.ToString
                Else
                    Sql = "  delete * from pedidosVolume where número =" & DataGridVolumes.Rows(row.index).Cells(0).Value.ToString & " and volumes =" & DataGridVolumes.Rows(row.index).Cells(1).Value.ToString
                End If

                Try
                    Conexao = New OleDb.OleDbConnection(ConnectionString)
                    If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                    cmd = New OleDb.OleDbCommand(Sql, Conexao)
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    MsgBox("Erro excluindo volume. " & Err.Description)
                End Try
                Conexao.Close()
            End If

        Next
        CarregaGridVolumes()

    End Sub

    ''' <summary>
    ''' Inserts the typed volume as many times as txtQtdeVolumes says, each with the next number
    ''' after the current maximum. It then clears the dimension boxes and reloads the grid.
    ''' </summary>
    Private Sub Button6_Click_2(sender As Object, e As EventArgs) Handles Button6.Click
        If txtQtdeVolumes.Text.Trim = "" Or Val(txtQtdeVolumes.Text) = 0 Then
            MsgBox("Informar quantidade de volume(s)")
            Exit Sub
        End If

        If txtAltura.Text.Trim = "" Or txtLargura.Text.Trim = "" Or txtComprimento.Text.Trim = "" Or txtPeso.Text.Trim = "" Then
            MsgBox("Preencher informações do volume.")
            Exit Sub
        End If
        ' Sets Lançamento to the order's highest volume number. Example: with volumes 1–3 stored
        ' and a quantity of 2, volumes 4 and 5 are inserted.
        VerificarLançamento()

        For i As Double = 1 To Val(txtQtdeVolumes.Text)
            Lançamento = Lançamento + 1
            ' There is no column list, so the 14 values depend on the table's column order. The
            ' order number and volume are concatenated as numbers, and the four ? take the typed
            ' height, width, length and weight in that order.
            Sql = " INSERT INTO pedidosVolume values(" & Val(frmTelaPedidos.txtPedNumTB1.Text) & "," & Lançamento & ",'0','0',?,?,?,'0','0',?,'0','0','','0')"

            Try
                Conexao = New OleDb.OleDbConnection(ConnectionString)
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.CommandText = Sql
                ' For SQL the decimal comma is replaced with a dot, so 12,5 becomes 12.5;
                ' otherwise the text goes in as typed.
                If TipoBcoDados = "SQL" Then
                    cmd.Parameters.AddWithValue("@altura", txtAltura.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@largura", txtLargura.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@comprimento", txtComprimento.Text.Replace(",", "."))
                    cmd.Parameters.AddWithValue("@peso", txtPeso.Text.Replace(",", "."))
                Else
                    cmd.Parameters.AddWithValue("@altura", txtAltura.Text)
                    cmd.Parameters.AddWithValue("@largura", txtLargura.Text)
                    cmd.Parameters.AddWithValue("@comprimento", txtComprimento.Text)
                    cmd.Parameters.AddWithValue("@peso", txtPeso.Text)
                End If
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro criando volumes. " & Err.Description)
            End Try
            Conexao.Close()
        Next
        txtAltura.Text = ""
        txtLargura.Text = ""
        txtComprimento.Text = ""
        txtPeso.Text = ""
        txtAltura.Focus()

        CarregaGridVolumes()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Drops all extra orders, and the total falls back to the base order value.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        'limpa lista de pedidos adicional
        ListaPedidos.Items.Clear()
        txtValorAdicional.Text = 0
        txtTotalCalcular.Text = txtValorPedido.Text
    End Sub

    Private Sub txtPedidoAdicional_TextChanged(sender As Object, e As EventArgs) Handles txtPedidoAdicional.TextChanged

    End Sub

    ''' <summary>
    ''' Enter adds the order through Button9 and keeps focus here for the next number.
    ''' </summary>
    Private Sub txtPedidoAdicional_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedidoAdicional.KeyDown
        If e.KeyCode = Keys.Enter Then
            Button9.PerformClick()
            txtPedidoAdicional.Focus()
        End If
    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub

    Private Sub txtEmbalagem_TextChanged(sender As Object, e As EventArgs) Handles txtEmbalagem.TextChanged

    End Sub

    ''' <summary>
    ''' Enter on the packing value runs the full calculation through BtnCalcularFrete.
    ''' </summary>
    Private Sub txtEmbalagem_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmbalagem.KeyDown
        If e.KeyCode = Keys.Enter Then
            BtnCalcularFrete.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Opens the freight table editor non-modally.
    ''' </summary>
    Private Sub BtAlterarValor_Click(sender As Object, e As EventArgs) Handles BtAlterarValor.Click
        FrmAlterarTabelaFrete.Show()
    End Sub

    Private Sub txtCep_TextChanged(sender As Object, e As EventArgs) Handles txtCep.TextChanged

    End Sub

    Private Sub txtCep_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCep.KeyPress

    End Sub

    ''' <summary>
    ''' Enter resolves the CEP to a city and state through an XML web service and switches
    ''' frmTelaPedidos to quote mode. It then reformats the CEP and stores the state and city on the
    ''' enderecos row with codcli 0.
    ''' </summary>
    Private Sub txtCep_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCep.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtCep.Text.Trim = "" Then
                MsgBox("Informar cep do destino.", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' Setting the order number to 0 puts BtnCalcularFrete in quote mode. This changes
            ' frmTelaPedidos' own number box.
            frmTelaPedidos.txtPedNumTB1.Text = 0
            Try
                Dim ds As New DataSet()
                ' The CEP service's address (before the digits) is estoque.ini [Sistema] ServidorViaCep.
                Dim Servidor As String = Fu_le_Meuini("Sistema", "ServidorViaCep", 200).Trim
                If Servidor = "" Then Servidor = "http://viacep.com.br/ws/"
                ' Dots and slashes are removed from the CEP before it goes into the path, and
                ' /xml/ is appended to request the XML reply.
                Dim URL As String = Servidor & EliminaPontoseBarras(txtCep.Text.Trim) & "/xml/"
                Dim settings As New System.Xml.XmlReaderSettings()
                ' DTDs are refused and no resolver is set for references inside the reply.
                settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
                settings.XmlResolver = Nothing
                Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(URL, settings)
                    ds.ReadXml(reader)
                End Using
                Try
                    ' Reads localidade and uf from the first row. A reply without them only shows
                    ' a message, and the steps below still run with whatever the two boxes already
                    ' hold.
                    TxtCidade.Text = ds.Tables(0).Rows(0)("localidade")
                    TxtEstado.Text = ds.Tables(0).Rows(0)("uf")
                Catch ex As Exception
                    MsgBox("Cep não localizado.", MsgBoxStyle.Critical)
                End Try

            Catch ex As Exception
                MsgBox("Erro Localizando Cep: " + Err.Description)
                Exit Sub
            End Try
            ' After hyphens are removed, the first eight characters are kept and a hyphen is put
            ' back after the fifth, so 12345678 becomes 12345-678.
            txtCep.Text = Mid(txtCep.Text.Replace("-", ""), 1, 5) & "-" & Mid(txtCep.Text.Replace("-", ""), 6, 3)
            ' The command is created with the previous Sql text, which is replaced before it runs.
            ' Conexao is opened if an earlier handler left it closed.
            cmd = New OleDb.OleDbCommand(Sql, Conexao)

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Sql = " update enderecos set estado=?,cidade=? where codcli =0  "
            Try
                cmd.CommandText = Sql
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@estado", TxtEstado.Text.Trim)
                cmd.Parameters.AddWithValue("@cidade", TxtCidade.Text)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando cliente para calculo." & Err.Description)
                Exit Sub
            End Try

            Try
                cmd.CommandText = Sql
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro atualizando volumes para calculo." & Err.Description)
                Exit Sub
            End Try
        End If
    End Sub

End Class
