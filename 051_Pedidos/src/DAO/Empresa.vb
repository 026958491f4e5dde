' Reads company records from the database named by ConnectionStringEmpresa and turns each row into
' a Model.Empresa. Each public lookup puts its SQL text in MySql and hands it to Consultar, which
' maps a single row, or to ConsultarLista, which maps every row returned. Both build a fresh
' connection into the shared cmd and MyDR. AtualizaCampos then copies the reader's current row
' into a model, filling defaults for null columns. Errors are shown in a message box and reach
' callers as Nothing.
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    Public Function ConsultarEmpresaPorCódigo(códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        Dim valorCódigo As Object = DBNull.Value
        ' A non-numeric code stays DBNull, and an equality test against NULL matches no row, so
        ' the call returns Nothing; e.g. "12" is sent as 12.0, while "abc" finds nothing.
        If IsNumeric(códigodaEmpresa) Then valorCódigo = CDbl(códigodaEmpresa)
        Return Consultar(MySql, valorCódigo)
    End Function

    Public Function ConsultarEmpresaPorFantasia(fantasia As String)
        MySql = "select * from Empresa where fantasia=?"
        Return Consultar(MySql, fantasia)
    End Function

    Public Function ConsultarListaDeEmpresas()
        ' A NULL ativo counts as active, which agrees with the "S" default AtualizaCampos gives
        ' that column.
        MySql = "select * from Empresa where ativo is NULL or ativo ='S' "
        Return ConsultarLista(MySql)
    End Function
    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each parametro As Object In parametros
            ' OleDb binds parameters by position, so the "?" name is ignored and parametros must
            ' follow the placeholders' order; a Nothing argument is sent as DBNull.
            cmd.Parameters.AddWithValue("?", If(parametro, DBNull.Value))
        Next

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is mapped; any further rows are ignored.
            If MyDR.Read = True Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' A failure is shown to the user and returned as Nothing, the same result callers get
            ' when no row matches.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Closing here also ends the reader opened with CloseConnection, so MyDR can't be read
            ' after this method returns.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function

    Private Function ConsultarLista(mysql As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' An empty result yields Nothing rather than an empty list, so callers must test for
            ' Nothing before iterating.
            If MyDR.HasRows = True Then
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


    ''' <summary>
    ''' Maps the row MyDR currently points at, so it must only run after a successful Read; null
    ''' columns become "" except for the defaults noted below.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim modelo As Model.Empresa = New Model.Empresa

        ' Código and Nome are copied directly, with no DBNull fallback as the other columns have.
        modelo.Código = MyDR("código")
        modelo.Nome = MyDR("Empresa")
        If IsDBNull(MyDR("cgc")) Then modelo.cgc = "" Else modelo.cgc = MyDR("cgc")
        If IsDBNull(MyDR("IEstadual")) Then modelo.IEstadual = "" Else modelo.IEstadual = MyDR("IEstadual")
        If IsDBNull(MyDR("Endereço")) Then modelo.Endereço = "" Else modelo.Endereço = MyDR("Endereço")
        If IsDBNull(MyDR("Numero")) Then modelo.Numero = "" Else modelo.Numero = MyDR("Numero")
        If IsDBNull(MyDR("Bairro")) Then modelo.Bairro = "" Else modelo.Bairro = MyDR("Bairro")
        If IsDBNull(MyDR("Cidade")) Then modelo.Cidade = "" Else modelo.Cidade = MyDR("Cidade")
        If IsDBNull(MyDR("Estado")) Then modelo.Estado = "" Else modelo.Estado = MyDR("Estado")
        If IsDBNull(MyDR("Cep")) Then modelo.Cep = "" Else modelo.Cep = MyDR("Cep")
        If IsDBNull(MyDR("Contato")) Then modelo.Contato = "" Else modelo.Contato = MyDR("Contato")
        If IsDBNull(MyDR("Fone")) Then modelo.Fone = "" Else modelo.Fone = MyDR("Fone")
        If IsDBNull(MyDR("Fax")) Then modelo.Fax = "" Else modelo.Fax = MyDR("Fax")
        If IsDBNull(MyDR("EndCobrança")) Then modelo.EndCobrança = "" Else modelo.EndCobrança = MyDR("EndCobrança")
        If IsDBNull(MyDR("EndEntrega")) Then modelo.EndEntrega = "" Else modelo.EndEntrega = MyDR("EndEntrega")
        ' A null Atualiza_Pedido becomes "N", and a null Regime below becomes "1".
        If IsDBNull(MyDR("Atualiza_Pedido")) Then modelo.Atualiza_Pedido = "N" Else modelo.Atualiza_Pedido = MyDR("Atualiza_Pedido")
        If IsDBNull(MyDR("IBGE")) Then modelo.Ibge = "" Else modelo.Ibge = MyDR("IBGE")
        If IsDBNull(MyDR("Fantasia")) Then modelo.Fantasia = "" Else modelo.Fantasia = MyDR("Fantasia")
        If IsDBNull(MyDR("CodMunicipio")) Then modelo.CodMunicipio = "" Else modelo.CodMunicipio = MyDR("CodMunicipio")
        If IsDBNull(MyDR("Regime")) Then modelo.Regime = "1" Else modelo.Regime = MyDR("Regime")
        ' With no BancoDeDados set, the company uses emp01.mdb in the folder returned by App_Path.
        If IsDBNull(MyDR("BancoDeDados")) Then modelo.BancoDeDados = App_Path() & "emp01.mdb" Else modelo.BancoDeDados = MyDR("BancoDeDados")
        If IsDBNull(MyDR("NomeDoUsuario")) Then modelo.NomeDoUsuario = "" Else modelo.NomeDoUsuario = MyDR("NomeDoUsuario")
        If IsDBNull(MyDR("Servidor")) Then modelo.Servidor = "" Else modelo.Servidor = MyDR("Servidor")
        If IsDBNull(MyDR("NomeDoBanco")) Then modelo.NomeDoBanco = "" Else modelo.NomeDoBanco = MyDR("NomeDoBanco")
        If IsDBNull(MyDR("Usuario")) Then modelo.Usuario = "" Else modelo.Usuario = MyDR("Usuario")
        If IsDBNull(MyDR("Senha")) Then modelo.Senha = "" Else modelo.Senha = MyDR("Senha")
        If IsDBNull(MyDR("TipoDataSQL")) Then modelo.TipoDataSQL = "" Else modelo.TipoDataSQL = MyDR("TipoDataSQL")
        If IsDBNull(MyDR("TipoBcoDados")) Then modelo.TipoBcoDados = "" Else modelo.TipoBcoDados = MyDR("TipoBcoDados")
        If IsDBNull(MyDR("porta")) Then modelo.Porta = "" Else modelo.Porta = MyDR("porta")
        ' A null ativo becomes "S", the same reading ConsultarListaDeEmpresas applies when
        ' filtering.
        If IsDBNull(MyDR("ativo")) Then modelo.ativo = "S" Else modelo.ativo = MyDR("ativo")
        Return modelo
    End Function

End Class
End Namespace
