' Reads company records from the database named by ConnectionStringEmpresa and turns each row into
' a Model.Empresa object. The public lookups set the SQL text and hand it to Consultar, which
' returns the first matching row, or to ConsultarLista, which returns every row. MySql, cmd, MyDR
' and ConexaoEmpresa are not locals: each call reassigns them. AtualizaCampos therefore maps
' whatever row MyDR is on at that moment, so it must run while the reader is still open. Failures
' show a message box and come back as Nothing.
Imports System.Data.OleDb
Imports Clientes.Model
Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Binds códigodaEmpresa to the single ? placeholder. With no As clause it returns Object: an
    ''' Empresa for a match, or Nothing when no row matches or the query fails.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Return Consultar(MySql, códigodaEmpresa)

    End Function
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        MySql = "select * from Empresa where fantasia= ?"
        Return Consultar(MySql, fantasia)

    End Function

    ''' <summary>
    ''' A company counts as active when ativo is NULL or 'S'. For example, a row with ativo = 'N' is
    ''' left out of the list.
    ''' </summary>
    Public Function ConsultarListaDeEmpresas()
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return ConsultarLista(MySql)
    End Function


    ''' <summary>
    ''' Runs a parameterised query and maps only the first row. Callers cannot tell "not found" from
    ''' "error", because both return Nothing.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        ' OleDb binds parameters by position and ignores the "?" name, so valores must be in the
        ' same order as the ? marks in mysql.
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try

            cmd.Connection.Open()
            ' CloseConnection ties the connection's life to the reader. The Finally block still
            ' closes it explicitly, because the reader itself is never closed here.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                ' The Return value is fully built before Finally runs, so AtualizaCampos still
                ' reads from an open reader.
                Return AtualizaCampos()
            Else
                Return Nothing

            End If


        Catch ex As Exception
            ' Shows the text of the VB Err object rather than ex.Message. Both describe the same
            ' caught exception.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try

    End Function
    Private Function ConsultarLista(mysql As String)

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' An empty result gives Nothing, not an empty list, so callers must check for Nothing
            ' before iterating.
            If MyDR.HasRows Then
                Dim Lista As New List(Of Global.Clientes.Model.Empresa)
                While MyDR.Read()

                    Lista.Add(AtualizaCampos())

                End While
                Return Lista
            Else
                Return Nothing
            End If



        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()
        End Try

    End Function

    ''' <summary>
    ''' Requires MyDR to be positioned on a row by Read(). Most nullable text columns become "", but
    ''' a few get non-empty defaults, listed below.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim p As New Global.Clientes.Model.Empresa

        ' Código and Empresa are copied with no DBNull check, so those columns are expected to
        ' hold values.
        p.Código = MyDR.Item("código")
        p.Empresa = MyDR.Item("Empresa")

        If IsDBNull(MyDR.Item("cgc")) Then p.cgc = "" Else p.cgc = MyDR.Item("cgc")
        If IsDBNull(MyDR.Item("IEstadual")) Then p.IEstadual = "" Else p.IEstadual = MyDR.Item("IEstadual")
        If IsDBNull(MyDR.Item("Endereço")) Then p.Endereço = "" Else p.Endereço = MyDR.Item("Endereço")
        If IsDBNull(MyDR.Item("Numero")) Then p.Numero = "" Else p.Numero = MyDR.Item("Numero")
        If IsDBNull(MyDR.Item("Bairro")) Then p.Bairro = "" Else p.Bairro = MyDR.Item("Bairro")
        If IsDBNull(MyDR.Item("Cidade")) Then p.Cidade = "" Else p.Cidade = MyDR.Item("Cidade")
        If IsDBNull(MyDR.Item("Estado")) Then p.Estado = "" Else p.Estado = MyDR.Item("Estado")
        If IsDBNull(MyDR.Item("Cep")) Then p.Cep = "" Else p.Cep = MyDR.Item("Cep")
        If IsDBNull(MyDR.Item("Contato")) Then p.Contato = "" Else p.Contato = MyDR.Item("Contato")
        If IsDBNull(MyDR.Item("Fone")) Then p.Fone = "" Else p.Fone = MyDR.Item("Fone")
        If IsDBNull(MyDR.Item("Fax")) Then p.Fax = "" Else p.Fax = MyDR.Item("Fax")
        If IsDBNull(MyDR.Item("EndCobrança")) Then p.EndCobrança = "" Else p.EndCobrança = MyDR.Item("EndCobrança")
        If IsDBNull(MyDR.Item("EndEntrega")) Then p.EndEntrega = "" Else p.EndEntrega = MyDR.Item("EndEntrega")
        ' A missing Atualiza_Pedido is treated as "N".
        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then p.Atualiza_Pedido = "N" Else p.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")

        If IsDBNull(MyDR.Item("IBGE")) Then p.Ibge = "" Else p.Ibge = MyDR.Item("IBGE")
        If IsDBNull(MyDR.Item("Fantasia")) Then p.Fantasia = "" Else p.Fantasia = MyDR.Item("Fantasia")

        If IsDBNull(MyDR.Item("CodMunicipio")) Then p.CodMunicipio = "" Else p.CodMunicipio = MyDR.Item("CodMunicipio")
        ' A NULL Regime defaults to "1".
        If IsDBNull(MyDR.Item("Regime")) Then p.Regime = "1" Else p.Regime = MyDR.Item("Regime")
        ' A NULL BancoDeDados falls back to the result of App_Path() followed by "emp01.mdb".
        If IsDBNull(MyDR.Item("BancoDeDados")) Then p.BancoDeDados = App_Path() + "emp01.mdb" Else p.BancoDeDados = MyDR.Item("BancoDeDados")
        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then p.NomeDoUsuario = "" Else p.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        If IsDBNull(MyDR.Item("Servidor")) Then p.Servidor = "" Else p.Servidor = MyDR.Item("Servidor")
        If IsDBNull(MyDR.Item("NomeDoBanco")) Then p.NomeDoBanco = "" Else p.NomeDoBanco = MyDR.Item("NomeDoBanco")
        If IsDBNull(MyDR.Item("Usuario")) Then p.Usuario = "" Else p.Usuario = MyDR.Item("Usuario")
        If IsDBNull(MyDR.Item("Senha")) Then p.Senha = "" Else p.Senha = MyDR.Item("Senha")
        If IsDBNull(MyDR.Item("TipoDataSQL")) Then p.TipoDataSQL = "" Else p.TipoDataSQL = MyDR.Item("TipoDataSQL")
        If IsDBNull(MyDR.Item("TipoBcoDados")) Then p.TipoBcoDados = "" Else p.TipoBcoDados = MyDR.Item("TipoBcoDados")
        If IsDBNull(MyDR.Item("porta")) Then p.Porta = "" Else p.Porta = MyDR.Item("porta")
        Return p
    End Function

End Class
End Namespace
