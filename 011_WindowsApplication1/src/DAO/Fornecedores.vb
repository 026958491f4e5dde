' Loads one supplier record from the fornecedores table by its code and turns it into a
' Model.Fornecedores object. ConsultarPorCódigo builds the query text, Consultar runs it, and
' AtualizaCampos copies the current reader row into the model. The connection, command, reader and
' query-text variables are shared state that this class does not declare, so each call overwrites
' them. Callers receive Nothing when no row matches or when an error occurs.
Imports WindowsApplication1.DAO.ComprasModulo
Imports WindowsApplication1.Model


Namespace DAO
Public Class Fornecedores

  ''' <summary>
  ''' Has no As clause, so it returns Object: either a Model.Fornecedores instance or Nothing.
  ''' </summary>
  Public Function ConsultarPorCódigo(ByVal código As Double)
    ' The query text goes into the shared MySql variable and is then passed on explicitly.
    MySql = "select * from fornecedores  where forn_codigo= ?"

    Return Consultar(MySql, código)

  End Function

  ''' <summary>
  ''' Opens a fresh connection, runs the query, and maps only the first returned row. Any later rows
  ''' are ignored.
  ''' </summary>
  Private Function Consultar(ByVal mysql As String, ByVal código As Double)
    Conexao = New OleDb.OleDbConnection(ConnectionString)
    cmd = New OleDb.OleDbCommand(mysql, Conexao)
    ' OleDb matches parameters to ? placeholders by position, not by name. This single parameter
    ' therefore fills the one ? in the query, and the "@forn_codigo" label plays no part in the
    ' match.
    cmd.Parameters.AddWithValue("@forn_codigo", código)

    Try
      cmd.Connection.Open()
      ' With CloseConnection, closing the reader also closes the connection. The explicit
      ' Conexao.Close in Finally still covers the case where ExecuteReader throws.
      MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
      If MyDR.Read = True Then
        ' AtualizaCampos must run here, while the reader is open and positioned on the row. The
        ' Finally block closes it right after.
        Return AtualizaCampos()
      Else
        Return Nothing
      End If
    Catch ex As Exception
      ' The error is shown to the user. Because the method then returns Nothing, callers cannot
      ' tell a failure apart from "not found".
      MsgBox("Erro: " & Err.Description)
      Return Nothing
    Finally
      If MyDR IsNot Nothing Then MyDR.Close()
      Conexao.Close()
    End Try

  End Function

  ''' <summary>
  ''' Precondition: MyDR is open and positioned on a row. Its fields are read by column name, so
  ''' renaming a column breaks the mapping at run time.
  ''' </summary>
  Private Function AtualizaCampos()
    Dim fornecedor As New Model.Fornecedores
    ' The key is copied without a DBNull check, unlike every other column below.
    fornecedor.forn_codigo = MyDR("forn_codigo")
    ' Each text column follows the same rule: DBNull becomes an empty string; otherwise the value
    ' is cast to String.
    If IsDBNull(MyDR("forn_razao")) = True Then
      fornecedor.forn_razao = ""
    Else
      fornecedor.forn_razao = CType(MyDR("forn_razao"), String)
    End If
    If IsDBNull(MyDR("forn_fantasia")) = True Then
      fornecedor.forn_fantasia = ""
    Else
      fornecedor.forn_fantasia = CType(MyDR("forn_fantasia"), String)
    End If
    If IsDBNull(MyDR("forn_cgc")) = True Then
      fornecedor.forn_cgc = ""
    Else
      fornecedor.forn_cgc = CType(MyDR("forn_cgc"), String)
    End If
    If IsDBNull(MyDR("forn_inscr")) = True Then
      fornecedor.forn_inscr = ""
    Else
      fornecedor.forn_inscr = CType(MyDR("forn_inscr"), String)
    End If
    If IsDBNull(MyDR("forn_inscrM")) = True Then
      fornecedor.forn_inscrM = ""
    Else
      fornecedor.forn_inscrM = CType(MyDR("forn_inscrM"), String)
    End If
    If IsDBNull(MyDR("forn_contato")) = True Then
      fornecedor.forn_contato = ""
    Else
      fornecedor.forn_contato = CType(MyDR("forn_contato"), String)
    End If
    If IsDBNull(MyDR("forn_endereço")) = True Then
      fornecedor.forn_endereço = ""
    Else
      fornecedor.forn_endereço = CType(MyDR("forn_endereço"), String)
    End If
    If IsDBNull(MyDR("forn_bairro")) = True Then
      fornecedor.forn_bairro = ""
    Else
      fornecedor.forn_bairro = CType(MyDR("forn_bairro"), String)
    End If
    If IsDBNull(MyDR("forn_cidade")) = True Then
      fornecedor.forn_cidade = ""
    Else
      fornecedor.forn_cidade = CType(MyDR("forn_cidade"), String)
    End If
    If IsDBNull(MyDR("forn_cep")) = True Then
      fornecedor.forn_cep = ""
    Else
      fornecedor.forn_cep = CType(MyDR("forn_cep"), String)
    End If
    If IsDBNull(MyDR("forn_estado")) = True Then
      fornecedor.forn_estado = ""
    Else
      fornecedor.forn_estado = CType(MyDR("forn_estado"), String)
    End If
    If IsDBNull(MyDR("forn_tel")) = True Then
      fornecedor.forn_tel = ""
    Else
      fornecedor.forn_tel = CType(MyDR("forn_tel"), String)
    End If
    If IsDBNull(MyDR("forn_tel2")) = True Then
      fornecedor.forn_tel2 = ""
    Else
      fornecedor.forn_tel2 = CType(MyDR("forn_tel2"), String)
    End If

    If IsDBNull(MyDR("forn_fax")) = True Then
      fornecedor.forn_fax = ""
    Else
      fornecedor.forn_fax = CType(MyDR("forn_fax"), String)
    End If
    If IsDBNull(MyDR("forn_situação")) = True Then
      fornecedor.forn_situação = ""
    Else
      fornecedor.forn_situação = CType(MyDR("forn_situação"), String)
    End If
    If IsDBNull(MyDR("forn_ramo")) = True Then
      fornecedor.forn_ramo = ""
    Else
      fornecedor.forn_ramo = CType(MyDR("forn_ramo"), String)
    End If
    If IsDBNull(MyDR("forn_datacadastro")) = True Then
      ' Unlike the text columns, a null registration date becomes Nothing rather than an empty
      ' string.
      fornecedor.forn_datacadastro = Nothing
    Else
      fornecedor.forn_datacadastro = CType(MyDR("forn_datacadastro"), Date)
    End If
    If IsDBNull(MyDR("forn_usuario")) = True Then
      fornecedor.forn_usuario = ""
    Else
      fornecedor.forn_usuario = CType(MyDR("forn_usuario"), String)
    End If
    If IsDBNull(MyDR("forn_obs")) = True Then
      fornecedor.forn_obs = ""
    Else
      fornecedor.forn_obs = CType(MyDR("forn_obs"), String)
    End If
    If IsDBNull(MyDR("forn_página")) = True Then
      fornecedor.forn_página = ""
    Else
      fornecedor.forn_página = CType(MyDR("forn_página"), String)
    End If
    If IsDBNull(MyDR("forn_ramal1")) = True Then
      fornecedor.forn_ramal1 = ""
    Else
      fornecedor.forn_ramal1 = CType(MyDR("forn_ramal1"), String)
    End If
    If IsDBNull(MyDR("forn_ramal2")) = True Then
      fornecedor.forn_ramal2 = ""
    Else
      fornecedor.forn_ramal2 = CType(MyDR("forn_ramal2"), String)
    End If
    If IsDBNull(MyDR("forn_num")) = True Then
      fornecedor.forn_num = ""
    Else
      fornecedor.forn_num = CType(MyDR("forn_num"), String)
    End If
    If IsDBNull(MyDR("forn_complemento")) = True Then
      fornecedor.forn_complemento = ""
    Else
      fornecedor.forn_complemento = CType(MyDR("forn_complemento"), String)
    End If

    If IsDBNull(MyDR("forn_celular")) = True Then
      fornecedor.forn_celular = ""
    Else
      fornecedor.forn_celular = CType(MyDR("forn_celular"), String)
    End If

    If IsDBNull(MyDR("forn_email")) = True Then
      fornecedor.forn_email = ""
    Else
      fornecedor.forn_email = CType(MyDR("forn_email"), String)
    End If
    ' The result is returned by assigning to the function name, which is equivalent to Return
    ' fornecedor.
    AtualizaCampos = fornecedor
  End Function
End Class
End Namespace
