' Loads all line items of one quotation from orça_itens and returns them in lançamento order as a
' List(Of Model.Orça_Itens). ConsultarOrçamentoPorNúmero builds the SQL with the number appended.
' Consultar opens a fresh connection and collects one model per reader row. AtualizaCampos maps
' the row that MyDR is currently on.
Namespace DAO

   Public Class orça_itens

        ''' <summary>
        ''' For 1520 the query becomes "select * from orça_itens where número= 1520 order by
        ''' lançamento".
        ''' </summary>
        Public Function ConsultarOrçamentoPorNúmero(ByVal NumOrçamento As Double)
            MySql = "select * from orça_itens where número= " & NumOrçamento & " order by lançamento "

            Return Consultar(MySql)
        End Function

        ''' <summary>
        ''' The return type is declared here. Callers still get Nothing, not an empty list, both
        ''' when the quotation has no items and after an error reported by message box.
        ''' </summary>
        Private Function Consultar(ByVal mysql As String) As List(Of Model.Orça_Itens)
            ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)


            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.HasRows Then
                    Dim lst As New List(Of Model.Orça_Itens)

                    ' Each Read advances MyDR. AtualizaCampos must be called inside the loop
                    ' because it reads whatever row the reader is currently on.
                    Do While MyDR.Read
                        lst.Add(AtualizaCampos())
                    Loop

                    Return lst
                Else
                    Return Nothing
                End If


            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
                Return Nothing
            Finally
                If ConexaoGarmevio.State = ConnectionState.Open Then
                    ConexaoGarmevio.Close()
                End If
            End Try
        End Function


        Private Function AtualizaCampos()
            'verifica antes se campos estão nulos
            Dim obj As New Model.Orça_Itens
            ' número is the only column read without a DBNull check. A null there throws, and
            ' Consultar returns Nothing for the whole quotation.
            obj.número = MyDR("número")
            If (IsDBNull(MyDR("Lançamento"))) Then
                obj.Lançamento = 0
            Else
                obj.Lançamento = MyDR("Lançamento")
            End If
            If (IsDBNull(MyDR("produto"))) Then
                obj.produto = ""
            Else
                obj.produto = MyDR("produto")
            End If
            If (IsDBNull(MyDR("qte"))) Then
                obj.qte = 0
            Else
                obj.qte = MyDR("qte")
            End If
            ' Null valor, descto, dataentrega, BaseIcmsST and NumPedido become Nothing. Null
            ' Lançamento and qte become 0, and null text columns become an empty string.
            If (IsDBNull(MyDR("valor"))) Then
                obj.valor = Nothing
            Else
                obj.valor = MyDR("valor")
            End If
            If (IsDBNull(MyDR("descricao"))) Then
                obj.descricao = ""
            Else
                obj.descricao = MyDR("descricao")
            End If
            If (IsDBNull(MyDR("descto"))) Then
                obj.descto = Nothing
            Else
                obj.descto = MyDR("descto")
            End If

            If (IsDBNull(MyDR("pedido"))) Then
                obj.pedido = ""
            Else
                obj.pedido = MyDR("pedido")
            End If
            If (IsDBNull(MyDR("referência"))) Then
                obj.referência = ""
            Else
                obj.referência = MyDR("referência")
            End If
            If (IsDBNull(MyDR("dataentrega"))) Then
                obj.dataentrega = Nothing
            Else
                obj.dataentrega = MyDR("dataentrega")
            End If
            If (IsDBNull(MyDR("original"))) Then
                obj.original = ""
            Else
                obj.original = MyDR("original")
            End If
            If (IsDBNull(MyDR("BaseIcmsST"))) Then
                obj.BaseIcmsST = Nothing
            Else
                obj.BaseIcmsST = MyDR("BaseIcmsST")
            End If
            If (IsDBNull(MyDR("NumPedido"))) Then
                obj.NumPedido = Nothing
            Else
                obj.NumPedido = MyDR("NumPedido")
            End If

            Return obj
        End Function

    End Class

End Namespace
