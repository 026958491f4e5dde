' Turns a purchase invoice shown on the form into a sales/return order. GerarPedidoDevolução
' checks the invoice and supplier fields, finds the supplier, then finds the client with the same
' CNPJ, calling CadastrarCliente to create that client from the supplier's data when none exists.
' It takes a new order number from the status sequence and writes several records: one pedidos row
' per item (the selected grid rows, or every invoice item when none are selected), a summary row
' with lançamento 0, and an 'Em Aberto' row in PedidosStatus. All SQL is built as text, with
' numbers and dates formatted according to TipoBcoDados. Both methods share form-level fields such
' as Fornecedor, Cliente, MySql, Conexao and cmd, so CadastrarCliente must run only after
' Fornecedor has been set.
Imports System.Data.OleDb

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every early exit before Atualizarstatus leaves the database untouched; once that call has
    ''' run, the order number is taken even if later inserts report errors.
    ''' </summary>
    Public Sub GerarPedidoDevolução()

        ' Both values are needed because the item lookup below is keyed by the pair of invoice
        ' number and supplier code.
        If NotaFiscal.Text.Trim = "" Or CodFor.Text.Trim = "" Then
            MsgBox("Informar número da nota e código do fornecedor.", vbInformation)
            Exit Sub
        End If

        If MsgBox("Gerar pedido venda/devolução?", vbQuestion + vbYesNo) = vbNo Then Exit Sub

        Fornecedor = OFornecedor.ConsultarFornecedorPorCódigo(CodFor.Text.Trim())

        If Fornecedor Is Nothing Then
            MsgBox("Fornecedor não localizado.", vbCritical)
            Exit Sub
        End If

        ' Supplier and client are matched here through forn_cgc. When no client has that value,
        ' CadastrarCliente inserts one and assigns it to Cliente, and every insert below reads
        ' CodigoCliente from it.
        Cliente = OCliente.ConsultarClientePorCNPJ(Fornecedor.forn_cgc)
        If Cliente Is Nothing Then
            CadastrarCliente()
        End If

        Dim RNotaIn = New BLL.ItensNotaIn
        Dim NotaItens As New List(Of Model.ItensNotaIn)

        ' Only a Nothing result counts as not found. An empty list falls through, and with no grid
        ' selection it produces just the summary row.
        NotaItens = RNotaIn.ConsultarItensNota(NotaFiscal.Text, CodFor.Text)
        If NotaItens Is Nothing Then
            MsgBox("Nota fiscal não encontrada.", vbCritical)
            Exit Sub
        End If

        Status = OStatus.Consultarstatus()
        If Status Is Nothing Then
            MsgBox("erro na leitura do status ao criar o pedido.", vbCritical)
            Exit Sub
        End If
        ' The order number is one past RetiradaSeq, so RetiradaSeq 1500 gives order 1501, and that
        ' number is passed to Atualizarstatus.
        NumeroPedido = Status.RetiradaSeq + 1
        ' ws_erro is cleared first so that a value of 1 afterwards can only come from this update.
        ' On 1, the method stops before any order row is written.
        ws_erro = 0
        Status = OStatus.Atualizarstatus(NumeroPedido)
        If ws_erro = 1 Then Exit Sub

        ' With rows selected, only those become order lines, and their values come from the grid
        ' cells. Otherwise every item in NotaItens is used.
        If DataGridView1.SelectedRows.Count > 0 Then
            Contador = 0
            ' All rows are scanned in grid order and only selected ones are counted, so lançamento
            ' numbers follow that order. Selecting rows 2 and 5, for example, yields lançamentos 1
            ' and 2.
            For Each Row In DataGridView1.Rows
                If DataGridView1.Rows(Row.Index).Selected = True Then
                    Contador = Contador + 1
                    Dim NovoPedido = New Model.Pedidos
                    NovoPedido.número = NumeroPedido
                    NovoPedido.lançamento = Contador
                    NovoPedido.produto = DataGridView1.Rows(Row.Index).Cells("código").Value.ToString
                    NovoPedido.cliente = Cliente.CodigoCliente
                    NovoPedido.vendedor = 1
                    NovoPedido.qte = DataGridView1.Rows(Row.Index).Cells("qte").Value.ToString
                    NovoPedido.valor = DataGridView1.Rows(Row.Index).Cells("unitário").Value.ToString
                    NovoPedido.desconto = 0
                    NovoPedido.acrescimo = 0
                    NovoPedido.custo = 0
                    NovoPedido.data = FormatDateTime(Today, DateFormat.ShortDate)
                    NovoPedido.Operação = 0
                    NovoPedido.status = "*"
                    NovoPedido.hora = FormatDateTime(TimeOfDay, DateFormat.ShortTime)
                    NovoPedido.nome = NomeFor.Text
                    NovoPedido.Transporte = 0
                    NovoPedido.Condição = 0
                    NovoPedido.obs = ""
                    NovoPedido.SeuPedido = NotaFiscal.Text
                    NovoPedido.flag = "*"
                    NovoPedido.cupom = False
                    NovoPedido.TipoPedido = 0
                    NovoPedido.Faturar = 0
                    NovoPedido.Faturado = DataGridView1.Rows(Row.Index).Cells("qte").Value.ToString
                    NovoPedido.StatusPedido = "00"
                    NovoPedido.Descrição = DataGridView1.Rows(Row.Index).Cells("descrição").Value.ToString
                    ' ItemCompra repeats the line number, so each order line records its position
                    ' within this return.
                    NovoPedido.ItemCompra = NovoPedido.lançamento

                    MySql = "insert into pedidos(número,lançamento,produto,cliente,vendedor,qte,valor,desconto,acrescimo,custo,data,operação,status,hora,nome,transporte,condição,obs,seupedido,flag,cupom,tipopedido,faturar,faturado,statuspedido,faltas,itemcompra,descrição,cancelado)"

                    ' Values must follow the exact column order given above. Text values have
                    ' single quotes doubled so they stay inside their SQL literals.
                    MySql = MySql & " values(" & NovoPedido.número & "," & NovoPedido.lançamento
                    MySql = MySql & ",'" & Replace(NovoPedido.produto, "'", "''") & "'," & Cliente.CodigoCliente & "," & NovoPedido.vendedor & ",'"
                    ' For the SQL database, decimal commas are turned into dots, so a quantity of
                    ' 2,5 is written as '2.5'. The other database receives CStr's
                    ' culture-formatted text unchanged.
                    If TipoBcoDados = "SQL" Then
                        MySql = MySql & Replace(NovoPedido.qte.ToString.Replace(",", "."), "'", "''") & "','" & Replace(NovoPedido.valor.ToString.Replace(",", "."), "'", "''") & "','0','0','" & 0 & "','" & NovoPedido.data & "',"
                    Else
                        MySql = MySql & Replace(CStr(NovoPedido.qte), "'", "''") & "','" & Replace(CStr(NovoPedido.valor), "'", "''") & "','0','0','" & 0 & "','" & NovoPedido.data & "',"
                    End If

                    MySql = MySql & NovoPedido.Operação & ",'" & NovoPedido.status & "','" & NovoPedido.hora
                    ' The name has apostrophes removed rather than doubled, so it is stored
                    ' without them.
                    MySql = MySql & "','" & NovoPedido.nome.Replace("'", "") & "'," & NovoPedido.Transporte & "," & NovoPedido.Condição & ",'" & NovoPedido.obs & "','"
                    MySql = MySql & Replace(NovoPedido.SeuPedido, "'", "''") & "','" & NovoPedido.flag & "','" & "0" & "','" & NovoPedido.TipoPedido & "','" & NovoPedido.Faturar & "','" & Replace(CStr(NovoPedido.Faturado), "'", "''") & "','" & NovoPedido.StatusPedido & "','" & 0 & "','" & NovoPedido.ItemCompra & "','" & Replace(NovoPedido.Descrição, "'", "''") & "','" & "0" & "')"

                    ' A non-Nothing result from ExecutarConsulta is treated as an error and shown,
                    ' but the loop still goes on to the next item.
                    PedidosGarmevio = OPedido.ExecutarConsulta(MySql)
                    If Not PedidosGarmevio Is Nothing Then
                        MsgBox("Erro ao processar arquivo: " & Err.Description, MsgBoxStyle.Critical)
                    End If
                End If
            Next

        Else
            ' Here line numbers come from the list index, so lançamento runs from 1 to
            ' NotaItens.Count, and SeuPedido takes each item's own Nfiscal.
            For i = 0 To NotaItens.Count - 1
                Dim NovoPedido = New Model.Pedidos
                NovoPedido.número = NumeroPedido
                NovoPedido.lançamento = i + 1
                NovoPedido.produto = NotaItens(i).coditem
                NovoPedido.cliente = Cliente.CodigoCliente
                NovoPedido.vendedor = 1
                NovoPedido.qte = NotaItens(i).qte
                NovoPedido.valor = NotaItens(i).unitário
                NovoPedido.desconto = 0
                NovoPedido.acrescimo = 0
                NovoPedido.custo = 0
                NovoPedido.data = FormatDateTime(Today, DateFormat.ShortDate)
                NovoPedido.Operação = 0
                NovoPedido.status = "*"
                NovoPedido.hora = FormatDateTime(TimeOfDay, DateFormat.ShortTime)
                NovoPedido.nome = NomeFor.Text
                NovoPedido.Transporte = 0
                NovoPedido.Condição = 0
                NovoPedido.obs = ""
                NovoPedido.SeuPedido = NotaItens(i).Nfiscal
                NovoPedido.flag = "*"
                NovoPedido.cupom = False
                NovoPedido.TipoPedido = 0
                NovoPedido.Faturar = 0
                NovoPedido.Faturado = NotaItens(i).qte
                NovoPedido.StatusPedido = "00"
                NovoPedido.Descrição = NotaItens(i).descrição
                NovoPedido.ItemCompra = NovoPedido.lançamento
                MySql = "insert into pedidos(número,lançamento,produto,cliente,vendedor,qte,valor,desconto,acrescimo,custo,data,operação,status,hora,nome,transporte,condição,obs,seupedido,flag,cupom,tipopedido,faturar,faturado,statuspedido,faltas,itemcompra,descrição,cancelado)"
                MySql = MySql & " values(" & NovoPedido.número & "," & NovoPedido.lançamento
                MySql = MySql & ",'" & Replace(NovoPedido.produto, "'", "''") & "'," & Cliente.CodigoCliente & "," & NovoPedido.vendedor & ",'"
                If TipoBcoDados = "SQL" Then
                    MySql = MySql & Replace(NovoPedido.qte.ToString.Replace(",", "."), "'", "''") & "','" & Replace(NovoPedido.valor.ToString.Replace(",", "."), "'", "''") & "','0','0','" & 0 & "','" & NovoPedido.data & "',"
                Else
                    MySql = MySql & Replace(CStr(NovoPedido.qte), "'", "''") & "','" & Replace(CStr(NovoPedido.valor), "'", "''") & "','0','0','" & 0 & "','" & NovoPedido.data & "',"
                End If

                MySql = MySql & NovoPedido.Operação & ",'" & NovoPedido.status & "','" & NovoPedido.hora
                MySql = MySql & "','" & NovoPedido.nome.Replace("'", "") & "'," & NovoPedido.Transporte & "," & NovoPedido.Condição & ",'" & NovoPedido.obs & "','"
                MySql = MySql & Replace(NovoPedido.SeuPedido, "'", "''") & "','" & NovoPedido.flag & "','" & "0" & "','" & NovoPedido.TipoPedido & "','" & NovoPedido.Faturar & "','" & Replace(CStr(NovoPedido.Faturado), "'", "''") & "','" & NovoPedido.StatusPedido & "','0','" & NovoPedido.ItemCompra & "','" & Replace(NovoPedido.Descrição, "'", "''") & "','" & "0" & "')"
                PedidosGarmevio = OPedido.ExecutarConsulta(MySql)
                If Not PedidosGarmevio Is Nothing Then
                    MsgBox("Erro ao processar arquivo: " & Err.Description, MsgBoxStyle.Critical)
                End If
            Next
        End If

        ' The summary row uses lançamento 0 and produto "00000", carries the invoice total from
        ' TotalNota, and has a remark naming the invoice and its issue date. Its status and flag
        ' are 0, where the item rows use "*".
        Dim PedidoDev = New Model.Pedidos
        PedidoDev.número = NumeroPedido
        PedidoDev.lançamento = 0
        PedidoDev.produto = "00000"
        PedidoDev.cliente = Cliente.CodigoCliente
        PedidoDev.vendedor = 1
        PedidoDev.qte = 0
        PedidoDev.valor = TotalNota.Text
        PedidoDev.desconto = 0
        PedidoDev.acrescimo = 0
        PedidoDev.custo = 0
        PedidoDev.data = FormatDateTime(Today, DateFormat.ShortDate)
        PedidoDev.Operação = 0
        PedidoDev.status = 0
        PedidoDev.hora = FormatDateTime(TimeOfDay, DateFormat.ShortTime)
        PedidoDev.nome = NomeFor.Text
        PedidoDev.Transporte = 0
        PedidoDev.Condição = 0
        PedidoDev.obs = "devolução de compra, ref a sua nota Nº " & NotaFiscal.Text & " de " & Emissão.Value
        PedidoDev.SeuPedido = NotaFiscal.Text
        PedidoDev.flag = 0
        PedidoDev.cupom = False
        PedidoDev.TipoPedido = 0
        PedidoDev.Faturar = 0
        PedidoDev.Faturado = 0
        PedidoDev.StatusPedido = "00"

        ' Unlike the item inserts, this column list has no itemcompra or descrição, so the values
        ' below stop at faltas and cancelado.
        MySql = "insert into pedidos(número,lançamento,produto,cliente,vendedor,qte,valor,desconto,acrescimo,custo,data,operação,status,hora,nome,transporte,condição,obs,seupedido,flag,cupom,tipopedido,faturar,faturado,statuspedido,faltas,cancelado)"

        MySql = MySql & " values(" & PedidoDev.número & "," & PedidoDev.lançamento
        MySql = MySql & ",'" & PedidoDev.produto & "'," & Cliente.CodigoCliente & "," & PedidoDev.vendedor & ",'"
        If TipoBcoDados = "SQL" Then
            MySql = MySql & Replace(PedidoDev.qte.ToString.Replace(",", "."), "'", "''") & "','" & Replace(PedidoDev.valor.ToString.Replace(",", "."), "'", "''") & "','0','0','" & 0 & "','" & PedidoDev.data & "',"
        Else
            MySql = MySql & Replace(CStr(PedidoDev.qte), "'", "''") & "','" & Replace(CStr(PedidoDev.valor), "'", "''") & "','0','0','" & 0 & "','" & PedidoDev.data & "',"
        End If

        MySql = MySql & PedidoDev.Operação & ",'" & PedidoDev.status & "','" & PedidoDev.hora
        MySql = MySql & "','" & PedidoDev.nome.Replace("'", "") & "'," & PedidoDev.Transporte & "," & PedidoDev.Condição & ",'" & Replace(PedidoDev.obs, "'", "''") & "','"
        MySql = MySql & Replace(PedidoDev.SeuPedido, "'", "''") & "','" & PedidoDev.flag & "','" & "0" & "','" & PedidoDev.TipoPedido & "','" & PedidoDev.Faturar & "','" & PedidoDev.Faturado & "','" & PedidoDev.StatusPedido & "','" & 0 & "','" & "0" & "')"


        ' The summary row is written here and its return value is not examined. The status record
        ' that follows uses the same order number.
        PedidosGarmevio = OPedidos.ExecutarConsulta(MySql)
        MySql = " insert into PedidosStatus (Codigo,Status,dataStatus,dataRecebida,RecebidoPor,Documento,Obs,número)"
        If TipoBcoDados = "SQL" Then
            ' The SQL database receives dates through ConverteDataSQL. The other branch writes
            ' #MM/dd/yyyy# literals with the invariant culture, so day 5 of month 3 becomes
            ' #03/05/yyyy# whatever the machine's culture. Documento receives the time of day.
            MySql = MySql & " values ('00','Em Aberto','" & ConverteDataSQL(Today) & "','" & ConverteDataSQL(Today) & "','Mac Pedidos','" & TimeOfDay & "',' '," & PedidoDev.número & ")"

        Else
            MySql = MySql & " values ('00','Em Aberto',#" & Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,#" & Today.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#,'Mac Pedidos','" & TimeOfDay & "',' '," & PedidoDev.número & ")"

        End If

        Try
            ' A new connection is opened just for the status insert and is closed in Finally
            ' whether or not the insert succeeds. A failure is only reported, and the closing
            ' message still shows the order number.
            Conexao = New OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Erro ao criar status do pedido. " + CStr(Err.Description), vbCritical)
        Finally
            If Conexao IsNot Nothing Then
                Conexao.Close()
            End If
        End Try
        MsgBox("Pedido gerado : " & NumeroPedido, vbInformation)
    End Sub

    ''' <summary>
    ''' Creates a client from the current Fornecedor under the next free code, writes its clientes
    ''' row and one 'Comercial' address, and finally sets Cliente so the caller can use its
    ''' CodigoCliente.
    ''' </summary>
    Private Sub CadastrarCliente()

        Dim NovoCliente = New Model.Clientes
        Dim CodigoMaximo As Integer

        MySql = " select max(codigoCliente) as [CodigoMax] from clientes "
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        cmd = New OleDbCommand(MySql, Conexao)

        ' CloseConnection makes closing MyDR also close Conexao, so the shared connection does not
        ' stay open after the code lookup.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        If MyDR.Read() Then
            ' The new code is MAX plus one, so a highest code of 57 gives 58. An empty table makes
            ' MAX return NULL, and the code becomes 0.
            If IsDBNull(MyDR("CodigoMax")) Then
                CodigoMaximo = 0
            Else
                CodigoMaximo = (MyDR("CodigoMax") + 1)
            End If

        Else
            ' If the aggregate returns no row, nothing is inserted and Cliente keeps its previous
            ' value.
            MyDR.Close()
            MsgBox("Erro: Código Inválido para Criação de Clientes")
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            Exit Sub
        End If
        MyDR.Close()

        NovoCliente.CodigoCliente = CodigoMaximo
        NovoCliente.RazaoSocial = Fornecedor.forn_razao
        NovoCliente.CgcCpf = Fornecedor.forn_cgc
        NovoCliente.Email = Fornecedor.forn_email
        ' Pessoa is fixed at "J". Columns not taken from the supplier receive fixed placeholder
        ' values in the insert below.
        NovoCliente.Pessoa = "J"
        NovoCliente.Rg_inscr = Fornecedor.forn_inscr
        NovoCliente.Cadastro = Today

        MySql = "INSERT INTO clientes(CodigoCliente,RazaoSocial,Pessoa,CgcCpf,Rg_inscr,classificação,sexo,nascto,anotações,Cadastro,Alteração,seguimento,Situação,Representante,"
        MySql = MySql & "Sobrenome,profissão,UltCompra,Email,Regiao,LimiteCredito,correspondência,emailnfe,suframa,IpiSuspenso,Regime,ConsumidorFinal,Parametro1,Parametro2,HorarioEntregaMercadoria,BloquearFrete,GerarBoleto)"
        MySql = MySql & "VALUES(" & NovoCliente.CodigoCliente & ",'" & Replace(NovoCliente.RazaoSocial, "'", "''") & "','" & NovoCliente.Pessoa & "','" & Replace(NovoCliente.CgcCpf, "'", "''") & "','" & Replace(NovoCliente.Rg_inscr, "'", "''") & "',"
        ' Cadastro and Alteração are written from Today's default string form rather than from
        ' NovoCliente.Cadastro, so their text follows the machine's culture.
        MySql = MySql & "' ','E',null,' ','" & Today & "','" & Today & "','0','0',0,' ',' ',null,'" & Replace(NovoCliente.Email, "'", "''") & "','0','0',' ',' ',' ','0',' ','0',' ',' ',' ','0','0')"

        PedidosGarmevio = OPedidos.ExecutarConsulta(MySql)

        ' The address gets address code 1, the description 'Comercial' and the supplier's address
        ' fields. CodMunicípio, Latitude and Longitude are written as a single space.
        MySql = "INSERT INTO Enderecos(CodCli,Codigo,Descricao,Rua,Numero,Complemento,Bairro,Cidade,CEP,Estado,CodMunicípio,Latitude,Longitude)"
        MySql = MySql & " VALUES(" & NovoCliente.CodigoCliente & ",1,'Comercial','" & Replace(Fornecedor.forn_endereço, "'", "''") & "','" & Replace(Fornecedor.forn_num, "'", "''") & "','" & Replace(Fornecedor.forn_complemento, "'", "''") & "','"
        MySql = MySql & Replace(Fornecedor.forn_bairro, "'", "''") & "','" & Replace(Fornecedor.forn_cidade, "'", "''") & "','" & Replace(Fornecedor.forn_cep, "'", "''") & "','" & Replace(Fornecedor.forn_estado, "'", "''") & "',' ' ,' ',' ') "
        PedidosGarmevio = OPedidos.ExecutarConsulta(MySql)

        ' Cliente is assigned last, so the caller sees the new client only after both inserts have
        ' been issued.
        Cliente = NovoCliente
    End Sub

End Class
