' Looks up a single company record in the Empresa table through OLE DB and copies its columns into
' a Model.Empresa object. Both public lookups put their SQL text, with one ? placeholder, into the
' shared MySql variable and hand it to Consultar, which opens a new connection, binds the value
' and reads at most one row. Consultar then calls AtualizaCampos, which reads from the same shared
' MyDR reader, so AtualizaCampos works only while that reader sits on a row after a successful
' Read. Callers get the filled object, or Nothing when no row matches or an error occurs.
Imports Transportadoras.Model
Imports System.Data.OleDb

Namespace DAO
Public Class Empresa

    ''' <summary>
    ''' Matches the código column exactly; for example "001" gives the first row whose código equals
    ''' "001", or Nothing if there is none.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)
        MySql = "select * from Empresa where código= ?"
        ConsultarEmpresaPorCódigo = Consultar(MySql, códigodaEmpresa)
    End Function


    ''' <summary>
    ''' Same flow keyed on the fantasia column; when several companies share a trade name, only the
    ''' first row the reader returns is used.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String)
        MySql = "select * from Empresa where fantasia= ?"
        ConsultarEmpresaPorFantasia = Consultar(MySql, fantasia)
    End Function

    ''' <summary>
    ''' Shared by both lookups: takes SQL with one placeholder and its value, and returns a
    ''' Model.Empresa or Nothing as an untyped result.
    ''' </summary>
    Private Function Consultar(mysql As String, valor As String)
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, ConexaoEmpresa)
        ' OLE DB binds parameters by position, not by name, so this value fills the single ? in
        ' mysql; a Nothing value is sent as an empty string.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read; any further matches are ignored.
            If MyDR.Read Then
                Consultar = AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any failure in opening, executing or mapping is shown to the user in a message box
            ' and becomes a Nothing result, so callers cannot tell an error from a missing row.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Runs on every path, including the returns above, so the connection opened here is
            ' released after a successful read as well.
            If (ConexaoEmpresa.State = ConnectionState.Open) Then
                ConexaoEmpresa.Close()
            End If
        End Try
    End Function


    ''' <summary>
    ''' Builds the model from the current MyDR row; call it only after Read has returned True.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim dadosEmpresa As New Model.Empresa

        ' código and Empresa are copied without a DBNull check, unlike the columns that follow.
        dadosEmpresa.Código = MyDR.Item("código")
        dadosEmpresa.Nome = MyDR.Item("Empresa")

        ' Each nullable column below becomes an empty string when the database holds NULL, except
        ' the three with their own defaults.
        If IsDBNull(MyDR.Item("cgc")) Then
            dadosEmpresa.cgc = ""
        Else : dadosEmpresa.cgc = MyDR.Item("cgc")
        End If

        If IsDBNull(MyDR.Item("IEstadual")) Then
            dadosEmpresa.IEstadual = ""
        Else : dadosEmpresa.IEstadual = MyDR.Item("IEstadual")
        End If

        If IsDBNull(MyDR.Item("Endereço")) Then
            dadosEmpresa.Endereço = ""
        Else : dadosEmpresa.Endereço = MyDR.Item("Endereço")
        End If

        If IsDBNull(MyDR.Item("Numero")) Then
            dadosEmpresa.Numero = ""
        Else : dadosEmpresa.Numero = MyDR.Item("Numero")
        End If

        If IsDBNull(MyDR.Item("Bairro")) Then
            dadosEmpresa.Bairro = ""
        Else : dadosEmpresa.Bairro = MyDR.Item("Bairro")
        End If

        If IsDBNull(MyDR.Item("Cidade")) Then
            dadosEmpresa.Cidade = ""
        Else : dadosEmpresa.Cidade = MyDR.Item("Cidade")
        End If

        If IsDBNull(MyDR.Item("Estado")) Then
            dadosEmpresa.Estado = ""
        Else : dadosEmpresa.Estado = MyDR.Item("Estado")
        End If

        If IsDBNull(MyDR.Item("Cep")) Then
            dadosEmpresa.Cep = ""
        Else : dadosEmpresa.Cep = MyDR.Item("Cep")
        End If

        If IsDBNull(MyDR.Item("Contato")) Then
            dadosEmpresa.Contato = ""
        Else : dadosEmpresa.Contato = MyDR.Item("Contato")
        End If

        If IsDBNull(MyDR.Item("Fone")) Then
            dadosEmpresa.Fone = ""
        Else : dadosEmpresa.Fone = MyDR.Item("Fone")
        End If

        If IsDBNull(MyDR.Item("Fax")) Then
            dadosEmpresa.Fax = ""
        Else : dadosEmpresa.Fax = MyDR.Item("Fax")
        End If

        If IsDBNull(MyDR.Item("EndCobrança")) Then
            dadosEmpresa.EndCobrança = ""
        Else : dadosEmpresa.EndCobrança = MyDR.Item("EndCobrança")
        End If

        If IsDBNull(MyDR.Item("EndEntrega")) Then
            dadosEmpresa.EndEntrega = ""
        Else : dadosEmpresa.EndEntrega = MyDR.Item("EndEntrega")
        End If

        If IsDBNull(MyDR.Item("Atualiza_Pedido")) Then
            ' A NULL Atualiza_Pedido becomes "N".
            dadosEmpresa.Atualiza_Pedido = "N"
        Else : dadosEmpresa.Atualiza_Pedido = MyDR.Item("Atualiza_Pedido")
        End If

        If IsDBNull(MyDR.Item("IBGE")) Then
            dadosEmpresa.Ibge = ""
        Else : dadosEmpresa.Ibge = MyDR.Item("IBGE")
        End If

        If IsDBNull(MyDR.Item("Fantasia")) Then
            dadosEmpresa.Fantasia = ""
        Else : dadosEmpresa.Fantasia = MyDR.Item("Fantasia")
        End If

        If IsDBNull(MyDR.Item("CodMunicipio")) Then
            dadosEmpresa.CodMunicipio = ""
        Else : dadosEmpresa.CodMunicipio = MyDR.Item("CodMunicipio")
        End If

        If IsDBNull(MyDR.Item("Regime")) Then
            ' A NULL Regime becomes "1".
            dadosEmpresa.Regime = "1"
        Else : dadosEmpresa.Regime = MyDR.Item("Regime")
        End If

        If IsDBNull(MyDR.Item("BancoDeDados")) Then
            ' With no stored database path, emp01.mdb under App_Path() is used.
            dadosEmpresa.BancoDeDados = App_Path() & "emp01.mdb"
        Else : dadosEmpresa.BancoDeDados = MyDR.Item("BancoDeDados")
        End If

        If IsDBNull(MyDR.Item("NomeDoUsuario")) Then
            dadosEmpresa.NomeDoUsuario = ""
        Else : dadosEmpresa.NomeDoUsuario = MyDR.Item("NomeDoUsuario")
        End If

        If IsDBNull(MyDR.Item("Servidor")) Then
            dadosEmpresa.Servidor = ""
        Else : dadosEmpresa.Servidor = MyDR.Item("Servidor")
        End If

        If IsDBNull(MyDR.Item("NomeDoBanco")) Then
            dadosEmpresa.NomeDoBanco = ""
        Else : dadosEmpresa.NomeDoBanco = MyDR.Item("NomeDoBanco")
        End If

        If IsDBNull(MyDR.Item("Usuario")) Then
            dadosEmpresa.Usuario = ""
        Else : dadosEmpresa.Usuario = MyDR.Item("Usuario")
        End If

        If IsDBNull(MyDR.Item("Senha")) Then
            dadosEmpresa.Senha = ""
        Else : dadosEmpresa.Senha = MyDR.Item("Senha")
        End If

        If IsDBNull(MyDR.Item("TipoDataSQL")) Then
            dadosEmpresa.TipoDataSQL = ""
        Else : dadosEmpresa.TipoDataSQL = MyDR.Item("TipoDataSQL")
        End If

        If IsDBNull(MyDR.Item("TipoBcoDados")) Then
            dadosEmpresa.TipoBcoDados = ""
        Else : dadosEmpresa.TipoBcoDados = MyDR.Item("TipoBcoDados")
        End If

        If IsDBNull(MyDR.Item("porta")) Then
            dadosEmpresa.Porta = ""
        Else : dadosEmpresa.Porta = MyDR.Item("porta")
        End If

        Return dadosEmpresa

    End Function
End Class
End Namespace
