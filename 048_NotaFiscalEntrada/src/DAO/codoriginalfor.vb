' Reads and inserts rows of codoriginalfor, which pairs a supplier code and a product code with an
' original code and a package count. Unlike the other readers here, Consultar and Inserir reuse
' the shared Conexao as it stands and open it only when it is closed. A read closes the connection
' again through CommandBehavior.CloseConnection when MyDR is closed. AtualizaCampos copies the
' current MyDR row.
Imports System.Data.OleDb
Imports NotaFiscalEntrada.Model

Namespace DAO
Public Class CodOriginalFor

	Public Function ConsultarCodOriginalCódigoFornecedor(Codfor As String, codpro As String)
		' Both keys are matched as quoted text with single quotes doubled, and only the first
		' matching row is mapped.
		MySql = "select * from codoriginalfor  where codfor= '" & Replace(Codfor, "'", "''") & "' and codpro='" & Replace(codpro, "'", "''") & "'"
		Return Consultar(MySql)
	End Function

	Public Function InserirCodOriginalCódigoFornecedor(Codfor As String, codpro As String, CodOrigFor As String, pacote As String)
		MySql = "insert into codoriginalfor (CodFor,CodPro,CodOriginal,Pacote)"
		MySql = MySql & " VALUES('" & Replace(Codfor, "'", "''") & "','" & Replace(codpro, "'", "''") & "','" & Replace(CodOrigFor, "'", "''") & "','" & Replace(pacote, "'", "''") & "')"
		Return Inserir(MySql)
	End Function

	Private Function Consultar(mysql As String)

		cmd = New OleDbCommand(mysql, Conexao)
		If Conexao.State = ConnectionState.Closed Then
			Conexao.Open()
		End If
		Try
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
			If MyDR.Read Then
				Return AtualizaCampos()
			Else
				Return Nothing
			End If
		Catch ex As Exception
			' Errors are rethrown to the caller instead of being shown in a message box.
			Throw ex
		Finally
			If MyDR IsNot Nothing Then MyDR.Close()
		End Try

	End Function


	''' <summary>
	''' Runs on the shared Conexao, opening it only when closed (state 0).
	''' </summary>
	Private Function Inserir(mysql As String)
		Dim affrows As Integer
		cmd = New OleDbCommand(mysql, Conexao)
		If Conexao.State = ConnectionState.Closed Then
			Conexao.Open()
		End If
		Try
			affrows = cmd.ExecuteNonQuery()
		Catch ex As Exception
			MsgBox("Erro Durante Inclusão. " & Err.Description, MsgBoxStyle.Critical)
		End Try

	End Function

	Private Function AtualizaCampos()
		Dim model As New Model.CodOriginalFor
		Try
			model.CodFor = MyDR.Item("codfor")
			If IsDBNull(MyDR.Item("codpro")) Then
				model.CodPro = " "
			Else
				model.CodPro = MyDR.Item("codpro")
			End If
			If IsDBNull(MyDR.Item("codOriginal")) Then
				model.CodOriginal = " "
			Else
				model.CodOriginal = MyDR.Item("codOriginal")
			End If
			If IsDBNull(MyDR.Item("pacote")) Then
				' A null pacote defaults to 1, while null codpro and codOriginal become a single
				' space.
				model.Pacote = 1
			Else
				model.Pacote = MyDR.Item("pacote")
			End If

		Catch ex As Exception
			' A read error shows a message box and still returns the partly filled model.
			MsgBox("Erro: " & Err.Description)
		End Try

		Return model
	End Function
End Class
End Namespace
