' Reads customers from the clientes table into Model.Clientes objects, either one at a time by
' code or name, or as a list from SQL text the caller supplies. Single lookups go through the
' ParamArray Consultar, which binds values in order, maps only the first row and returns Nothing
' on no match or error. The batch path goes through ConsultarLote, which runs the SQL with no
' parameters and maps every row. Both leave the reader in mydr for AtualizaCampos, which maps
' whichever row the reader is on.
Imports ExportarDados.Model
Namespace DAO
Public Class clientes
    Public Function consultarClientePorCódigo(códigodoCliente As String)
        mysql = "select * from clientes where codigocliente=?"
        Return Consultar(mysql, If(códigodoCliente, ""))
    End Function
    Public Function consultarClientePorNome(NomeDoCliente As String)
        mysql = "select * from clientes where razaosocial=?"
        Return Consultar(mysql, If(NomeDoCliente, ""))
    End Function
    ''' <summary>
    ''' The sql text is run as given. It must return every column AtualizaCampos reads, otherwise
    ''' the first row raises an error and the whole call returns Nothing.
    ''' </summary>
    Public Function consultarClientePorLote(sql As String)
        Return ConsultarLote(sql)
    End Function
    ''' <summary>
    ''' Forwards an empty array, so no parameters are bound.
    ''' </summary>
    Private Function Consultar(mysql As String)
        Return Consultar(mysql, New String() {})
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As String)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        For Each parametro As String In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns a List(Of Model.Clientes) with one entry per row. It returns Nothing both when the
    ''' query has no rows and when it fails, never an empty list.
    ''' </summary>
    Private Function ConsultarLote(mysql As String)
        Dim lista As List(Of Model.Clientes)
        conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, conexao)
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If mydr.HasRows Then
                lista = New List(Of Model.Clientes)
                While (mydr.Read)
                    ' Each call maps the row the preceding Read moved to and builds a new model
                    ' object.
                    lista.Add(AtualizaCampos())
                End While
                Return lista
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
        ' Reached only when HasRows was false.
        Return Nothing
    End Function
    ''' <summary>
    ''' Called once per row. codigocliente and razaosocial are copied without a DBNull check. Other
    ''' null columns get defaults: Today for the two dates, an empty string for anotações and
    ''' cgccpf, a single space for most other text, False for the flags, 0 for the credit limit and
    ''' Nothing for the rest.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim detalhes As New Model.Clientes
        detalhes.CodigoCliente = mydr("codigocliente")
        detalhes.RazaoSocial = mydr("razaosocial")
        If IsDBNull(mydr("alteração")) Then
            detalhes.Alteração = Today
        Else
            detalhes.Alteração = mydr("alteração")
        End If
        If IsDBNull(mydr("cadastro")) Then
            detalhes.Cadastro = Today
        Else
            detalhes.Cadastro = mydr("cadastro")
        End If
        If IsDBNull(mydr("anotações")) Then
            detalhes.anotações = ""
        Else
            detalhes.anotações = mydr("anotações")
        End If
        If IsDBNull(mydr("cgccpf")) Then
            detalhes.CgcCpf = ""
        Else
            detalhes.CgcCpf = mydr("cgccpf")
        End If
        If IsDBNull(mydr("classificação")) Then
            detalhes.classificação = " "
        Else
            detalhes.classificação = mydr("classificação")
        End If
        If IsDBNull(mydr("correspondência")) Then
            detalhes.correspondência = " "
        Else
            detalhes.correspondência = mydr("correspondência")
        End If
        If IsDBNull(mydr("email")) Then
            detalhes.Email = " "
        Else
            detalhes.Email = mydr("email")
        End If
        If IsDBNull(mydr("emailNfe")) Then
            detalhes.emailNfe = " "
        Else
            detalhes.emailNfe = mydr("emailnfe")
        End If
        If IsDBNull(mydr("ipisuspenso")) Then
            detalhes.ipisuspenso = False
        Else
            detalhes.ipisuspenso = mydr("ipisuspenso")
        End If
        If IsDBNull(mydr("limitecredito")) Then
            detalhes.LimiteCredito = 0D
        Else
            ' FormatNumber rounds to two decimals as text in the current culture, and CDec parses
            ' that text back, so 1234.567 becomes 1234.57.
            detalhes.LimiteCredito = CDec(FormatNumber(mydr("limitecredito"), 2))
        End If
        If IsDBNull(mydr("nascto")) Then
            ' Assigning Nothing gives the property type's default value if it is a value type, for
            ' example 1/1/0001 for a Date.
            detalhes.nascto = Nothing
        Else
            detalhes.nascto = mydr("nascto")
        End If
        If IsDBNull(mydr("pessoa")) Then
            detalhes.Pessoa = " "
        Else
            detalhes.Pessoa = mydr("pessoa")
        End If
        If IsDBNull(mydr("profissão")) Then
            detalhes.profissão = " "
        Else
            detalhes.profissão = mydr("profissão")
        End If
        If IsDBNull(mydr("Regiao")) Then
            detalhes.Regiao = " "
        Else
            detalhes.Regiao = mydr("regiao")
        End If
        If IsDBNull(mydr("Representante")) Then
            detalhes.Representante = Nothing
        Else
            ' Val reads only the leading numeric part, so "12A" gives 12, and CInt rounds any
            ' fraction to an Integer.
            detalhes.Representante = CInt(Val(mydr("representante")))
        End If
        If IsDBNull(mydr("rg_inscr")) Then
            detalhes.Rg_inscr = " "
        Else
            detalhes.Rg_inscr = mydr("rg_inscr")
        End If
        If IsDBNull(mydr("seguimento")) Then
            detalhes.seguimento = " "
        Else
            detalhes.seguimento = mydr("seguimento")
        End If
        If IsDBNull(mydr("sexo")) Then
            detalhes.sexo = " "
        Else
            detalhes.sexo = mydr("sexo")
        End If
        If IsDBNull(mydr("Situação")) Then
            detalhes.Situação = " "
        Else
            detalhes.Situação = mydr("situação")
        End If
        If IsDBNull(mydr("sobrenome")) Then
            detalhes.Sobrenome = " "
        Else
            detalhes.Sobrenome = mydr("sobrenome")
        End If
        If IsDBNull(mydr("suframa")) Then
            detalhes.suframa = " "
        Else
            detalhes.suframa = mydr("suframa")
        End If
        If IsDBNull(mydr("ultcompra")) Then
            detalhes.UltCompra = Nothing
        Else
            detalhes.UltCompra = mydr("ultcompra")
        End If
        If IsDBNull(mydr("parametro1")) Then
            detalhes.Parametro1 = Nothing
        Else
            detalhes.Parametro1 = mydr("parametro1")
        End If
        If IsDBNull(mydr("parametro2")) Then
            detalhes.parametro2 = Nothing
        Else
            detalhes.parametro2 = mydr("parametro2")
        End If
        If IsDBNull(mydr("BloquearFrete")) Then
            detalhes.BloquearFrete = False
        Else
            detalhes.BloquearFrete = mydr("BloquearFrete")
        End If
        If IsDBNull(mydr("GerarBoleto")) Then
            detalhes.GerarBoleto = False
        Else
            detalhes.GerarBoleto = mydr("GerarBoleto")
        End If

        Return detalhes

    End Function
End Class
End Namespace
