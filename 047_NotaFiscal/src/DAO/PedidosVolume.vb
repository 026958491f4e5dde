' Loads the volume rows of one order from pedidosVolume and returns them as a List(Of
' Model.PedidosVolume) ordered by the volumes column. ConsultarPedido builds the SQL, and
' Consultar opens a connection from ConnectionString and binds the order number. Each row is then
' handed to AtualizaCampos through the shared MyDR reader.
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class PedidosVolume
    ''' <summary>
    ''' Returns Nothing rather than an empty list when the order has no volume rows or the read
    ''' fails, so callers must check for Nothing before looping.
    ''' </summary>
    Public Function ConsultarPedido(NumPedido As String)
        MySql = "select * from pedidosVolume where número= ? order by volumes "
        Return Consultar(MySql, NumPedido)
    End Function


    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(mysql, Conexao)
        ' A Nothing order number is bound as an empty string, which matches only rows whose número
        ' is empty.
        For Each valor In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim lista As List(Of Model.PedidosVolume) = New List(Of Model.PedidosVolume)
            ' ws_erro is set to 0 only inside the loop, so a query with no rows leaves it at
            ' whatever an earlier call set.
            If MyDR.HasRows() Then
                While MyDR.Read()
                    ' criado a variavel que sai do metodo terá uma mensagem de erro e vou ter que verificar se 
                    ' esta variavel esta como vazio para confirmar que houve ecluso na tabela
                    ' caso onteha mensagem de ewrro quer d izer que houve ewrro acho que aqui é 0 sem erro e 1 com erro
                    ws_erro = 0
                    lista.Add(AtualizaCampos())
                End While

                Return lista
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' On an exception ws_erro is set to 1, the message is shown and the function ends
            ' without a Return, so any partial list is discarded and Nothing is returned.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura do Pedido. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Function
    ''' <summary>
    ''' Copies the current MyDR row into a new Model.PedidosVolume, so the reader must already be on
    ''' a row. Null volumes, VolumeInicio, VolumeFim and ValorNfe become 0, while null measurements,
    ''' weights and ValorFrete become 0.0. Null Status and NotaFiscal become empty strings, so the
    ''' model never holds DBNull.
    ''' </summary>
    Private Function AtualizaCampos() As Object
        '---Atualiza a classe com os valores atuais-'
        Dim TabelaPV As New Model.PedidosVolume

        TabelaPV.número = MyDR("número")
        If IsDBNull(MyDR("volumes")) Then
            TabelaPV.volumes = 0
        Else
            TabelaPV.volumes = MyDR("volumes")
        End If
        If IsDBNull(MyDR("VolumeInicio")) Then
            TabelaPV.VolumeInicio = 0
        Else
            TabelaPV.VolumeInicio = MyDR("VolumeInicio")
        End If
        If IsDBNull(MyDR("VolumeFim")) Then
            TabelaPV.VolumeFim = 0
        Else
            TabelaPV.VolumeFim = MyDR("VolumeFim")
        End If
        If IsDBNull(MyDR("largura")) Then
            TabelaPV.largura = 0.00
        Else
            TabelaPV.largura = MyDR("largura")
        End If
        If IsDBNull(MyDR("Altura")) Then
            TabelaPV.Altura = 0.0
        Else
            TabelaPV.Altura = MyDR("Altura")
        End If
        If IsDBNull(MyDR("Profundidade")) Then
            TabelaPV.Profundidade = 0.0
        Else
            TabelaPV.Profundidade = MyDR("Profundidade")
        End If

        If IsDBNull(MyDR("PesoProduto")) Then
            TabelaPV.PesoProduto = 0.0
        Else
            TabelaPV.PesoProduto = MyDR("PesoProduto")
        End If
        If IsDBNull(MyDR("PesoEmbalagem")) Then
            TabelaPV.PesoEmbalagem = 0.0
        Else
            TabelaPV.PesoEmbalagem = MyDR("PesoEmbalagem")
        End If
        If IsDBNull(MyDR("PesoTotal")) Then
            TabelaPV.PesoTotal = 0.0
        Else
            TabelaPV.PesoTotal = MyDR("PesoTotal")
        End If
        If IsDBNull(MyDR("ValorFrete")) Then
            TabelaPV.ValorFrete = 0.0
        Else
            TabelaPV.ValorFrete = MyDR("ValorFrete")
        End If
        If IsDBNull(MyDR("Status")) Then
            TabelaPV.Status = ""
        Else
            TabelaPV.Status = MyDR("Status")
        End If
        If IsDBNull(MyDR("NotaFiscal")) Then
            TabelaPV.NotaFiscal = ""
        Else
            TabelaPV.NotaFiscal = MyDR("NotaFiscal")
        End If
        If IsDBNull(MyDR("ValorNfe")) Then
            TabelaPV.ValorNfe = 0
        Else
            TabelaPV.ValorNfe = MyDR("ValorNfe")
        End If
        Return TabelaPV
    End Function

End Class
End Namespace
