' Looks up the header of one incoming invoice by invoice number and supplier code in the company
' database. ConsultarNotaPorNúmero passes the query to Consultar, which reads only the first row
' and maps it through AtualizaCampos into a Model.NFEntrada. It returns Nothing when no row
' matches or an error occurs.
Imports System.Data.OleDb
Namespace DAO
Public Class NFEntrada
    Public Function ConsultarNotaPorNúmero(número As String, CodFor As Double)
        ' Unlike the item query, the number is not trimmed here, so surrounding spaces will stop
        ' it from matching.
        MySql = "select * from entradas where nfiscal=? and codfor =" & CodFor
        Return Consultar(MySql, número)
    End Function

    'Consulta  generica ao banco de dados
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionstringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            cmd.Parameters.Add(New OleDbParameter("?", If(parametro, "")))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ''verifica se retornou algum valor da tabela
            If MyDR.Read Then
                Consultar = AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            'Fecha a conexão com o banco de dados
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim objNotaEntrada As New Model.NFEntrada
        With objNotaEntrada
            .NFiscal = MyDR.Item("nfiscal")
            .CodFor = MyDR.Item("codfor")
            ' Only chave is checked for DBNull and becomes "" when empty. The other columns are
            ' copied as they are.
            If IsDBNull(MyDR.Item("chave")) Then .Chave = "" Else .Chave = MyDR.Item("chave")
            .valor = MyDR.Item("valor")
            .emissão = MyDR.Item("emissão")
        End With
        Return objNotaEntrada
    End Function
End Class
End Namespace
