' Two data-access classes read one budget header and its line items from an OleDb database,
' matching rows by the número column. Each class builds a SELECT in its public method and passes
' it to a private Consultar, which opens a connection and reads rows through AtualizaCampos. Both
' classes assign the same variables mysql, conexao, cmd and mydr, and connectionString, none of
' which are declared in these classes. AtualizaCampos reads the current row of mydr, so it may
' only run after Read has returned True.
Imports ExportarDados.BD
Imports ExportarDados.Model

Namespace DAO

    Public Class Orçamentos

        ''' <summary>
        ''' Número is joined to the SQL text by string concatenation, so 1234 yields "select * from
        ''' orçamentos where número= 1234". With no As clause the function returns Object, which
        ''' holds either a Model.Orçamentos or Nothing.
        ''' </summary>
        Public Function ConsultarOrçamentoPorNúmero(Número As Double)

            mysql = "select * from orçamentos where número= " & Número

            Return Consultar(mysql)

        End Function

        ''' <summary>
        ''' Opens a new connection for each call, runs the query and maps at most one row into a
        ''' Model.Orçamentos.
        ''' </summary>
        Private Function Consultar(mysql As String)

            Dim _Orçamentos As Model.Orçamentos

            conexao = New OleDb.OleDbConnection(connectionString)
            cmd = New OleDb.OleDbCommand(mysql, conexao)

            Try

                cmd.Connection.Open()

                ' CloseConnection makes closing the reader also close conexao.
                mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' Only the first matching row is mapped, and any further rows with the same número
                ' are ignored.
                If mydr.Read() Then
                    _Orçamentos = AtualizaCampos()
                    Return _Orçamentos
                End If

                ' Reached when the query matched no row, so callers must test for Nothing before
                ' using the result.
                Return Nothing

            Catch ex As Exception
                ' Any failure from opening, executing or mapping goes to the caller after the
                ' Finally block has run.
                Throw ex
            Finally
                ' The State check means Close runs only while the connection is still open,
                ' whether the code returned or threw.
                If conexao.State = ConnectionState.Open Then
                    conexao.Close()
                End If
            End Try

        End Function

        ''' <summary>
        ''' Builds a fresh Model.Orçamentos from the row mydr is on. Each DBNull column is replaced
        ''' by a default, so no property receives DBNull.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim _Orçamentos As Model.Orçamentos = New Model.Orçamentos

            ' número is copied with no DBNull test, unlike every other column here.
            _Orçamentos.número = mydr("número")

            ' data and cliente get Nothing on DBNull, which Visual Basic converts to the default
            ' value of each property's type.
            If IsDBNull(mydr("data")) Then
                _Orçamentos.data = Nothing
            Else
                _Orçamentos.data = mydr("data")
            End If

            If IsDBNull(mydr("cliente")) Then
                _Orçamentos.cliente = Nothing
            Else
                _Orçamentos.cliente = mydr("cliente")
            End If

            ' Text-like columns from objeto through Label22 get an empty string when the column is
            ' DBNull.
            If IsDBNull(mydr("objeto")) Then
                _Orçamentos.objeto = ""
            Else
                _Orçamentos.objeto = mydr("objeto")
            End If

            If IsDBNull(mydr("marca")) Then
                _Orçamentos.marca = ""
            Else
                _Orçamentos.marca = mydr("marca")
            End If

            If IsDBNull(mydr("modêlo")) Then
                _Orçamentos.modêlo = ""
            Else
                _Orçamentos.modêlo = mydr("modêlo")
            End If

            If IsDBNull(mydr("côr")) Then
                _Orçamentos.côr = ""
            Else
                _Orçamentos.côr = mydr("côr")
            End If

            If IsDBNull(mydr("série")) Then
                _Orçamentos.série = ""
            Else
                _Orçamentos.série = mydr("série")
            End If

            If IsDBNull(mydr("ano")) Then
                _Orçamentos.ano = ""
            Else
                _Orçamentos.ano = mydr("ano")
            End If

            If IsDBNull(mydr("obs")) Then
                _Orçamentos.obs = ""
            Else
                _Orçamentos.obs = mydr("obs")
            End If

            If IsDBNull(mydr("vendedor")) Then
                _Orçamentos.vendedor = ""
            Else
                _Orçamentos.vendedor = mydr("vendedor")
            End If

            If IsDBNull(mydr("flag")) Then
                _Orçamentos.flag = ""
            Else
                _Orçamentos.flag = mydr("flag")
            End If

            If IsDBNull(mydr("prazo")) Then
                _Orçamentos.prazo = ""
            Else
                _Orçamentos.prazo = mydr("prazo")
            End If

            If IsDBNull(mydr("condições")) Then
                _Orçamentos.condições = ""
            Else
                _Orçamentos.condições = mydr("condições")
            End If

            If IsDBNull(mydr("Anotação1")) Then
                _Orçamentos.Anotação1 = ""
            Else
                _Orçamentos.Anotação1 = mydr("Anotação1")
            End If

            If IsDBNull(mydr("Anotação2")) Then
                _Orçamentos.Anotação2 = ""
            Else
                _Orçamentos.Anotação2 = mydr("Anotação2")
            End If

            If IsDBNull(mydr("Anotação3")) Then
                _Orçamentos.Anotação3 = ""
            Else
                _Orçamentos.Anotação3 = mydr("Anotação3")
            End If

            If IsDBNull(mydr("Anotação4")) Then
                _Orçamentos.Anotação4 = ""
            Else
                _Orçamentos.Anotação4 = mydr("Anotação4")
            End If

            If IsDBNull(mydr("Anotação5")) Then
                _Orçamentos.Anotação5 = ""
            Else
                _Orçamentos.Anotação5 = mydr("Anotação5")
            End If

            If IsDBNull(mydr("Anotação6")) Then
                _Orçamentos.Anotação6 = ""
            Else
                _Orçamentos.Anotação6 = mydr("Anotação6")
            End If

            If IsDBNull(mydr("Label14")) Then
                _Orçamentos.Label14 = ""
            Else
                _Orçamentos.Label14 = mydr("Label14")
            End If

            If IsDBNull(mydr("Label15")) Then
                _Orçamentos.Label15 = ""
            Else
                _Orçamentos.Label15 = mydr("Label15")
            End If

            If IsDBNull(mydr("Label22")) Then
                _Orçamentos.Label22 = ""
            Else
                _Orçamentos.Label22 = mydr("Label22")
            End If

            ' The Valor columns and Frete get Nothing on DBNull, the same as data and cliente.
            If IsDBNull(mydr("Valor1")) Then
                _Orçamentos.Valor1 = Nothing
            Else
                _Orçamentos.Valor1 = mydr("Valor1")
            End If

            ' The column is written as "valor2" while the property is Valor2. The reader looks up
            ' column names without regard to case if an exact match fails.
            If IsDBNull(mydr("valor2")) Then
                _Orçamentos.Valor2 = Nothing
            Else
                _Orçamentos.Valor2 = mydr("valor2")
            End If

            If IsDBNull(mydr("Valor3")) Then
                _Orçamentos.Valor3 = Nothing
            Else
                _Orçamentos.Valor3 = mydr("Valor3")
            End If

            If IsDBNull(mydr("Valor4")) Then
                _Orçamentos.Valor4 = Nothing
            Else
                _Orçamentos.Valor4 = mydr("Valor4")
            End If

            If IsDBNull(mydr("Valor5")) Then
                _Orçamentos.Valor5 = Nothing
            Else
                _Orçamentos.Valor5 = mydr("Valor5")
            End If

            If IsDBNull(mydr("Valor6")) Then
                _Orçamentos.Valor6 = Nothing
            Else
                _Orçamentos.Valor6 = mydr("Valor6")
            End If

            If IsDBNull(mydr("Frete")) Then
                _Orçamentos.frete = Nothing
            Else
                _Orçamentos.frete = mydr("Frete")
            End If

            Return _Orçamentos
        End Function

    End Class


    ''' <summary>
    ''' Same pattern as Orçamentos, but a single número can match many item rows, so all of them are
    ''' returned.
    ''' </summary>
    Public Class Orça_itens

        ''' <summary>
        ''' Builds the query the same way as for the header, for example "select * from orça_itens
        ''' where número= 1234", and returns a List of Model.Orça_itens or Nothing as Object.
        ''' </summary>
        Public Function ConsultarOrçamentoPorNúmero(Número As Double)

            mysql = "select * from orça_itens where número= " & Número

            Return Consultar(mysql)

        End Function

        ''' <summary>
        ''' Opens its own connection and collects one Model.Orça_itens for each row the query
        ''' returns.
        ''' </summary>
        Private Function Consultar(mysql As String)

            Dim _Orça_itens As Model.Orça_itens
            Dim Lista As New List(Of Model.Orça_itens)

            conexao = New OleDb.OleDbConnection(connectionString)
            cmd = New OleDb.OleDbCommand(mysql, conexao)

            Try

                cmd.Connection.Open()

                mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' With no matching rows the method returns Nothing, never an empty list, so
                ' callers must check for Nothing before counting or looping.
                If mydr.HasRows Then
                    ' Each Read moves mydr to the next row before AtualizaCampos copies it. Three
                    ' rows give a list of three items, in reader order.
                    While mydr.Read()
                        _Orça_itens = AtualizaCampos()
                        Lista.Add(_Orça_itens)
                    End While
                    Return Lista
                End If

                ' Reached only when HasRows was False.
                Return Nothing

            Catch ex As Exception
                Throw ex
            Finally
                ' As in Orçamentos.Consultar, the connection is closed here if the reader did not
                ' already close it.
                If conexao.State = ConnectionState.Open Then
                    conexao.Close()
                End If
            End Try

        End Function

        ''' <summary>
        ''' Maps the current row of mydr into a new Model.Orça_itens. Every column except número has
        ''' a DBNull default.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim _Orça_itens As Model.Orça_itens = New Model.Orça_itens

            _Orça_itens.número = mydr("número")

            If IsDBNull(mydr("produto")) Then
                _Orça_itens.produto = ""
            Else
                _Orça_itens.produto = mydr("produto")
            End If

            ' qte and Original fall back to 0 on DBNull, not Nothing.
            If IsDBNull(mydr("qte")) Then
                _Orça_itens.qte = 0
            Else
                _Orça_itens.qte = mydr("qte")
            End If

            If IsDBNull(mydr("descricao")) Then
                _Orça_itens.descricao = ""
            Else
                _Orça_itens.descricao = mydr("descricao")
            End If

            ' Monetary and tax columns (valor, descto, BaseIcmsST, ValIcmsST) and NumPedido and
            ' Lançamento get Nothing on DBNull.
            If IsDBNull(mydr("valor")) Then
                _Orça_itens.valor = Nothing
            Else
                _Orça_itens.valor = mydr("valor")
            End If

            If IsDBNull(mydr("descto")) Then
                _Orça_itens.descto = Nothing
            Else
                _Orça_itens.descto = mydr("descto")
            End If

            If IsDBNull(mydr("pedido")) Then
                _Orça_itens.pedido = ""
            Else
                _Orça_itens.pedido = mydr("pedido")
            End If

            ' DataEntrega falls back to an empty string, unlike the header's data column, which
            ' falls back to Nothing.
            If IsDBNull(mydr("DataEntrega")) Then
                _Orça_itens.dataentrega = ""
            Else
                _Orça_itens.dataentrega = mydr("DataEntrega")
            End If

            If IsDBNull(mydr("referência")) Then
                _Orça_itens.referência = ""
            Else
                _Orça_itens.referência = mydr("referência")
            End If

            If IsDBNull(mydr("Original")) Then
                _Orça_itens.Original = 0
            Else
                _Orça_itens.Original = mydr("Original")
            End If

            If IsDBNull(mydr("BaseIcmsST")) Then
                _Orça_itens.BaseIcmsST = Nothing
            Else
                _Orça_itens.BaseIcmsST = mydr("BaseIcmsST")
            End If

            If IsDBNull(mydr("ValIcmsST")) Then
                _Orça_itens.ValIcmsST = Nothing
            Else
                _Orça_itens.ValIcmsST = mydr("ValIcmsST")
            End If

            If IsDBNull(mydr("NumPedido")) Then
                _Orça_itens.NumPedido = Nothing
            Else
                _Orça_itens.NumPedido = mydr("NumPedido")
            End If

            If IsDBNull(mydr("Lançamento")) Then
                _Orça_itens.Lançamento = Nothing
            Else
                _Orça_itens.Lançamento = mydr("Lançamento")
            End If

            ' Returns a new object on each call, so every item added to Lista is a separate
            ' instance.
            Return _Orça_itens
        End Function

    End Class


End Namespace
