' Looks up a single intermediary in the Intermediarios table, either by CNPJ or by the empresa
' column. It uses the shared Conexao, cmd and MyDR and maps the first matching row through
' AtualizaCampos into a Model.Intermediador.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Intermediador
    Public Function ConsultarPorCNPJ(CNPJ As String)
        MySql = "select * from Intermediarios where CNPJ= ?"
        Return Consultar(MySql, CNPJ)
    End Function
    Public Function ConsultarPorNome(nome As String)
        MySql = "select * from Intermediarios where empresa= ?"
        Return Consultar(MySql, nome)
    End Function

    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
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
            ' Unlike the other lookups, errors are rethrown to the caller instead of shown in a
            ' message box; the Finally block still closes the connection first.
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Only empresa is null-checked and falls back to an empty string; cnpj is copied as read.
    ''' </summary>
    Private Function AtualizaCampos() As Object

        '---Atualiza a classe com os valores atuais-'
        Dim TabelaInter As New Model.Intermediador

        TabelaInter.CNPJ = MyDR("cnpj")
        If IsDBNull(MyDR("empresa")) Then
            TabelaInter.empresa = ""
        Else
            TabelaInter.empresa = MyDR("empresa")
        End If

        Return TabelaInter

    End Function
End Class
End Namespace
