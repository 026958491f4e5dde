' Looks up faturaRef rows by their número and turns each one into a Model.FaturaRef. The public
' lookup sets the shared MySql text and passes it to Consultar. Consultar opens the shared
' connection and runs the query through the shared reader MyDR, calling AtualizaCampos once for
' each row. Read errors are shown in a message box and flagged through ws_erro rather than thrown.
Namespace DAO
Public Class FaturaRef

    Public Sub New()

    End Sub

    Public Function consultarFaturaRefPorNúmero(ByVal NúmeroDaNota As String)

        MySql = "select * from faturaRef where número= ?"
        ' A Nothing number is sent as an empty string, so the query still runs and matches only
        ' rows whose número is empty.
        Return Consultar(MySql, If(NúmeroDaNota, ""))

    End Function

    Private Function Consultar(ByVal mysql As String, ByVal valor As Object)

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New Data.OleDb.OleDbCommand(mysql, Conexao)
        ' The ? in the SQL is an OLE DB positional placeholder, and this single value is bound to
        ' it.
        cmd.Parameters.AddWithValue("?", valor)

        Try
            cmd.Connection.Open()
            ' CloseConnection makes closing the reader also close Conexao.
            MyDR = cmd.ExecuteReader(Data.CommandBehavior.CloseConnection)

            '1) Criar uma lista de faturas selecionadas
            Dim ListaDeFaturasRef As New List(Of Model.FaturaRef)

            While MyDR.Read()
                ' ws_erro is reset only when a row is read, so with zero rows it keeps its earlier
                ' value and an empty list is returned.
                ws_erro = 0

                '2) Adicionar a fatura lida a lista de faturas selecionadas
                ListaDeFaturasRef.Add(AtualizaCampos())

            End While

            '3) Retornar a lista de faturas selecionadas
            Return ListaDeFaturasRef

        Catch EX As Exception
            ' After the message the function ends without a Return, so the caller gets Nothing
            ' instead of a list.
            ws_erro = 1
            MsgBox("Ocorreram Erros Durante Leitura da Tabela de Faturas. " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reads the row MyDR is currently on, so it must be called only after a successful Read. Null
    ''' text columns become an empty string and a null Emissão becomes Nothing.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim faturaRef As New Model.FaturaRef

        'Coluna  número
        If IsDBNull(MyDR("número")) Then
            faturaRef.número = ""
        Else
            faturaRef.número = MyDR("número")
        End If

        'Coluna Controle
        If IsDBNull(MyDR("controle")) Then
            faturaRef.Controle = ""
        Else
            faturaRef.Controle = MyDR("controle")
        End If

        'Coluna Emissão
        If IsDBNull(MyDR("Emissão")) Then
            faturaRef.Emissão = Nothing
        Else
            faturaRef.Emissão = MyDR("emissão")
        End If

        'Coluna chave
        If IsDBNull(MyDR("chave")) Then
            faturaRef.chave = ""
        Else
            faturaRef.chave = MyDR("chave")
        End If


        'Coluna CNPJ
        If IsDBNull(MyDR("cnpj")) Then
            faturaRef.CNPJ = ""
        Else
            faturaRef.CNPJ = MyDR("cnpj")
        End If

        'Coluna Estado
        If IsDBNull(MyDR("estado")) Then
            faturaRef.Estado = ""
        Else
            faturaRef.Estado = MyDR("estado")
        End If

        'Coluna tipo
        If IsDBNull(MyDR("tipo")) Then
            faturaRef.Tipo = ""
        Else
            faturaRef.Tipo = MyDR("tipo")
        End If

        'Coluna NúmeroECF
        If IsDBNull(MyDR("NúmeroECF")) Then
            faturaRef.NúmeroECF = ""
        Else
            faturaRef.NúmeroECF = MyDR("NúmeroECF")
        End If

        'Coluna NúmeroCOO
        If IsDBNull(MyDR("NúmeroCOO")) Then
            faturaRef.NúmeroCOO = ""
        Else
            faturaRef.NúmeroCOO = MyDR("NúmeroCOO")
        End If

        'Coluna ModeloECF
        If IsDBNull(MyDR("ModeloECF")) Then
            faturaRef.ModeloECF = ""
        Else
            faturaRef.ModeloECF = MyDR("ModeloECF")
        End If

        Return faturaRef

    End Function

End Class
End Namespace
