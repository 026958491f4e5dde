''' <summary>
''' Reads the company of this machine (registry Garmevio\Empresa\CódigoDaEmpresa) from empresa.mdb into the shared
''' Empresa, which also gives the company database's folder (BancoDeDados) and the city registration (CCM).
''' </summary>
Public Class cEmpresa_DAO

    ''' <summary>
    ''' Reuses the shared ConexaoEmpresa and fills the shared Empresa in place; when no row matches
    ''' or the query fails, Empresa keeps whatever it already held and is still returned.
    ''' </summary>
    Public Function Select_Empresa() As cEmpresa_Variaveis

        Sql = "Select * from empresa where código = ?"

        Try
            If ConexaoEmpresa.State = ConnectionState.Closed Then ConexaoEmpresa.Open()

            Cmd = New OleDb.OleDbCommand(Sql, ConexaoEmpresa)
            ' GetSetting reads the code from the current user's registry settings and falls back
            ' to "1" when the key is missing, so a machine never configured reads company 1.
            Cmd.Parameters.AddWithValue("?", GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "1"))
            Mydr = Cmd.ExecuteReader

            If Mydr.Read Then
                With Empresa
                    ' Reading código through Texto and Val turns a null code into 0 instead of
                    ' failing the assignment.
                    .Codigo = Val(Texto("código"))
                    .Empresa = Texto("Empresa")
                    .cgc = Texto("cgc")
                    .IEstadual = Texto("IEstadual")
                    .Endereço = Texto("Endereço")
                    .Cidade = Texto("Cidade")
                    .Estado = Texto("Estado")
                    .Cep = Texto("Cep")
                    .Contato = Texto("Contato")
                    .Fone = Texto("Fone")
                    .Fax = Texto("Fax")
                    .fantasia = Texto("fantasia")
                    .CodMunicipio = Texto("CodMunicipio")
                    .numero = Texto("numero")
                    .bairro = Texto("bairro")
                    .ibge = Texto("ibge")
                    .Regime = Texto("Regime")
                    .CCM = Texto("CCM")
                    .BancoDeDados = Texto("BancoDeDados")
                    .NomeDoUsuario = Texto("NomeDoUsuario")
                End With
            End If
            Mydr.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        ' This sits outside the Try, so the shared connection is closed after an error as well.
        If ConexaoEmpresa.State = ConnectionState.Open Then ConexaoEmpresa.Close()

        Return Empresa

    End Function

    Private Function Texto(ByVal campo As String) As String
        If IsDBNull(Mydr(campo)) Then Return ""
        Return Mydr(campo)
    End Function

End Class
