' Copies one client address from Enderecos into a Model.Endereços. consultarEndereçoPorCódigo
' positions MyDR on the first row and reads the two codes itself. Texto reads every other column
' from that same open reader and turns a null into an empty string, so it works only between Read
' and the Finally that closes the reader.
Imports System.Data.OleDb
Namespace DAO
''' <summary>
''' Reads a client's address (Enderecos) into Model.Endereços; Nothing when no row matches or the
''' query fails.
''' </summary>
Public Class Endereços

    Public Function consultarEndereçoPorCódigo(códigodoCliente As String, código As String)
        ' With codigo >= ? and the ordering, the row read is the client's address with the lowest
        ' codigo that is not below código.
        MySql = "select * from Enderecos where codcli= ? and codigo>= ? order by codigo"
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", códigodoCliente)
        cmd.Parameters.AddWithValue("?", código)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Not MyDR.Read Then Return Nothing
            Dim end1 As New Model.Endereços
            end1.CodCli = MyDR("codcli")
            end1.Codigo = MyDR("codigo")
            end1.Descricao = Texto("descricao")
            end1.Rua = Texto("rua")
            end1.Numero = Texto("numero")
            end1.Complemento = Texto("complemento")
            end1.Bairro = Texto("bairro")
            end1.Cidade = Texto("cidade")
            end1.CEP = Texto("CEP")
            end1.Estado = Texto("estado")
            end1.CodMunicípio = Texto("codmunicípio")
            Return end1
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            ' The reader was opened with CloseConnection, so closing it here also closes Conexao.
            MyDR.Close()
        End Try
    End Function

    Private Function Texto(coluna As String) As String
        If IsDBNull(MyDR(coluna)) Then Return ""
        Return MyDR(coluna)
    End Function
End Class
End Namespace
