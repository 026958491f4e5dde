' Looks up one customer row in the clientes table, by code or by company name, and copies it into
' a Model.Clientes object. Both public lookups put the SQL text in mysql and hand it to Consultar.
' Consultar binds the value, opens a connection from ConnectionString, reads the first matching
' row and calls AtualizaCampos while the reader mydr is still on that row. AtualizaCampos reads
' mydr directly instead of receiving it as an argument, so it only works when called from inside
' Consultar's Try block, before the connection is closed. A missing row or any caught error yields
' Nothing.
Imports System.Data.OleDb
Imports System.Data

Namespace DAO
Public Class clientes


#Region "Métodos Clientes"
    ''' <summary>
    ''' Returns the Model.Clientes for an exact codigocliente match, or Nothing. A Nothing argument
    ''' is sent as an empty string, so the query then looks for a customer whose code is empty.
    ''' </summary>
    Public Function consultarClientePorCódigo(ByVal códigodoCliente As String)

        mysql = "select * from clientes where codigocliente= ?"
        Return Consultar(mysql, If(códigodoCliente, ""))

    End Function

  

    ''' <summary>
    ''' The match on razaosocial is exact. With no ORDER BY, when several customers share a name,
    ''' the one returned is whichever row the database yields first.
    ''' </summary>
    Public Function consultarClientePorNome(ByVal NomeDoCliente As String)

        mysql = "select * from clientes where razaosocial= ?"
        Return Consultar(mysql, If(NomeDoCliente, ""))

    End Function
    ''' <summary>
    ''' Each ParamArray value is added in order. OleDb ignores the "?" names and binds placeholders
    ''' by position, so values must be listed in the order the placeholders appear in the SQL.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, conexao)
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            ' AtualizaCampos runs inside this Try, so the Finally block closes the connection only
            ' after every column has been copied.
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                ' No matching row and a caught error both return Nothing, so the result alone
                ' cannot tell them apart; the error is reported only through the message box.
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If conexao.State = ConnectionState.Open Then conexao.Close()
        End Try

    End Function
    Private Function AtualizaCampos()

        Dim Clientes As New Model.Clientes

        ' These two columns are read without a DBNull check, unlike every column below.
        Clientes.CodigoCliente = mydr("codigocliente")
        Clientes.RazaoSocial = mydr("razaosocial")

        ' Null change and registration dates become Today rather than Nothing, so a record with no
        ' stored date shows the current date.
        If IsDBNull(mydr("alteração")) = True Then
            Clientes.Alteração = Today
        Else
            Clientes.Alteração = mydr("alteração")
        End If
        If IsDBNull(mydr("cadastro")) = True Then
            Clientes.Cadastro = Today
        Else
            Clientes.Cadastro = mydr("cadastro")
        End If
        ' Null text becomes an empty string for anotações and cgccpf, but a single space for the
        ' text columns below, so code testing for a blank value must accept both.
        If IsDBNull(mydr("anotações")) = True Then
            Clientes.anotações = ""
        Else
            Clientes.anotações = mydr("anotações")
        End If
        If IsDBNull(mydr("cgccpf")) = True Then
            Clientes.CgcCpf = ""
        Else
            Clientes.CgcCpf = mydr("cgccpf")
        End If

        If IsDBNull(mydr("classificação")) = True Then
            Clientes.classificação = " "
        Else
            Clientes.classificação = CStr(mydr("classificação"))
        End If
        If IsDBNull(mydr("correspondência")) = True Then
            Clientes.correspondência = " "
        Else
            Clientes.correspondência = CStr(mydr("correspondência"))

        End If
        If IsDBNull(mydr("email")) = True Then
            Clientes.Email = " "
        Else
            Clientes.Email = CStr(mydr("email"))
        End If
        ' The check uses "emailNfe" and the read uses "emailnfe". This relies on the reader
        ' falling back to a case-insensitive name match.
        If IsDBNull(mydr("emailNfe")) = True Then
            Clientes.emailNfe = " "
        Else
            Clientes.emailNfe = CStr(mydr("emailnfe"))
        End If
        If IsDBNull(mydr("ipisuspenso")) = True Then
            Clientes.ipisuspenso = False
        Else
            Clientes.ipisuspenso = CBool(mydr("ipisuspenso"))
        End If
        If IsDBNull(mydr("limitecredito")) = True Then
            Clientes.LimiteCredito = 0
        Else
            ' Formatting to two decimals and converting back rounds the value, for example
            ' 1234.567 becomes 1234.57. The text must parse back under the same current culture
            ' that formatted it.
            Clientes.LimiteCredito = CDec(FormatNumber((mydr("limitecredito")), 2))
        End If
        If IsDBNull(mydr("nascto")) = True Then
            Clientes.nascto = Nothing
        Else
            Clientes.nascto = CDate(mydr("nascto"))
        End If
        If IsDBNull(mydr("pessoa")) = True Then
            Clientes.Pessoa = " "
        Else
            Clientes.Pessoa = CStr(mydr("pessoa"))
        End If
        If IsDBNull(mydr("profissão")) = True Then
            Clientes.profissão = " "
        Else
            Clientes.profissão = CStr(mydr("profissão"))
        End If
        If IsDBNull(mydr("Regiao")) = True Then
            Clientes.Regiao = " "
        Else
            Clientes.Regiao = CStr(mydr("regiao"))
        End If
        If IsDBNull(mydr("Representante")) = True Then
            Clientes.Representante = 0
        Else
            ' Val reads only leading numeric text, so "12abc" gives 12 and "abc" gives 0, before
            ' CInt converts the result.
            Clientes.Representante = CInt(Val(mydr("representante")))
        End If
        If IsDBNull(mydr("rg_inscr")) = True Then
            Clientes.Rg_inscr = " "
        Else
            Clientes.Rg_inscr = CStr(mydr("rg_inscr"))
        End If
        If IsDBNull(mydr("seguimento")) = True Then
            Clientes.seguimento = " "
        Else
            Clientes.seguimento = CStr(mydr("seguimento"))
        End If
        If IsDBNull(mydr("sexo")) = True Then
            Clientes.sexo = " "
        Else
            Clientes.sexo = CStr(mydr("sexo"))
        End If
        If IsDBNull(mydr("Situação")) = True Then
            Clientes.Situação = " "
        Else
            Clientes.Situação = CStr(mydr("situação"))
        End If
        If IsDBNull(mydr("sobrenome")) = True Then
            Clientes.Sobrenome = " "
        Else
            Clientes.Sobrenome = CStr(mydr("sobrenome"))
        End If
        If IsDBNull(mydr("suframa")) = True Then
            Clientes.suframa = " "
        Else
            Clientes.suframa = CStr(mydr("suframa"))
        End If
        ' Like nascto and unlike the dates above, a null last purchase date is left as Nothing.
        If IsDBNull(mydr("ultcompra")) = True Then
            Clientes.UltCompra = Nothing
        Else
            Clientes.UltCompra = CDate(mydr("ultcompra"))
        End If
        Return Clientes


    End Function

#End Region


End Class
End Namespace
