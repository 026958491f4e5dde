' Reads the retirada rows of one order, matched on the pedido column, into a List(Of
' Model.Retira). consultarPorPedido passes the order number to Consultar, which opens its own
' connection and walks every row. For each row, AtualizaCampos copies the current MyDR row into a
' new model. An order with no rows returns Nothing, not an empty list. On an exception the message
' is shown and Nothing is returned as well.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography


Namespace DAO
Public Class Retira


    Function consultarPorPedido(NumPedido As String)
        MySql = "select * from retirada where pedido = ?"
        Return Consultar(MySql, NumPedido)
    End Function

    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try

            cmd.Connection.Open()
            ' With CloseConnection, closing the reader would also close the connection. Here the
            ' Finally block closes the connection itself once the list is built, because the
            ' Return inside Try runs before Finally.
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.HasRows Then
                Dim result As New List(Of Model.Retira)
                Do While MyDR.Read = True
                    result.Add(AtualizaCampos())
                Loop
                Return result
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoGarmevio.State = ConnectionState.Open Then
                ConexaoGarmevio.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Every column is tested for DBNull before conversion, so a null never reaches a conversion
    ''' function. The defaults differ by column, as noted below.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim modelo As New Model.Retira

        If IsDBNull(MyDR.Item("Cliente")) Then
            ' A null client becomes the number 0, while pedido, produto and flag use the text "0".
            modelo.Cliente = 0
        Else
            modelo.Cliente = CStr(MyDR.Item("Cliente"))
        End If

        If IsDBNull(MyDR.Item("pedido")) Then
            modelo.pedido = "0"
        Else
            modelo.pedido = CStr(MyDR.Item("pedido"))
        End If

        If IsDBNull(MyDR.Item("produto")) Then
            modelo.produto = "0"
        Else
            modelo.produto = CStr(MyDR.Item("produto"))
        End If

        If IsDBNull(MyDR.Item("lançamento")) Then
            modelo.lançamento = 0
        Else
            modelo.lançamento = CDbl(MyDR.Item("lançamento"))
        End If

        If IsDBNull(MyDR.Item("referência")) Then
            modelo.referência = ""
        Else
            modelo.referência = CStr(MyDR.Item("referência"))
        End If

        If IsDBNull(MyDR.Item("qte")) Then
            modelo.qte = 0
        Else
            modelo.qte = CDec(MyDR.Item("qte"))
        End If

        If IsDBNull(MyDR.Item("data")) Then
            ' data, hora and pagto are left as Nothing when null instead of taking a default
            ' value.
            modelo.data = Nothing
        Else
            modelo.data = CDate(MyDR.Item("data"))
        End If

        If IsDBNull(MyDR.Item("hora")) Then
            modelo.hora = Nothing
        Else
            modelo.hora = CStr(MyDR.Item("hora"))
        End If

        If IsDBNull(MyDR.Item("valor")) Then
            modelo.valor = 0
        Else
            modelo.valor = CDec(MyDR.Item("valor"))
        End If

        ' vendedor goes through CDbl, like lançamento, while qte, valor, desconto and acrescimo go
        ' through CDec.
        If IsDBNull(MyDR.Item("vendedor")) Then
            modelo.vendedor = 0
        Else
            modelo.vendedor = CDbl(MyDR.Item("vendedor"))
        End If

        If IsDBNull(MyDR.Item("flag")) Then
            modelo.flag = "0"
        Else
            modelo.flag = CStr(MyDR.Item("flag"))
        End If

        If IsDBNull(MyDR.Item("desconto")) Then
            modelo.desconto = 0
        Else
            modelo.desconto = CDec(MyDR.Item("desconto"))
        End If

        If IsDBNull(MyDR.Item("acrescimo")) Then
            modelo.acrescimo = 0
        Else
            modelo.acrescimo = CDec(MyDR.Item("acrescimo"))
        End If

        If IsDBNull(MyDR.Item("pagto")) Then
            modelo.pagto = Nothing
        Else
            modelo.pagto = CDate(MyDR.Item("pagto"))
        End If

        Return modelo
    End Function

End Class
End Namespace
