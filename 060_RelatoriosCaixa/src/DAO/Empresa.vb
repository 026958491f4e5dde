' Looks up one company record in the Empresa table by code or by trade name and maps it to a
' Model.Empresa. Each public method passes its SQL and value to Consultar. Consultar uses
' conexaoEmpresa and ConnectionStringEmpresa instead of the connection used for the caixa data. It
' reads only the first matching row and hands it to AtualizaCampos through myDr. AtualizaCampos
' turns every nullable column into a default value. Most defaults are empty text, but a few
' columns get specific defaults. The record includes database settings such as BancoDeDados,
' Servidor, NomeDoBanco, Usuario, Senha, TipoBcoDados and porta, and they are copied as text.
Imports System.Data.OleDb
Namespace DAO
Public Class Empresa
    ''' <summary>
    ''' A Nothing code is sent as an empty string, so it matches only a company whose código is
    ''' empty.
    ''' </summary>
    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String) As Object
        mySql = "select * from Empresa where código= ?"
        Return Consultar(mySql, If(códigodaEmpresa, ""))
    End Function

    ''' <summary>
    ''' This is an exact equality match. If several companies share a trade name, only the first row
    ''' the reader returns is used.
    ''' </summary>
    Public Function ConsultarEmpresaPorFantasia(ByVal fantasia As String) As Object
        mySql = "select * from Empresa where fantasia=?"
        Return Consultar(mySql, If(fantasia, ""))
    End Function

    ''' <summary>
    ''' Unlike the caixa lookup, this returns a single Model.Empresa, or Nothing when nothing
    ''' matches or an error occurs.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As Object) As Object
        conexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        cmd = New OleDbCommand(mysql, conexaoEmpresa)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try
            cmd.Connection.Open()
            myDr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Read moves to the first row only, and any further matching rows are ignored.
            If myDr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The user sees the error text, and the caller cannot tell a failure from a missing
            ' company.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If conexaoEmpresa.State = ConnectionState.Open Then
                conexaoEmpresa.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' código and Empresa are converted without a DBNull check, so a null in either throws and
    ''' makes Consultar return Nothing. Every other column falls back to a default.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        Dim campos As New Model.Empresa
        'retorna um bloco de dados
        campos.Código = CStr(myDr.Item("código"))
        campos.Empresa = CStr(myDr.Item("Empresa"))
        If IsDBNull(myDr.Item("cgc")) Then
            campos.cgc = ""
        Else
            campos.cgc = CStr(myDr.Item("cgc"))
        End If
        If IsDBNull(myDr.Item("IEstadual")) Then
            campos.IEstadual = ""
        Else
            campos.IEstadual = CStr(myDr.Item("IEstadual"))
        End If
        If IsDBNull(myDr.Item("Endereço")) Then
            campos.Endereço = ""
        Else
            campos.Endereço = CStr(myDr.Item("Endereço"))
        End If
        If IsDBNull(myDr.Item("Numero")) Then
            campos.Numero = ""
        Else
            campos.Numero = CStr(myDr.Item("Numero"))
        End If
        If IsDBNull(myDr.Item("Bairro")) Then
            campos.Bairro = ""
        Else
            campos.Bairro = CStr(myDr.Item("Bairro"))
        End If
        If IsDBNull(myDr.Item("Cidade")) Then
            campos.Cidade = ""
        Else
            campos.Cidade = CStr(myDr.Item("Cidade"))
        End If
        If IsDBNull(myDr.Item("Estado")) Then
            campos.Estado = ""
        Else
            campos.Estado = CStr(myDr.Item("Estado"))
        End If
        If IsDBNull(myDr.Item("Cep")) Then
            campos.Cep = ""
        Else
            campos.Cep = CStr(myDr.Item("Cep"))
        End If
        If IsDBNull(myDr.Item("Contato")) Then
            campos.Contato = ""
        Else
            campos.Contato = CStr(myDr.Item("Contato"))
        End If
        If IsDBNull(myDr.Item("Fone")) Then
            campos.Fone = ""
        Else
            campos.Fone = CStr(myDr.Item("Fone"))
        End If
        If IsDBNull(myDr.Item("Fax")) Then
            campos.Fax = ""
        Else
            campos.Fax = CStr(myDr.Item("Fax"))
        End If
        If IsDBNull(myDr.Item("EndCobrança")) Then
            campos.EndCobrança = ""
        Else
            campos.EndCobrança = CStr(myDr.Item("EndCobrança"))
        End If
        If IsDBNull(myDr.Item("EndEntrega")) Then
            campos.EndEntrega = ""
        Else
            campos.EndEntrega = CStr(myDr.Item("EndEntrega"))
        End If
        ' Atualiza_Pedido defaults to "N" instead of empty text, so code that reads it always gets
        ' a flag value.
        If IsDBNull(myDr.Item("Atualiza_Pedido")) Then
            campos.Atualiza_Pedido = "N"
        Else
            campos.Atualiza_Pedido = CStr(myDr.Item("Atualiza_Pedido"))
        End If
        If IsDBNull(myDr.Item("IBGE")) Then
            campos.Ibge = ""
        Else
            campos.Ibge = CStr(myDr.Item("IBGE"))
        End If
        If IsDBNull(myDr.Item("Fantasia")) Then
            campos.Fantasia = ""
        Else
            campos.Fantasia = CStr(myDr.Item("Fantasia"))
        End If
        If IsDBNull(myDr.Item("CodMunicipio")) Then
            campos.CodMunicipio = ""
        Else
            campos.CodMunicipio = CStr(myDr.Item("CodMunicipio"))
        End If
        ' Regime defaults to "1" when the column is null.
        If IsDBNull(myDr.Item("Regime")) Then
            campos.Regime = "1"
        Else
            campos.Regime = CStr(myDr.Item("Regime"))
        End If

        If IsDBNull(myDr.Item("BancoDeDados")) Then
            ' The default file name is appended directly to App_Path(), so that path must end with
            ' a separator. For example, "C:\App\" gives "C:\App\emp01.mdb".
            campos.BancoDeDados = App_Path() & "emp01.mdb"
        Else
            campos.BancoDeDados = CStr(myDr.Item("BancoDeDados"))
        End If
        If IsDBNull(myDr.Item("NomeDoUsuario")) Then
            campos.NomeDoUsuario = ""
        Else
            campos.NomeDoUsuario = CStr(myDr.Item("NomeDoUsuario"))
        End If
        If IsDBNull(myDr.Item("Servidor")) Then
            campos.Servidor = ""
        Else
            campos.Servidor = CStr(myDr.Item("Servidor"))
        End If
        If IsDBNull(myDr.Item("NomeDoBanco")) Then
            campos.NomeDoBanco = ""
        Else
            campos.NomeDoBanco = CStr(myDr.Item("NomeDoBanco"))
        End If
        If IsDBNull(myDr.Item("Usuario")) Then
            campos.Usuario = ""
        Else
            campos.Usuario = CStr(myDr.Item("Usuario"))
        End If
        If IsDBNull(myDr.Item("Senha")) Then
            campos.Senha = ""
        Else
            campos.Senha = CStr(myDr.Item("Senha"))
        End If
        If IsDBNull(myDr.Item("TipoDataSQL")) Then
            campos.TipoDataSQL = ""
        Else
            campos.TipoDataSQL = CStr(myDr.Item("TipoDataSQL"))
        End If

        If IsDBNull(myDr.Item("TipoBcoDados")) Then
            campos.TipoBcoDados = ""
        Else
            campos.TipoBcoDados = CStr(myDr.Item("TipoBcoDados"))
        End If
        ' porta is stored as text, so a numeric value such as 1234 becomes "1234", and a null
        ' becomes empty text.
        If IsDBNull(myDr.Item("porta")) Then
            campos.Porta = ""
        Else
            campos.Porta = CStr(myDr.Item("porta"))
        End If

        Return campos
    End Function
End Class
End Namespace
