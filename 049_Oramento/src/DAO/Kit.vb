' Loads every kit row whose codpro matches a product code and returns them as a List of Model.Kit.
' The function returns Nothing when there are no rows or an error occurs. Consultar drives the
' shared MyDR row by row, and AtualizaCampos maps each row.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
Public Class kit
    ''' <summary>
    ''' The product code is trimmed before it is bound to the codpro placeholder.
    ''' </summary>
    Public Function ConsultarKitPorCóodigo(CódigoProduto As String)
        MySql = "select * from kit where codpro= ? order by codpro  "
        Return Consultar(MySql, Trim(CódigoProduto))
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, CObj(DBNull.Value)))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The list is created before the HasRows check but returned only when rows exist, so
            ' an empty result comes back as Nothing.
            Dim k As New List(Of Model.Kit)
            If MyDR.HasRows Then
                While MyDR.Read
                    ws_erro = 0
                    k.Add(AtualizaCampos())
                End While
                Return k
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim k As New Model.Kit
        k.Codpro = MyDR("codpro")
        k.Item = MyDR("item")
        ' FormatNumber returns a two-decimal string in the current culture, for example 3 becomes
        ' "3.00" or "3,00". That string is then assigned to Qtde. Unlike valor and referencia,
        ' qtde has no DBNull default.
        k.Qtde = FormatNumber(MyDR("qtde"), 2)
        If IsDBNull(MyDR("valor")) = True Then
            k.Valor = 0
        Else : k.Valor = FormatNumber(MyDR("valor"), 2)
        End If
        ' A NULL valor or referencia becomes 0. Any other value goes through the same two-decimal
        ' formatting as qtde.
        If IsDBNull(MyDR("referencia")) = True Then
            k.Referência = 0
        Else : k.Referência = FormatNumber(MyDR("referencia"), 2)
        End If


        Return k

    End Function
End Class
End Namespace
