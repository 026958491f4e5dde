' Loads one row of the situação table by integer code or by description and maps it to a
' Model.Situação. Both lookups go through Consultar, which fills ? placeholders in order and reads
' the first row of the shared reader MyDR. It passes that row to AtualizaCampos, and no match or
' an error gives Nothing.
Imports System.Data.OleDb
Imports Orçamento.Model

Namespace DAO
Public Class Situação

    Public Function ConsultarSituaçãoPorCódigo(códigoSituação As Integer)
        ' The code is an Integer, so only digits are appended, as in "sit_codigo= 3". Consultar
        ' then receives no values and binds no parameters.
        sql = "select * from situação where sit_codigo= " & códigoSituação
        Return Consultar(sql)
    End Function
    Public Function ConsultarSituaçãoPorDescrição(DescriçãoSituação As String)
        sql = "select * from situação where sit_descrição= ?"
        Return Consultar(sql, If(DescriçãoSituação, ""))
    End Function
    Private Function Consultar(sql As String, ParamArray valores() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        For Each valor As Object In valores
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
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos()
        Dim objSituação As New Model.Situação

        objSituação.Sit_codigo = MyDR("sit_codigo")
        ' A null description becomes a single space; otherwise it is trimmed with no space
        ' appended.
        If IsDBNull(MyDR("sit_descrição")) = True Then
            objSituação.sit_descrição = " "
        Else objSituação.sit_descrição = Trim(MyDR("sit_descrição"))
        End If

        Return objSituação
    End Function
End Class
End Namespace
