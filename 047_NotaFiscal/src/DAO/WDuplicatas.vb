' Fetches the duplicata rows of an invoice from the Wduplicatas table as a list of
' Model.WDuplicatas, either by invoice alone or by customer and invoice. Consultar binds the
' parameters, reads every row through the shared MyDR reader and maps each one with
' AtualizaCampos. Errors are rethrown to the caller.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports NotaFiscal.Model
Namespace DAO
Public Class WDuplicatas
    Public Sub New()

    End Sub
    Public Function ConsultarDuplicatasPorNotaFiscal(ByVal NotaFiscal As String)
        MySql = "select * from Wduplicatas where NotaFiscal= ?"
        Return Consultar(MySql, NotaFiscal)
    End Function
    Public Function ConsultarDuplicatasPorCliente(ByVal Cliente As String, notaFiscal As String)
        MySql = "select * from Wduplicatas where cliente= ? and notafiscal=?"
        ' The ? placeholders are positional, so Cliente must stay first and notaFiscal second to
        ' match their order in the SQL.
        Return Consultar(MySql, Cliente, notaFiscal)
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' An invoice with no rows returns Nothing, not an empty list, so callers must test for
            ' Nothing before iterating.
            If MyDR.HasRows Then
                Dim lista As New List(Of Global.NotaFiscal.Model.WDuplicatas)()
                While MyDR.Read()
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim _Wduplicatas As New Global.NotaFiscal.Model.WDuplicatas With {
            .cliente = MyDR("cliente"),
            .Duplicata = MyDR("duplicata"),
            .Emissao = MyDR("emissão"),
            .NotaFiscal = MyDR("NotaFiscal"),
            .Valor = MyDR("valor"),
            .Vencto = MyDR("vencto"),
            .Vendedor = MyDR("vendedor")
        }
        Return _Wduplicatas
    End Function
End Class
End Namespace
