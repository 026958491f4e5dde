' Runs SQL text through OLE DB, either as a non-query command or as an existence check that
' reports whether the query returns at least one row. Each call builds a new connection from
' ConnectionString into the shared Conexao and cmd variables and shows any error in a message box.
Imports System.Data.OleDb

Namespace DAO
   Public Class Comando

	Public Function ExecutarComando(Instrução As String)
		Return Consultar(Instrução)
	End Function

	Public Function ConsultarExisteRegistro(Instrução As String)
		Return ConsultarExiste(Instrução)
	End Function

	Private Function Consultar(mysql As String)

		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)
		Try
			cmd = New OleDbCommand(mysql, Conexao)
			cmd.Connection.Open()
			cmd.ExecuteNonQuery()

			Return True

		Catch ex As Exception
			MsgBox("Erro ao executar comando. " & Err.Description)

			Return False

		Finally
			Conexao.Close()
		End Try

	End Function

	Private Function ConsultarExiste(mysql As String)

		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)

		Try
			cmd.Connection.Open()
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)


			If MyDR.Read Then
				Return True
			Else

				Return False
			End If


		Catch ex As Exception
			' The read failure is also flagged by setting ws_erro to 1; nothing in this class
			' resets it on success.
			ws_erro = 1
			MsgBox("Ocorreram Erros Durante Leitura. " & Err.Description)

		Finally
			If Conexao.State = ConnectionState.Open Then
				Conexao.Close()
			End If
		End Try
	End Function

End Class
End Namespace
