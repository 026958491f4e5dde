' Looks up one customer in the clientes table, either by customer code or by exact company name,
' and maps the first matching row to a Model.Clientes. Both public lookups set the shared MySql
' field and call Consultar. Consultar binds the single value to the ? placeholder, opens a new
' connection, stores the reader in the shared MyDR field and calls AtualizaCampos on the current
' row. No match and a failed query both return Nothing; a failure also shows a message box.
Imports System.Data.OleDb
Imports Recebimentos.Model

Namespace DAO

Public Class clientes

    ''' <summary>
    ''' The code is bound as given, with Nothing replaced by an empty string; returns Nothing if no
    ''' customer has this code.
    ''' </summary>
    Public Function consultarClientePorCódigo(códigodoCliente As String)
        MySql = "select * from clientes where codigocliente= ?"
        Return Consultar(MySql, códigodoCliente)

    End Function
    ''' <summary>
    ''' Compares razaosocial for equality, not by prefix or LIKE, so the name must match the stored
    ''' value exactly. When several customers share a name, only the first row returned is used.
    ''' </summary>
    Public Function consultarClientePorNome(NomeDoCliente As String)
        MySql = "select * from clientes where razaosocial= ?"
        Return Consultar(MySql, NomeDoCliente)

    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro In parametros
            ' The single ? is filled by position from parametros.
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            'abrindo conexão
            cmd.Connection.Open()
            'declarando a classe como retornando dados
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            'Se tiver conteudo na tabela então SIM
            If MyDR.Read = True Then
                ' The mapping runs before Finally closes the connection, while MyDR still points
                ' at the matched row.
                Return AtualizaCampos()
            Else
                ''mensagem de erro
                Return Nothing

            End If
        Catch ex As Exception
            ' The caller gets Nothing here, the same value as for an unknown customer.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'fecha conexão independente de erro ou não
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function


    ''' <summary>
    ''' codigocliente and razaosocial are copied with no NULL check; every other column falls back
    ''' to a default when NULL.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim cliente = New Model.Clientes
        cliente.CodigoCliente = MyDR("codigocliente")
        cliente.RazaoSocial = MyDR("razaosocial")
        If IsDBNull(MyDR("alteração")) Then
            ' A missing change date becomes today's date, as does a missing registration date
            ' below, so the object cannot tell a stored date from a filled-in one.
            cliente.Alteração = Today
        Else
            cliente.Alteração = MyDR("alteração")
        End If
        ''cadastro
        If IsDBNull(MyDR("cadastro")) Then
            cliente.Cadastro = Today
        Else
            cliente.Cadastro = MyDR("cadastro")
        End If
        'anotações
        If IsDBNull(MyDR("anotações")) Then
            ' The defaults differ: anotações and cgccpf fall back to an empty string, while most
            ' other text columns fall back to a single space " ". Code that tests for blank text
            ' must handle both.
            cliente.anotações = ""
        Else
            cliente.anotações = MyDR("anotações")
        End If
        'cgccpf
        If IsDBNull(MyDR("cgccpf")) Then
            cliente.CgcCpf = ""
        Else
            cliente.CgcCpf = MyDR("cgccpf")
        End If
        'classificação
        If IsDBNull(MyDR("classificação")) Then
            cliente.classificação = " "
        Else
            cliente.classificação = MyDR("classificação")
        End If
        'correspondência
        If IsDBNull(MyDR("correspondência")) Then
            cliente.correspondência = " "
        Else
            cliente.correspondência = MyDR("correspondência")
        End If
        'email
        If IsDBNull(MyDR("email")) Then
            cliente.Email = " "
        Else
            cliente.Email = MyDR("email")
        End If
        'emailNfe
        If IsDBNull(MyDR("emailNfe")) Then
            cliente.emailNfe = " "
        Else
            ' OleDbDataReader first tries a case-sensitive name lookup and then a case-insensitive
            ' one, so emailNfe and emailnfe find the same column. The accented column names must
            ' still match the table's spelling.
            cliente.emailNfe = MyDR("emailnfe")
        End If
        'ipisuspenso
        If IsDBNull(MyDR("ipisuspenso")) Then
            ' A NULL flag is treated as False.
            cliente.ipisuspenso = False
        Else
            cliente.ipisuspenso = MyDR("ipisuspenso")
        End If
        'limitecredito
        If IsDBNull(MyDR("limitecredito")) Then
            cliente.LimiteCredito = Nothing
        Else
            ' FormatNumber turns the limit into a two-decimal string using the current culture
            ' before it is assigned; for example, 1500 gives "1,500.00" under en-US.
            cliente.LimiteCredito = FormatNumber(MyDR("limitecredito"), 2)
        End If

        'nascto
        If IsDBNull(MyDR("nascto")) Then
            cliente.nascto = Nothing
        Else
            cliente.nascto = MyDR("nascto")
        End If
        'pessoa
        If IsDBNull(MyDR("pessoa")) Then
            cliente.Pessoa = " "
        Else
            cliente.Pessoa = MyDR("pessoa")
        End If
        'profissao
        If IsDBNull(MyDR("profissão")) Then
            cliente.profissão = " "
        Else
            cliente.profissão = MyDR("profissão")
        End If
        ''regiao
        If IsDBNull(MyDR("Regiao")) Then
            cliente.Regiao = " "
        Else
            cliente.Regiao = MyDR("regiao")
        End If
        ''representante
        If IsDBNull(MyDR("Representante")) Then
            ' A NULL representative becomes 0.
            cliente.Representante = 0
        Else
            ' Val keeps only the leading numeric part: "12A" gives 12, and text with no leading
            ' digits gives 0, the same as NULL.
            cliente.Representante = Val(MyDR("representante"))
        End If
        ''rg_inscr
        If IsDBNull(MyDR("rg_inscr")) Then
            cliente.Rg_inscr = " "
        Else
            cliente.Rg_inscr = MyDR("rg_inscr")
        End If
        'seguimento
        If IsDBNull(MyDR("seguimento")) Then
            cliente.seguimento = " "
        Else
            cliente.seguimento = MyDR("seguimento")
        End If
        ''sexo
        If IsDBNull(MyDR("sexo")) Then
            cliente.sexo = " "
        Else
            cliente.sexo = MyDR("sexo")
        End If
        ''Situação
        If IsDBNull(MyDR("Situação")) Then
            cliente.Situação = " "
        Else
            cliente.Situação = MyDR("situação")
        End If
        ''sobrenome
        If IsDBNull(MyDR("sobrenome")) Then
            cliente.Sobrenome = " "
        Else
            cliente.Sobrenome = MyDR("sobrenome")
        End If
        ''suframa
        If IsDBNull(MyDR("suframa")) Then
            cliente.suframa = " "
        Else
            cliente.suframa = MyDR("suframa")
        End If
        ''ultcompra
        If IsDBNull(MyDR("ultcompra")) Then
            ' A NULL last-purchase date is stored as Nothing.
            cliente.UltCompra = Nothing
        Else
            cliente.UltCompra = MyDR("ultcompra")
        End If
        Return cliente
    End Function
End Class
End Namespace
