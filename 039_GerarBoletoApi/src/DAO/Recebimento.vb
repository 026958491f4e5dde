' Reads one customer's receivable titles from the Recebimento table by title number, origin number
' or bank number, using the connection string given to the constructor. All three lookups pass
' their SQL to Consultar, which binds the customer id and then the second value in order.
' Consultar maps every returned row with AtualizaCampos and returns the list. It returns Nothing
' both when nothing matches and when the query fails, after showing the error.
Imports GerarBoletoApi.Model
Imports System.Data.OleDb
Namespace DAO
''' <summary>
''' Loads the receivable titles of a customer into a list of Model.Recebimento, or Nothing when no row matches.
''' </summary>
Public Class Recebimento
    Private connectionString As String
    Sub New(ByVal conn As String)
        connectionString = conn
    End Sub
    Function ConsultarTituloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)
        mysql = "select * from Recebimento where idcliente=? and NumeroTitulo= ?"
        ' The title number is passed as given, so surrounding spaces must match the stored value
        ' exactly.
        Return Consultar(mysql, CódigoDoCliente, NúmeroDoTítulo)
    End Function
    Function ConsultarTituloPorNúmeroOrigem(CódigoDoCliente As Integer, NumOrigem As String)
        mysql = "select * from Recebimento where idcliente=? and NumOrigem =?"
        ' Trim lets " 123 " match a stored "123"; the bank number below is trimmed the same way.
        Return Consultar(mysql, CódigoDoCliente, Trim(NumOrigem))
    End Function
    Function ConsultarTituloPorNúmeroBanco(CódigoDoCliente As Integer, NumBanco As String)
        mysql = "select * from Recebimento where idcliente=? and NumBanco =?"
        Return Consultar(mysql, CódigoDoCliente, Trim(NumBanco))
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            ' A Nothing argument is bound as "" instead.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' HasRows separates no match from a result, so callers get Nothing, never an empty
            ' list.
            If MyDr.HasRows Then
                Dim lista As New List(Of Model.Recebimento)
                ' Each Read moves to the next row before AtualizaCampos copies it; the query sets
                ' no order, so the list follows whatever order the provider returns.
                While MyDr.Read()
                    lista.Add(AtualizaCampos())
                End While
                Return lista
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
        Dim título As New Model.Recebimento
        With título
            .NumeroTitulo = MyDr("numerotitulo")
            .IdCliente = MyDr("idcliente")
            ' Null dates become Nothing, null amounts and numeric codes become 0, and null texts
            ' become "".
            If IsDBNull(MyDr("emissao")) Then .Emissao = Nothing Else .Emissao = MyDr("emissao")
            If IsDBNull(MyDr("tipo")) Then .Tipo = 0 Else .Tipo = MyDr("tipo")
            If IsDBNull(MyDr("valor")) Then .Valor = 0 Else .Valor = MyDr("valor")
            ' vencimento is copied without a default, as are numerotitulo and idcliente, so a null
            ' there raises inside Consultar's Try and the whole call returns Nothing.
            .Vencimento = MyDr("vencimento")
            If IsDBNull(MyDr("pagamento")) Then .Pagamento = Nothing Else .Pagamento = MyDr("pagamento")
            If IsDBNull(MyDr("valorpago")) Then .ValorPago = 0 Else .ValorPago = MyDr("valorpago")
            If IsDBNull(MyDr("desconto")) Then .Desconto = 0 Else .Desconto = MyDr("desconto")
            If IsDBNull(MyDr("validadedesconto")) Then .ValidadeDesconto = Nothing Else .ValidadeDesconto = MyDr("validadedesconto")
            If IsDBNull(MyDr("acrescimo")) Then .Acrescimo = 0 Else .Acrescimo = MyDr("acrescimo")
            If IsDBNull(MyDr("obs")) Then .Obs = "" Else .Obs = MyDr("obs")
            If IsDBNull(MyDr("banco")) Then .banco = "" Else .banco = MyDr("banco")
            If IsDBNull(MyDr("agencia")) Then .Agencia = "" Else .Agencia = MyDr("agencia")
            If IsDBNull(MyDr("conta")) Then .conta = "" Else .conta = MyDr("conta")
            If IsDBNull(MyDr("vendedor")) Then .vendedor = 0 Else .vendedor = MyDr("vendedor")
            If IsDBNull(MyDr("numbanco")) Then .NumBanco = "" Else .NumBanco = MyDr("numbanco")
            If IsDBNull(MyDr("numorigem")) Then .NumOrigem = "" Else .NumOrigem = MyDr("numorigem")
            If IsDBNull(MyDr("flag")) Then .flag = "" Else .flag = MyDr("flag")
            If IsDBNull(MyDr("ccusto")) Then .CCusto = "" Else .CCusto = MyDr("ccusto")
            ' The accented contábil and the plain contabil below are separate columns, each mapped
            ' to its own property.
            If IsDBNull(MyDr("contábil")) Then .Contábil = "" Else .Contábil = MyDr("contábil")
            If IsDBNull(MyDr("bordero")) Then .bordero = "" Else .bordero = MyDr("bordero")
            If IsDBNull(MyDr("codrepres")) Then .CodRepres = 0 Else .CodRepres = MyDr("codrepres")
            If IsDBNull(MyDr("comissrepres")) Then .comissRepres = 0 Else .comissRepres = MyDr("comissrepres")
            If IsDBNull(MyDr("comissvend")) Then .comissVend = 0 Else .comissVend = MyDr("comissvend")
            If IsDBNull(MyDr("contabil")) Then .contabil = "" Else .contabil = MyDr("contabil")
            If IsDBNull(MyDr("notafiscal")) Then .NotaFiscal = "" Else .NotaFiscal = MyDr("notafiscal")
            If IsDBNull(MyDr("parcela")) Then .parcela = "" Else .parcela = MyDr("parcela")
        End With
        Return título
    End Function
End Class
End Namespace
