' Loads every kit row whose codpro matches a product code, after surrounding spaces are trimmed
' from the code, as a List(Of Model.Kit). Consultar binds the code as a positional parameter and
' opens its own connection. It then calls AtualizaCampos once per row while MyDR sits on that row.
' No rows gives Nothing rather than an empty list.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography


Namespace DAO
Public Class kit
    Function ConsultarKitPorCóodigo(CódigoProduto As String)
        MySql = "select * from kit where codpro= ? order by codpro  "

        Return Consultar(MySql, Trim(CódigoProduto))
    End Function

    Private Function Consultar(mysql As String, ParamArray valores() As Object) As Object

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try


            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)
            Dim result As New List(Of Model.Kit)
            If MyDR.HasRows Then
                Do While MyDR.Read = True
                    ws_erro = 0
                    result.Add(AtualizaCampos())
                Loop
                Return result
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' The Catch has no Return, so after the message control reaches End Function and the
            ' caller gets Nothing.
            MsgBox("Erro: " & Err.Description)

        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function

    Private Function AtualizaCampos() As Object
        Dim modelo As New Model.Kit
        modelo.Codpro = CStr(MyDR.Item("codpro"))
        modelo.Item = MyDR.Item("item")
        ' FormatNumber rounds to two decimals and returns text, and that text is what gets
        ' assigned: with a dot separator, 3.456 becomes "3.46". valor and referencia go through
        ' the same formatting, and each falls back to 0 when null.
        modelo.Qtde = FormatNumber(MyDR.Item("qtde"), 2)
        If IsDBNull(MyDR.Item("valor")) Then
            modelo.Valor = 0
        Else
            modelo.Valor = FormatNumber(MyDR.Item("valor"), 2)
        End If
        If IsDBNull(MyDR.Item("referencia")) Then
            modelo.Referência = 0
        Else
            modelo.Referência = FormatNumber(MyDR.Item("referencia"), 2)
        End If

        Return modelo

    End Function

End Class
End Namespace
