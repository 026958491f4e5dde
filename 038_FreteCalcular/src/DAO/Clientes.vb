' Reads one clientes row by customer code into a Model.Clientes and substitutes defaults for null
' optional columns. It returns Nothing when no row matches, and also when the query fails, after
' showing the error in a message box. Consultar binds each extra argument to the next "?" in
' order.
Namespace DAO
Public Class Clientes

    Public Function consultarClientePorCódigo(códigodoCliente As String)
        mysql = "select * from clientes where codigocliente= ?"
        ' Val turns the code into a number, so "0042" becomes 42, and text with no leading digits
        ' becomes 0.
        Return Consultar(mysql, Val(códigodoCliente))
    End Function

    Private Function Consultar(ByVal mysql As String, ParamArray valores() As Object) As Object
        Conexao = New OleDb.OleDbConnection(connectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is mapped, and this happens before the Finally closes the
            ' connection.
            If mydr.Read Then
                Return AtualizaCampos()
            End If
            Return Nothing
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos() As Model.Clientes
        Dim oClientes As New Model.Clientes
        oClientes.CodigoCliente = mydr("codigocliente")
        oClientes.RazaoSocial = mydr("razaosocial")
        ' Null columns get fixed defaults: cgccpf gets "", rg_inscr and email get a single space,
        ' pessoa gets "F" and bloquearFrete gets False.
        If IsDBNull(mydr("cgccpf")) Then oClientes.CgcCpf = "" Else oClientes.CgcCpf = mydr("cgccpf")
        If IsDBNull(mydr("rg_inscr")) Then oClientes.Rg_inscr = " " Else oClientes.Rg_inscr = mydr("rg_inscr")
        If IsDBNull(mydr("pessoa")) Then oClientes.Pessoa = "F" Else oClientes.Pessoa = mydr("pessoa")
        If IsDBNull(mydr("email")) Then oClientes.Email = " " Else oClientes.Email = mydr("email")
        If IsDBNull(mydr("bloquearFrete")) Then oClientes.BloquearFrete = False Else oClientes.BloquearFrete = mydr("bloquearFrete")
        Return oClientes
    End Function
End Class
End Namespace
