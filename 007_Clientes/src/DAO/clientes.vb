' Loads customer records from the database named by ConnectionString into Model.Clientes objects.
' Lookups by code or by razaosocial return one customer, while the list queries return every
' customer with a non-empty email. The shared MySql, cmd, MyDR and Conexao variables are
' reassigned on every call. AtualizaCampos reads the current row of MyDR, so it only works between
' Read() and the connection closing. Errors are shown in a message box and returned as Nothing.
Imports System.Data.OleDb
Imports Clientes.Model
Namespace DAO
Public Class clientes


    Public Function consultarClientePorCódigo(ByVal códigodoCliente As String)
        MySql = "select * from clientes where codigocliente= ?"
        Return Consultar(MySql, códigodoCliente)
    End Function
    ''' <summary>
    ''' Matches razaosocial exactly, but only the first matching row is returned even when several
    ''' customers share the name.
    ''' </summary>
    Public Function consultarClientePorNome(ByVal NomeDoCliente As String)
        MySql = "select * from clientes where razaosocial= ?"
        Return Consultar(MySql, NomeDoCliente)
    End Function


    Public Function ConsultarListaDeClientes(ByVal código As Integer, ByVal filtro As String) As List(Of Global.Clientes.Model.Clientes)

        ' email <> '' drops both empty and NULL emails, since a NULL comparison is never true.
        ' filtro is appended verbatim, so it must start with a space and a complete SQL clause
        ' such as " and ...", or be empty.
        MySql = "select * from clientes where email <> '' " & filtro
        Return ConsultarLista(MySql)

    End Function
    Public Function ConsultarListaDeClientesPorFaixa(ByVal códigoInicial As Integer, ByVal códigoFinal As Integer, ByVal filtro As String) As List(Of Global.Clientes.Model.Clientes)

        ' The range is inclusive at both ends. For códigoInicial 10, códigoFinal 20 and filtro ""
        ' the text ends "codigocliente >= 10 and codigocliente <=20". A non-empty filtro is glued
        ' straight onto the 20, so it needs a leading space.
        MySql = "select * from clientes where email <> '' and codigocliente >= " & códigoInicial & " and codigocliente <=" & códigoFinal & filtro
        Return ConsultarLista(MySql)

    End Function


    Private Function Consultar(mysql As String, ParamArray valores() As Object)

        Conexao = New OleDbConnection(ConnectionString)

        cmd = New OleDbCommand(mysql, Conexao)
        ' Parameters are positional, one per ? in mysql, in the order given.
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                Return AtualizaCampos()
            Else
                Return Nothing

            End If


        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function
    Private Function ConsultarLista(mysql As String)

        Conexao = New OleDbConnection(ConnectionString)

        cmd = New OleDbCommand(mysql, Conexao)
        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' No rows yields Nothing rather than an empty list, even though the public methods
            ' declare a List return type.
            If MyDR.HasRows Then
                Dim Lista As New List(Of Global.Clientes.Model.Clientes)
                While MyDR.Read()

                    Lista.Add(AtualizaCampos())

                End While
                Return Lista
            Else
                Return Nothing
            End If



        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    ''' <summary>
    ''' Unlike the company mapper, most missing text fields here become a single space " ", not "".
    ''' anotações and cgccpf are the exceptions and become "".
    ''' </summary>
    Private Function AtualizaCampos()
        Dim p As New Global.Clientes.Model.Clientes
        p.CodigoCliente = MyDR.Item("codigocliente")
        p.RazaoSocial = MyDR.Item("razaosocial")

        ' Missing alteração and cadastro dates are replaced with today's date, so they are never
        ' empty on the returned object.
        If IsDBNull(MyDR.Item("alteração")) Then p.Alteração = Today Else p.Alteração = MyDR.Item("alteração")
        If IsDBNull(MyDR.Item("cadastro")) Then p.Cadastro = Today Else p.Cadastro = MyDR.Item("cadastro")
        If IsDBNull(MyDR.Item("anotações")) Then p.anotações = "" Else p.anotações = MyDR.Item("anotações")
        If IsDBNull(MyDR.Item("cgccpf")) Then p.CgcCpf = "" Else p.CgcCpf = MyDR.Item("cgccpf")
        If IsDBNull(MyDR.Item("classificação")) Then p.classificação = " " Else p.classificação = MyDR.Item("classificação")
        If IsDBNull(MyDR.Item("correspondência")) Then p.correspondência = " " Else p.correspondência = MyDR.Item("correspondência")
        If IsDBNull(MyDR.Item("email")) Then p.Email = " " Else p.Email = MyDR.Item("email")
        If IsDBNull(MyDR.Item("emailNfe")) Then p.emailNfe = " " Else p.emailNfe = MyDR.Item("emailnfe")

        If IsDBNull(MyDR.Item("ipisuspenso")) Then p.ipisuspenso = False Else p.ipisuspenso = MyDR.Item("ipisuspenso")
        ' FormatNumber rounds to two decimals and returns text in the current culture's format.
        ' For example, 1234.5 becomes "1,234.50" under an en-US culture.
        If IsDBNull(MyDR.Item("limitecredito")) Then p.LimiteCredito = 0 Else p.LimiteCredito = FormatNumber(MyDR.Item("limitecredito"), 2)
        If IsDBNull(MyDR.Item("nascto")) Then p.nascto = Nothing Else p.nascto = MyDR.Item("nascto")
        If IsDBNull(MyDR.Item("pessoa")) Then p.Pessoa = " " Else p.Pessoa = MyDR.Item("pessoa")
        If IsDBNull(MyDR.Item("profissão")) Then p.profissão = " " Else p.profissão = MyDR.Item("profissão")
        If IsDBNull(MyDR.Item("Regiao")) Then p.Regiao = " " Else p.Regiao = MyDR.Item("regiao")

        ' Val keeps only the leading numeric part of the value. For example, "12A" gives 12 and
        ' "A12" gives 0.
        If IsDBNull(MyDR.Item("Representante")) Then p.Representante = 0 Else p.Representante = Val(MyDR.Item("representante"))
        If IsDBNull(MyDR.Item("rg_inscr")) Then p.Rg_inscr = " " Else p.Rg_inscr = MyDR.Item("rg_inscr")
        If IsDBNull(MyDR.Item("seguimento")) Then p.seguimento = " " Else p.seguimento = MyDR.Item("seguimento")
        If IsDBNull(MyDR.Item("sexo")) Then p.sexo = " " Else p.sexo = MyDR.Item("sexo")
        If IsDBNull(MyDR.Item("Situação")) Then p.Situação = " " Else p.Situação = MyDR.Item("situação")
        If IsDBNull(MyDR.Item("sobrenome")) Then p.Sobrenome = " " Else p.Sobrenome = MyDR.Item("sobrenome")
        If IsDBNull(MyDR.Item("suframa")) Then p.suframa = " " Else p.suframa = MyDR.Item("suframa")

        ' Unlike alteração and cadastro, a missing ultcompra is left as Nothing rather than
        ' replaced with today.
        If IsDBNull(MyDR.Item("ultcompra")) Then p.UltCompra = Nothing Else p.UltCompra = MyDR.Item("ultcompra")

        If IsDBNull(MyDR.Item("parametro1")) Then p.Parametro1 = Nothing Else p.Parametro1 = MyDR.Item("parametro1")
        If IsDBNull(MyDR.Item("parametro2")) Then p.parametro2 = Nothing Else p.parametro2 = MyDR.Item("parametro2")

        ' Missing BloquearFrete and GerarBoleto flags default to False.
        If IsDBNull(MyDR.Item("BloquearFrete")) Then p.BloquearFrete = False Else p.BloquearFrete = MyDR.Item("BloquearFrete")
        If IsDBNull(MyDR.Item("GerarBoleto")) Then p.GerarBoleto = False Else p.GerarBoleto = MyDR.Item("GerarBoleto")
        Return p
    End Function

End Class
End Namespace
