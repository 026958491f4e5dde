' Loads the purchase rows of one order from the compras2 table through OLE DB and turns each row
' into a Model.Compras2 object. ConsultarPorPedido builds the SQL and hands it to Consultar, which
' opens a new connection, binds the values by position, runs the reader and calls AtualizaCampos
' once per row. AtualizaCampos takes no arguments and reads the current row of the shared MyDR
' reader, so it only works while Consultar's reader sits on a row.
Imports NotaFiscalEntrada.Model
Imports System.Data.OleDb

Namespace DAO

Public Class Compras2


#Region "Consultas"

    ''' <summary>
    ''' Returns a List(Of Model.Compras2) holding every row whose número equals pedido, or Nothing
    ''' when nothing matches or the query fails.
    ''' </summary>
    Public Function ConsultarPorPedido(pedido As String)
        MySql = "select * from compras2  where número= ?"
        Return Consultar(MySql, pedido)
    End Function


#End Region

#Region "Consulta Genérica"
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            ' OLE DB ignores parameter names and binds by position, so values must arrive in the
            ' order of the ? marks; a Nothing value is sent as an empty string.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' With zero rows the method returns Nothing rather than an empty list.
            If MyDR.HasRows Then
                Dim lista As New List(Of Model.Compras2)
                Do While MyDR.Read
                    lista.Add(AtualizaCampos())
                Loop
                Return lista
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' An error is shown in a message box and reaches the caller only as Nothing, the same
            ' result as no rows.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The connection is closed on every path: after a normal return, an early return or an
            ' exception.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

#End Region

#Region "Atualização dos Campos"


    Private Function AtualizaCampos()

        ' número is read without a null check; every other column falls back when null: empty
        ' string for CodProduto, DataEntrega and un, 0 for the numeric columns, Nothing for
        ' DataRecebida.
        Dim compras As New Model.Compras2
        compras.Número = MyDR.Item("número")
        If IsDBNull(MyDR.Item("CodProduto")) Then
            compras.CodProduto = ""
        Else
            compras.CodProduto = MyDR.Item("CodProduto")
        End If

        If IsDBNull(MyDR.Item("DataEntrega")) Then
            compras.DataEntrega = ""
        Else
            compras.DataEntrega = MyDR.Item("DataEntrega")
        End If

        If IsDBNull(MyDR.Item("Quantidade")) Then
            compras.Quantidade = 0
        Else
            compras.Quantidade = MyDR.Item("Quantidade")
        End If

        If IsDBNull(MyDR.Item("un")) Then
            compras.un = ""
        Else
            compras.un = MyDR.Item("un")
        End If

        If IsDBNull(MyDR.Item("Valor")) Then
            compras.Valor = 0
        Else
            compras.Valor = MyDR.Item("Valor")
        End If

        If IsDBNull(MyDR.Item("ValIpi")) Then
            compras.ValIpi = 0
        Else
            compras.ValIpi = MyDR.Item("ValIpi")
        End If
        If IsDBNull(MyDR.Item("IcmsSubst")) Then
            compras.IcmsSubst = 0
        Else
            compras.IcmsSubst = MyDR.Item("IcmsSubst")
        End If
        If IsDBNull(MyDR.Item("DataRecebida")) Then
            compras.DataRecebida = Nothing
        Else
            compras.DataRecebida = MyDR.Item("DataRecebida")
        End If

        If IsDBNull(MyDR.Item("QtdeRecebida")) Then
            compras.QtdeRecebida = 0
        Else
            compras.QtdeRecebida = MyDR.Item("QtdeRecebida")
        End If
        If IsDBNull(MyDR.Item("contador")) Then
            compras.contador = 0
        Else
            compras.contador = MyDR.Item("contador")
        End If
        If IsDBNull(MyDR.Item("NotaFiscal")) Then
            compras.NotaFiscal = 0
        Else
            compras.NotaFiscal = MyDR.Item("NotaFiscal")
        End If

        Return compras
    End Function

#End Region

End Class
End Namespace
