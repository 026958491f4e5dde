' Finds one client in the clientes table, either by client code or by exact company name, and
' builds a Model.Clientes from the row. Both public lookups only set the SQL and pass their single
' value to Consultar. Consultar binds that value to the "?" placeholder, opens the connection,
' reads the first row and calls AtualizaCampos. AtualizaCampos reads through the shared reader
' MyDR, so it depends on Consultar having positioned it. A missing row or any exception returns
' Nothing, after the error has been shown.
Imports System.Data.OleDb
Imports Orçamento.Model

Imports orçamento.OrcamentoModulo


Namespace DAO
Public Class clientes

    Public Function consultarClientePorCódigo(códigodoCliente As String)

        sql = "select * from clientes where codigocliente= ?"

        Return Consultar(sql, códigodoCliente)

    End Function

    Public Function consultarClientePorNome(NomeDoCliente As String)

        ' The match on razaosocial is exact, and if several clients share the name, only the first
        ' row read is returned.
        sql = "select * from clientes where razaosocial= ?"

        Return Consultar(sql, NomeDoCliente)

    End Function

    ''' <summary>
    ''' Passes an empty array, so no parameters are bound and the SQL must contain no "?"
    ''' placeholders.
    ''' </summary>
    Private Function Consultar(sql As String)
        Return Consultar(sql, New String() {})
    End Function

    Private Function Consultar(sql As String, ParamArray valores() As String)
        Conexao = New OleDbConnection(connectionString)

        cmd = New OleDbCommand(sql, Conexao)

        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try

            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)


            If MyDR.Read Then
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

    ''' <summary>
    ''' DBNull defaults differ by column: alteração and cadastro take today's date, and anotações
    ''' and cgccpf take "". Most other text fields take a single space, ipisuspenso takes False and
    ''' the numbers take 0. nascto, ultcompra and consumidorfinal take Nothing. codigocliente and
    ''' razaosocial are copied without a DBNull check.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim cliente As New Model.Clientes




        cliente.CodigoCliente = MyDR("codigocliente")
        cliente.RazaoSocial = MyDR("razaosocial")
        If IsDBNull(MyDR("alteração")) Then
            cliente.Alteração = Today
        Else
            cliente.Alteração = MyDR("alteração")
        End If
        If IsDBNull(MyDR("cadastro")) Then
            cliente.Cadastro = Today
        Else
            cliente.Cadastro = MyDR("cadastro")
        End If
        If IsDBNull(MyDR("anotações")) Then
            cliente.anotações = ""
        Else
            cliente.anotações = MyDR("anotações")
        End If


        If IsDBNull(MyDR("cgccpf")) Then
            cliente.CgcCpf = ""
        Else

            cliente.CgcCpf = MyDR("cgccpf")
        End If
        If IsDBNull(MyDR("classificação")) Then
            cliente.classificação = " "
        Else

            cliente.classificação = MyDR("classificação")
        End If
        If IsDBNull(MyDR("correspondência")) Then
            cliente.correspondência = " "
        Else

            cliente.correspondência = MyDR("correspondência")
        End If
        If IsDBNull(MyDR("email")) Then
            cliente.Email = " "
        Else
            cliente.Email = MyDR("email")
        End If
        ' The reader's name lookup falls back to case-insensitive matching, so "emailNfe" and
        ' "emailnfe" reach the same column, as do "Regiao" and "regiao".
        If IsDBNull(MyDR("emailNfe")) Then
            cliente.emailNfe = " "
        Else
            cliente.emailNfe = MyDR("emailnfe")
        End If
        If IsDBNull(MyDR("ipisuspenso")) Then
            cliente.ipisuspenso = False
        Else
            cliente.ipisuspenso = MyDR("ipisuspenso")
        End If

        If IsDBNull(MyDR("limitecredito")) Then
            cliente.LimiteCredito = 0
        Else
            ' FormatNumber rounds to two decimals and returns grouped text, so 1234.567 becomes
            ' "1,234.57" under an English culture before it is assigned to LimiteCredito.
            cliente.LimiteCredito = FormatNumber(MyDR("limitecredito"), 2)
        End If
        If IsDBNull(MyDR("nascto")) Then
            cliente.nascto = Nothing
        Else
            cliente.nascto = MyDR("nascto")
        End If
        If IsDBNull(MyDR("pessoa")) Then
            cliente.Pessoa = " "
        Else
            cliente.Pessoa = MyDR("pessoa")
        End If
        If IsDBNull(MyDR("profissão")) Then
            cliente.profissão = " "
        Else
            cliente.profissão = MyDR("profissão")

        End If
        If IsDBNull(MyDR("Regiao")) Then
            cliente.Regiao = " "
        Else
            cliente.Regiao = MyDR("regiao")
        End If

        If IsDBNull(MyDR("Representante")) Then
            cliente.Representante = 0
        Else
            ' Val reads only the leading number, so "12A" gives 12, and text that does not start
            ' with a digit gives 0.
            cliente.Representante = Val(MyDR("representante"))
        End If
        If IsDBNull(MyDR("rg_inscr")) Then
            cliente.Rg_inscr = " "
        Else
            cliente.Rg_inscr = MyDR("rg_inscr")
        End If
        If IsDBNull(MyDR("seguimento")) Then
            cliente.seguimento = " "
        Else
            cliente.seguimento = MyDR("seguimento")
        End If
        If IsDBNull(MyDR("sexo")) Then
            cliente.sexo = " "
        Else
            cliente.sexo = MyDR("sexo")
        End If
        If IsDBNull(MyDR("Situação")) Then
            cliente.Situação = " "
        Else
            cliente.Situação = MyDR("situação")
        End If
        If IsDBNull(MyDR("sobrenome")) Then
            cliente.Sobrenome = " "
        Else
            cliente.Sobrenome = MyDR("sobrenome")
        End If

        If IsDBNull(MyDR("suframa")) Then
            cliente.suframa = " "
        Else
            cliente.suframa = MyDR("suframa")
        End If
        If IsDBNull(MyDR("ultcompra")) Then
            cliente.UltCompra = Nothing
        Else
            cliente.UltCompra = MyDR("ultcompra")
        End If
        If IsDBNull(MyDR("consumidorfinal")) Then
            cliente.ConsumidorFinal = Nothing
        Else
            cliente.ConsumidorFinal = MyDR("consumidorfinal")
        End If


        Return cliente

    End Function

End Class
End Namespace
