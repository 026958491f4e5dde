' Reads order rows from the pedidos table over OLE DB and turns each one into a
' NotaFiscal.Model.Pedidos object. Each public query method builds a SQL string in the shared
' MySql variable and passes it to Consultar. Consultar opens a connection, reads into the shared
' MyDR and calls AtualizaCampos once per row to copy the columns into a new model object. Rows
' with lançamento 0 are read as the order header and rows with lançamento above 0 as its lines.
' The shared flags FaturarParcial and devolução decide which rows ConsultarPedidoItens selects and
' which column fills qte, so devolução must be set before Consultar runs. Results come back as a
' list, or as Nothing when no row matches or the read fails, and ws_erro tells those two cases
' apart.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
Public Class Pedidos

    ''' <summary>
    ''' Returns only the header row of an order, the one with lançamento 0. The return type is
    ''' Object, holding a List(Of Model.Pedidos) or Nothing.
    ''' </summary>
    Function ConsultarPedidoHeader(ByVal NumPedido As String)
        ' Val keeps only the leading numeric part of the text, so "123abc" queries order 123 and
        ' "abc" queries order 0.
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " and lançamento=0  "
        Return Consultar(MySql)

    End Function

    ''' <summary>
    ''' Finds the header row by the seupedido text column instead of the numeric order number.
    ''' </summary>
    Function ConsultarPedidoClienteHeader(ByVal NumPedido As String)
        ' Each single quote is doubled so the value stays inside the SQL literal; for example,
        ' 12'A becomes 12''A.
        MySql = "select * from pedidos where seupedido= '" & Replace(NumPedido, "'", "''") & "' and lançamento=0  "
        Return Consultar(MySql)

    End Function


    ''' <summary>
    ''' Returns every row of the order, header included, sorted by lançamento so the header (0)
    ''' comes first.
    ''' </summary>
    Function ConsultarPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " order by lançamento "
        Return Consultar(MySql)

    End Function
    ''' <summary>
    ''' Sets devolução to False so that, under FaturarParcial, AtualizaCampos fills qte from the
    ''' faturar column.
    ''' </summary>
    Function ConsultarPedidoParcial(ByVal NumPedido As String)
        devolução = False
        ' Selects only line rows that still have a quantity to invoice, with no faltas and nothing
        ' invoiced yet.
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " and (faturar >0  and faltas =0 and faturado=0) and lançamento >0  order by lançamento "
        Return Consultar(MySql)

    End Function
    ''' <summary>
    ''' Returns the already-invoiced lines, where faturado is above 0 and faturar is 0. It leaves
    ''' out rows whose produto is '00000'.
    ''' </summary>
    Function ConsultarPedidoParcialFaturados(ByVal NumPedido As String)
        devolução = False
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " and (faturar =0  and faltas =0 and faturado>0) and produto <> '00000' order by lançamento "
        Return Consultar(MySql)

    End Function
    ''' <summary>
    ''' Setting devolução to True makes AtualizaCampos take qte from the qte column, as a positive
    ''' value, even when FaturarParcial is on.
    ''' </summary>
    Function ConsultarPedidoParcialDevoluções(ByVal NumPedido As String)
        devolução = True
        ' Unlike the other partial queries, this one applies no faturar, faltas or faturado
        ' filter, so every line row of the order is returned.
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " and  produto <> '00000' and lançamento>0 order by lançamento "
        Return Consultar(MySql)

    End Function

    ''' <summary>
    ''' This runs the same query as ConsultarPedidoHeader. The caller reads the address fields from
    ''' the header row, and those fields are only filled for the company branch in AtualizaCampos.
    ''' </summary>
    Function ConsultarEndereçoNoPedido(ByVal NumPedido As String)
        MySql = "select * from pedidos where número= " & Val(NumPedido) & " and  lançamento =0 "
        Return Consultar(MySql)

    End Function


    ''' <summary>
    ''' This method does not set devolução, so AtualizaCampos uses whatever value the last partial
    ''' query left behind.
    ''' </summary>
    Function ConsultarPedidoItens(ByVal NumPedido As String)
        ' In partial billing, only lines whose status is '*' are returned. Otherwise every line
        ' except produto '00000' is returned.
        If FaturarParcial Then
            MySql = " select * from pedidos where número=" & Val(Trim(NumPedido)) & " and produto <> '00000' and status ='*' order by lançamento "
        Else
            MySql = " select * from pedidos where número=" & Val(Trim(NumPedido)) & " and produto <> '00000' order by lançamento "

        End If

        Return Consultar(MySql)
    End Function


    ''' <summary>
    ''' Runs the query and materialises all rows into a list before the connection closes. Callers
    ''' therefore get plain objects with no open reader behind them.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String)
        ' The connection and command live in shared variables, so two overlapping calls would
        ' overwrite each other's Conexao, cmd and MyDR.
        Conexao = New OleDbConnection(ConnectionString)

        cmd = New OleDbCommand(mysql, Conexao)
        Try

            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader. The Finally block
            ' still closes the connection explicitly, because the reader itself is never closed
            ' here.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim Pedido As List(Of Global.NotaFiscal.Model.Pedidos) = New List(Of Global.NotaFiscal.Model.Pedidos)()
            ' ws_erro is reset before reading, so a value of 1 after the call can only come from
            ' this call's exception path.
            ws_erro = 0
            If MyDR.HasRows Then
                Do While MyDR.Read()
                    ws_erro = 0
                    ' AtualizaCampos reads the current row from the shared MyDR, so it must be
                    ' called inside this Read loop and nowhere else.
                    Pedido.Add(AtualizaCampos())
                Loop
                Return Pedido
            Else
                ' An empty result gives Nothing rather than an empty list, so callers must test
                ' for Nothing before iterating.
                Return Nothing
            End If
        Catch ex As Exception
            ' On an exception, the message box is shown and the function ends without a Return.
            ' Its value is then Nothing, the same as the no-rows case, with ws_erro at 1.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            ' Finally also runs after either Return above, so the connection is closed before the
            ' list reaches the caller.
            If (Conexao.State = ConnectionState.Open) Then
                Conexao.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Builds one model object from the current MyDR row. Each nullable column falls back to a
    ''' default: a blank string, "0", 0 or Date.MinValue.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Pedido As Global.NotaFiscal.Model.Pedidos = New Global.NotaFiscal.Model.Pedidos()

        Pedido.número = MyDR("número")
        Pedido.lançamento = MyDR("lançamento")
        Pedido.produto = MyDR("produto")
        Pedido.lançamento = MyDR("lançamento")
        If IsDBNull(MyDR("referência")) Then
            Pedido.referência = " "
        Else
            Pedido.referência = MyDR("referência")
        End If
        If IsDBNull(MyDR("descrição")) Then
            Pedido.Descrição = " "
        Else
            Pedido.Descrição = MyDR("descrição")
        End If
        If IsDBNull(MyDR("descrição2")) Then
            Pedido.Descrição2 = " "
        Else
            Pedido.Descrição2 = MyDR("descrição2")
        End If
        If IsDBNull(MyDR("cliente")) Then
            Pedido.cliente = "0"
        Else
            Pedido.cliente = MyDR("cliente")
        End If
        If IsDBNull(MyDR("vendedor")) Then
            Pedido.vendedor = "0"
        Else
            Pedido.vendedor = MyDR("vendedor")
        End If
        ' This decides where qte comes from. With FaturarParcial on and devolução False, it is the
        ' faturar column; in every other case it is the qte column.
        If FaturarParcial And Not devolução Then
            If IsDBNull(MyDR("faturar")) Then
                Pedido.qte = "0"
            Else
                Pedido.qte = MyDR("faturar")
            End If
        Else
            If IsDBNull(MyDR("qte")) Then
                Pedido.qte = "0"
            Else
                ' Negative quantities are stored as their absolute value, so a row with qte -5
                ' gives 5.
                If MyDR("qte") < 0 Then
                    Pedido.qte = MyDR("qte") * -1
                Else
                    Pedido.qte = MyDR("qte")
                End If

            End If
        End If

        If IsDBNull(MyDR("Valor")) Then
            Pedido.valor = "0"
        Else
            ' The stored unit value is scaled by the shared ws_moeda factor; for example, Valor 10
            ' with ws_moeda 1 stays 10.
            Pedido.valor = MyDR("Valor") * ws_moeda
        End If
        If IsDBNull(MyDR("desconto")) Then
            Pedido.desconto = "0"
        Else
            Pedido.desconto = MyDR("desconto")
        End If
        If IsDBNull(MyDR("acrescimo")) Then
            Pedido.acrescimo = "0"
        Else
            Pedido.acrescimo = MyDR("acrescimo")
        End If
        If IsDBNull(MyDR("custo")) Then
            Pedido.custo = 0
        Else
            Pedido.custo = MyDR("custo")
        End If
        If IsDBNull(MyDR("Pagto")) Then
            Pedido.Pagto = 0
        Else
            Pedido.Pagto = MyDR("Pagto")
        End If
        If IsDBNull(MyDR("Operação")) Then
            Pedido.Operação = 0
        Else
            Pedido.Operação = MyDR("Operação")
        End If
        If IsDBNull(MyDR("status")) Then
            Pedido.status = 0
        Else
            Pedido.status = MyDR("status")
        End If
        If IsDBNull(MyDR("nome")) Then
            Pedido.nome = " "
        Else
            ' The nome, Transporte, Condição and obs columns are trimmed, while the other text
            ' columns are copied as stored.
            Pedido.nome = Trim(MyDR("nome"))
        End If

        If IsDBNull(MyDR("Transporte")) Then
            Pedido.Transporte = 0
        Else
            Pedido.Transporte = Trim(MyDR("Transporte"))
        End If
        If IsDBNull(MyDR("Condição")) Then
            Pedido.Condição = 0
        Else
            Pedido.Condição = Trim(MyDR("Condição"))
        End If

        If IsDBNull(MyDR("obs")) Then
            Pedido.obs = " "
        Else
            Pedido.obs = Trim(MyDR("obs"))
        End If
        If IsDBNull(MyDR("SeuPedido")) Then
            Pedido.SeuPedido = " "
        Else
            Pedido.SeuPedido = MyDR("SeuPedido")
        End If
        If IsDBNull(MyDR("itemcompra")) Then
            Pedido.ItemCompra = " "
        Else
            Pedido.ItemCompra = MyDR("itemcompra")
        End If
        If IsDBNull(MyDR("flag")) Then
            Pedido.flag = 0
        Else
            Pedido.flag = MyDR("flag")
        End If
        If IsDBNull(MyDR("cupom")) Then
            Pedido.cupom = 0
        Else
            Pedido.cupom = MyDR("cupom")
        End If
        If IsDBNull(MyDR("PerIcms")) Then
            Pedido.PerIcms = 0
        Else
            Pedido.PerIcms = MyDR("PerIcms")
        End If
        If IsDBNull(MyDR("ValIcms")) Then
            Pedido.ValIcms = 0
        Else
            Pedido.ValIcms = MyDR("ValIcms")
        End If
        If IsDBNull(MyDR("PerIpi")) Then
            Pedido.PerIpi = 0
        Else
            Pedido.PerIpi = MyDR("PerIpi")
        End If

        If IsDBNull(MyDR("DatadeEntrega")) Then
            Pedido.DatadeEntrega = Date.MinValue
        Else
            Pedido.DatadeEntrega = MyDR("DatadeEntrega")
        End If
        If IsDBNull(MyDR("comissao")) Then
            Pedido.comissao = 0
        Else
            Pedido.comissao = MyDR("comissao")
        End If
        If IsDBNull(MyDR("tabela")) Then
            Pedido.tabela = 0
        Else
            Pedido.tabela = MyDR("tabela")
        End If
        If IsDBNull(MyDR("ComissRepres")) Then
            Pedido.ComissRepres = 0
        Else
            Pedido.ComissRepres = MyDR("ComissRepres")
        End If
        If IsDBNull(MyDR("TipoPedido")) Then
            Pedido.TipoPedido = 0
        Else
            Pedido.TipoPedido = MyDR("TipoPedido")
        End If
        If IsDBNull(MyDR("StatusPedido")) Then
            Pedido.StatusPedido = 0
        Else
            Pedido.StatusPedido = MyDR("StatusPedido")
        End If
        If IsDBNull(MyDR("NumNota")) Then
            Pedido.NumNota = " "
        Else
            Pedido.NumNota = MyDR("NumNota")
        End If
        If IsDBNull(MyDR("Representante")) Then
            Pedido.Representante = 0
        Else
            Pedido.Representante = MyDR("Representante")
        End If
        ' DatadeEntrega is read a second time here with the same null test, so this assignment is
        ' the one that stays.
        If IsDBNull(MyDR("Datadeentrega")) Then
            Pedido.DatadeEntrega = Date.MinValue
        Else
            Pedido.DatadeEntrega = MyDR("datadeentrega")
        End If

        If IsDBNull(MyDR("hora")) Then
            Pedido.hora = Date.MinValue
        Else
            Pedido.hora = MyDR("hora")
        End If

        If IsDBNull(MyDR("data")) Then
            Pedido.data = Date.MinValue
        Else
            Pedido.data = MyDR("data")
        End If
        ' Faturar always holds the faturar column here, separately from qte, which may have been
        ' filled from it above.
        If IsDBNull(MyDR("faturar")) Then
            Pedido.Faturar = 0
        Else
            Pedido.Faturar = MyDR("faturar")
        End If
        If IsDBNull(MyDR("Faturado")) Then
            Pedido.Faturado = 0
        Else
            Pedido.Faturado = MyDR("Faturado")
        End If

        ' The faltas column is stored in the Pendente property.
        If IsDBNull(MyDR("faltas")) Then
            Pedido.Pendente = 0
        Else
            Pedido.Pendente = MyDR("faltas")
        End If
        If IsDBNull(MyDR("localização")) Then
            Pedido.localização = ""
        Else
            Pedido.localização = MyDR("localização")
        End If


        If IsDBNull(MyDR("PesoBruto")) Then
            Pedido.PesoBruto = 0
        Else
            Pedido.PesoBruto = MyDR("PesoBruto")
        End If
        If IsDBNull(MyDR("DadosEntrega")) Then
            Pedido.DadosEntrega = ""
        Else
            Pedido.DadosEntrega = MyDR("DadosEntrega")
        End If
        If IsDBNull(MyDR("PesoProduto")) Then
            Pedido.PesoProduto = 0
        Else
            Pedido.PesoProduto = MyDR("PesoProduto")
        End If
        If IsDBNull(MyDR("VolumeAltura")) Then
            Pedido.VolumeAltura = 0
        Else
            Pedido.VolumeAltura = MyDR("VolumeAltura")
        End If
        If IsDBNull(MyDR("VolumeLargura")) Then
            Pedido.VolumeLargura = 0
        Else
            Pedido.VolumeLargura = MyDR("VolumeLargura")
        End If
        If IsDBNull(MyDR("VolumeProfundidade")) Then
            Pedido.VolumeProfundidade = 0
        Else
            Pedido.VolumeProfundidade = MyDR("VolumeProfundidade")
        End If
        If IsDBNull(MyDR("PesoEmbalagem")) Then
            Pedido.PesoEmbalagem = 0
        Else
            Pedido.PesoEmbalagem = MyDR("PesoEmbalagem")
        End If
        If IsDBNull(MyDR("VolumeTotal")) Then
            Pedido.VolumeTotal = 0
        Else
            Pedido.VolumeTotal = MyDR("VolumeTotal")
        End If
        If IsDBNull(MyDR("DataRecebida")) Then
            Pedido.DataRecebida = Date.MinValue
        Else
            Pedido.DataRecebida = MyDR("DataRecebida")
        End If
        If IsDBNull(MyDR("DataRecebidaPor")) Then
            Pedido.DataRecebidaPor = ""
        Else
            Pedido.DataRecebidaPor = MyDR("DataRecebidaPor")
        End If
        If IsDBNull(MyDR("DataRecebidaDoc")) Then
            Pedido.DataRecebidaDoc = ""
        Else
            Pedido.DataRecebidaDoc = MyDR("DataRecebidaDoc")
        End If


        If IsDBNull(MyDR("volume")) Then
            Pedido.Volume = 0
        Else
            ' A volume that is blank or only spaces becomes 0 instead of being copied as empty
            ' text; a value such as "3" is kept.
            Pedido.Volume = IIf(Trim(MyDR("volume")) = "", 0, MyDR("volume"))
        End If
        ' numnota is read into both NumNota and NotaFiscal. They differ only when the column is
        ' null: NumNota gets " " and NotaFiscal gets "".
        If IsDBNull(MyDR("numnota")) Then
            Pedido.NotaFiscal = ""
        Else
            Pedido.NotaFiscal = MyDR("numnota")
        End If
        If IsDBNull(MyDR("Emissão")) Then
            Pedido.Emissão = ""
        Else
            Pedido.Emissão = MyDR("Emissão")
        End If
        If IsDBNull(MyDR("Orçamento")) Then
            Pedido.Orçamento = ""
        Else
            Pedido.Orçamento = MyDR("Orçamento")
        End If
        If IsDBNull(MyDR("cancelado")) Then
            Pedido.Cancelado = False
        Else
            Pedido.Cancelado = MyDR("cancelado")
        End If


        If IsDBNull(MyDR("Datacancelado")) Then
            Pedido.DataCancelado = Date.MinValue
        Else
            Pedido.DataCancelado = MyDR("Datacancelado")
        End If

        If IsDBNull(MyDR("formapagto")) Then
            Pedido.FormaPagto = 0
        Else
            Pedido.FormaPagto = MyDR("formapagto")
        End If
        If IsDBNull(MyDR("OrdemDeCompra")) Then
            Pedido.OrdemDeCompra = ""
        Else
            Pedido.OrdemDeCompra = MyDR("OrdemDeCompra")
        End If
        If IsDBNull(MyDR("OrdemServico")) Then
            Pedido.OrdemServico = ""
        Else
            Pedido.OrdemServico = MyDR("OrdemServico")
        End If
        ' Only when the current company name contains this marker are the delivery address columns
        ' read. In the Else branch only comprador and OCDepartamento are filled, so the other
        ' fields keep their model defaults.
        If NotaFiscalEletronica.Empresas.Empresa.ToUpper.Contains("VERIDIANTE") Then
            If IsDBNull(MyDR("cep")) Then
                Pedido.cep = ""
            Else
                Pedido.cep = MyDR("cep")
            End If
            If IsDBNull(MyDR("rua")) Then
                Pedido.rua = ""
            Else
                Pedido.rua = MyDR("rua")
            End If
            If IsDBNull(MyDR("numero")) Then
                Pedido.numero = ""
            Else
                Pedido.numero = MyDR("numero")
            End If
            If IsDBNull(MyDR("complemento")) Then
                Pedido.complemento = ""
            Else
                Pedido.complemento = MyDR("complemento")
            End If
            If IsDBNull(MyDR("bairro")) Then
                Pedido.bairro = ""
            Else
                Pedido.bairro = MyDR("bairro")
            End If
            If IsDBNull(MyDR("cidade")) Then
                Pedido.cidade = ""
            Else
                Pedido.cidade = MyDR("cidade")
            End If
            If IsDBNull(MyDR("estado")) Then
                Pedido.estado = ""
            Else
                Pedido.estado = MyDR("estado")
            End If
            If IsDBNull(MyDR("codmunicipio")) Then
                Pedido.codmunicipio = ""
            Else
                Pedido.codmunicipio = MyDR("codmunicipio")
            End If
            If IsDBNull(MyDR("comprador")) Then
                Pedido.Comprador = ""
            Else
                Pedido.Comprador = MyDR("comprador")
            End If
            If IsDBNull(MyDR("OCDepartamento")) Then
                Pedido.OCDepartamento = ""
            Else
                Pedido.OCDepartamento = MyDR("OCDepartamento")
            End If
        Else
            If IsDBNull(MyDR("comprador")) Then
                Pedido.Comprador = ""
            Else
                Pedido.Comprador = MyDR("comprador")
            End If

            If IsDBNull(MyDR("OCDepartamento")) Then
                Pedido.OCDepartamento = ""
            Else
                Pedido.OCDepartamento = MyDR("OCDepartamento")
            End If
        End If
        ' Each call returns a new object, so the list in Consultar holds one distinct instance per
        ' row.
        Return Pedido
    End Function

End Class
End Namespace
