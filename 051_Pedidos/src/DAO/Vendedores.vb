' Finds one row of vendedores by its código and returns a Model.Vendedores holding the code and
' name. Consultar reads only the first match through MyDR. No match gives Nothing, and so does any
' error, which is first shown in a message box.
Imports System
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography


Namespace DAO
Public Class Vendedores

    Function consultarVendedorPorCódigo(código As String)
        MySql = "select * from vendedores where código= ?"
        ' Val turns the text into a Double before binding: "12abc" becomes 12 and "" becomes 0, so
        ' a non-numeric code looks up código 0.
        Return Consultar(MySql, Val(código))
    End Function
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                Return AtualizaCampos()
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

        Dim modelo As New Model.Vendedores
        modelo.Código = MyDR.Item("código")
        modelo.Nome = MyDR.Item("nome")

        Return modelo
    End Function

End Class
End Namespace
