' Fetches all ProdutoMat rows for a product code as a List(Of Model.MateriaPrima), with
' AtualizaCampos copying each row from the shared reader MyDR. A code with no rows yields Nothing,
' and so does any error. Errors are shown in a message box instead of being thrown, so callers
' cannot tell an error from an empty result.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography


Namespace DAO
Public Class MateriaPrima


    Function ConsultarMatériaPrimaPorCódigo(CódigoProduto As String)
        MySql = "select * from ProdutoMat where codpro= ?"
        Return Consultar(MySql, CódigoProduto)
    End Function

    ''' <summary>
    ''' Parameters are bound by position, so valores must follow the order of the "?" marks, and a
    ''' Nothing value is sent as an empty string.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.HasRows Then
                Dim result As New List(Of Model.MateriaPrima)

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

    Private Function AtualizaCampos() As Object
        Dim modelo As New Model.MateriaPrima
        ' Values are copied as they come from the reader, with no DBNull handling.
        modelo.Codpro = MyDR.Item("codpro")
        modelo.MatPrima = MyDR.Item("Matprima")
        modelo.Qte = MyDR.Item("Qte")
        Return modelo
    End Function

End Class
End Namespace
