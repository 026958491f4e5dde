' Reads one carrier record from the transportadora table by code, company name or trade name, and
' maps it to a Model.Transporte. Each public method sets the shared MySql text and calls
' Consultar. Consultar opens a new connection, binds any ? parameters in order, reads only the
' first row and hands the shared MyDR reader to AtualizaCampos. Unlike the IBGE and raw-material
' lookups, errors are rethrown to the caller instead of shown in a message box.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Namespace DAO
Public Class Transporte


    Public Sub New()

    End Sub

    Public Function ConsultarTransportePorCódigo(ByVal Código As Integer)
        ' The code is appended to the SQL text rather than bound as a parameter, so Consultar
        ' receives no parameters here; as an Integer it can only add digits and a sign.
        MySql = "select * from transportadora where código= " & Código
        Return Consultar(MySql)
    End Function

    Public Function ConsultarTransportePorNome(ByVal Nome As String)
        MySql = "select * from transportadora where empresa= ?"
        Return Consultar(MySql, Nome)
    End Function

    Public Function ConsultarTransportePorFantasia(ByVal Fantasia As String)
        MySql = "select * from transportadora where fantasia= ?"
        Return Consultar(MySql, Fantasia)
    End Function

    Private Function Consultar(mysql As String, ParamArray parametros() As Object)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each parametro As Object In parametros
            ' A Nothing argument is sent as an empty string, so a lookup by a Nothing name matches
            ' rows whose column is empty, not rows where it is null.
            cmd.Parameters.AddWithValue("?", If(parametro, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is used, even if several carriers share the same name or
            ' trade name; no match returns Nothing.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' AtualizaCampos has already copied every field by the time Finally runs, so closing
            ' the connection here does not cut off the read.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Every text column holding DBNull becomes an empty string and a null atividade becomes 0, so
    ''' callers never receive DBNull; código is copied without a check.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim _Transportadora As New Global.NotaFiscal.Model.Transporte
        _Transportadora.código = MyDR("código")
        If IsDBNull(MyDR("empresa")) Then
            _Transportadora.Empresa = ""
        Else
            _Transportadora.Empresa = MyDR("empresa")
        End If
        If IsDBNull(MyDR("fantasia")) Then
            _Transportadora.fantasia = ""
        Else
            _Transportadora.fantasia = MyDR("fantasia")
        End If
        If IsDBNull(MyDR("Endereço")) Then
            _Transportadora.endereço = ""
        Else
            _Transportadora.endereço = MyDR("endereço")
        End If
        If IsDBNull(MyDR("cidade")) Then
            _Transportadora.cidade = ""
        Else
            _Transportadora.cidade = MyDR("cidade")
        End If
        If IsDBNull(MyDR("bairro")) Then
            _Transportadora.bairro = ""
        Else
            _Transportadora.bairro = MyDR("bairro")
        End If
        If IsDBNull(MyDR("estado")) Then
            _Transportadora.estado = ""
        Else
            _Transportadora.estado = MyDR("estado")
        End If
        If IsDBNull(MyDR("cep")) Then
            _Transportadora.cep = ""
        Else
            _Transportadora.cep = MyDR("cep")

        End If
        If IsDBNull(MyDR("cgc")) Then
            _Transportadora.cgc = ""
        Else
            _Transportadora.cgc = MyDR("cgc")
        End If
        If IsDBNull(MyDR("inscrição")) Then
            _Transportadora.inscrição = ""
        Else
            _Transportadora.inscrição = MyDR("inscrição")
        End If
        If IsDBNull(MyDR("fone1")) Then
            _Transportadora.fone1 = ""
        Else
            _Transportadora.fone1 = MyDR("fone1")
        End If
        If IsDBNull(MyDR("ramal1")) Then
            _Transportadora.ramal1 = ""
        Else
            _Transportadora.ramal1 = MyDR("ramal1")
        End If
        If IsDBNull(MyDR("fone2")) Then
            _Transportadora.fone2 = ""
        Else
            _Transportadora.fone2 = MyDR("fone2")
        End If
        If IsDBNull(MyDR("ramal2")) Then
            _Transportadora.ramal2 = ""
        Else
            _Transportadora.ramal2 = MyDR("ramal2")
        End If

        If IsDBNull(MyDR("fax")) Then
            _Transportadora.fax = ""
        Else
            _Transportadora.fax = MyDR("fax")
        End If

        If IsDBNull(MyDR("contato")) Then
            _Transportadora.contato = ""
        Else
            _Transportadora.contato = MyDR("contato")
        End If
        ' The hyphenated e-mail column maps to the email property, and the internet column further
        ' down maps to site.
        If IsDBNull(MyDR("e-mail")) Then
            _Transportadora.email = ""
        Else
            _Transportadora.email = MyDR("e-mail")
        End If
        If IsDBNull(MyDR("internet")) Then
            _Transportadora.site = ""
        Else
            _Transportadora.site = MyDR("internet")
        End If
        If IsDBNull(MyDR("situação")) Then
            _Transportadora.situação = ""
        Else
            _Transportadora.situação = MyDR("situação")
        End If
        If IsDBNull(MyDR("atividade")) Then
            _Transportadora.atividade = 0
        Else
            _Transportadora.atividade = MyDR("atividade")
        End If
        Return _Transportadora
    End Function


End Class
End Namespace
