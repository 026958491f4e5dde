' Fetches one payment form by code or by description and maps it to a Model.FormaPagto. Both
' lookups set the shared MySql text and call Consultar. Consultar uses only the first row of the
' shared reader MyDR, returns Nothing when no row comes back and rethrows errors to the caller.
Namespace DAO
Public Class FormaPagto

    Public Sub New()

    End Sub

    Public Function ConsultarFormaPorCódigo(ByVal Código As Integer)

        ' The code is written into the SQL text itself, so Código 3 gives "select * from
        ' formapagto where códigopagto= 3" and no parameter is bound.
        MySql = "select * from formapagto where códigopagto= " & Código & ""
        Return Consultar(MySql)

    End Function

    Public Function ConsultarFormaPagtoPorDescrição(ByVal Descrição As String)

        MySql = "select * from formapagto where Descriçãopagto= ?"
        Return Consultar(MySql, If(Descrição, ""))

    End Function

    Private Function Consultar(ByVal mysql As String, Optional ByVal valor As Object = Nothing)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New Data.OleDb.OleDbCommand(mysql, Conexao)
        ' A parameter is bound only when a value is passed, which lets the code lookup run without
        ' one.
        If valor IsNot Nothing Then
            cmd.Parameters.AddWithValue("?", valor)
        End If

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read() Then

                Return AtualizaCampos()

            Else
                Return Nothing
            End If

        Catch EX As Exception
            Throw EX
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function


    Private Function AtualizaCampos()

        Dim formaPagto As New Model.FormaPagto

        'Coluna Código
        formaPagto.CódigoPagto = MyDR("códigopagto")

        'Coluna Descrição
        If IsDBNull(MyDR("Descriçãopagto")) Then
            formaPagto.DescriçãoPagto = ""
        Else
            formaPagto.DescriçãoPagto = MyDR("Descriçãopagto")
        End If

        'Coluna ReceberPago
        formaPagto.ReceberPago = Not IsDBNull(MyDR("ReceberPago")) AndAlso CBool(MyDR("ReceberPago"))

        Return formaPagto

    End Function

End Class
End Namespace
