' Loads the raw-material lines for one product code from the main OleDb database as a list of
' Model.MatériaPrima, ordered by material. The public method supplies the SQL, and Consultar runs
' it and loops over every row. AtualizaCampos maps the current row of the shared MyDR reader.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Namespace DAO
Public Class MatériaPrima
    Public Sub New()

    End Sub
    Public Function ConsultarMátériaPrimaPorCódigo(ByVal CódigoProduto As String)
        MySql = "select * from ProdutoMat where codpro= ? order by matprima  "
        Return Consultar(MySql, Trim(CódigoProduto))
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
            Dim ListaMatPrima As New List(Of Global.NotaFiscal.Model.MatériaPrima)()
            ' No matching rows gives Nothing rather than an empty list. On an exception the
            ' message box is shown and the function also ends returning Nothing.
            If MyDR.HasRows Then
                While MyDR.Read
                    ws_erro = 0
                    ListaMatPrima.Add(AtualizaCampos())
                End While
                Return ListaMatPrima
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim _MatPrima As New Global.NotaFiscal.Model.MatériaPrima With {
            .Codpro = MyDR("codpro"),
            .MatPrima = MyDR("matprima"),
            .Qte = FormatNumber(MyDR("qte"), 2)
        }
        Return _MatPrima
    End Function
End Class
End Namespace
