' Reads company records from the Empresa table, using ConnectionstringEmpresa rather than the
' ConnectionString the other lookups use, and maps each row to a Model.Empresa. Lookups by código
' or by fantasia go through Consultar, which returns only the first matching row; the
' active-company list goes through ConsultarLista, which returns every row. Both helpers fill the
' shared cmd and MyDR and then call AtualizaCampos, which reads the reader's current row and
' supplies defaults for null columns, including the per-company database location and connection
' settings.
Imports NotaFiscalEntrada.Model
Imports System.Data.OleDb

Namespace DAO

Public Class Empresa


#Region "Consultas"

    ''' <summary>
    ''' Returns one Model.Empresa for the given code, or Nothing when none matches or the query
    ''' fails.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)
    End Function

    ''' <summary>
    ''' Matches the exact fantasia text; if several companies share it, only the first row the
    ''' database returns is used.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia= ?"
        Return Consultar(MySql, fantasia)
    End Function

    ''' <summary>
    ''' A null ativo counts as active, so companies never given a flag are listed along with those
    ''' marked 'S'.
    ''' </summary>
    Public Function ConsultarListaDeEmpresas()
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return ConsultarLista(MySql)
    End Function

#End Region

#Region "Consulta Genérica"
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionstringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each valor As Object In valores
            ' Values bind by position to the ? marks; a Nothing value is sent as an empty string.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read is called once, so any further matching rows are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' A failure shows a message and returns Nothing, which the caller cannot tell apart
            ' from no match.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closes the connection on every path; the reader was also opened with
            ' CloseConnection, so closing it would close the connection too.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Takes no values, so the SQL passed in must contain no ? marks; returns a List(Of
    ''' Model.Empresa), or Nothing when the query finds no rows or fails.
    ''' </summary>
    Private Function ConsultarLista(mysql As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionstringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim lista As New List(Of Model.Empresa)
                Do While MyDR.Read
                    lista.Add(AtualizaCampos())
                Loop
                Return lista
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function


#End Region

#Region "Atualização dos Campos"

    Private Function AtualizaCampos()
        Dim dadosEmpresa As New Model.Empresa
        ' código and Empresa are read without a null check, unlike every column that follows.
        dadosEmpresa.Código = MyDR.Item("código")
        dadosEmpresa.Empresa = MyDR.Item("Empresa")

        If IsDBNull(MyDR.Item("cgc")) Then
            dadosEmpresa.cgc = ""
        Else
            dadosEmpresa.cgc = MyDR.Item("cgc")
        End If

        If IsDBNull(MyDR.Item("IEstadual")) Then
            dadosEmpresa.IEstadual = ""
        Else
            dadosEmpresa.IEstadual = MyDR.Item("IEstadual")
        End If

        If IsDBNull(MyDR.Item("Endereço")) Then
            dadosEmpresa.Endereço = ""
        Else
            dadosEmpresa.Endereço = MyDR.Item("Endereço")
        End If
        If IsDBNull(MyDR.Item("Numero")) Then
            dadosEmpresa.Numero = ""
        Else
            dadosEmpresa.Numero = MyDR.Item("Numero")
        End If
        If IsDBNull(MyDR.Item("Bairro")) Then
            dadosEmpresa.Bairro = ""
        Else
            dadosEmpresa.Bairro = MyDR.Item("Bairro")
        End If
        If IsDBNull(MyDR.Item("Cidade")) Then
            dadosEmpresa.Cidade = ""
        Else
            dadosEmpresa.Cidade = MyDR.Item("Cidade")
        End If
        If IsDBNull(MyDR.Item("Estado")) Then
            dadosEmpresa.Estado = ""
        Else
            dadosEmpresa.Estado = MyDR.Item("Estado")
        End If
        If IsDBNull(MyDR.Item("Cep")) Then
            dadosEmpresa.Cep = ""
        Else
            dadosEmpresa.Cep = MyDR.Item("Cep")
        End If
        If IsDBNull(MyDR.Item("Contato")) Then
            dadosEmpresa.Contato = ""
        Else
            dadosEmpresa.Contato = MyDR.Item("Contato")
        End If
        If IsDBNull(MyDR.Item("Fone")) Then
            dadosEmpresa.Fone = ""
        Else
            dadosEmpresa.Fone = MyDR.Item("Fone")
        End If
        If IsDBNull(MyDR.Item("Fax")) Then
            dadosEmpresa.Fax = ""
        Else
            dadosEmpresa.Fax = MyDR.Item("Fax")
        End If
        If IsDBNull(MyDR.Item("EndCobrança")) Then
            dadosEmpresa.EndCobrança = ""
        Else
            dadosEmpresa.EndCobrança = MyDR.Item("EndCobrança")
        End If
        If IsDBNull(MyDR.Item("EndEntrega")) Then
            dadosEmpresa.EndEntrega = ""
        Else
            dadosEmpresa.EndEntrega = MyDR.Item("EndEntrega")
        End If
        ' A missing Atualiza_Pedido flag defaults to "N".
        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then
            dadosEmpresa.Atualiza_Pedido = "N"
        Else
            dadosEmpresa.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")
        End If
        If IsDBNull(MyDR.Item("IBGE")) Then
            dadosEmpresa.Ibge = ""
        Else
            dadosEmpresa.Ibge = MyDR.Item("IBGE")
        End If
        If IsDBNull(MyDR.Item("Fantasia")) Then
            dadosEmpresa.Fantasia = ""
        Else
            dadosEmpresa.Fantasia = MyDR.Item("Fantasia")
        End If
        ' These copies must come after Fantasia's null handling, so NomeFilial gets "" rather than
        ' DBNull; RazãoSocial always mirrors Empresa.
        dadosEmpresa.NomeFilial = dadosEmpresa.Fantasia
        dadosEmpresa.RazãoSocial = dadosEmpresa.Empresa

        If IsDBNull(MyDR.Item("CodMunicipio")) Then
            dadosEmpresa.CodMunicipio = ""
        Else
            dadosEmpresa.CodMunicipio = MyDR.Item("CodMunicipio")
        End If

        ' Regime defaults to "1" when null.
        If IsDBNull(MyDR.Item("Regime")) Then
            dadosEmpresa.Regime = "1"
        Else
            dadosEmpresa.Regime = MyDR.Item("Regime")
        End If
        If IsDBNull(MyDR.Item("BancoDeDados")) Then
            ' Without a stored path the company falls back to emp01.mdb appended to the folder
            ' App_Path() returns.
            dadosEmpresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            dadosEmpresa.BancoDeDados = MyDR.Item("BancoDeDados")
        End If

        ' The connection fields from here to porta all default to an empty string when null, so
        ' callers see "" rather than DBNull for any missing setting.
        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then
            dadosEmpresa.NomeDoUsuario = ""
        Else
            dadosEmpresa.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        End If
        If IsDBNull(MyDR.Item("Servidor")) Then
            dadosEmpresa.Servidor = ""
        Else
            dadosEmpresa.Servidor = MyDR.Item("Servidor")
        End If

        If IsDBNull(MyDR.Item("NomeDoBanco")) Then
            dadosEmpresa.NomeDoBanco = ""
        Else
            dadosEmpresa.NomeDoBanco = MyDR.Item("NomeDoBanco")
        End If
        If IsDBNull(MyDR.Item("Usuario")) Then
            dadosEmpresa.Usuario = ""
        Else
            dadosEmpresa.Usuario = MyDR.Item("Usuario")
        End If

        If IsDBNull(MyDR.Item("Senha")) Then
            dadosEmpresa.Senha = ""
        Else
            dadosEmpresa.Senha = MyDR.Item("Senha")
        End If

        If IsDBNull(MyDR.Item("TipoDataSQL")) Then
            dadosEmpresa.TipoDataSQL = ""
        Else
            dadosEmpresa.TipoDataSQL = MyDR.Item("TipoDataSQL")
        End If
        If IsDBNull(MyDR.Item("TipoBcoDados")) Then
            dadosEmpresa.TipoBcoDados = ""
        Else
            dadosEmpresa.TipoBcoDados = MyDR.Item("TipoBcoDados")
        End If
        If IsDBNull(MyDR.Item("porta")) Then
            dadosEmpresa.Porta = ""
        Else
            dadosEmpresa.Porta = MyDR.Item("porta")
        End If
        ' Ativo defaults to "S", the same reading of null that ConsultarListaDeEmpresas applies in
        ' its filter.
        If IsDBNull(MyDR.Item("ativo")) Then
            dadosEmpresa.Ativo = "S"
        Else
            dadosEmpresa.Ativo = MyDR.Item("ativo")
        End If

        Return dadosEmpresa

    End Function

#End Region

End Class
End Namespace
