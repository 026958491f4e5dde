' Looks up a purchase order by its número and maps the first matching row into a Model.Compras.
' ConsultarPorPedido builds the SQL into MySql, and Consultar opens a fresh connection and fills
' the shared MyDR reader. AtualizaCampos then reads the current row of MyDR, so it must only run
' after a successful Read.
Imports System.Data.OleDb
Imports NotaFiscalEntrada.Model

Namespace DAO
Public Class Compras

	Public Function ConsultarPorPedido(pedido As String)
		' Single quotes in the order number are doubled, so 12'A is sent as '12''A' inside the
		' literal.
		MySql = "select * from compras  where número= '" & Replace(pedido, "'", "''") & "'"
		Return Consultar(MySql)
	End Function

	Private Function Consultar(mysql As String)
		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)
		Try
			cmd.Connection.Open()
			' The Finally block closes MyDR, which closes the connection through CloseConnection,
			' and closes the connection itself if the reader was never opened.
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

			If MyDR.Read Then
				Return AtualizaCampos()
			Else
				' Nothing is returned both when no row matches and, after the message box, when
				' the query fails.
				Return Nothing
			End If
		Catch ex As Exception
			MsgBox("Erro: " & Err.Description)
			Return Nothing
		Finally
			If MyDR IsNot Nothing Then MyDR.Close()
			Conexao.Close()
		End Try

	End Function

	''' <summary>
	''' Null date fields become Nothing and null text fields become an empty string; número is read
	''' without a null check.
	''' </summary>
	Private Function AtualizaCampos()
		Dim model As New Model.Compras

		model.Número = MyDR.Item("número")
		If IsDBNull(MyDR.Item("datapedido")) Then
			model.DataPedido = Nothing
		Else
			model.DataPedido = MyDR.Item("datapedido")
		End If
		If IsDBNull(MyDR.Item("CodFor")) Then
			model.CodFor = ""
		Else
			model.CodFor = MyDR.Item("CodFor")
		End If
		If IsDBNull(MyDR.Item("Condições")) Then
			model.Condições = ""
		Else
			model.Condições = MyDR.Item("Condições")
		End If
		If IsDBNull(MyDR.Item("Obs")) Then
			model.Obs = ""
		Else
			model.Obs = MyDR.Item("Obs")
		End If

		If IsDBNull(MyDR.Item("DataPrevista")) Then
			model.DataPrevista = Nothing
		Else
			model.DataPrevista = MyDR.Item("DataPrevista")
		End If

		If IsDBNull(MyDR.Item("HoraPrevista")) Then
			model.HoraPrevista = ""
		Else
			model.HoraPrevista = MyDR.Item("HoraPrevista")
		End If

		If IsDBNull(MyDR.Item("DataRecebida")) Then
			model.DataRecebida = Nothing
		Else
			model.DataRecebida = MyDR.Item("DataRecebida")
		End If

		If IsDBNull(MyDR.Item("Contato")) Then
			model.Contato = ""
		Else
			model.Contato = MyDR.Item("Contato")
		End If

		If IsDBNull(MyDR.Item("situação")) Then
			model.situação = ""
		Else
			model.situação = MyDR.Item("situação")
		End If

		If IsDBNull(MyDR.Item("comprador")) Then
			model.comprador = ""
		Else
			model.comprador = MyDR.Item("comprador")
		End If


		Return model
	End Function

End Class
End Namespace
