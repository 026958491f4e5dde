' Looks up one address of a client in the Enderecos table and returns it as a Model.Endereços, or
' Nothing when there is no match or the query fails. consultarEndereçoPorCódigo passes both keys
' to Consultar, which binds them, reads the first row and hands it to AtualizaCampos through the
' shared MyDR reader.
Imports NotaFiscalEntrada.Model
Imports System.Data.OleDb

Namespace DAO


Public Class Endereços


#Region "Consultas"

    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String) As Object
        MySql = "select * from Enderecos where codcli= ? and codigo= ?"

        ' Argument order must match the ? marks: client code first, then address code.
        Return Consultar(MySql, códigodoCliente, código)

    End Function

#End Region

#Region "Consulta Genérica"


    Private Function Consultar(mysql As String, ParamArray valores() As Object) As Object
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is mapped; any others are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' Here the reader is closed explicitly before the connection, and the connection is
            ' closed without first checking its state.
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try
    End Function

#End Region

#Region "Atualização dos Campos"

    Private Function AtualizaCampos() As Object
        Dim Endereço As New Model.Endereços
        ' These nine columns are read without a null check; only numero, rua, latitude and
        ' longitude below fall back to an empty string when null.
        Endereço.Bairro = MyDR.Item("bairro")
        Endereço.CEP = MyDR.Item("cep")
        Endereço.Cidade = MyDR.Item("cidade")
        Endereço.CodCli = MyDR.Item("codcli")
        Endereço.Codigo = MyDR.Item("codigo")
        Endereço.CodMunicípio = MyDR.Item("codmunicípio")
        Endereço.Complemento = MyDR.Item("complemento")
        Endereço.Descricao = MyDR.Item("descricao")
        Endereço.Estado = MyDR.Item("estado")

        If IsDBNull(MyDR.Item("numero")) Then
            Endereço.Numero = ""
        Else
            Endereço.Numero = MyDR.Item("numero")
        End If


        If IsDBNull(MyDR.Item("rua")) Then
            Endereço.Rua = ""
        Else
            Endereço.Rua = MyDR.Item("rua")
        End If

        If IsDBNull(MyDR.Item("latitude")) Then
            Endereço.Latitude = ""
        Else
            Endereço.Latitude = MyDR.Item("latitude")
        End If
        If IsDBNull(MyDR.Item("longitude")) Then
            Endereço.Longitude = ""
        Else
            Endereço.Longitude = MyDR.Item("longitude")
        End If

        Return Endereço


    End Function

#End Region

End Class
End Namespace
