' Looks up one row of the transportadora table by its código, by empresa or by fantasia, and
' returns it as a Model.Transporte. Each public lookup builds the SQL and hands it to Consultar.
' Consultar opens a new connection, reads at most the first match, and lets AtualizaCampos map
' that row while MyDR is still on it. No match returns Nothing, and exceptions are rethrown.
Imports System
Imports System.Linq
Imports Pedidos.Model
Imports Modulos
Imports System.Data.OleDb
Imports System.Security.Cryptography


Namespace DAO
Public Class Transporte

    Function ConsultarTransportePorCódigo(Código As Integer)
        ' The integer code is written into the SQL text itself: 12 gives "select * from
        ' transportadora where código= 12". As a result Consultar is called with no parameters,
        ' and its loop over valores adds none.
        MySql = "select * from transportadora where código= " & Código
        Return Consultar(MySql)
    End Function
    Function ConsultarTransportePorNome(Nome As String)
        MySql = "select * from transportadora where empresa= ?"
        Return Consultar(MySql, Nome)
    End Function
    Function ConsultarTransportePorFantasia(Fantasia As String)
        MySql = "select * from transportadora where fantasia= ?"
        Return Consultar(MySql, Fantasia)
    End Function

    ''' <summary>
    ''' Each value becomes a positional "?" parameter, with Nothing sent as an empty string. Finally
    ''' closes the connection only after the Return value has already been built by AtualizaCampos.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        For Each valor In valores
            cmd.Parameters.Add(New OleDb.OleDbParameter("?", If(valor, "")))
        Next

        Try

            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            If MyDR.Read = True Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    Private Function AtualizaCampos() As Object

        Dim modelo As New Model.Transporte
        ' código is copied with no DBNull check, while every other column below has a default.
        modelo.Código = MyDR.Item("código")

        If IsDBNull(MyDR.Item("empresa")) Then
            modelo.Empresa = ""
        Else
            modelo.Empresa = CStr(MyDR.Item("empresa"))
        End If

        If IsDBNull(MyDR.Item("fantasia")) Then
            modelo.fantasia = ""
        Else
            modelo.fantasia = CStr(MyDR.Item("fantasia"))
        End If


        ' The null test uses "Endereço" and the read uses "endereço". OleDbDataReader falls back
        ' to a case-insensitive name match, so both reach the same column.
        If IsDBNull(MyDR.Item("Endereço")) Then
            modelo.endereço = ""
        Else
            modelo.endereço = CStr(MyDR.Item("endereço"))
        End If

        If IsDBNull(MyDR.Item("cidade")) Then
            modelo.cidade = ""
        Else
            modelo.cidade = CStr(MyDR.Item("cidade"))
        End If

        If IsDBNull(MyDR.Item("bairro")) Then
            modelo.bairro = ""
        Else
            modelo.bairro = CStr(MyDR.Item("bairro"))
        End If

        If IsDBNull(MyDR.Item("estado")) Then
            modelo.estado = ""
        Else
            modelo.estado = CStr(MyDR.Item("estado"))
        End If

        If IsDBNull(MyDR.Item("cep")) Then
            modelo.cep = ""
        Else
            modelo.cep = CStr(MyDR.Item("cep"))
        End If

        If IsDBNull(MyDR.Item("cgc")) Then
            modelo.cgc = ""
        Else
            modelo.cgc = CStr(MyDR.Item("cgc"))
        End If


        If IsDBNull(MyDR.Item("inscrição")) Then
            modelo.inscrição = ""
        Else
            modelo.inscrição = CStr(MyDR.Item("inscrição"))
        End If

        If IsDBNull(MyDR.Item("fone1")) Then
            modelo.fone1 = ""
        Else
            modelo.fone1 = CStr(MyDR.Item("fone1"))
        End If

        If IsDBNull(MyDR.Item("ramal1")) Then
            modelo.ramal1 = ""
        Else
            modelo.ramal1 = CStr(MyDR.Item("ramal1"))
        End If

        If IsDBNull(MyDR.Item("fone2")) Then
            modelo.fone2 = ""
        Else
            modelo.fone2 = CStr(MyDR.Item("fone2"))
        End If

        If IsDBNull(MyDR.Item("ramal2")) Then
            modelo.ramal2 = ""
        Else
            modelo.ramal2 = CStr(MyDR.Item("ramal2"))
        End If

        If IsDBNull(MyDR.Item("fax")) Then
            modelo.fax = ""
        Else
            modelo.fax = CStr(MyDR.Item("fax"))
        End If

        If IsDBNull(MyDR.Item("contato")) Then
            modelo.contato = ""
        Else
            modelo.contato = CStr(MyDR.Item("contato"))
        End If

        ' Two column names differ from the model: "e-mail" fills email and "internet" fills site.
        If IsDBNull(MyDR.Item("e-mail")) Then
            modelo.email = ""
        Else
            modelo.email = CStr(MyDR.Item("e-mail"))
        End If

        If IsDBNull(MyDR.Item("internet")) Then
            modelo.site = ""
        Else
            modelo.site = CStr(MyDR.Item("internet"))
        End If
        
        If IsDBNull(MyDR.Item("situação")) Then
            modelo.situação = ""
        Else
            modelo.situação = CStr(MyDR.Item("situação"))
        End If

        ' atividade is converted with CInt and defaults to 0, while the text columns above default
        ' to an empty string.
        If IsDBNull(MyDR.Item("atividade")) Then
            modelo.atividade = 0
        Else
            modelo.atividade = CInt(MyDR.Item("atividade"))
        End If

        Return modelo
    End Function

End Class
End Namespace
