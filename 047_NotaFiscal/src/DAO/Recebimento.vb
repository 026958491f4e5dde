' Reads receivable titles for one client from the database reached through ConnectionStringReceber
' and turns each row into a Model.Recebimento. Each public query builds its SQL text in MySql,
' with the client code concatenated as a number and any other values passed as positional
' parameters, then hands that text to Consultar. Consultar opens a new connection, runs the reader
' into MyDR and calls AtualizaCampos once per row, so AtualizaCampos only works while that reader
' sits on a row. Callers get a list of titles, or Nothing when nothing matched or the query
' failed.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO

    Public Class Recebimento

        ''' <summary>
        ''' Returns a list like the other queries; the title number is bound as given, without the
        ''' trimming that the NumOrigem lookup applies.
        ''' </summary>
        Public Function ConsultarTituloPorNúmero(CódigoDoCliente As Integer,
                                                 NúmeroDoTítulo As String)
            MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumeroTitulo= ?"
            Return Consultar(MySql, NúmeroDoTítulo)
        End Function
        Public Function ConsultarTitulosEmAberto(CódigoDoCliente As Integer,
                                                  PeríodoInicial As Date, PeríodoFinal As Date)
            ' The dates go as parameters when TipoBcoDados is "SQL", as invariant month-first
            ' #-delimited literals otherwise. Both bounds are inclusive, and only titles
            ' with no payment date are returned.
            If Global.NotaFiscal.NotaFiscalEletronica.TipoBcoDados = "SQL" Then
                ' Both branches compare full date and time, so a PeríodoFinal at 00:00:00 leaves
                ' out due dates stored with a later time on that same day.
                MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and vencimento >= ? and vencimento <= ? and pagamento is null "
                Return Consultar(MySql, PeríodoInicial, PeríodoFinal)
            Else
                MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and vencimento >=#" & PeríodoInicial.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# and vencimento <=#" & PeríodoFinal.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# and pagamento is null "
            End If
            ' In the non-SQL branch the dates are already written into the text, so Consultar runs
            ' here with no parameters.
            Return Consultar(MySql)
        End Function

        Public Function ConsultarTituloPorNúmeroOrigem(CódigoDoCliente As Integer,
                                                        NumOrigem As String)
            MySql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and NumOrigem = ?"
            ' The origin number is trimmed before binding, so spaces around the caller's value
            ' don't prevent a match; stored values are compared as they are.
            Return Consultar(MySql, Trim(NumOrigem))
        End Function

        ''' <summary>
        ''' Runs one query and maps every row; an empty result and any error both give Nothing
        ''' rather than an empty list, so callers must test for Nothing before iterating.
        ''' </summary>
        Private Function Consultar(mysql As String, ParamArray parametros() As Object)
            Conexao = New OleDbConnection(ConnectionStringReceber)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In parametros
                ' OleDb binds parameters by position, not by the "?" name, so values must arrive
                ' in the order their placeholders appear; a Nothing value is bound as an empty
                ' string.
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next
            Try
                cmd.Connection.Open()
                ' CloseConnection ties the connection's lifetime to the reader; the Finally block
                ' still closes the connection on every exit, including the early Returns.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.HasRows Then
                    Dim Titulos As New List(Of Model.Recebimento)()
                    While MyDR.Read()
                        Titulos.Add(AtualizaCampos())
                    End While
                    Return Titulos
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ' The error is shown to the user and swallowed, so to the caller a failed query
                ' looks the same as one that found no rows.
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End Function

        ''' <summary>
        ''' Builds one title from the current row of MyDR. The first five columns are read with no
        ''' DBNull check, so they are assumed to hold values; every later column gets a fallback
        ''' when null.
        ''' </summary>
        Private Function AtualizaCampos()

            'AS DIMENSÕES DOS CAMPOS NUMÉRICOS DEVEM 
            'SER VERIFICADAS NO BCO DE DADOS

            Dim rec As New Model.Recebimento

            rec.NumeroTitulo = MyDR("numerotitulo")
            rec.IdCliente = MyDR("idcliente")
            rec.Emissao = MyDR("emissao")
            rec.Valor = MyDR("valor")
            rec.Vencimento = MyDR("vencimento")

            If IsDBNull(MyDR("tipo")) Then
                rec.Tipo = 0
            Else
                rec.Tipo = MyDR("tipo")
            End If

            If IsDBNull(MyDR("pagamento")) Then
                rec.Pagamento = Nothing
            Else
                rec.Pagamento = MyDR("pagamento")
            End If

            If IsDBNull(MyDR("valorpago")) Then
                rec.ValorPago = 0
            Else
                rec.ValorPago = MyDR("valorpago")
            End If

            If IsDBNull(MyDR("desconto")) Then
                rec.Desconto = 0
            Else
                rec.Desconto = MyDR("desconto")
            End If
            ' When validadedesconto is null, the property keeps whatever value a new
            ' Model.Recebimento starts with.
            If Not IsDBNull(MyDR("validadedesconto")) Then rec.ValidadeDesconto = MyDR("validadedesconto")


            If IsDBNull(MyDR("acrescimo")) Then
                rec.Acrescimo = 0
            Else
                rec.Acrescimo = MyDR("acrescimo")
            End If

            If IsDBNull(MyDR("obs")) Then
                ' A null obs becomes a single space, not an empty string like the text columns
                ' below.
                rec.Obs = " "
            Else
                rec.Obs = MyDR("obs")
            End If

            If IsDBNull(MyDR("banco")) Then
                rec.banco = ""
            Else
                rec.banco = MyDR("banco")
            End If

            If IsDBNull(MyDR("agencia")) Then
                rec.Agencia = ""
            Else
                rec.Agencia = MyDR("agencia")
            End If

            If IsDBNull(MyDR("conta")) Then
                rec.conta = ""
            Else
                rec.conta = MyDR("conta")
            End If

            If IsDBNull(MyDR("vendedor")) Then
                rec.vendedor = 0
            Else
                rec.vendedor = MyDR("vendedor")
            End If

            If IsDBNull(MyDR("numbanco")) Then
                rec.NumBanco = ""
            Else
                rec.NumBanco = MyDR("numbanco")
            End If

            If IsDBNull(MyDR("numorigem")) Then
                rec.NumOrigem = ""
            Else
                rec.NumOrigem = MyDR("numorigem")
            End If

            If IsDBNull(MyDR("flag")) Then
                rec.flag = ""
            Else
                rec.flag = MyDR("flag")
            End If

            If IsDBNull(MyDR("Ccusto")) Then
                rec.CCusto = ""
            Else
                rec.CCusto = MyDR("Ccusto")
            End If

            If IsDBNull(MyDR("contábil")) Then
                rec.Contábil = ""
            Else
                rec.Contábil = MyDR("contábil")
            End If

            If IsDBNull(MyDR("codrepres")) Then
                rec.CodRepres = 0
            Else
                ' Val turns the value's leading numeric text into a Double, so a stored "12" gives
                ' 12; comissvend below is read the same way, while comissrepres is assigned
                ' directly.
                rec.CodRepres = Val(MyDR("codrepres"))
            End If

            If IsDBNull(MyDR("comissrepres")) Then
                rec.comissRepres = 0
            Else
                rec.comissRepres = MyDR("comissrepres")
            End If

            If IsDBNull(MyDR("comissvend")) Then
                rec.comissVend = 0
            Else
                rec.comissVend = Val(MyDR("comissvend"))
            End If

            If IsDBNull(MyDR("bordero")) Then
                rec.bordero = ""
            Else
                rec.bordero = MyDR("bordero")
            End If

            Return rec
        End Function

    End Class
End Namespace
