' Reads receivable titles from the Recebimento table through OLE DB and turns each row into a
' Model.Recebimento. Each public lookup builds a query with positional ? placeholders and hands it
' to Consultar, with its values in placeholder order. Consultar opens a new connection, binds the
' values, runs the reader and calls AtualizaCampos once per row. The SQL text, command, connection
' and reader are held in shared variables (MySql, cmd, Conexao, MyDR) that every call overwrites,
' so AtualizaCampos works only while Consultar's loop has a current row. Callers get a List(Of
' Model.Recebimento), or Nothing when no row matches or the query fails.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Net.Mail


Namespace DAO
Public Class Recebimento
    Function ConsultarTituloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)
        MySql = "select * from Recebimento" &
                    " where idcliente=? and NumeroTitulo= ?"
        Return Consultar(MySql, CódigoDoCliente, NúmeroDoTítulo)
    End Function

    ''' <summary>
    ''' A title counts as open when it has no payment date. Both period bounds are inclusive, so a
    ''' search from 01/03 to 31/03 includes a title due on 31/03.
    ''' </summary>
    Function ConsultarTitulosEmAberto(CódigoDoCliente As Integer, PeríodoInicial As Date, PeríodoFinal As Date)
        MySql = "select * from Recebimento" &
                    " where idcliente=? and vencimento >=? and vencimento <=? and pagamento is null"
        Return Consultar(MySql, CódigoDoCliente, PeríodoInicial, PeríodoFinal)
    End Function

    Function ConsultarTituloPorNúmeroOrigem(CódigoDoCliente As Integer, NumOrigem As String)
        MySql = "select * from Recebimento" &
                    " where idcliente=? and NumOrigem =?"
        ' The number is trimmed before binding, so a search for " 123 " matches a stored "123";
        ' ConsultarTituloPorNúmeroBanco trims its value the same way.
        Return Consultar(MySql, CódigoDoCliente, Trim(NumOrigem))
    End Function
    Function ConsultarTituloPorNúmeroBanco(CódigoDoCliente As Integer, NumBanco As String)
        MySql = "select * from Recebimento" &
                    " where idcliente=? and NumBanco =?"
        Return Consultar(MySql, CódigoDoCliente, Trim(NumBanco))
    End Function

    ''' <summary>
    ''' Values are bound in the order given, because OLE DB matches ? placeholders by position, not
    ''' by name; swapping two arguments queries the wrong columns without any error.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In parametros
            ' Dates get an explicit OleDbType.Date parameter, while other values let AddWithValue
            ' infer the type from the .NET value.
            If TypeOf valor Is Date Then
                cmd.Parameters.Add("?", OleDbType.Date).Value = valor
            Else
                cmd.Parameters.AddWithValue("?", valor)
            End If
        Next
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block also closes it,
            ' and Finally runs even after Return lista.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows = True Then
                Dim lista As New List(Of Model.Recebimento)
                While MyDR.Read()
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' An error is shown to the user and returned as Nothing, the same value as an empty
            ' result, so callers cannot tell the two cases apart.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Function

    ''' <summary>
    ''' Copies the current row of MyDR into a new model, so it must run after a successful Read.
    ''' Null numeric columns become 0, null text columns an empty string and null dates Nothing. The
    ''' numerotitulo, idcliente, emissao and vencimento columns are copied without a null check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim status As New Model.Recebimento
        status.NumeroTitulo = MyDR.Item("numerotitulo")
        status.IdCliente = MyDR.Item("idcliente")
        status.Emissao = MyDR.Item("emissao")
        If (IsDBNull(MyDR.Item("Tipo"))) Then status.Tipo = 0 Else status.Tipo = MyDR.Item("Tipo")
        If (IsDBNull(MyDR.Item("valor"))) Then status.Valor = 0 Else status.Valor = MyDR.Item("valor")
        status.Vencimento = MyDR.Item("vencimento")
        If (IsDBNull(MyDR.Item("pagamento"))) Then status.Pagamento = Nothing Else status.Pagamento = MyDR.Item("pagamento")
        If (IsDBNull(MyDR.Item("valorpago"))) Then status.ValorPago = 0 Else status.ValorPago = MyDR.Item("valorpago")
        If (IsDBNull(MyDR.Item("desconto"))) Then status.Desconto = 0 Else status.Desconto = MyDR.Item("desconto")
        If (IsDBNull(MyDR.Item("validadedesconto"))) Then status.ValidadeDesconto = Nothing Else status.ValidadeDesconto = MyDR.Item("validadedesconto")
        If (IsDBNull(MyDR.Item("acrescimo"))) Then status.Acrescimo = 0 Else status.Acrescimo = MyDR.Item("acrescimo")
        If (IsDBNull(MyDR.Item("obs"))) Then status.Obs = "" Else status.Obs = MyDR.Item("obs")
        If (IsDBNull(MyDR.Item("banco"))) Then status.banco = "" Else status.banco = MyDR.Item("banco")
        If (IsDBNull(MyDR.Item("agencia"))) Then status.Agencia = "" Else status.Agencia = MyDR.Item("agencia")
        If (IsDBNull(MyDR.Item("conta"))) Then status.conta = "" Else status.conta = MyDR.Item("conta")
        If (IsDBNull(MyDR.Item("vendedor"))) Then status.vendedor = 0 Else status.vendedor = MyDR.Item("vendedor")
        If (IsDBNull(MyDR.Item("numbanco"))) Then status.NumBanco = "" Else status.NumBanco = MyDR.Item("numbanco")
        If (IsDBNull(MyDR.Item("numorigem"))) Then status.NumOrigem = "" Else status.NumOrigem = MyDR.Item("numorigem")
        If (IsDBNull(MyDR.Item("flag"))) Then status.flag = "" Else status.flag = MyDR.Item("flag")
        If (IsDBNull(MyDR.Item("Ccusto"))) Then status.CCusto = 0 Else status.CCusto = MyDR.Item("Ccusto")
        If (IsDBNull(MyDR.Item("contábil"))) Then status.Contábil = "" Else status.Contábil = MyDR.Item("contábil")
        If (IsDBNull(MyDR.Item("bordero"))) Then status.bordero = "" Else status.bordero = MyDR.Item("bordero")
        If (IsDBNull(MyDR.Item("codrepres"))) Then status.CodRepres = 0 Else status.CodRepres = MyDR.Item("codrepres")
        If (IsDBNull(MyDR.Item("comissrepres"))) Then status.comissRepres = 0 Else status.comissRepres = MyDR.Item("comissrepres")
        If (IsDBNull(MyDR.Item("comissvend"))) Then status.comissVend = 0 Else status.comissVend = MyDR.Item("comissvend")
        ' contabil and contábil are separate columns: the accented one fills a text property,
        ' while this one defaults to 0 when null.
        If (IsDBNull(MyDR.Item("contabil"))) Then status.contabil = 0 Else status.contabil = MyDR.Item("contabil")
        If (IsDBNull(MyDR.Item("notafiscal"))) Then status.NotaFiscal = 0 Else status.NotaFiscal = MyDR.Item("notafiscal")
        If (IsDBNull(MyDR.Item("parcela"))) Then status.parcela = 0 Else status.parcela = MyDR.Item("parcela")
        If (IsDBNull(MyDR.Item("codbarras"))) Then status.CodBarras = "" Else status.CodBarras = MyDR.Item("codbarras")
        Return status
    End Function
End Class
End Namespace
