' Looks up receivable titles in the Recebimento table and returns them as lists of
' Model.Recebimento. Each public query writes its client filter into the SQL text and passes the
' remaining value as a positional parameter to Consultar. Consultar opens a new connection, reads
' every row and maps each one through AtualizaCampos. mysql, cmd, mydr and conexao are shared
' variables, so AtualizaCampos depends on the reader Consultar just advanced, and overlapping
' calls would clash.
Imports System.Data.OleDb

Namespace DAO
    Public Class Recebimento

        ''' <summary>
        ''' The client code is an Integer concatenated into the SQL, so only digits and a sign can
        ''' appear there. The title number goes through a parameter, with Nothing turned into an
        ''' empty string.
        ''' </summary>
        Function ConsultarTituloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)

            mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumeroTitulo= ?"
            Return Consultar(mysql, If(NúmeroDoTítulo, ""))

        End Function
        Function ConsultarTitulosEmAberto(ByVal CódigoDoCliente As Integer, ByVal PeríodoInicial As Date, ByVal PeríodoFinal As Date)

            ' Dates are written between Access # delimiters in invariant yyyy-MM-dd HH:mm:ss form,
            ' so regional settings cannot swap day and month. Both bounds are inclusive and the
            ' time parts count, so a PeríodoFinal at midnight excludes titles due later that day.
            ' Rows are filtered only by client and due date.
            mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and vencimento >=#" & PeríodoInicial.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "# and vencimento <=#" & PeríodoFinal.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
            Return Consultar(mysql)

        End Function
        Public Function ConsultarTituloPorNúmeroOrigem(ByVal CódigoDoCliente As Integer, ByVal NumOrigem As String)

            ' NumOrigem is trimmed before matching, and the result is a list of all matching
            ' titles for that client.
            mysql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumOrigem = ?"
            Return Consultar(mysql, Trim(NumOrigem))

        End Function

        Public Function ConsultarTituloPorNúmeroBanco(ByVal NumBanco As String)

            ' There is no client filter here, so a bank number matches titles of any client.
            mysql = "select * from Recebimento where  NumBanco = ?"
            Return Consultar(mysql, Trim(NumBanco))

        End Function


        ''' <summary>
        ''' Returns every matching row, or Nothing when none match or the query fails. A failure is
        ''' shown in a message box and not rethrown.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray parametros() As Object)
            conexao = New OleDbConnection(connectionstring)
            cmd = New OleDbCommand(mysql, conexao)
            For Each parametro As Object In parametros
                cmd.Parameters.AddWithValue("?", parametro)
            Next

            Try
                cmd.Connection.Open()
                mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If mydr.HasRows Then

                    Dim lista As Model.Recebimento
                    Dim listas As New List(Of Model.Recebimento)

                    While mydr.Read
                        lista = AtualizaCampos()
                        listas.Add(lista)
                    End While
                    ' Returning from inside the Try runs Finally afterwards, so the connection
                    ' closes only after all rows are copied.
                    Return listas

                Else
                    Return Nothing
                End If
            Catch ex As System.Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If conexao.State = ConnectionState.Open Then conexao.Close()
            End Try

        End Function
        ''' <summary>
        ''' Builds a Model.Recebimento from mydr's current row and must be called only while
        ''' Consultar's reader is positioned on a row.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim db As New Model.Recebimento
            ' These six columns and obs are copied without DBNull tests. A null in any of them
            ' raises an error that Consultar reports and turns into Nothing for the whole query.
            db.NumeroTitulo = mydr("numerotitulo")
            db.IdCliente = mydr("idcliente")
            db.Tipo = mydr("tipo")
            db.Emissao = mydr("emissao")
            db.Valor = mydr("valor")
            db.vencimento = mydr("vencimento")
            ' A null payment date leaves Pagamento at whatever value the new object holds by
            ' default, and a null validadedesconto below does the same.
            If IsDBNull(mydr("pagamento")) = True Then

            Else
                db.Pagamento = mydr("pagamento")
            End If
            If IsDBNull(mydr("valorpago")) = True Then
                ' Null amounts and codes become 0 and null text becomes an empty string, so the
                ' fields can be summed or compared without null checks.
                db.valorpago = 0
            Else
                db.valorpago = mydr("valorpago")
            End If

            If IsDBNull(mydr("desconto")) = True Then
                db.Desconto = 0
            Else
                db.Desconto = mydr("desconto")
            End If
            If IsDBNull(mydr("validadedesconto")) = True Then

            Else
                db.ValidadeDesconto = mydr("validadedesconto")
            End If
            If IsDBNull(mydr("acrescimo")) = True Then
                db.Acrescimo = 0
            Else
                db.Acrescimo = mydr("acrescimo")
            End If
            db.Obs = mydr("obs")
            If IsDBNull(mydr("banco")) = True Then
                db.banco = ""
            Else
                db.banco = mydr("banco")
            End If
            If IsDBNull(mydr("agencia")) = True Then
                db.Agencia = ""
            Else
                db.Agencia = mydr("agencia")
            End If
            If IsDBNull(mydr("conta")) = True Then
                db.conta = ""
            Else
                db.conta = mydr("conta")
            End If
            If IsDBNull(mydr("vendedor")) = True Then
                db.vendedor = 0
            Else
                db.vendedor = mydr("vendedor")
            End If
            If IsDBNull(mydr("numbanco")) = True Then
                db.NumBanco = ""
            Else
                db.NumBanco = mydr("numbanco")
            End If

            If IsDBNull(mydr("numorigem")) = True Then
                db.NumOrigem = ""
            Else
                db.NumOrigem = mydr("numorigem")
            End If
            If IsDBNull(mydr("flag")) = True Then
                db.flag = ""
            Else
                db.flag = mydr("flag")
            End If

            If IsDBNull(mydr("Ccusto")) = True Then
                db.CCusto = 0
            Else
                db.CCusto = mydr("Ccusto")
            End If
            ' contábil and contabil are separate columns mapped to separate properties: the first
            ' defaults to text and the second to 0.
            If IsDBNull(mydr("contábil")) = True Then
                db.Contábil = ""
            Else
                db.Contábil = mydr("contábil")
            End If
            If IsDBNull(mydr("bordero")) = True Then
                db.bordero = ""
            Else
                db.bordero = mydr("bordero")
            End If

            If IsDBNull(mydr("codrepres")) = True Then
                db.CodRepres = 0
            Else
                db.CodRepres = mydr("codrepres")
            End If
            If IsDBNull(mydr("comissrepres")) = True Then
                db.comissRepres = 0
            Else
                db.comissRepres = mydr("comissrepres")
            End If
            If IsDBNull(mydr("comissvend")) = True Then
                db.comissVend = 0
            Else
                db.comissVend = mydr("comissvend")
            End If
            If IsDBNull(mydr("contabil")) = True Then
                db.contabil = 0
            Else
                db.contabil = mydr("contabil")
            End If
            If IsDBNull(mydr("notafiscal")) = True Then
                db.NotaFiscal = 0
            Else
                db.NotaFiscal = mydr("notafiscal")
            End If
            If IsDBNull(mydr("parcela")) = True Then
                db.parcela = 0
            Else
                db.parcela = mydr("parcela")
            End If
            Return db

        End Function

    End Class
End Namespace
