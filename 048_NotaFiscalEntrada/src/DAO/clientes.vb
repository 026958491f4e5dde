' Reads customer records from the clientes table and maps them to Model.Clientes objects. A single
' customer is found by code, CNPJ/CPF or company name, or a list is built of customers with a
' non-empty email. Public lookups build SQL into MySql and hand it to one of three private
' readers, which open a fresh connection into the shared Conexao, cmd and MyDR. AtualizaCampos
' then copies the current MyDR row field by field. Single-row readers return the first matching
' row or Nothing, and any error shows a message box and yields Nothing.
Imports System.Data.OleDb
Imports NotaFiscalEntrada.Model

Namespace DAO
   Public Class clientes

	Public Function consultarClientePorCódigo(códigodoCliente As String)
		' The ? placeholder is filled by the two-argument Consultar, so the code value needs no
		' quote escaping.
		MySql = "select * from clientes where codigocliente= ?"
		Return Consultar(MySql, códigodoCliente)
	End Function

	Public Function consultarClientePorCNPJ(CNPJ As String)
		' Unlike the code and name lookups, the CNPJ is concatenated into the literal with its
		' single quotes doubled.
		MySql = "select * from clientes where cgccpf= '" & Replace(CNPJ, "'", "''") & "'"
		Return Consultar(MySql)
	End Function

	Public Function consultarClientePorNome(NomeDoCliente As String)
		MySql = "select * from clientes where razaosocial= ?"
		Return Consultar(MySql, NomeDoCliente)
	End Function

	Public Function ConsultarListaDeClientes(código As Integer) As List(Of Model.Clientes)
		' Under SQL comparison rules, email <> '' excludes both empty and null emails.
		MySql = "select * from clientes where email <> '' "
		Return ConsultarLista(MySql)
	End Function

	Public Function ConsultarListaDeClientesPorFaixa(códigoInicial As Integer, códigoFinal As Integer) As List(Of Model.Clientes)
		' Both bounds are inclusive: códigoInicial 10 and códigoFinal 20 give codigocliente >= 10
		' and codigocliente <=20, still limited to customers with an email.
		MySql = "select * from clientes where email <> '' and codigocliente >= " & códigoInicial & " and codigocliente <=" & códigoFinal
		Return ConsultarLista(MySql)
	End Function

	Private Function Consultar(mysql As String)
		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)
		Try
			cmd.Connection.Open()
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

			If MyDR.Read Then
				Return AtualizaCampos()
			Else
				Return Nothing
			End If
		Catch ex As Exception
			MsgBox("Erro: " & Err.Description)
			Return Nothing
		Finally
			If Conexao.State = ConnectionState.Open Then
				Conexao.Close()
			End If
		End Try

	End Function

	''' <summary>
	''' OleDb binds parameters by position, not by name, so the single "?" parameter fills the one
	''' placeholder in mysql.
	''' </summary>
	Private Function Consultar(mysql As String, valor As String)
		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)
		cmd.Parameters.AddWithValue("?", valor)
		Try
			cmd.Connection.Open()
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

			If MyDR.Read Then
				Return AtualizaCampos()
			Else
				Return Nothing
			End If
		Catch ex As Exception
			MsgBox("Erro: " & Err.Description)
			Return Nothing
		Finally
			If Conexao.State = ConnectionState.Open Then
				Conexao.Close()
			End If
		End Try

	End Function

	Private Function ConsultarLista(mysql As String)
		Conexao = New OleDbConnection(ConnectionString)
		cmd = New OleDbCommand(mysql, Conexao)
		Try
			cmd.Connection.Open()
			MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

			' HasRows is checked first, so an empty result returns Nothing rather than an empty
			' list, the same value returned on error.
			If MyDR.HasRows Then
				Dim l As New List(Of Model.Clientes)
				Do While MyDR.Read
					' Each AtualizaCampos call reads MyDR's current row, so it must stay inside
					' the Read loop.
					l.Add(AtualizaCampos())
				Loop
				Return l
			Else
				Return Nothing
			End If
		Catch ex As Exception
			MsgBox("Erro: " & Err.Description)
			Return Nothing
		Finally
			If Conexao.State = ConnectionState.Open Then
				Conexao.Close()
			End If
		End Try

	End Function

	''' <summary>
	''' codigocliente and razaosocial are read without a null check. Null alteração and cadastro
	''' default to Today, anotações and cgccpf to an empty string, and the other text fields to a
	''' single space. Null flags become False and null numbers become 0.
	''' </summary>
	Private Function AtualizaCampos()
		Dim model As New Model.Clientes

		model.CodigoCliente = MyDR.Item("codigocliente")
		model.RazaoSocial = MyDR.Item("razaosocial")
		If IsDBNull(MyDR.Item("alteração")) Then
			model.Alteração = Today
		Else
			model.Alteração = MyDR.Item("alteração")
		End If

		If IsDBNull(MyDR.Item("cadastro")) Then
			model.Cadastro = Today
		Else
			model.Cadastro = MyDR.Item("cadastro")
		End If

		If IsDBNull(MyDR.Item("anotações")) Then
			model.anotações = ""
		Else
			model.anotações = MyDR.Item("anotações")
		End If
		If IsDBNull(MyDR.Item("cgccpf")) Then
			model.CgcCpf = ""
		Else
			model.CgcCpf = MyDR.Item("cgccpf")
		End If
		If IsDBNull(MyDR.Item("classificação")) Then
			model.classificação = " "
		Else
			model.classificação = MyDR.Item("classificação")
		End If

		If IsDBNull(MyDR.Item("correspondência")) Then
			model.correspondência = " "
		Else
			model.correspondência = MyDR.Item("correspondência")
		End If

		If IsDBNull(MyDR.Item("email")) Then
			model.Email = " "
		Else
			model.Email = MyDR.Item("email")
		End If

		If IsDBNull(MyDR.Item("emailNfe")) Then
			model.emailNfe = " "
		Else
			model.emailNfe = MyDR.Item("emailnfe")
		End If

        If IsDBNull(MyDR.Item("ipisuspenso")) Then
            model.ipisuspenso = False
        Else
            model.ipisuspenso = MyDR.Item("ipisuspenso")
        End If

        If IsDBNull(MyDR.Item("limitecredito")) Then
            model.LimiteCredito = 0
        Else
            ' FormatNumber turns the value into text with two decimals before it is assigned; for
            ' example, 1234.5 becomes "1,234.50" under en-US settings.
            model.LimiteCredito = FormatNumber(MyDR.Item("limitecredito"), 2)
        End If

        If IsDBNull(MyDR.Item("nascto")) Then
            model.nascto = Nothing
        Else
            model.nascto = MyDR.Item("nascto")
        End If

		If IsDBNull(MyDR.Item("pessoa")) Then
			model.Pessoa = " "
		Else
			model.Pessoa = MyDR.Item("pessoa")
		End If

		If IsDBNull(MyDR.Item("profissão")) Then
			model.profissão = " "
		Else
			model.profissão = MyDR.Item("profissão")
		End If

		If IsDBNull(MyDR.Item("Regiao")) Then
			model.Regiao = " "
		Else
			model.Regiao = MyDR.Item("regiao")
		End If

        If IsDBNull(MyDR.Item("Representante")) Then
            model.Representante = 0
        Else
            ' Val reads leading digits from the value's text, so "12abc" gives 12 and non-numeric
            ' text gives 0.
            model.Representante = Val(MyDR.Item("representante"))
        End If

        If IsDBNull(MyDR.Item("rg_inscr")) Then
            model.Rg_inscr = " "
        Else
            model.Rg_inscr = MyDR.Item("rg_inscr")
        End If

        If IsDBNull(MyDR.Item("seguimento")) Then
            model.seguimento = " "
        Else
            model.seguimento = MyDR.Item("seguimento")
        End If

        If IsDBNull(MyDR.Item("sexo")) Then
            model.sexo = " "
        Else
            model.sexo = MyDR.Item("sexo")
        End If

        If IsDBNull(MyDR.Item("Situação")) Then
            model.Situação = " "
        Else
            model.Situação = MyDR.Item("situação")
        End If

        If IsDBNull(MyDR.Item("sobrenome")) Then
            model.Sobrenome = " "
        Else
            model.Sobrenome = MyDR.Item("sobrenome")
        End If

        If IsDBNull(MyDR.Item("suframa")) Then
            model.suframa = " "
        Else
            model.suframa = MyDR.Item("suframa")
        End If

        If IsDBNull(MyDR.Item("ultcompra")) Then
            model.UltCompra = Nothing
        Else
            model.UltCompra = MyDR.Item("ultcompra")
        End If

        If IsDBNull(MyDR.Item("parametro1")) Then
            model.Parametro1 = Nothing
        Else
            model.Parametro1 = MyDR.Item("parametro1")
        End If

        If IsDBNull(MyDR.Item("parametro2")) Then
            model.parametro2 = Nothing
        Else
            model.parametro2 = MyDR.Item("parametro2")
        End If

        If IsDBNull(MyDR.Item("BloquearFrete")) Then
            model.BloquearFrete = False
        Else
            model.BloquearFrete = MyDR.Item("BloquearFrete")
        End If

        If IsDBNull(MyDR.Item("GerarBoleto")) Then
            model.GerarBoleto = False
        Else
            model.GerarBoleto = MyDR.Item("GerarBoleto")
        End If

		Return model


	End Function

End Class
End Namespace
