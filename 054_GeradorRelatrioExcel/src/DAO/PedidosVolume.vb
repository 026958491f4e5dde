' Reads the volume rows of one order from the pedidosVolume table over OLE DB and turns each row
' into a Model.PedidosVolume. ConsultarPedido sets the SQL and hands it to Consultar, which opens
' the connection, runs the reader and calls AtualizaCampos once per row. They share the mysql,
' Conexao, cmd and MyDR fields, so AtualizaCampos works only while Consultar has MyDR on a row.
Namespace DAO
Public Class PedidosVolume

    Public Function ConsultarPedido(NumPedido As String)
        ' Rows come back sorted by volumes.
        mysql = "select * from pedidosVolume where número= ? order by volumes "

        Return Consultar(mysql, NumPedido)
    End Function

    Private Function Consultar(mysql As String, NumPedido As String)
        Dim lista As New List(Of Model.PedidosVolume)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' OLE DB binds the ? by position. Val turns the text into a number: "123" gives 123, "12a"
        ' gives 12, "abc" gives 0.
        cmd.Parameters.AddWithValue("?", Val(NumPedido))

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows = True Then
                While MyDR.Read() = True
                    lista.Add(AtualizaCampos)
                End While

                Return lista
            Else
                ' With no rows the caller gets Nothing, not an empty list; after the error message
                ' below the function also returns Nothing.
                Return Nothing

            End If
        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " + Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Function
    Private Function AtualizaCampos()
        ' esta função, popula o objeto a ser retornado.

        Dim NC As New Model.PedidosVolume

        NC.número = MyDR("número")

        ' A null numeric column becomes 0 and a null text column becomes an empty string, so
        ' DBNull never reaches these fields.
        If IsDBNull(MyDR("volumes")) Then NC.volumes = 0 Else NC.volumes = MyDR("volumes")
        If IsDBNull(MyDR("VolumeInicio")) Then NC.VolumeInicio = 0 Else NC.VolumeInicio = MyDR("VolumeInicio")
        If IsDBNull(MyDR("VolumeFim")) Then NC.VolumeFim = 0 Else NC.VolumeFim = MyDR("VolumeFim")
        If IsDBNull(MyDR("largura")) Then NC.largura = 0 Else NC.largura = MyDR("largura")
        If IsDBNull(MyDR("Altura")) Then NC.Altura = 0 Else NC.Altura = MyDR("Altura")
        If IsDBNull(MyDR("Profundidade")) Then NC.Profundidade = 0 Else NC.Profundidade = MyDR("Profundidade")
        If IsDBNull(MyDR("PesoProduto")) Then NC.PesoProduto = 0 Else NC.PesoProduto = MyDR("PesoProduto")
        If IsDBNull(MyDR("PesoEmbalagem")) Then NC.PesoEmbalagem = 0 Else NC.PesoEmbalagem = MyDR("PesoEmbalagem")
        If IsDBNull(MyDR("PesoTotal")) Then NC.PesoTotal = 0 Else NC.PesoTotal = MyDR("PesoTotal")
        If IsDBNull(MyDR("ValorFrete")) Then NC.ValorFrete = 0 Else NC.ValorFrete = MyDR("ValorFrete")
        If IsDBNull(MyDR("Status")) Then NC.Status = "" Else NC.Status = MyDR("Status")
        If IsDBNull(MyDR("NotaFiscal")) Then NC.NotaFiscal = "" Else NC.NotaFiscal = MyDR("NotaFiscal")
        If IsDBNull(MyDR("ValorNfe")) Then NC.ValorNfe = 0 Else NC.ValorNfe = MyDR("ValorNfe")

        Return NC
    End Function

End Class
End Namespace
