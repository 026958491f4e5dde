' Loads order rows from the pedidos table into lists of Model.Pedidos objects for the cash
' reports. Each public query method sets the SQL text and hands it, with its filter values, to
' Consultar. Consultar opens a connection, runs the command and calls AtualizaCampos once per row
' to copy the current reader row into a model object. The SQL text, connection, command and reader
' live in variables declared outside this class, so one query must finish before another starts on
' the same variables.
Imports System.Data.OleDb
Imports Relatorios_Caixa.Conexao
Imports Relatorios_Caixa.Model


Namespace DAO
Public Class Pedidos

    ''' <summary>
    ''' Returns Nothing when no row matches, not an empty list, so callers must test for Nothing.
    ''' </summary>
    Public Function ConsultarPedido(ByVal NumPedido As String)
        mySql = "select * from pedidos where número= ? order by lançamento "
        Return Consultar(mySql, NumPedido)
    End Function
    ''' <summary>
    ''' Runs the same query as ConsultarPedido, but trims the order number first, so padded input
    ''' such as " 123 " still matches "123".
    ''' </summary>
    Public Function ConsultarPedidoItens(ByVal NumPedido As String)
        mySql = " select * from pedidos where número= ? order by lançamento "
        Return Consultar(mySql, Trim(NumPedido))
    End Function
    ''' <summary>
    ''' Filters on both the order number and the product, after trimming each; the OleDb
    ''' placeholders are filled in the order the values are passed.
    ''' </summary>
    Public Function ConsultarPedidoItensPorProduto(ByVal NumPedido As String, ByVal Produto As String)
        mySql = " select * from pedidos where número= ? and produto = ?"
        Return Consultar(mySql, Trim(NumPedido), Trim(Produto))
    End Function
    ''' <summary>
    ''' Searches on the seupedido column rather than número, using the value exactly as given.
    ''' </summary>
    Public Function ConsultarPedidoseupedido(ByVal NumPedido As String)
        mySql = "select * from pedidos where seupedido= ? order by lançamento "
        Return Consultar(mySql, NumPedido)
    End Function
    ''' <summary>
    ''' OleDb ignores parameter names, so each "?" is bound by position in the order of parametros.
    ''' If there are no rows or any error occurs, it returns Nothing, and on error it also shows a
    ''' message box.
    ''' </summary>
    Private Function Consultar(mysql As String, ByVal ParamArray parametros() As Object) As List(Of Relatorios_Caixa.Model.Pedidos)
        conexaoPedidos = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexaoPedidos)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            ' CloseConnection makes closing the reader also close the connection, and the Finally
            ' block closes the connection if it is still open.
            myDrPedido = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If myDrPedido.HasRows = True Then
                Dim Pedidos As New List(Of Model.Pedidos)
                While myDrPedido.Read
                    ' AtualizaCampos reads the shared reader, so it has to be called here while
                    ' Read has the reader on a row.
                    Pedidos.Add(AtualizaCampos)
                End While
                Return Pedidos
            Else
                Return Nothing
            End If

        Catch ex As Exception 'Erro ocorreu
            MsgBox("Erro: " & Err.Description)
            Return Nothing

        Finally
            If conexaoPedidos.State = ConnectionState.Open Then
                conexaoPedidos.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Copies the reader's current row into a new Model.Pedidos. Each null column is replaced by a
    ''' default: " " or "" for text, 0 or "0" for numbers, and midnight on the default date for
    ''' dates.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim pedidos As New Model.Pedidos
        ' número, lançamento, produto and cupom are read without a DBNull check. If assigning a
        ' null there fails, the error reaches Consultar's Catch and the whole query returns
        ' Nothing.
        pedidos.número = myDrPedido!número
        pedidos.lançamento = myDrPedido!lançamento
        pedidos.produto = myDrPedido!produto
        pedidos.lançamento = myDrPedido!lançamento
        pedidos.referência = If(IsDBNull(myDrPedido!referência), " ", myDrPedido!referência)
        pedidos.Descrição = If(IsDBNull(myDrPedido!descrição), " ", myDrPedido!descrição)
        pedidos.Descrição2 = If(IsDBNull(myDrPedido!descrição2), " ", myDrPedido!descrição2)
        pedidos.cliente = If(IsDBNull(myDrPedido!cliente), "0", myDrPedido!cliente)
        pedidos.vendedor = If(IsDBNull(myDrPedido!vendedor), "0", myDrPedido!vendedor)
        pedidos.qte = If(IsDBNull(myDrPedido!qte), "0", myDrPedido!qte)
        pedidos.valor = If(IsDBNull(myDrPedido!Valor), "0", myDrPedido!Valor)
        pedidos.desconto = If(IsDBNull(myDrPedido!desconto), "0", myDrPedido!desconto)
        pedidos.acrescimo = If(IsDBNull(myDrPedido!acrescimo), "0", myDrPedido!acrescimo)
        pedidos.custo = If(IsDBNull(myDrPedido!custo), 0, myDrPedido!custo)
        pedidos.Pagto = If(IsDBNull(myDrPedido!Pagto), 0, myDrPedido!Pagto)
        pedidos.Operação = If(IsDBNull(myDrPedido!Operação), 0, myDrPedido!Operação)
        pedidos.status = If(IsDBNull(myDrPedido!status), 0, myDrPedido!status)
        pedidos.nome = If(IsDBNull(myDrPedido!nome), " ", Trim(myDrPedido!nome))
        pedidos.Transporte = If(IsDBNull(myDrPedido!Transporte), 0, Trim(myDrPedido!Transporte))
        pedidos.Condição = If(IsDBNull(myDrPedido!Condição), 0, Trim(myDrPedido!Condição))
        pedidos.obs = If(IsDBNull(myDrPedido!obs), " ", Trim(myDrPedido!obs))
        pedidos.SeuPedido = If(IsDBNull(myDrPedido!SeuPedido), " ", myDrPedido!SeuPedido)
        pedidos.flag = If(IsDBNull(myDrPedido!flag), 0, myDrPedido!flag)
        pedidos.cupom = myDrPedido!cupom
        pedidos.PerIcms = If(IsDBNull(myDrPedido!PerIcms), 0, myDrPedido!PerIcms)
        pedidos.ValIcms = If(IsDBNull(myDrPedido!ValIcms), 0, myDrPedido!ValIcms)
        pedidos.PerIpi = If(IsDBNull(myDrPedido!PerIpi), 0, myDrPedido!PerIpi)
        pedidos.DatadeEntrega = If(IsDBNull(myDrPedido!DatadeEntrega), CDate("00:00:00"), myDrPedido!DatadeEntrega)
        pedidos.comissao = If(IsDBNull(myDrPedido!comissao), 0, myDrPedido!comissao)
        pedidos.tabela = If(IsDBNull(myDrPedido!tabela), 0, myDrPedido!tabela)
        pedidos.ComissRepres = If(IsDBNull(myDrPedido!ComissRepres), 0, myDrPedido!ComissRepres)
        pedidos.TipoPedido = If(IsDBNull(myDrPedido!TipoPedido), 0, myDrPedido!TipoPedido)
        pedidos.StatusPedido = If(IsDBNull(myDrPedido!StatusPedido), 0, myDrPedido!StatusPedido)
        pedidos.NumNota = If(IsDBNull(myDrPedido!NumNota), " ", myDrPedido!NumNota)
        pedidos.Representante = If(IsDBNull(myDrPedido!Representante), 0, myDrPedido!Representante)
        If IsDBNull(myDrPedido!hora) Then
            pedidos.hora = CDate("00:00:00")
        Else
            pedidos.hora = myDrPedido!hora
        End If
        If IsDBNull(myDrPedido!data) Then
            pedidos.data = CDate("00:00:00")
        Else
            ' For any database type other than "SQL", the date is formatted as day/month/year text
            ' and converted back on assignment. This drops any time part, so a value taken at
            ' 14:30 keeps only its day.
            If TipoBcoDados = "SQL" Then
                pedidos.data = myDrPedido!data
            Else
                pedidos.data = Format(myDrPedido!data, "dd/MM/yyyy")
            End If
        End If
        pedidos.Faturar = If(IsDBNull(myDrPedido!faturar), 0, myDrPedido!faturar)
        pedidos.Faturado = If(IsDBNull(myDrPedido!Faturado), 0, myDrPedido!Faturado)
        ' The Pendente property is filled from the faltas column.
        pedidos.Pendente = If(IsDBNull(myDrPedido!faltas), 0, myDrPedido!faltas)
        pedidos.localização = If(IsDBNull(myDrPedido!localização), "", myDrPedido!localização)
        pedidos.PesoBruto = If(IsDBNull(myDrPedido!PesoBruto), 0, myDrPedido!PesoBruto)
        pedidos.DadosEntrega = If(IsDBNull(myDrPedido!DadosEntrega), "", myDrPedido!DadosEntrega)
        pedidos.PesoProduto = If(IsDBNull(myDrPedido!PesoProduto), 0, myDrPedido!PesoProduto)
        pedidos.VolumeAltura = If(IsDBNull(myDrPedido!VolumeAltura), 0, myDrPedido!VolumeAltura)
        pedidos.VolumeLargura = If(IsDBNull(myDrPedido!VolumeLargura), 0, myDrPedido!VolumeLargura)
        pedidos.VolumeProfundidade = If(IsDBNull(myDrPedido!VolumeProfundidade), 0, myDrPedido!VolumeProfundidade)
        pedidos.PesoEmbalagem = If(IsDBNull(myDrPedido!PesoEmbalagem), 0, myDrPedido!PesoEmbalagem)
        pedidos.VolumeTotal = If(IsDBNull(myDrPedido!VolumeTotal), 0, myDrPedido!VolumeTotal)
        pedidos.DataRecebida = If(IsDBNull(myDrPedido!DataRecebida), CDate("00:00:00"), myDrPedido!DataRecebida)
        pedidos.DataRecebidaPor = If(IsDBNull(myDrPedido!DataRecebidaPor), "", myDrPedido!DataRecebidaPor)
        pedidos.DataRecebidaDoc = If(IsDBNull(myDrPedido!DataRecebidaDoc), "", myDrPedido!DataRecebidaDoc)
        pedidos.Volume = If(IsDBNull(myDrPedido!volume), "", myDrPedido!volume)
        ' Reads the same numnota column as NumNota above, but defaults a null to "" instead of "
        ' ".
        pedidos.NotaFiscal = If(IsDBNull(myDrPedido!numnota), "", myDrPedido!numnota)
        Return pedidos
    End Function
End Class
End Namespace
