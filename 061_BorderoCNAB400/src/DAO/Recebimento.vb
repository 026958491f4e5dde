' Reads one client's titles from the Recebimento table over OleDb and returns them as a List(Of
' Model.Recebimento). Each public query sets the SQL and its parameter values. Consultar then
' opens a new connection, binds the values in order and calls AtualizaCampos once per row, which
' reads the current row through the shared reader mydr. The public functions declare no return
' type, so callers receive an Object. It holds the list, or Nothing when no row matches or an
' error occurs, in which case a message box is shown first.
Imports System.Data.OleDb
Namespace DAO
Public Class Recebimento

    Public Function ConsultarTituloPorNúmero(CódigoDoCliente As Integer, NúmeroDoTítulo As String)
        ' The client code is an Integer and is concatenated into the SQL; only the title number is
        ' bound, and a Nothing title number is sent as an empty string.
        mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumeroTitulo= ?"
        Return Consultar(mysql, If(NúmeroDoTítulo, ""))
    End Function

    Public Function ConsultarTitulosEmAberto(CódigoDoCliente As Integer, PeríodoInicial As Date, PeríodoFinal As Date)
        ' Both bounds are inclusive. The dates are embedded as #...# month-first invariant-culture
        ' literals, as TitulosDAO does.
        mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and vencimento >=#" & PeríodoInicial.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# and vencimento <=#" & PeríodoFinal.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
        Return Consultar(mysql)
    End Function

    Public Function ConsultarTituloPorNúmeroOrigem(CódigoDoCliente As Integer, NumOrigem As String)
        mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumOrigem =?"
        ' Spaces around NumOrigem are trimmed before it is bound, so " 123 " matches a stored
        ' "123".
        Return Consultar(mysql, Trim(NumOrigem))
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' When there are no rows, the result is Nothing rather than an empty list, so callers
            ' must test for Nothing.
            If mydr.HasRows Then
                Dim lstRecebimento As New List(Of Model.Recebimento)
                While mydr.Read
                    lstRecebimento.Add(DirectCast(AtualizaCampos(), Model.Recebimento))
                End While
                Return lstRecebimento
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closing the connection also ends the reader's link to it; the state check skips the
            ' close when Open never succeeded.
            If conexao.State = ConnectionState.Open Then conexao.Close()
        End Try
    End Function


    Private Function AtualizaCampos()
        Dim rec As New Model.Recebimento
        ' numerotitulo, idcliente, tipo, emissao, valor, vencimento and obs are read with no null
        ' check. A DBNull in any of them makes the conversion throw, and Consultar then returns
        ' Nothing for the whole query.
        rec.NumeroTitulo = mydr("numerotitulo")
        rec.IdCliente = mydr("idcliente")
        rec.Tipo = mydr("tipo")
        rec.Emissao = mydr("emissao")
        rec.Valor = mydr("valor")
        rec.Vencimento = mydr("vencimento")
        ' A null payment date leaves Pagamento at the Date default, Nothing; ValidadeDesconto
        ' below is handled the same way.
        If IsDBNull(mydr("pagamento")) Then
        Else
            rec.Pagamento = mydr("pagamento")
        End If

        If IsDBNull(mydr("valorpago")) Then
            rec.ValorPago = 0
        Else
            rec.ValorPago = mydr("valorpago")
        End If
        If IsDBNull(mydr("desconto")) Then
            rec.Desconto = 0
        Else
            rec.Desconto = mydr("desconto")
        End If
        If IsDBNull(mydr("validadedesconto")) Then
        Else
            rec.ValidadeDesconto = mydr("validadedesconto")
        End If

        If IsDBNull(mydr("acrescimo")) Then
            rec.Acrescimo = 0
        Else
            rec.Acrescimo = mydr("acrescimo")
        End If
        rec.Obs = mydr("obs")
        If IsDBNull(mydr("banco")) Then
            rec.banco = ""
        Else
            rec.banco = mydr("banco")
        End If
        If IsDBNull(mydr("agencia")) Then
            rec.Agencia = ""
        Else
            rec.Agencia = mydr("agencia")
        End If
        If IsDBNull(mydr("conta")) Then
            rec.conta = ""
        Else
            rec.conta = mydr("conta")
        End If

        If IsDBNull(mydr("vendedor")) Then
            rec.vendedor = 0
        Else
            rec.vendedor = mydr("vendedor")
        End If

        If IsDBNull(mydr("numbanco")) Then
            rec.NumBanco = ""
        Else
            rec.NumBanco = mydr("numbanco")
        End If
        If IsDBNull(mydr("numorigem")) Then
            rec.NumOrigem = ""
        Else
            rec.NumOrigem = mydr("numorigem")
        End If
        If IsDBNull(mydr("flag")) Then
            rec.flag = ""
        Else
            rec.flag = mydr("flag")
        End If
        ' CCusto, contabil, NotaFiscal and parcela are String fields, so the 0 used for null is
        ' stored as "0".
        If IsDBNull(mydr("Ccusto")) Then
            rec.CCusto = 0
        Else
            rec.CCusto = mydr("Ccusto")
        End If

        ' The accented contábil and the plain contabil columns are both read, into Contábil and
        ' contabil; a null gives "" for the first and "0" for the second.
        If IsDBNull(mydr("contábil")) Then
            rec.Contábil = ""
        Else
            rec.Contábil = mydr("contábil")
        End If

        If IsDBNull(mydr("bordero")) Then
            rec.bordero = ""
        Else
            rec.bordero = mydr("bordero")
        End If


        If IsDBNull(mydr("codrepres")) Then
            rec.CodRepres = 0
        Else
            rec.CodRepres = mydr("codrepres")
        End If

        If IsDBNull(mydr("comissrepres")) Then
            rec.comissRepres = 0
        Else
            rec.comissRepres = mydr("comissrepres")
        End If

        If IsDBNull(mydr("comissvend")) Then
            rec.comissVend = 0
        Else
            rec.comissVend = mydr("comissvend")
        End If

        If IsDBNull(mydr("contabil")) Then
            rec.contabil = 0
        Else
            rec.contabil = mydr("contabil")
        End If

        If IsDBNull(mydr("notafiscal")) Then
            rec.NotaFiscal = 0
        Else
            rec.NotaFiscal = mydr("notafiscal")
        End If

        If IsDBNull(mydr("parcela")) Then
            rec.parcela = 0
        Else
            rec.parcela = mydr("parcela")
        End If
        ' custo is not set here and keeps 0.
        Return rec
    End Function

End Class
End Namespace
