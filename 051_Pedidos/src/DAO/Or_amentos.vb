' Loads one quotation header row by its number from the database reached through ConnectionString
' and returns it as a Model.Orçamentos object. ConsultarOrçamentoPorNúmero builds the query text,
' Consultar opens a fresh connection and an OleDb reader, and AtualizaCampos copies the reader's
' current row into the model. The three pass data through the variables MySql, ConexaoGarmevio,
' cmd and MyDR rather than through arguments, so AtualizaCampos only works while Consultar holds
' MyDR on a row. Callers receive Nothing when no row matches or when any step fails.
Namespace DAO

    Public Class Orçamentos


        ''' <summary>
        ''' The number is concatenated into the SQL text, so 1520 yields "select * from orçamentos
        ''' where número= 1520". The result is typed as Object because no return type is declared.
        ''' </summary>
        Public Function ConsultarOrçamentoPorNúmero(ByVal NumOrçamento As Double)
            MySql = "select * from orçamentos where número= " & NumOrçamento
            Return Consultar(MySql)
        End Function


        ''' <summary>
        ''' Returns only the first matching row, mapped by AtualizaCampos, and ignores any further
        ''' rows. A missing row and an error both give Nothing, so callers cannot tell them apart
        ''' from the result.
        ''' </summary>
        Private Function Consultar(ByVal mysql As String)
            ConexaoGarmevio = New OleDb.OleDbConnection(ConnectionString)

            cmd = New OleDb.OleDbCommand(mysql, ConexaoGarmevio)

            Try

                cmd.Connection.Open()
                ' CloseConnection ties the connection to the reader's lifetime. The Finally block
                ' still closes the connection itself, which also covers a failure before the
                ' reader exists.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' AtualizaCampos has to run here, while the reader is open and on the row. The
                ' Finally block runs only after the returned object has been fully built.
                If MyDR.Read Then
                    Return AtualizaCampos()
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ' Errors are shown in a message box and not rethrown. This includes failures
                ' inside AtualizaCampos, such as a null número or data.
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
            Dim obj As New Model.Orçamentos
            ' número and data are read without a DBNull check. A null in either one throws, and
            ' Consultar turns that into a message and a Nothing result.
            obj.número = MyDR("número")
            obj.Data = MyDR("data")
            ' Null text columns become an empty string, but a null cliente becomes Nothing.
            If (IsDBNull(MyDR("cliente"))) Then
                obj.cliente = Nothing
            Else
                obj.cliente = MyDR("cliente")
            End If
            If (IsDBNull(MyDR("objeto"))) Then
                obj.objeto = ""
            Else
                obj.objeto = MyDR("objeto")
            End If
            If (IsDBNull(MyDR("marca"))) Then
                obj.marca = ""
            Else
                obj.marca = MyDR("marca")
            End If
            If (IsDBNull(MyDR("modêlo"))) Then
                obj.modêlo = ""
            Else
                obj.modêlo = MyDR("modêlo")
            End If
            If (IsDBNull(MyDR("côr"))) Then
                obj.côr = ""
            Else
                obj.côr = MyDR("côr")
            End If
            If (IsDBNull(MyDR("série"))) Then
                obj.série = ""
            Else
                obj.série = MyDR("série")
            End If
            If (IsDBNull(MyDR("ano"))) Then
                obj.ano = ""
            Else
                obj.ano = MyDR("ano")
            End If
            If (IsDBNull(MyDR("obs"))) Then
                obj.obs = ""
            Else
                obj.obs = MyDR("obs")
            End If
            If (IsDBNull(MyDR("vendedor"))) Then
                obj.vendedor = ""
            Else
                obj.vendedor = MyDR("vendedor")
            End If
            If (IsDBNull(MyDR("flag"))) Then
                obj.flag = ""
            Else
                obj.flag = MyDR("flag")
            End If
            If (IsDBNull(MyDR("prazo"))) Then
                obj.prazo = ""
            Else
                obj.prazo = MyDR("prazo")
            End If
            If (IsDBNull(MyDR("condições"))) Then
                obj.condições = ""
            Else
                obj.condições = MyDR("condições")
            End If
            If (IsDBNull(MyDR("Anotação1"))) Then
                obj.Anotação1 = ""
            Else
                obj.Anotação1 = MyDR("Anotação1")
            End If
            If (IsDBNull(MyDR("Anotação2"))) Then
                obj.Anotação2 = ""
            Else
                obj.Anotação2 = MyDR("Anotação2")
            End If
            If (IsDBNull(MyDR("Anotação3"))) Then
                obj.Anotação3 = ""
            Else
                obj.Anotação3 = MyDR("Anotação3")
            End If
            If (IsDBNull(MyDR("Anotação4"))) Then
                obj.Anotação4 = ""
            Else
                obj.Anotação4 = MyDR("Anotação4")
            End If
            If (IsDBNull(MyDR("Anotação5"))) Then
                obj.Anotação5 = ""
            Else
                obj.Anotação5 = MyDR("Anotação5")
            End If
            If (IsDBNull(MyDR("Anotação6"))) Then
                obj.Anotação6 = ""
            Else
                obj.Anotação6 = MyDR("Anotação6")
            End If
            If (IsDBNull(MyDR("Label14"))) Then
                obj.Label14 = ""
            Else
                obj.Label14 = MyDR("Label14")
            End If
            If (IsDBNull(MyDR("Label15"))) Then
                obj.Label15 = ""
            Else
                obj.Label15 = MyDR("Label15")
            End If
            If (IsDBNull(MyDR("Label22"))) Then
                obj.Label22 = ""
            Else
                obj.Label22 = MyDR("Label22")
            End If
            ' A null Valor1 falls back to 0, while valor2 through Frete fall back to Nothing. The
            ' stored value then depends on each property's type in Model.Orçamentos.
            If (IsDBNull(MyDR("Valor1"))) Then
                obj.Valor1 = 0
            Else
                obj.Valor1 = MyDR("Valor1")
            End If

            If (IsDBNull(MyDR("valor2"))) Then
                obj.valor2 = Nothing
            Else
                obj.valor2 = MyDR("valor2")
            End If
            If (IsDBNull(MyDR("Valor3"))) Then
                obj.Valor3 = Nothing
            Else
                obj.Valor3 = MyDR("Valor3")
            End If
            If (IsDBNull(MyDR("Valor4"))) Then
                obj.Valor4 = Nothing
            Else
                obj.Valor4 = MyDR("Valor4")
            End If
            If (IsDBNull(MyDR("Valor5"))) Then
                obj.Valor5 = Nothing
            Else
                obj.Valor5 = MyDR("Valor5")
            End If
            If (IsDBNull(MyDR("Valor6"))) Then
                obj.Valor6 = Nothing
            Else
                obj.Valor6 = MyDR("Valor6")
            End If
            If (IsDBNull(MyDR("Frete"))) Then
                obj.Frete = Nothing
            Else
                obj.Frete = MyDR("Frete")
            End If

            Return obj
        End Function

    End Class
End Namespace
