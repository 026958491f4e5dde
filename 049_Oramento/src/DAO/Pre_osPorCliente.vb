' Looks up a customer's stored prices in the ClienteProduto table and maps one to an
' Orçamento.Model.PreçosPorCliente object. Both public methods put their SQL in the shared sql
' variable and pass it to Consultar. Consultar maps only the first matching row through
' AtualizaCampos.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
Public Class PreçosPorCliente

    Function ConsultarPreçoPorCódigoCliente(códigocliente As Integer)
        sql = "select * from ClienteProduto where cliente= " & códigocliente
        Return Consultar(sql)
    End Function

    Function ConsultarPreçoPorCódigoClienteProduto(códigocliente As Integer, CódigoProduto As String)
        ' Single quotes in the product code are doubled so the code fits inside the quoted
        ' literal: "AB'1" becomes produto ='AB''1'.
        sql = "select * from ClienteProduto where cliente= " & códigocliente & " and produto ='" & Replace(CódigoProduto, "'", "''") & "'"
        Return Consultar(sql)
    End Function

    Private Function Consultar(sql As String)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(sql, Conexao)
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
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim preço As New Orçamento.Model.PreçosPorCliente
        preço.cliente = MyDR("cliente")
        preço.produto = MyDR("produto")
        If IsDBNull(MyDR("referência")) Then preço.referência = "" Else preço.referência = MyDR("referência")
        If IsDBNull(MyDR("qte")) Then preço.qte = Nothing Else preço.qte = MyDR("qte")
        If IsDBNull(MyDR("valor")) Then preço.valor = Nothing Else preço.valor = MyDR("valor")
        If IsDBNull(MyDR("data")) Then preço.data = Date.MinValue Else preço.data = MyDR("data")
        If IsDBNull(MyDR("desconto")) Then preço.desconto = Nothing Else preço.desconto = MyDR("desconto")
        If IsDBNull(MyDR("docto")) Then preço.docto = Nothing Else preço.docto = MyDR("docto")
        ' hora is never read from the row and is always Date.MinValue.
        preço.hora = Date.MinValue
        If IsDBNull(MyDR("vendedor")) Then preço.vendedor = Nothing Else preço.vendedor = MyDR("vendedor")
        Return preço
    End Function


End Class
End Namespace
