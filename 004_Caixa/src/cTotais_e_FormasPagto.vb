''' <summary>
''' Totals the cash-register amounts of one document by payment type into shared variables such as
''' Dinheiro_SAT and CartaoCredito_SAT, using the connection, command and reader fields shared
''' elsewhere.
''' </summary>
Public Class cTotais_e_FormasPagto
    
    Public Sub Relaciona_FormasPagto_e_Valores(PedNum As String)

        Try
            ' Begin with DataBase Connection
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            ' SQL Statement
            Sql = "select c.recebimento,c.valor,f.tipo from caixa c,formapagto f where c.documento = ? and f.descriçãopagto = c.recebimento"
            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            ' A Nothing document number is sent as an empty string.
            cmd.Parameters.AddWithValue("?", If(PedNum, ""))
            ' Begin Reading...
            MyDR = cmd.ExecuteReader()
            
            ' The totals are reset only when rows come back; with no rows, they keep the values
            ' from the previous call.
            If MyDR.HasRows Then
                Dinheiro_SAT = 0
                CartaoCredito_SAT = 0
                CartaoDebito_SAT = 0
                Cheque_SAT = 0
                Outros_SAT = 0
                While MyDR.Read
                    ' Any type code other than these five is ignored, so its amount goes into none
                    ' of the totals.
                    Select Case MyDR("Tipo")
                        Case Is = "DIN" : Dinheiro_SAT += MyDR("valor")
                        Case Is = "CTC" : CartaoCredito_SAT += MyDR("valor")
                        Case Is = "CTD" : CartaoDebito_SAT += MyDR("valor")
                        Case Is = "CHE" : Cheque_SAT += MyDR("valor")
                        Case Is = "OUT" : Outros_SAT += MyDR("valor")
                    End Select
                End While
            End If

        Catch ex As Exception
            ' The error is only shown, not rethrown, so the totals may hold a partial sum when the
            ' caller continues.
            MsgBox(" Function Relaciona FormasPagto e Valores " & ex.Message)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try
    End Sub
End Class
