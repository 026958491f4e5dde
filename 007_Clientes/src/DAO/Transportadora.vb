' Finds a carrier by code, company name, trade name or CNPJ and returns it as a
' Model.Transportadora, or Nothing when no row matches or the query fails. Each public lookup puts
' its SQL in MySql and hands one value to Consultar. Consultar opens its own OleDb connection and
' runs the query; if a first row exists, AtualizaCampos maps it from the shared reader MyDR. Any
' further matching rows are ignored. Nullable text columns come back as a single space instead of
' DBNull.
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Data
Imports System

Namespace DAO
Public Class Transportadora

    Function ConsultarTransportadoraPorCódigo(Código As String)
        MySql = "select * from Transportadora where código= ?"
        ' A numeric code is bound as a Double so it compares as a number, for example "42" becomes
        ' 42.0; anything else, such as "A1", is passed as the original string.
        Return Consultar(MySql, If(IsNumeric(Código), CObj(CDbl(Código)), CObj(Código)))
    End Function
    Function ConsultarTransportadoraPorNome(Descrição As String)
        MySql = "select * from Transportadora where Empresa= ?"
        Return Consultar(MySql, Descrição)
    End Function
    Function ConsultarTransportadoraPorFantasia(Fantasia As String)
        MySql = "select * from Transportadora where Fantasia= ?"
        Return Consultar(MySql, Fantasia)
    End Function
    Function ConsultarTransportadoraPorCNPJ(CNPJ As String)
        MySql = "select * from Transportadora where cgc= ?"
        Return Consultar(MySql, CNPJ)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)

        Conexao = New OleDbConnection(ConnectionString)  'variável conexão é instanciada
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so the "?" name is only a label; a Nothing value is
        ' sent as an empty string.
        cmd.Parameters.AddWithValue("?", If(valor, CObj(String.Empty)))

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If (MyDR.Read()) Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Errors are shown to the user and swallowed, so callers see Nothing, the same result
            ' as when no row matches.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Runs on every exit path, including the Returns inside Try, so the connection opened
            ' above is closed before the caller gets its result.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close() 'Encerrando a conexão com o BD
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the current row of MyDR, so it must only be called after Consultar's Read returned
    ''' True. Código and Empresa are copied as they are; every other text column that is DBNull is
    ''' stored as a single space, so callers get " " rather than a null value.
    ''' </summary>
    Private Function AtualizaCampos() As Model.Transportadora
        Dim NewTransportadora As New Model.Transportadora
        With NewTransportadora
            .Código = MyDR.Item("código")
            .Empresa = MyDR.Item("empresa")
            If IsDBNull(MyDR.Item("fantasia")) Then
                .Fantasia = " "
            Else
                .Fantasia = MyDR.Item("fantasia")
            End If
            If IsDBNull(MyDR.Item("endereço")) Then
                .Endereço = " "
            Else
                .Endereço = MyDR.Item("endereço")
            End If
            If IsDBNull(MyDR.Item("cidade")) Then
                .Cidade = " "
            Else
                .Cidade = MyDR.Item("cidade")
            End If
            If IsDBNull(MyDR.Item("Bairro")) Then
                .Bairro = " "
            Else
                .Bairro = MyDR.Item("bairro")
            End If
            If IsDBNull(MyDR.Item("estado")) Then
                .Estado = " "
            Else
                .Estado = MyDR.Item("estado")
            End If
            If IsDBNull(MyDR.Item("cep")) Then
                .Cep = " "
            Else
                .Cep = MyDR.Item("cep")
            End If
            If IsDBNull(MyDR.Item("cgc")) Then
                .CNPJ = " "
            Else
                .CNPJ = MyDR.Item("cgc")
            End If
            If IsDBNull(MyDR.Item("inscrição")) Then
                .IEstadual = " "
            Else
                .IEstadual = MyDR.Item("inscrição")
            End If

            If IsDBNull(MyDR.Item("fone1")) Then
                .Fone1 = " "
            Else
                .Fone1 = MyDR.Item("fone1")
            End If

            If IsDBNull(MyDR.Item("fone1")) Then
                .Fone1 = " "
            Else
                .Fone1 = MyDR.Item("fone1")
            End If

            If IsDBNull(MyDR.Item("ramal1")) Then
                .Ramal1 = " "
            Else
                .Ramal1 = MyDR.Item("ramal1")
            End If
            If IsDBNull(MyDR.Item("fone2")) Then
                .Fone2 = " "
            Else
                .Fone2 = MyDR.Item("fone2")
            End If
            If IsDBNull(MyDR.Item("ramal2")) Then
                .Ramal2 = " "
            Else
                .Ramal2 = MyDR.Item("ramal2")
            End If
            If IsDBNull(MyDR.Item("Fax")) Then
                .Fax = " "
            Else
                .Fax = MyDR.Item("fax")
            End If
            If IsDBNull(MyDR.Item("Contato")) Then
                .Contato = " "
            Else
                .Contato = MyDR.Item("contato")
            End If
            If IsDBNull(MyDR.Item("e-mail")) Then
                .email = " "
            Else
                .email = MyDR.Item("e-mail")
            End If
            If IsDBNull(MyDR.Item("internet")) Then
                .WebSite = " "
            Else
                .WebSite = MyDR.Item("internet")
            End If
            If IsDBNull(MyDR.Item("situação")) Then
                .Situação = " "
            Else
                .Situação = MyDR.Item("situação")
            End If
            If IsDBNull(MyDR.Item("atividade")) Then
                ' Atividade is the only field with a numeric default, 0, when its column is
                ' DBNull.
                .Atividade = 0
            Else
                .Atividade = MyDR.Item("atividade")
            End If

        End With
        Return NewTransportadora
    End Function

End Class

End Namespace
