' Loads customer records from an OLE DB table and turns each row into a Model.Clientes object,
' either one record looked up by code or name, or a list of customers that have an email address.
' The public lookups only build SQL text and pass it to Consultar or ConsultarLista. Those open a
' new connection, run the query and call AtualizaCampos for each row read. The query text,
' connection, command and reader are shared variables rather than locals, so one query must finish
' before another starts on the same state.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Gerador_Relatório_Excel.Model

Namespace DAO
Public Class clientes
    ''' <summary>
    ''' Returns the first matching customer, or Nothing when no row matches or the query fails; a
    ''' Nothing argument is sent as an empty string.
    ''' </summary>
    Public Function consultarClientePorCódigo(códigodoCliente As String)
        mysql = "select * from clientes where codigocliente= ?"
        Return Consultar(mysql, If(códigodoCliente, ""))
    End Function
    Public Function consultarClientePorNome(NomeDoCliente As String)
        ' OLE DB binds "?" placeholders by position, so the parameter name Consultar gives
        ' ("@codigocliente") does not stop it from filling this razaosocial condition.
        mysql = "select * from clientes where razaosocial= ?"
        Return Consultar(mysql, If(NomeDoCliente, ""))
    End Function

    ''' <summary>
    ''' Only rows with a non-empty email are read, and Nothing is returned rather than an empty list
    ''' when none qualify.
    ''' </summary>
    Public Function ConsultarListaDeClientes(código As Integer) As List(Of Model.Clientes)
        mysql = "select * from clientes where email <> '' "
        Return CType(ConsultarLista(mysql), List(Of Model.Clientes))
    End Function

    Public Function ConsultarListaDeClientesPorFaixa(códigoInicial As Integer, códigoFinal As Integer) As List(Of Model.Clientes)
        ' Both bounds are inclusive: 10 and 20 return customers 10 through 20 that have an email.
        ' The integers are written straight into the SQL text.
        mysql = "select * from clientes where email <> '' and codigocliente >= " & CStr(códigoInicial) & " and codigocliente <=" & CStr(códigoFinal)
        Return CType(ConsultarLista(mysql), List(Of Model.Clientes))
    End Function

    ''' <summary>
    ''' Reads at most one row. With no row it returns Nothing, and on any exception it shows a
    ''' message box and also returns Nothing, so callers cannot tell "not found" from "failed".
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, Optional ByVal parametro As Object = Nothing)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(mysql, Conexao)
        If parametro IsNot Nothing Then
            ' At most one parameter is ever added, so the SQL passed here must contain exactly one
            ' placeholder when a value is given.
            cmd.Parameters.AddWithValue("@codigocliente", parametro)
        End If

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, and the Finally block
            ' also closes the connection if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' AtualizaCampos reads whatever row MyDR points at, so it must run after Read has
                ' returned True.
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

    Private Function ConsultarLista(ByVal mysql As String)
        Conexao = New System.Data.OleDb.OleDbConnection(ConnectionString)
        cmd = New System.Data.OleDb.OleDbCommand(mysql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' A query with no rows returns Nothing here, not an empty list.
            If MyDR.HasRows Then
                Dim ClientesList As New List(Of Model.Clientes)

                While MyDR.Read()
                    ClientesList.Add(AtualizaCampos())

                End While

                Return ClientesList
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

    ''' <summary>
    ''' Copies the reader's current row into a new model, replacing each DBNull with a fixed
    ''' default. Creation and change dates become today, some text fields become "" and others a
    ''' single space, nascto and UltCompra stay Nothing, flags become False and numbers 0.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Fornecedores As New Model.Clientes
        With Fornecedores
            .CodigoCliente = MyDR("codigocliente")
            .RazaoSocial = MyDR("razaosocial")

            If IsDBNull(MyDR("alteração")) Then
                .Alteração = Today
            Else
                .Alteração = CDate(MyDR("alteração"))
            End If

            If IsDBNull(MyDR("cadastro")) Then
                .Cadastro = Today
            Else
                .Cadastro = CDate(MyDR("cadastro"))
            End If

            If IsDBNull(MyDR("anotações")) Then
                .anotações = ""
            Else
                .anotações = CStr(MyDR("anotações"))
            End If

            If IsDBNull(MyDR("cgccpf")) Then
                .CgcCpf = ""
            Else
                .CgcCpf = CStr(MyDR("cgccpf"))
            End If

            If IsDBNull(MyDR("classificação")) Then
                .classificação = " "
            Else
                .classificação = CStr(MyDR("classificação"))
            End If

            If IsDBNull(MyDR("correspondência")) Then
                .correspondência = " "
            Else
                .correspondência = CStr(MyDR("correspondência"))
            End If


            If IsDBNull(MyDR("email")) Then
                .Email = " "
            Else
                .Email = CStr(MyDR("email"))
            End If

            If IsDBNull(MyDR("emailNfe")) Then
                ' Column lookups by name fall back to a case-insensitive match, so "emailNfe" and
                ' "emailnfe" refer to the same column.
                .emailNfe = " "
            Else
                .emailNfe = CStr(MyDR("emailnfe"))
            End If

            If IsDBNull(MyDR("ipisuspenso")) Then
                .ipisuspenso = False
            Else
                .ipisuspenso = CBool(MyDR("ipisuspenso"))
            End If

            If IsDBNull(MyDR("limitecredito")) Then
                .LimiteCredito = 0
            Else
                ' Rounds to two decimals through text: for example, 1234.567 becomes "1,234.57" in
                ' the current culture's format, which CDec then parses back as 1234.57.
                .LimiteCredito = CDec(FormatNumber(MyDR("limitecredito"), 2))
            End If

            If IsDBNull(MyDR("nascto")) Then
                .nascto = Nothing
            Else
                .nascto = CDate(MyDR("nascto"))
            End If

            If IsDBNull(MyDR("pessoa")) Then
                .Pessoa = " "
            Else
                .Pessoa = CStr(MyDR("pessoa"))
            End If

            If IsDBNull(MyDR("profissão")) Then
                .profissão = " "
            Else
                .profissão = CStr(MyDR("profissão"))
            End If

            If IsDBNull(MyDR("Regiao")) Then
                .Regiao = " "
            Else
                .Regiao = CStr(MyDR("regiao"))
            End If

            If IsDBNull(MyDR("Representante")) Then
                .Representante = 0
            Else
                ' Val reads only the leading numeric part, so "12abc" gives 12, and text with no
                ' leading digits gives 0.
                .Representante = CInt(Val(MyDR("representante")))
            End If


            If IsDBNull(MyDR("rg_inscr")) Then
                .Rg_inscr = " "
            Else
                .Rg_inscr = CStr(MyDR("rg_inscr"))
            End If

            If IsDBNull(MyDR("seguimento")) Then
                .seguimento = " "
            Else
                .seguimento = CStr(MyDR("seguimento"))
            End If

            If IsDBNull(MyDR("sexo")) Then
                .sexo = " "
            Else
                .sexo = CStr(MyDR("sexo"))
            End If

            If IsDBNull(MyDR("Situação")) Then
                .Situação = " "
            Else
                .Situação = CStr(MyDR("situação"))
            End If

            If IsDBNull(MyDR("sobrenome")) Then
                .Sobrenome = " "
            Else
                .Sobrenome = CStr(MyDR("sobrenome"))
            End If

            If IsDBNull(MyDR("suframa")) Then
                .suframa = " "
            Else
                .suframa = CStr(MyDR("suframa"))
            End If


            If IsDBNull(MyDR("ultcompra")) Then
                .UltCompra = Nothing
            Else
                .UltCompra = CDate(MyDR("ultcompra"))
            End If

            ' These two parameter fields default to Nothing rather than to a space like the other
            ' text fields.
            If IsDBNull(MyDR("parametro1")) Then
                .Parametro1 = Nothing
            Else
                .Parametro1 = CStr(MyDR("parametro1"))
            End If

            If IsDBNull(MyDR("parametro2")) Then
                .parametro2 = Nothing
            Else
                .parametro2 = CStr(MyDR("parametro2"))
            End If

            If IsDBNull(MyDR("BloquearFrete")) Then
                .BloquearFrete = False
            Else
                .BloquearFrete = CBool(MyDR("BloquearFrete"))
            End If

            Return Fornecedores
        End With
    End Function
End Class
End Namespace
