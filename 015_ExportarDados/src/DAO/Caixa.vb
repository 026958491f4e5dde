' Runs a parameterised month query on the caixa table using the shared mysql, conexao, cmd and
' mydr variables. It then copies every row into a Model.Caixa through AtualizaCampos, which reads
' whatever row the loop has positioned mydr on. The result is the filled list, or Nothing when
' there are no rows or the read fails.
Imports System.Data.OleDb

Namespace DAO
''' <summary>
''' Reads the caixa table into Model.Caixa records: a List(Of Model.Caixa), or Nothing when no row matches or the read
''' fails.
''' </summary>
Public Class caixa

    Public Function ConsultarcaixaporMês(Mês As Integer) As Object
        ' Only the month is compared, as in the orders' month query.
        mysql = "select * from caixa where month(data)= ? order by data, lançamento "
        conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, conexao)
        ' OleDb binds parameters by position, so the "?" name only has to line up with the single
        ' placeholder.
        cmd.Parameters.AddWithValue("?", Mês)
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' An empty result returns Nothing rather than an empty list; the Finally block still
            ' runs.
            If Not mydr.HasRows Then Return Nothing
            Dim ListarDaDb As New List(Of Model.Caixa)
            While mydr.Read
                ListarDaDb.Add(AtualizaCampos())
            End While
            Return ListarDaDb
        Catch ex As Exception
            ' After the message, control falls through to the Return Nothing below.
            MsgBox("Ocorreram Erros Durante Leitura do Caixa. " & Err.Description)
        Finally
            If conexao.State = ConnectionState.Open Then
                conexao.Close()
            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Call this only while mydr sits on a row, that is, inside the Read loop.
    ''' </summary>
    Private Function AtualizaCampos() As Model.Caixa
        Dim c As New Model.Caixa
        c.lançamento = mydr("lançamento")
        ' A null date leaves c.Data at its default Date value.
        If Not IsDBNull(mydr("data")) Then c.Data = mydr("data")
        c.DC = If(IsDBNull(mydr("DC")), "", mydr("DC"))
        c.Recebimento = If(IsDBNull(mydr("recebimento")), "", mydr("recebimento"))
        c.documento = If(IsDBNull(mydr("documento")), "", mydr("documento"))
        ' A null valor becomes 0, while null text columns become "".
        c.valor = If(IsDBNull(mydr("valor")), 0, mydr("valor"))
        c.pedidos = If(IsDBNull(mydr("pedidos")), "", mydr("pedidos"))
        c.obs = If(IsDBNull(mydr("obs")), "", mydr("obs"))
        Return c
    End Function

End Class
End Namespace
