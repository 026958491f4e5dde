' Loads one budget header by its number from the orçamentos table over OLE DB and copies its
' columns into a Model.Orçamentos. ConsultarOrçamentoPorNúmero puts the query text in the shared
' mysql variable and passes it to Consultar. Consultar opens the connection, runs the query into
' the shared mydr reader and, if a row exists, calls AtualizaCampos to copy its columns.
' AtualizaCampos depends on mydr already sitting on a row, so it must only be called from inside
' Consultar.
Imports System.Data.OleDb
Imports Frete_Calcular.Model


Namespace DAO
Public Class Orçamentos

    
    ''' <summary>
    ''' Declared without a return type, so it returns Object, holding either a Model.Orçamentos or
    ''' Nothing when no budget has that number.
    ''' </summary>
    Public Function ConsultarOrçamentoPorNúmero(Número As Double)
        mysql = "select * from orçamentos where número= ?"

        Return Consultar(mysql, Número)

    End Function
    Private Function Consultar(mysql As String, Número As Double)
        
        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' The value is bound to the ? placeholder by position, since OLE DB does not match
        ' parameters by name.
        cmd.Parameters.AddWithValue("@número", Número)

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is read; any further rows with the same número are
            ' ignored.
            If mydr.Read Then
                ' AtualizaCampos runs before the Finally block closes the connection, so the
                ' reader is still open while the columns are copied.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Function

    Private Function AtualizaCampos()

        Dim item As New Model.Orçamentos

        With item
            ' número is read without a DBNull check, while every other column below maps DBNull to
            ' a fallback value.
            .número = mydr("número")
            If IsDBNull(mydr("data")) Then .data = Nothing Else .data = mydr("data")
            ' cliente falls back to an explicit 0, while data, Valor1 to Valor6 and Frete take
            ' Nothing, the default of each property's type.
            If IsDBNull(mydr("cliente")) Then .cliente = 0 Else .cliente = mydr("cliente")
            If IsDBNull(mydr("objeto")) Then .objeto = "" Else .objeto = mydr("objeto")
            If IsDBNull(mydr("marca")) Then .marca = "" Else .marca = mydr("marca")
            If IsDBNull(mydr("modêlo")) Then .modêlo = "" Else .modêlo = mydr("modêlo")
            If IsDBNull(mydr("côr")) Then .côr = "" Else .côr = mydr("côr")
            If IsDBNull(mydr("série")) Then .série = "" Else .série = mydr("série")
            If IsDBNull(mydr("ano")) Then .ano = "" Else .ano = mydr("ano")
            If IsDBNull(mydr("obs")) Then .obs = "" Else .obs = mydr("obs")
            If IsDBNull(mydr("vendedor")) Then .vendedor = "" Else .vendedor = mydr("vendedor")
            If IsDBNull(mydr("flag")) Then .flag = "" Else .flag = mydr("flag")
            If IsDBNull(mydr("prazo")) Then .prazo = "" Else .prazo = mydr("prazo")
            If IsDBNull(mydr("condições")) Then .condições = "" Else .condições = mydr("condições")

            If IsDBNull(mydr("Anotação1")) Then .Anotação1 = "" Else .Anotação1 = mydr("Anotação1")
            If IsDBNull(mydr("Anotação2")) Then .Anotação2 = "" Else .Anotação2 = mydr("Anotação2")
            If IsDBNull(mydr("Anotação3")) Then .Anotação3 = "" Else .Anotação3 = mydr("Anotação3")
            If IsDBNull(mydr("Anotação4")) Then .Anotação4 = "" Else .Anotação4 = mydr("Anotação4")
            If IsDBNull(mydr("Anotação5")) Then .Anotação5 = "" Else .Anotação5 = mydr("Anotação5")
            If IsDBNull(mydr("Anotação6")) Then .Anotação6 = "" Else .Anotação6 = mydr("Anotação6")

            If IsDBNull(mydr("Label14")) Then .Label14 = "" Else .Label14 = mydr("Label14")
            If IsDBNull(mydr("Label15")) Then .Label15 = "" Else .Label15 = mydr("Label15")
            If IsDBNull(mydr("Label22")) Then .Label22 = "" Else .Label22 = mydr("Label22")
            If IsDBNull(mydr("Valor1")) Then .Valor1 = Nothing Else .Valor1 = mydr("Valor1")
            If IsDBNull(mydr("valor2")) Then .Valor2 = Nothing Else .Valor2 = mydr("valor2")
            If IsDBNull(mydr("Valor3")) Then .Valor3 = Nothing Else .Valor3 = mydr("Valor3")
            If IsDBNull(mydr("Valor4")) Then .Valor4 = Nothing Else .Valor4 = mydr("Valor4")
            If IsDBNull(mydr("Valor5")) Then .Valor5 = Nothing Else .Valor5 = mydr("Valor5")
            If IsDBNull(mydr("Valor6")) Then .Valor6 = Nothing Else .Valor6 = mydr("Valor6")
            If IsDBNull(mydr("Frete")) Then .frete = Nothing Else .frete = mydr("Frete")
            'faz de acordo com mysql - se seu campo entao esta vazio deixe-o zero ou nao
            If IsDBNull(mydr("volumes")) Then .Volumes = 0 Else .Volumes = mydr("volumes")

        End With

        Return item
    End Function


End Class
End Namespace
