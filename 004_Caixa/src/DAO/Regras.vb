' Finds the tax rules in the sittributaria table of the NFe database that match a nature, person
' type and tax-situation code, in cfop order, and turns each row into a Model.Regras. Consultar
' runs the query on the NFe connection. AtualizaCampos reads whichever row the shared reader MyDR
' is on, so it is only valid inside Consultar's read loop.
Imports System.Data.OleDb
Namespace DAO
Public Class Regras
    Public Function ConsultarRegraPorNatureza(ByVal Natureza As String, ByVal Pessoa As String, ByVal CST As String)
        MySql = "select * from sittributaria  where natureza= ? and pessoa = ? and sittributaria= ? order by cfop  "
        ' Natureza and Pessoa are trimmed. CST is trimmed and then gets one trailing space, so "
        ' 00" is sent as "00 " and matches only a stored value with that space.
        Return Consultar(MySql, Trim(Natureza), Pessoa.Trim, CST.Trim + " ")
    End Function

    Private Function Consultar(ByVal mysql As String, ByVal ParamArray Parametros() As Object)

        conexaoNfe = New OleDb.OleDbConnection(ConnectionStringNFe)
        cmd = New OleDb.OleDbCommand(mysql, conexaoNfe)
        ' OleDb binds "?" placeholders by position, so values must be added in the order their
        ' placeholders appear in the SQL.
        For Each Parametro As Object In Parametros
            cmd.Parameters.AddWithValue("?", Parametro)
        Next

        Try
            cmd.Connection.Open()
            ' CloseConnection closes the connection together with the reader. The Finally block
            ' also closes it if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Dim ListaRetorno As New List(Of Model.Regras)
            ' When no row matches, the result is Nothing rather than an empty list.
            If MyDR.HasRows Then
                While MyDR.Read
                    ws_erro = 0
                    ListaRetorno.Add(AtualizaCampos)
                End While
                Return ListaRetorno
            Else
                Return Nothing
            End If
        Catch EX As Exception
            ' After the error is shown, the function falls through and returns Nothing, the same
            ' as when no row matches.
            MsgBox("Erro: " + Err.Description)
        Finally
            If conexaoNfe.State = ConnectionState.Open Then conexaoNfe.Close()
        End Try
    End Function

    Private Function AtualizaCampos()
        Dim ObjRegras As New Model.Regras

        With ObjRegras
            .codigoNFE = MyDR("codigoNFE")
            .cfop = MyDR("cfop")
            .codigoNFE = MyDR("codigoNFE")
            .cofins = MyDR("cofins")
            .compoeTotal = MyDR("compoeTotal")
            .estado = MyDR("estado")
            .natureza = MyDR("natureza")
            .operacaoPropria = MyDR("operacaoPropria")
            .permiteIcms = MyDR("permiteIcms")
            .cofins = MyDR("cofins")
            .compoeTotal = MyDR("compoeTotal")
            .pessoa = MyDR("pessoa")
            .pis = MyDR("pis")

            ' These six columns may be NULL and become an empty string. The columns above are
            ' assigned without a DBNull check.
            If IsDBNull(MyDR("regime")) Then
                .regime = ""
            Else
                .regime = MyDR("regime")
            End If
            If IsDBNull(MyDR("sitTribIpi")) Then
                .sitTribIpi = ""
            Else
                .sitTribIpi = MyDR("sitTribIpi")
            End If

            If IsDBNull(MyDR("sitTributaria")) Then
                .sitTributaria = ""
            Else
                .sitTributaria = MyDR("sitTributaria")
            End If
            If IsDBNull(MyDR("sitTributariaNfe")) Then
                .sitTributariaNfe = ""
            Else
                .sitTributariaNfe = MyDR("sitTributariaNfe")
            End If
            If IsDBNull(MyDR("tipoCofins")) Then
                .tipoCofins = ""
            Else
                .tipoCofins = MyDR("tipoCofins")
            End If
            If IsDBNull(MyDR("tipoPis")) Then
                .tipoPis = ""
            Else
                .tipoPis = MyDR("tipoPis")
            End If

        End With

        Return ObjRegras
    End Function

End Class
End Namespace
