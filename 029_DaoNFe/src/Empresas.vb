Imports ModelNFe
Imports System.Data.OleDb

Public Class Empresas
    ''' <summary>
    ''' Declared without a type, so it is an Object and its calls are bound late, at run time.
    ''' </summary>
    Private BancoDeDados
    Public Sub New(ByVal pPastaSistema As String)
        BancoDeDados = New BancoDeDados(pPastaSistema)
    End Sub

    Public Function consultarEmpresaPorCódigo(ByVal CódigoDaEmpresa As String)
        Dim sql As String
        ' Val reads the leading number of the text, so "12abc" queries código= 12, and empty or
        ' non-numeric text queries código= 0.
        sql = "select * from empresa where código= " & Val(CódigoDaEmpresa) & ""
        Dim Empresas As ModelNFe.Empresas = DalToModel(BancoDeDados.Consultar(sql, "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & System.AppDomain.CurrentDomain.BaseDirectory & "empresa.mdb"))
        Return Empresas
    End Function

    Public Function consultarEmpresaPorNome(ByVal NomeDaEmpresa As String)
        Dim sql As String
        ' Single quotes are doubled, so Casa D'Água becomes 'Casa D''Água' and stays one SQL
        ' literal. The match is exact, not a pattern.
        sql = "select * from empresa where empresa='" & Replace(NomeDaEmpresa, "'", "''") & "'"
        Dim Empresas As ModelNFe.Empresas = DalToModel(BancoDeDados.Consultar(sql, "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & System.AppDomain.CurrentDomain.BaseDirectory & "empresa.mdb"))
        Return Empresas
    End Function

    ''' <summary>
    ''' Returns Nothing for a null or empty table. Otherwise only row 0 is mapped, so if several
    ''' companies share a name, the first row the database returns is used.
    ''' </summary>
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Empresas
        Dim Empresas As New ModelNFe.Empresas
        If tabela Is Nothing OrElse tabela.Rows.Count = 0 Then
            Return Nothing
        End If
        With tabela.Rows(0)
            ' código and empresa are copied without a DBNull check, unlike every column below.
            Empresas.código = .Item("código")
            Empresas.Empresa = .Item("empresa")
            If IsDBNull(.Item("Fantasia")) Then
                Empresas.Fantasia = ""
            Else
                Empresas.Fantasia = .Item("fantasia")
            End If
            If IsDBNull(.Item("iestadual")) Then
                Empresas.Iestadual = ""
            Else
                Empresas.Iestadual = .Item("iestadual")
            End If
            If IsDBNull(.Item("cgc")) Then
                Empresas.cgc = ""
            Else
                Empresas.cgc = .Item("cgc")

            End If
            If IsDBNull(.Item("endereço")) Then
                Empresas.Endereço = ""
            Else
                Empresas.Endereço = .Item("endereço")

            End If
            If IsDBNull(.Item("numero")) Then
                Empresas.Numero = ""
            Else
                Empresas.Numero = .Item("numero")
            End If

            If IsDBNull(.Item("CodMunicipio")) Then
                Empresas.CodMunicipio = ""
            Else
                Empresas.CodMunicipio = .Item("CodMunicipio")
            End If
            If IsDBNull(.Item("cidade")) Then
                Empresas.Cidade = ""
            Else
                Empresas.Cidade = .Item("cidade")
            End If
            If IsDBNull(.Item("estado")) Then
                Empresas.Estado = ""
            Else
                Empresas.Estado = .Item("estado")
            End If
            If IsDBNull(.Item("cep")) Then
                Empresas.Cep = ""
            Else
                Empresas.Cep = .Item("cep")
            End If

            If IsDBNull(.Item("contato")) Then
                Empresas.Contato = ""
            Else
                Empresas.Contato = .Item("contato")
            End If
            If IsDBNull(.Item("fone")) Then
                Empresas.Fone = ""
            Else
                Empresas.Fone = .Item("fone")
            End If
            ' From here on, null columns become a single space instead of an empty string, so
            ' callers that test for a blank value should trim first.
            If IsDBNull(.Item("fax")) Then
                Empresas.Fax = " "
            Else
                Empresas.Fax = .Item("fax")
            End If
            If IsDBNull(.Item("endcobrança")) Then
                Empresas.EndCobrança = " "
            Else
                Empresas.EndCobrança = .Item("endcobrança")
            End If
            If IsDBNull(.Item("endentrega")) Then
                Empresas.EndEntrega = " "
            Else
                Empresas.EndEntrega = .Item("endentrega")
            End If
            If IsDBNull(.Item("atualiza_pedido")) Then
                Empresas.atualiza_pedido = " "
            Else
                Empresas.atualiza_pedido = .Item("atualiza_pedido")
            End If
            If IsDBNull(.Item("ibge")) Then
                Empresas.ibge = " "
            Else
                Empresas.ibge = .Item("ibge")
            End If
            If IsDBNull(.Item("bairro")) Then
                Empresas.bairro = " "
            Else
                Empresas.bairro = .Item("bairro")
            End If
            ' The bancodedados column is only stored on the model as text; it is not used here to
            ' choose a connection.
            If IsDBNull(.Item("bancodedados")) Then
                Empresas.BancoDeDados = " "
            Else
                Empresas.BancoDeDados = .Item("bancodedados")
            End If

            If IsDBNull(.Item("Regime")) Then
                Empresas.Regime = " "
            Else
                Empresas.Regime = .Item("Regime")
            End If

        End With


        Return Empresas
    End Function

End Class
