' Looks up one product by code, description or barcode. Each public function sets the shared MySql
' text and passes it to Consultar. Consultar runs it with one positional parameter on the shared
' ConexaoGarmevio and reader MyDR, and AtualizaCampos copies the first matching row into a
' Model.Produtos. Only the first row is used even when several match, and no match or an error
' gives Nothing. The connection, command and reader are module fields, so a query here replaces
' whatever another class left in them.
Imports System.Data.OleDb
Imports Pedidos.Model

Namespace DAO
Public Class Produtos

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(MySql, CódigoProduto)
    End Function

    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(MySql, DescriçãoDoProduto)
    End Function

    Public Function ConsultarProdutoPorCódigoBarras(ByVal codbarras As String)
        MySql = "select * from produtos where estoque_codbarras= ?"
        Return Consultar(MySql, codbarras)
    End Function

    ''' <summary>
    ''' OleDb ignores the parameter name and binds by position, so the single ? in each query takes
    ''' valor. AtualizaCampos must run while the reader is still open, which is why it is called
    ''' inside the Try. The Finally closes the connection even when Read or AtualizaCampos throws.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        ConexaoGarmevio = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, ConexaoGarmevio)
        cmd.Parameters.AddWithValue("?", valor)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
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

    ''' <summary>
    ''' Reads the current row of MyDR, so it only works after a successful Read. Null text columns
    ''' become an empty string and null numbers become 0; estoque_codigo is copied with no null
    ''' check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim modelo As New Model.Produtos
        modelo.estoque_codigo = MyDR("estoque_codigo")
        If IsDBNull(MyDR("estoque_referência")) Then modelo.estoque_referência = "" Else modelo.estoque_referência = MyDR("estoque_referência")
        If IsDBNull(MyDR("estoque_descrição")) Then modelo.estoque_descrição = "" Else modelo.estoque_descrição = MyDR("estoque_descrição")
        If IsDBNull(MyDR("estoque_descrição2")) Then modelo.estoque_descrição2 = "" Else modelo.estoque_descrição2 = MyDR("estoque_descrição2")
        If IsDBNull(MyDR("estoque_codbarras")) Then modelo.estoque_CodBarras = "" Else modelo.estoque_CodBarras = MyDR("estoque_codbarras")
        If IsDBNull(MyDR("estoque_anterior")) Then modelo.Estoque_Anterior = 0 Else modelo.Estoque_Anterior = MyDR("estoque_anterior")
        If IsDBNull(MyDR("entradas")) Then modelo.entradas = 0 Else modelo.entradas = MyDR("entradas")
        If IsDBNull(MyDR("saídas")) Then modelo.Saídas = 0 Else modelo.Saídas = MyDR("saídas")
        If IsDBNull(MyDR("estoque_customédio")) Then modelo.estoque_custoMédio = 0 Else modelo.estoque_custoMédio = MyDR("estoque_customédio")
        If IsDBNull(MyDR("estoque_tabela")) Then modelo.estoque_tabela = 0 Else modelo.estoque_tabela = MyDR("estoque_tabela")
        If IsDBNull(MyDR("estoque_local")) Then modelo.estoque_local = "" Else modelo.estoque_local = MyDR("estoque_local")
        If IsDBNull(MyDR("estoque_pesoliq")) Then modelo.estoque_pesoliq = 0 Else modelo.estoque_pesoliq = MyDR("estoque_pesoliq")
        Return modelo
    End Function

End Class
End Namespace
