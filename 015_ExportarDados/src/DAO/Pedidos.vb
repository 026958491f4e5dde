' Reads rows of the pedidos table through OLE DB and turns each row into a Model.Pedidos object.
' Each public query method puts an SQL text with one positional "?" into the shared mysql and
' passes it, with its value, to Consultar. Consultar opens the connection, runs the reader into
' the shared mydr and calls AtualizaCampos once per row. mysql, conexao, cmd and mydr are shared
' between methods rather than locals, so each query overwrites what the previous one left there.
Imports System.Data.OleDb
Imports ExportarDados.Model

Namespace DAO
Public Class Pedidos


    ''' <summary>
    ''' Matches the order number and keeps only rows whose lançamento is 0. Returns a List(Of
    ''' Model.Pedidos) typed as Object, or Nothing when no row matches or the read fails.
    ''' </summary>
    Public Function ConsultarPedidoHeader(NumPedido As String) As Object
        mysql = "select * from pedidos where número= ? and lançamento=0  "
        Return Consultar(mysql, NumPedido)
    End Function

    ''' <summary>
    ''' month(data) compares only the month part of the data column, so passing "3" selects March
    ''' rows of every year. The rows are ordered by lançamento.
    ''' </summary>
    Public Function ConsultarPedidoMês(Mês As String) As Object
        mysql = "select * from pedidos where month(data)= ? order by lançamento "
        Return Consultar(mysql, Mês)
    End Function
    ''' <summary>
    ''' Unlike ConsultarPedidoHeader, this returns every lançamento of the order, in ascending
    ''' lançamento order, not just the 0 row.
    ''' </summary>
    Public Function ConsultarPedidoPorNúmero(número As Double) As Object
        mysql = "select * from pedidos where número = ? order by lançamento "
        Return Consultar(mysql, número)
    End Function

    ''' <summary>
    ''' Passes an empty array, so Consultar binds no parameters and the SQL must contain no "?"
    ''' placeholders.
    ''' </summary>
    Private Function Consultar(mysql As String) As Object
        Return Consultar(mysql, New Object() {})
    End Function

    ''' <summary>
    ''' Builds a fresh connection and command on each call and binds valores in the order given. It
    ''' then reads every row into a list through AtualizaCampos, which depends on mydr being
    ''' positioned on the current row.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object) As Object

        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexao)
        ' OLE DB binds parameters by position, not by name, so "?" is only a label. The order of
        ' valores must match the order of the "?" marks in the SQL.
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing mydr also
            ' closes conexao.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim ListarDaDb As New List(Of Model.Pedidos)
            ' An empty result gives Nothing instead of an empty list, so callers must test for
            ' Nothing before iterating.
            If mydr.HasRows Then
                While mydr.Read
                    ListarDaDb.Add(AtualizaCampos())
                End While
                ' Returning from inside Try still runs Finally, so the connection is closed before
                ' the caller receives the list.
                Return ListarDaDb
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' The exception is shown in a message box and not rethrown. Control then falls through
            ' to the final Return Nothing, so the caller cannot tell a failed read from an empty
            ' one.
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            ' Runs on success, empty result and error alike. The check avoids closing a connection
            ' that never opened or is already closed.
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Copies the row mydr is currently on into a new Model.Pedidos. Each nullable column gets its
    ''' own default: " " or "" for text, 0 or "0" for numbers, Nothing for dates and False for
    ''' cancelado. número, lançamento, produto and cupom are copied directly with no default.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim u As New Model.Pedidos
        u.número = mydr.Item("número")
        u.lançamento = mydr("lançamento")
        u.produto = mydr("produto")
        u.lançamento = mydr("lançamento")

        If IsDBNull(mydr.Item("referência")) Then
            u.referência = " "
        Else
            u.referência = mydr.Item("referência")
        End If
        If IsDBNull(mydr.Item("descrição")) Then
            u.Descrição = " "
        Else
            u.Descrição = mydr.Item("descrição")
        End If
        If IsDBNull(mydr.Item("descrição2")) Then
            u.Descrição2 = " "
        Else
            u.Descrição2 = mydr.Item("descrição2")
        End If
        If IsDBNull(mydr.Item("cliente")) Then
            u.cliente = "0"
        Else
            u.cliente = mydr.Item("cliente")
        End If
        If IsDBNull(mydr.Item("vendedor")) Then
            u.vendedor = 0
        Else
            u.vendedor = mydr.Item("vendedor")
        End If
        If IsDBNull(mydr.Item("formapagto")) Then
            u.FormaPagto = 0
        Else
            u.FormaPagto = mydr.Item("formapagto")
        End If
        If IsDBNull(mydr.Item("qte")) Then
            u.qte = "0"
        Else
            u.qte = mydr.Item("qte")
        End If
        If IsDBNull(mydr.Item("Valor")) Then
            u.valor = "0"
        Else
            u.valor = mydr.Item("Valor")

        End If

        If IsDBNull(mydr.Item("desconto")) Then
            u.desconto = "0"
        Else
            u.desconto = mydr.Item("desconto")
        End If
        If IsDBNull(mydr.Item("acrescimo")) Then
            u.acrescimo = "0"
        Else
            u.acrescimo = mydr.Item("acrescimo")
        End If
        If IsDBNull(mydr.Item("custo")) Then
            u.custo = 0
        Else
            u.custo = mydr.Item("custo")
        End If
        If IsDBNull(mydr.Item("Pagto")) Then
            u.Pagto = 0
        Else
            u.Pagto = mydr.Item("Pagto")
        End If
        If IsDBNull(mydr.Item("Operação")) Then
            u.Operação = 0
        Else
            u.Operação = mydr.Item("Operação")
        End If
        If IsDBNull(mydr.Item("status")) Then
            u.status = 0
        Else
            u.status = mydr.Item("status")
        End If
        If IsDBNull(mydr.Item("nome")) Then
            u.nome = " "
        Else
            ' nome, Transporte, Condição and obs are trimmed of leading and trailing spaces. The
            ' other text columns are kept as stored.
            u.nome = Trim(mydr.Item("nome"))
        End If
        If IsDBNull(mydr.Item("Transporte")) Then
            u.Transporte = 0
        Else
            u.Transporte = Trim(mydr.Item("Transporte"))
        End If

        If IsDBNull(mydr.Item("Condição")) Then
            u.Condição = 0
        Else
            u.Condição = Trim(mydr.Item("Condição"))
        End If

        If IsDBNull(mydr.Item("obs")) Then
            u.obs = " "
        Else
            u.obs = Trim(mydr.Item("obs"))
        End If
        If IsDBNull(mydr.Item("SeuPedido")) Then
            u.SeuPedido = " "
        Else
            u.SeuPedido = mydr.Item("SeuPedido")
        End If
        If IsDBNull(mydr.Item("flag")) Then
            u.flag = 0
        Else
            u.flag = mydr.Item("flag")
        End If
        u.cupom = mydr.Item("cupom")
        If IsDBNull(mydr.Item("PerIcms")) Then
            u.PerIcms = 0
        Else
            u.PerIcms = mydr.Item("PerIcms")
        End If
        If IsDBNull(mydr.Item("ValIcms")) Then
            u.ValIcms = 0
        Else
            u.ValIcms = mydr.Item("ValIcms")
        End If
        If IsDBNull(mydr.Item("PerIpi")) Then
            u.PerIpi = 0
        Else
            u.PerIpi = mydr.Item("PerIpi")
        End If
        ' A null date leaves the property at Nothing, the default value of its type, rather than a
        ' chosen placeholder date.
        If IsDBNull(mydr.Item("DatadeEntrega")) Then
            u.DatadeEntrega = Nothing
        Else
            u.DatadeEntrega = mydr.Item("DatadeEntrega")
        End If
        If IsDBNull(mydr.Item("comissao")) Then
            u.comissao = 0
        Else
            u.comissao = mydr.Item("comissao")
        End If
        If IsDBNull(mydr.Item("tabela")) Then
            u.tabela = 0
        Else
            u.tabela = mydr.Item("tabela")
        End If
        If IsDBNull(mydr.Item("ComissRepres")) Then
            u.ComissRepres = 0
        Else
            u.ComissRepres = mydr.Item("ComissRepres")
        End If
        If IsDBNull(mydr.Item("TipoPedido")) Then
            u.TipoPedido = 0
        Else
            u.TipoPedido = mydr.Item("TipoPedido")
        End If

        If IsDBNull(mydr.Item("StatusPedido")) Then
            u.StatusPedido = 0
        Else
            u.StatusPedido = mydr.Item("StatusPedido")
        End If

        If IsDBNull(mydr.Item("NumNota")) Then
            u.NumNota = " "
        Else
            u.NumNota = mydr.Item("NumNota")
        End If

        If IsDBNull(mydr.Item("Representante")) Then
            u.Representante = 0
        Else
            u.Representante = mydr.Item("Representante")
        End If


        ' Reads the same entrega column as earlier, with different casing. Column lookup falls
        ' back to a case-insensitive match, so this later assignment gives the same value and
        ' wins.
        If IsDBNull(mydr("Datadeentrega")) Then
            u.DatadeEntrega = Nothing
        Else
            u.DatadeEntrega = mydr("datadeentrega")
        End If
        If IsDBNull(mydr("hora")) Then
            u.hora = Nothing
        Else
            u.hora = mydr("hora")
        End If
        If IsDBNull(mydr("data")) Then
            u.data = Nothing
        Else
            u.data = mydr("data")
        End If


        If IsDBNull(mydr.Item("faturar")) Then
            u.Faturar = 0
        Else
            u.Faturar = mydr.Item("faturar")
        End If
        If IsDBNull(mydr.Item("Faturado")) Then
            u.Faturado = 0
        Else
            u.Faturado = mydr.Item("Faturado")
        End If


        ' The faltas column fills Pendente here and is read again into faltas further down, so
        ' both properties hold the same value.
        If IsDBNull(mydr.Item("faltas")) Then
            u.Pendente = 0
        Else
            u.Pendente = mydr.Item("faltas")
        End If


        If IsDBNull(mydr.Item("localização")) Then
            u.localização = ""
        Else
            u.localização = mydr.Item("localização")

        End If
        If IsDBNull(mydr.Item("PesoBruto")) Then
            u.PesoBruto = 0
        Else
            u.PesoBruto = mydr.Item("PesoBruto")
        End If

        If IsDBNull(mydr.Item("DadosEntrega")) Then
            u.DadosEntrega = ""
        Else
            u.DadosEntrega = mydr.Item("DadosEntrega")
        End If

        If IsDBNull(mydr.Item("PesoProduto")) Then
            u.PesoProduto = 0
        Else
            u.PesoProduto = mydr.Item("PesoProduto")
        End If


        If IsDBNull(mydr.Item("VolumeAltura")) Then
            u.VolumeAltura = 0
        Else
            u.VolumeAltura = mydr.Item("VolumeAltura")
        End If

        If IsDBNull(mydr.Item("VolumeLargura")) Then
            u.VolumeLargura = 0
        Else
            u.VolumeLargura = mydr.Item("VolumeLargura")
        End If

        If IsDBNull(mydr.Item("VolumeProfundidade")) Then
            u.VolumeProfundidade = 0
        Else
            u.VolumeProfundidade = mydr.Item("VolumeProfundidade")
        End If

        If IsDBNull(mydr.Item("PesoEmbalagem")) Then
            u.PesoEmbalagem = 0
        Else
            u.PesoEmbalagem = mydr.Item("PesoEmbalagem")
        End If

        If IsDBNull(mydr.Item("VolumeTotal")) Then
            u.VolumeTotal = 0
        Else
            u.VolumeTotal = mydr.Item("VolumeTotal")
        End If


        If IsDBNull(mydr.Item("DataRecebida")) Then
            u.DataRecebida = Nothing
        Else
            u.DataRecebida = mydr.Item("DataRecebida")
        End If

        If IsDBNull(mydr.Item("DataRecebidaPor")) Then
            u.DataRecebidaPor = ""
        Else
            u.DataRecebidaPor = mydr.Item("DataRecebidaPor")
        End If

        If IsDBNull(mydr.Item("DataRecebidaDoc")) Then
            u.DataRecebidaDoc = ""
        Else
            u.DataRecebidaDoc = mydr.Item("DataRecebidaDoc")
        End If
        If IsDBNull(mydr.Item("volume")) Then
            u.Volume = 0
        Else
            ' A value that is blank after trimming becomes 0. For example "  " gives 0, while " 5"
            ' is stored untrimmed as " 5". IIf evaluates both branches, which is harmless here
            ' because both only read the column.
            u.Volume = IIf(Trim(mydr.Item("volume")) = "", 0, mydr.Item("volume"))
        End If

        ' Same column as NumNota above, but a null gives "" here and " " there, so the two
        ' properties can differ on null rows.
        If IsDBNull(mydr.Item("numnota")) Then
            u.NotaFiscal = ""
        Else
            u.NotaFiscal = mydr.Item("numnota")
        End If

        If IsDBNull(mydr.Item("Emissão")) Then
            u.Emissão = ""
        Else
            u.Emissão = mydr.Item("Emissão")
        End If
        If IsDBNull(mydr.Item("Orçamento")) Then
            u.Orçamento = ""
        Else
            u.Orçamento = mydr.Item("Orçamento")
        End If
        ' A null cancelado is treated as not cancelled.
        If IsDBNull(mydr.Item("cancelado")) Then
            u.Cancelado = False
        Else
            u.Cancelado = mydr.Item("cancelado")
        End If
        If IsDBNull(mydr.Item("Datacancelado")) Then
            u.DataCancelado = Nothing
        Else
            u.DataCancelado = mydr.Item("Datacancelado")
        End If
        If IsDBNull(mydr.Item("chave")) Then
            u.chave = " "
        Else
            u.chave = mydr.Item("chave")
        End If

        If IsDBNull(mydr.Item("Motivo")) Then
            u.motivo = " "
        Else
            u.motivo = mydr.Item("Motivo")
        End If
        If IsDBNull(mydr.Item("Correio")) Then
            u.correio = " "
        Else
            u.correio = mydr.Item("Correio")
        End If

        ' Same source column as Pendente above, with the same 0 default.
        If IsDBNull(mydr.Item("faltas")) Then
            u.faltas = 0
        Else
            u.faltas = mydr.Item("faltas")
        End If

        If IsDBNull(mydr.Item("ItemCompra")) Then
            u.ItemCompra = " "
        Else
            u.ItemCompra = mydr.Item("ItemCompra")
        End If


        If IsDBNull(mydr.Item("CanceladoObs")) Then
            u.canceladoObs = " "
        Else
            u.canceladoObs = mydr.Item("CanceladoObs")
        End If

        If IsDBNull(mydr.Item("Comanda")) Then
            u.comanda = " "
        Else
            u.comanda = mydr.Item("Comanda")
        End If

        ' The reader is not advanced here; Consultar's Read loop moves to the next row before the
        ' next call.
        Return u
    End Function

End Class
End Namespace
