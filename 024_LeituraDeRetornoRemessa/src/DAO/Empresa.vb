' ConsultarEmpresaPorCódigo sets the SQL and calls Consultar, which binds each argument by
' position, opens empresa.mdb, and maps only the first row through AtualizaCampos. Campo turns
' null text columns into "". The class uses the shared mysql, conexaoempresa, cmd and mydr, so
' AtualizaCampos must run while the reader is still open.
Imports System.Data.OleDb

Namespace DAO
''' <summary>
''' Reads one Empresa row of empresa.mdb (ConnectionStringempresa) into Model.Empresa, or Nothing.
''' </summary>
Public Class Empresa

    Public Function ConsultarEmpresaPorCódigo(ByVal códigodaEmpresa As String)

        mysql = "select * from Empresa where código= ?"
        ' A Nothing code is replaced by "" so that AddWithValue always receives a value.
        Return Consultar(mysql, If(códigodaEmpresa, ""))

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)

        conexaoempresa = New OleDbConnection(ConnectionStringempresa)
        cmd = New OleDbCommand(mysql, conexaoempresa)
        ' The arguments are added in order, and their count must match the "?" placeholders.
        For Each parametro As Object In parametros
            cmd.Parameters.AddWithValue("?", parametro)
        Next

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used.
            If mydr.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Errors are shown and reported as Nothing; the Finally block still closes the
            ' connection.
            MsgBox("Erro: " + Err.Description)
            Return Nothing
        Finally
            If conexaoempresa.State = ConnectionState.Open Then conexaoempresa.Close()
        End Try

    End Function

    ''' <summary>
    ''' Returns "" for DBNull and otherwise the column value converted to String.
    ''' </summary>
    Private Function Campo(ByVal nome As String) As String
        If IsDBNull(mydr(nome)) Then Return ""
        Return mydr(nome)
    End Function

    Private Function AtualizaCampos()

        Dim Empresa As New Model.Empresa

        ' código is read without a null check, unlike the fields that go through Campo.
        Empresa.Código = mydr("código")
        Empresa.RazaoSocial = Campo("Empresa")
        Empresa.cgc = Campo("cgc")
        Empresa.IEstadual = Campo("IEstadual")
        Empresa.Endereço = Campo("Endereço")
        Empresa.Numero = Campo("Numero")
        Empresa.Bairro = Campo("Bairro")
        Empresa.Cidade = Campo("Cidade")
        Empresa.Estado = Campo("Estado")
        Empresa.Cep = Campo("Cep")
        Empresa.Fantasia = Campo("Fantasia")
        Empresa.BancoDeDados = Campo("BancoDeDados")
        ' An empty BancoDeDados falls back to emp01.mdb in the application folder.
        If Empresa.BancoDeDados = "" Then Empresa.BancoDeDados = App_Path() & "emp01.mdb"
        Empresa.Servidor = Campo("Servidor")
        Empresa.NomeDoBanco = Campo("NomeDoBanco")
        Empresa.Usuario = Campo("Usuario")
        Empresa.Senha = Campo("Senha")
        Empresa.TipoDataSQL = Campo("TipoDataSQL")
        Empresa.TipoBcoDados = Campo("TipoBcoDados")
        Empresa.Porta = Campo("porta")

        Return Empresa

    End Function
End Class
End Namespace
