' Loads every item row of one purchase order from the compras2 table as a List(Of Model.Compras2).
' ConsultarPorPedido passes the query to Consultar, which runs the reader and calls AtualizaCampos
' once per row. MySql, Conexao, cmd and MyDR are the same shared variables the other DAO classes
' use, so AtualizaCampos always reads whichever row the loop in Consultar has just advanced to. An
' order with no items, or a failed query, returns Nothing rather than an empty list.
Imports System.Data
Namespace DAO
Public Class Compras2
    Function ConsultarPorPedido(ByVal pedido As String)
        '============================================================
        'Criar o script 
        '============================================================
        MySql = "select * from compras2  where número= ?"
        Return Consultar(MySql, pedido)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        '============================================================
        'executa o script passado abaixo
        '============================================================

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As String In valores
            ' Parameters are positional in OleDb. A Nothing order number is sent as an empty
            ' string, which matches only rows whose número is empty.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            '============================================================
            'testar se existem dados na conexao
            If MyDR.HasRows = True Then
                Dim Lista As New List(Of Model.Compras2)
                While MyDR.Read = True
                    ' Each call builds a new Model.Compras2 from the current row. For example, an
                    ' order with three item rows yields a list of three objects in reader order.
                    Lista.Add(AtualizaCampos)
                End While
                Return Lista
            Else
                Return Nothing
            End If


        Catch ex As Exception
            ' Errors are shown in a message box and reported as Nothing, the same value returned
            ' for an order with no items.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The Close is guarded because the connection is still closed if Open itself threw.
            If Conexao.State = Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    Private Function AtualizaCampos()
        '============================================================
        'converte os dados da query para o objeto
        '============================================================
        Dim Obj As New Model.Compras2

        ' número has no DBNull check, so every row is expected to carry an order number.
        Obj.Número = MyDR.Item("número")

        If IsDBNull(MyDR.Item("CodProduto")) = True Then
            Obj.CodProduto = ""
        Else
            Obj.CodProduto = MyDR.Item("CodProduto")
        End If

        ' Unlike DataRecebida below, a null DataEntrega becomes an empty string rather than
        ' Nothing.
        If IsDBNull(MyDR.Item("DataEntrega")) = True Then
            Obj.DataEntrega = ""
        Else
            Obj.DataEntrega = MyDR.Item("DataEntrega")
        End If

        ' Null numeric columns such as Quantidade, Valor, ValIpi and IcmsSubst become 0, so a
        ' missing value cannot be told apart from a real zero.
        If IsDBNull(MyDR.Item("Quantidade")) = True Then
            Obj.Quantidade = 0
        Else
            Obj.Quantidade = MyDR.Item("Quantidade")
        End If

        If IsDBNull(MyDR.Item("un")) = True Then
            Obj.un = ""
        Else
            Obj.un = MyDR.Item("un")
        End If

        If IsDBNull(MyDR.Item("Valor")) = True Then
            Obj.Valor = 0
        Else
            Obj.Valor = MyDR.Item("Valor")
        End If

        If IsDBNull(MyDR.Item("ValIpi")) = True Then
            Obj.ValIpi = 0
        Else
            Obj.ValIpi = MyDR.Item("ValIpi")
        End If

        If IsDBNull(MyDR.Item("IcmsSubst")) = True Then
            Obj.IcmsSubst = 0
        Else
            Obj.IcmsSubst = MyDR.Item("IcmsSubst")
        End If

        If IsDBNull(MyDR.Item("DataRecebida")) = True Then
            Obj.DataRecebida = Nothing
        Else
            Obj.DataRecebida = MyDR.Item("DataRecebida")
        End If

        If IsDBNull(MyDR.Item("QtdeRecebida")) = True Then
            Obj.QtdeRecebida = 0
        Else
            Obj.QtdeRecebida = MyDR.Item("QtdeRecebida")
        End If

        If IsDBNull(MyDR.Item("contador")) = True Then
            Obj.contador = 0
        Else
            Obj.contador = MyDR.Item("contador")
        End If


        If IsDBNull(MyDR.Item("NotaFiscal")) = True Then
            Obj.NotaFiscal = 0
        Else
            Obj.NotaFiscal = MyDR.Item("NotaFiscal")
        End If

        ' The column is read as lowercase peripi but stored in the PerIpi property.
        If IsDBNull(MyDR.Item("peripi")) = True Then
            Obj.PerIpi = 0
        Else
            Obj.PerIpi = MyDR.Item("peripi")
        End If

        Return Obj
    End Function

   
End Class
End Namespace
