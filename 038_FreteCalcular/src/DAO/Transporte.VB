Imports Frete_Calcular.Model
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Transporte

    Public Function ConsultarTransportePorCódigo(Código As Integer)
        mysql = "select * from transportadora where código= " & Código
        Return Consultar(mysql)
    End Function
    Public Function ConsultarTransportePorNome(Nome As String)
        mysql = "select * from transportadora where empresa= ?"
        Return Consultar(mysql, If(Nome, ""))
    End Function
    Public Function ConsultarTransportePorFantasia(Fantasia As String)
        mysql = "select * from transportadora where fantasia= ?"
        Return Consultar(mysql, If(Fantasia, ""))
    End Function


    Private Function Consultar(mysql As String, ParamArray valores() As Object)

        Conexao = New OleDbConnection(connectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next

        Try
            cmd.Connection.Open()
            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If mydr.Read Then

                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim Objeto As New Model.Transporte

        Objeto.código = mydr("código")

        If IsDBNull(mydr("empresa")) Then
            Objeto.Empresa = ""
        Else
            Objeto.Empresa = mydr("empresa")
        End If
        If IsDBNull(mydr("fantasia")) Then
            Objeto.fantasia = ""
        Else
            Objeto.fantasia = mydr("fantasia")
        End If

        If IsDBNull(mydr("Endereço")) Then
            Objeto.endereço = ""
        Else
            Objeto.endereço = mydr("endereço")
        End If


        If IsDBNull(mydr("cidade")) Then
            Objeto.cidade = ""
        Else
            Objeto.cidade = mydr("cidade")
        End If
        If IsDBNull(mydr("bairro")) Then
            Objeto.bairro = ""
        Else
            Objeto.bairro = mydr("bairro")
        End If
        If IsDBNull(mydr("estado")) Then
            Objeto.estado = ""
        Else
            Objeto.estado = mydr("estado")
        End If
        If IsDBNull(mydr("cep")) Then
            Objeto.cep = ""
        Else
            Objeto.cep = mydr("cep")
        End If
        If IsDBNull(mydr("cgc")) Then
            Objeto.cgc = ""
        Else
            Objeto.cgc = mydr("cgc")
        End If
        If IsDBNull(mydr("inscrição")) Then
            Objeto.inscrição = ""
        Else
            Objeto.inscrição = mydr("inscrição")
        End If
        If IsDBNull(mydr("fone1")) Then
            Objeto.fone1 = ""
        Else
            Objeto.fone1 = mydr("fone1")
        End If
        If IsDBNull(mydr("ramal1")) Then
            Objeto.ramal1 = ""
        Else
            Objeto.ramal1 = mydr("ramal1")
        End If
        If IsDBNull(mydr("fone2")) Then
            Objeto.fone2 = ""
        Else
            Objeto.fone2 = mydr("fone2")
        End If
        If IsDBNull(mydr("ramal2")) Then
            Objeto.ramal2 = ""
        Else
            Objeto.ramal2 = mydr("ramal2")
        End If
        If IsDBNull(mydr("fax")) Then
            Objeto.fax = ""
        Else
            Objeto.fax = mydr("fax")
        End If
        If IsDBNull(mydr("contato")) Then
            Objeto.contato = ""
        Else
            Objeto.contato = mydr("contato")
        End If
        If IsDBNull(mydr("e-mail")) Then
            Objeto.email = ""
        Else
            Objeto.email = mydr("e-mail")
        End If

        If IsDBNull(mydr("internet")) Then
            Objeto.site = ""
        Else
            Objeto.site = mydr("internet")
        End If
        If IsDBNull(mydr("situação")) Then
            Objeto.situação = ""
        Else
            Objeto.situação = mydr("situação")
        End If
        If IsDBNull(mydr("atividade")) Then
            Objeto.atividade = 0
        Else
            Objeto.atividade = mydr("atividade")
        End If
        Return Objeto
    End Function

End Class
End Namespace
