' Looks up one company row, by code or by trade name, and turns it into a Model.Empresa. Both
' public lookups put their SQL in mysql and go through Consultar, which opens a fresh OleDb
' connection, runs the query, reads only the first row and hands off to AtualizaCampos. mysql,
' cmd, ConexaoEmpresa and MyDr are not declared in this class, so their state is shared: Consultar
' must set MyDr before AtualizaCampos reads it, and lookups must not overlap.
Imports GerarBoletoApi.Model
Imports System.Data.OleDb
Namespace DAO
Public Class Empresa

    Private connectionStringempresa As String

    Sub New(ByVal connempresa As String)
        connectionStringempresa = connempresa
    End Sub
    ''' <summary>
    ''' The code arrives as a string and is bound as the single positional parameter; if several
    ''' companies match, only the first row read is returned.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)
        mysql = "select * from Empresa where código= ?"
        Return Consultar(mysql, códigodaEmpresa)
    End Function
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        mysql = "select * from Empresa where fantasia=?"
        Return Consultar(mysql, fantasia)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object)
        ConexaoEmpresa = New OleDbConnection(connectionStringempresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        For Each valor As Object In valores
            ' OleDb binds parameters by position, not by the "?" name, so values must follow the
            ' order of the placeholders; a Nothing value is sent as an empty string.
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try

            cmd.Connection.Open()

            ' CloseConnection ties the connection to the reader, while the Finally block still
            ' closes the connection if it is left open.
            MyDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' An empty result returns Nothing rather than an empty object.
            If MyDr.Read Then
                Return AtualizaCampos()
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
    ''' Copies the current row of MyDr into a new Model.Empresa; código and Empresa are read as they
    ''' are, while every other column maps NULL to a default.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim dadosEmpresa As New Model.Empresa
        dadosEmpresa.Código = MyDr("código")
        dadosEmpresa.Empresa = MyDr("Empresa")
        If IsDBNull(MyDr("cgc")) Then dadosEmpresa.cgc = "" Else dadosEmpresa.cgc = MyDr("cgc")
        If IsDBNull(MyDr("IEstadual")) Then dadosEmpresa.IEstadual = "" Else dadosEmpresa.IEstadual = MyDr("IEstadual")
        If IsDBNull(MyDr("Endereço")) Then dadosEmpresa.Endereço = "" Else dadosEmpresa.Endereço = MyDr("Endereço")
        If IsDBNull(MyDr("Numero")) Then dadosEmpresa.Numero = "" Else dadosEmpresa.Numero = MyDr("Numero")
        If IsDBNull(MyDr("Bairro")) Then dadosEmpresa.Bairro = "" Else dadosEmpresa.Bairro = MyDr("Bairro")
        If IsDBNull(MyDr("Cidade")) Then dadosEmpresa.Cidade = "" Else dadosEmpresa.Cidade = MyDr("Cidade")
        If IsDBNull(MyDr("Estado")) Then dadosEmpresa.Estado = "" Else dadosEmpresa.Estado = MyDr("Estado")
        If IsDBNull(MyDr("Cep")) Then dadosEmpresa.Cep = "" Else dadosEmpresa.Cep = MyDr("Cep")
        If IsDBNull(MyDr("Contato")) Then dadosEmpresa.Contato = "" Else dadosEmpresa.Contato = MyDr("Contato")
        If IsDBNull(MyDr("Fone")) Then dadosEmpresa.Fone = "" Else dadosEmpresa.Fone = MyDr("Fone")
        If IsDBNull(MyDr("Fax")) Then dadosEmpresa.Fax = "" Else dadosEmpresa.Fax = MyDr("Fax")
        If IsDBNull(MyDr("EndCobrança")) Then dadosEmpresa.EndCobrança = "" Else dadosEmpresa.EndCobrança = MyDr("EndCobrança")
        If IsDBNull(MyDr("EndEntrega")) Then dadosEmpresa.EndEntrega = "" Else dadosEmpresa.EndEntrega = MyDr("EndEntrega")
        ' NULL defaults are not all empty: Atualiza_Pedido becomes "N" and Regime below becomes
        ' "1", so a row with Regime NULL reports Regime "1".
        If IsDBNull(MyDr("Atualiza_Pedido")) Then dadosEmpresa.Atualiza_Pedido = "N" Else dadosEmpresa.Atualiza_Pedido = MyDr("Atualiza_Pedido")
        If IsDBNull(MyDr("IBGE")) Then dadosEmpresa.Ibge = "" Else dadosEmpresa.Ibge = MyDr("IBGE")
        If IsDBNull(MyDr("Fantasia")) Then dadosEmpresa.Fantasia = "" Else dadosEmpresa.Fantasia = MyDr("Fantasia")
        If IsDBNull(MyDr("CodMunicipio")) Then dadosEmpresa.CodMunicipio = "" Else dadosEmpresa.CodMunicipio = MyDr("CodMunicipio")
        If IsDBNull(MyDr("Regime")) Then dadosEmpresa.Regime = "1" Else dadosEmpresa.Regime = MyDr("Regime")
        ' A NULL database path falls back to emp01.mdb appended to what App_Path() returns.
        If IsDBNull(MyDr("BancoDeDados")) Then dadosEmpresa.BancoDeDados = App_Path() & "emp01.mdb" Else dadosEmpresa.BancoDeDados = MyDr("BancoDeDados")
        If IsDBNull(MyDr("NomeDoUsuario")) Then dadosEmpresa.NomeDoUsuario = "" Else dadosEmpresa.NomeDoUsuario = MyDr("NomeDoUsuario")
        If IsDBNull(MyDr("Servidor")) Then dadosEmpresa.Servidor = "" Else dadosEmpresa.Servidor = MyDr("Servidor")
        If IsDBNull(MyDr("NomeDoBanco")) Then dadosEmpresa.NomeDoBanco = "" Else dadosEmpresa.NomeDoBanco = MyDr("NomeDoBanco")
        If IsDBNull(MyDr("Usuario")) Then dadosEmpresa.Usuario = "" Else dadosEmpresa.Usuario = MyDr("Usuario")
        If IsDBNull(MyDr("Senha")) Then dadosEmpresa.Senha = "" Else dadosEmpresa.Senha = MyDr("Senha")
        If IsDBNull(MyDr("TipoDataSQL")) Then dadosEmpresa.TipoDataSQL = "" Else dadosEmpresa.TipoDataSQL = MyDr("TipoDataSQL")
        If IsDBNull(MyDr("TipoBcoDados")) Then dadosEmpresa.TipoBcoDados = "" Else dadosEmpresa.TipoBcoDados = MyDr("TipoBcoDados")
        If IsDBNull(MyDr("porta")) Then dadosEmpresa.Porta = "" Else dadosEmpresa.Porta = MyDr("porta")
        Return dadosEmpresa
    End Function

End Class
End Namespace
