' Looks up one customer by code or by exact company name and maps the first matching row to a
' Model.Clientes. It follows the same path as the company lookup: the SQL goes in mysql, Consultar
' binds the value, opens a new connection and reads one row, and AtualizaCampos copies it from the
' shared MyDr.
Imports GerarBoletoApi.Model
Imports System.Data.OleDb
Namespace DAO
Public Class clientes
    Private connectionString As String
    Sub New(ByVal conn As String)
        connectionString = conn
    End Sub
    Public Function consultarClientePorCódigo(ByVal códigodoCliente As String)
        mysql = "select * from clientes where codigocliente= ?"
        Return Consultar(mysql, códigodoCliente)
    End Function
    Public Function consultarClientePorNome(ByVal NomeDoCliente As String)
        mysql = "select * from clientes where razaosocial= ?"
        Return Consultar(mysql, NomeDoCliente)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try

            cmd.Connection.Open()

            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Nothing is returned both when no row matches and, after a message box, when anything
            ' fails, so callers cannot tell the two apart.
            If MyDr.Read Then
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
    ''' Missing alteração and cadastro dates become today, while nascto and UltCompra stay Nothing;
    ''' many text fields default to a single space rather than an empty string.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim cliente As New Model.Clientes
        With cliente
            .CodigoCliente = MyDr("codigocliente")
            .RazaoSocial = MyDr("razaosocial")
            If IsDBNull(MyDr("alteração")) Then .Alteração = Today Else .Alteração = MyDr("alteração")
            If IsDBNull(MyDr("cadastro")) Then .Cadastro = Today Else .Cadastro = MyDr("cadastro")
            If IsDBNull(MyDr("anotações")) Then .anotações = "" Else .anotações = MyDr("anotações")
            If IsDBNull(MyDr("cgccpf")) Then .CgcCpf = "" Else .CgcCpf = MyDr("cgccpf")
            If IsDBNull(MyDr("classificação")) Then .classificação = " " Else .classificação = MyDr("classificação")
            If IsDBNull(MyDr("correspondência")) Then .correspondência = " " Else .correspondência = MyDr("correspondência")
            ' Both e-mail fields are trimmed, so a padded stored value comes back without
            ' surrounding spaces.
            If IsDBNull(MyDr("email")) Then .Email = "" Else .Email = MyDr("email").trim
            If IsDBNull(MyDr("emailNfe")) Then .emailNfe = "" Else .emailNfe = MyDr("emailnfe").trim
            If IsDBNull(MyDr("ipisuspenso")) Then .ipisuspenso = False Else .ipisuspenso = MyDr("ipisuspenso")
            ' FormatNumber rounds to two decimals and returns text with the current culture's
            ' separators, e.g. 1234.5 becomes "1,234.50" under en-US, before it is stored in
            ' LimiteCredito.
            If IsDBNull(MyDr("limitecredito")) Then .LimiteCredito = 0 Else .LimiteCredito = FormatNumber(MyDr("limitecredito"), 2)
            If IsDBNull(MyDr("nascto")) Then .nascto = Nothing Else .nascto = MyDr("nascto")
            If IsDBNull(MyDr("pessoa")) Then .Pessoa = " " Else .Pessoa = MyDr("pessoa")
            If IsDBNull(MyDr("profissão")) Then .profissão = " " Else .profissão = MyDr("profissão")
            If IsDBNull(MyDr("Regiao")) Then .Regiao = " " Else .Regiao = MyDr("regiao")
            ' Val reads the leading number and stops at the first other character, so "12A" gives
            ' 12 and text with no leading digits gives 0.
            If IsDBNull(MyDr("Representante")) Then .Representante = 0 Else .Representante = Val(MyDr("representante"))
            If IsDBNull(MyDr("rg_inscr")) Then .Rg_inscr = " " Else .Rg_inscr = MyDr("rg_inscr")
            If IsDBNull(MyDr("seguimento")) Then .seguimento = " " Else .seguimento = MyDr("seguimento")
            If IsDBNull(MyDr("sexo")) Then .sexo = " " Else .sexo = MyDr("sexo")
            If IsDBNull(MyDr("Situação")) Then .Situação = " " Else .Situação = MyDr("situação")
            If IsDBNull(MyDr("sobrenome")) Then .Sobrenome = " " Else .Sobrenome = MyDr("sobrenome")
            If IsDBNull(MyDr("suframa")) Then .suframa = " " Else .suframa = MyDr("suframa")
            If IsDBNull(MyDr("ultcompra")) Then .UltCompra = Nothing Else .UltCompra = MyDr("ultcompra")
        End With
        Return cliente

    End Function

End Class
End Namespace
