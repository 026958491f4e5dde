' Looks up one customer in the clientes table, by code or by razaosocial, and maps the first
' matching row to a Model.Clientes. Both public methods put a parameterized query in the shared
' MySql and call Consultar. Consultar opens an OleDb connection, reads into the shared MyDR and
' calls AtualizaCampos for the first row. When no row is found or the read fails, it shows a
' message, sets ws_erro to 1 and ends without a return value, so callers get Nothing.
Imports System.Data
Imports System.Data.OleDb
Imports Caixa.Model


Namespace DAO
Public Class clientes


    Public Function consultarClientePorCódigo(ByVal códigodoCliente As String)

        ' A Nothing code becomes an empty string, so the positional parameter is still bound.
        MySql = "select * from clientes where codigocliente= ?"
        Return Consultar(MySql, If(códigodoCliente, ""))
    End Function
    Public Function consultarClientePorNome(ByVal NomeDoCliente As String)

        ' Matches the name exactly; if several rows share it, only the first row read is used.
        MySql = "select * from clientes where razaosocial= ?"
        Return Consultar(MySql, If(NomeDoCliente, ""))
    End Function


    ''' <summary>
    ''' ws_erro is set to 1 on failure but is not reset on success here, so callers that test it
    ''' need to clear it first.
    ''' </summary>
    Private Function Consultar(mysql As String, Optional valor As String = Nothing)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        If valor IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", valor)
        End If
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read is used instead of HasRows because only the first row is needed; any further
            ' rows are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                ws_erro = 1
                MsgBox("Cliente Não Localizado.")
            End If
        Catch ex As Exception
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Clientes. " & Err.Description)
        Finally
            If Conexao.State = System.Data.ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Each nullable column gets a default: dates get Nothing, numbers get 0, most text gets a
    ''' single space and HorarioEntrega gets an empty string. codigocliente, ipisuspenso and
    ''' razaosocial are copied without a DBNull check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim cliwrk As New Model.Clientes
        With cliwrk
            If IsDBNull(MyDR("alteração")) Then
                .Alteração = Nothing
            Else
                .Alteração = MyDR("alteração")
            End If
            If IsDBNull(MyDR("anotações")) Then
                .anotações = " "
            Else
                .anotações = MyDR("anotações")
            End If
            If IsDBNull(MyDR("cadastro")) Then
                .Cadastro = Nothing
            Else
                .Cadastro = MyDR("cadastro")
            End If
            If IsDBNull(MyDR("cgccpf")) Then
                .CgcCpf = 0
            Else
                .CgcCpf = MyDR("cgccpf")
            End If
            If IsDBNull(MyDR("classificação")) Then
                .classificação = 0
            Else
                .classificação = MyDR("classificação")
            End If
            .CodigoCliente = MyDR("codigocliente")
            If IsDBNull(MyDR("correspondência")) Then
                .correspondência = 0
            Else
                .correspondência = MyDR("correspondência")
            End If
            If IsDBNull(MyDR("email")) Then
                .Email = " "
            Else
                .Email = MyDR("email")
            End If
            If IsDBNull(MyDR("emailnfe")) Then
                .emailNfe = " "
            Else
                .emailNfe = MyDR("emailnfe")
            End If
            .ipisuspenso = MyDR("ipisuspenso")
            If IsDBNull(MyDR("limitecredito")) Then
                .LimiteCredito = 0
            Else
                .LimiteCredito = MyDR("limitecredito")
            End If
            If IsDBNull(MyDR("nascto")) Then
                .nascto = Nothing
            Else
                .nascto = MyDR("nascto")
            End If
            If IsDBNull(MyDR("pessoa")) Then
                ' No earlier line in this method sets Pessoa, so this warning depends on the
                ' initial value of a new Model.Clientes. Pessoa is derived below either way.
                If Trim(.Pessoa) = "" Then
                    MsgBox("Verificar Tipo de Pessoa (Física/Jurídica) No Cadastro do Cliente.", MsgBoxStyle.Critical)
                End If
                ' This relies on CgcCpf being set above, so keep that order. A value of more than
                ' 11 digits gives "J", otherwise "F".
                If Len(EliminaPontoseBarras(.CgcCpf)) > 11 Then
                    .Pessoa = "J"
                Else
                    .Pessoa = "F"
                End If
            Else
                .Pessoa = MyDR("pessoa")
            End If
            If IsDBNull(MyDR("profissão")) Then
                .profissão = 0
            Else
                .profissão = MyDR("profissão")
            End If
            .RazaoSocial = MyDR("razaosocial")
            If IsDBNull(MyDR("regiao")) Then
                .Regiao = 0
            Else
                .Regiao = MyDR("regiao")
            End If
            If IsDBNull(MyDR("representante")) Then
                .Representante = 0
            Else
                .Representante = MyDR("representante")
            End If
            If IsDBNull(MyDR("rg_inscr")) Then
                .Rg_inscr = 0
            Else
                .Rg_inscr = MyDR("rg_inscr")
            End If
            If IsDBNull(MyDR("seguimento")) Then
                .seguimento = 0
            Else
                .seguimento = MyDR("seguimento")
            End If
            If IsDBNull(MyDR("sexo")) Then
                .sexo = 0
            Else
                .sexo = MyDR("sexo")
            End If
            If IsDBNull(MyDR("situação")) Then
                .Situação = 0
            Else
                .Situação = MyDR("situação")
            End If
            If IsDBNull(MyDR("sobrenome")) Then
                .Sobrenome = " "
            Else
                .Sobrenome = MyDR("sobrenome")
            End If
            If IsDBNull(MyDR("suframa")) Then
                .suframa = " "
            Else
                .suframa = MyDR("suframa")
            End If
            If IsDBNull(MyDR("ultcompra")) Then
                .UltCompra = Nothing
            Else
                .UltCompra = MyDR("ultcompra")
            End If
            ' The column is HorarioEntregaMercadoria, but the property it fills is HorarioEntrega.
            If IsDBNull(MyDR("HorarioEntregaMercadoria")) Then
                .HorarioEntrega = ""
            Else
                .HorarioEntrega = MyDR("HorarioEntregaMercadoria")
            End If
            Return cliwrk
        End With
    End Function

End Class
End Namespace
