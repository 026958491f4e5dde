' Looks up tax rules in the database reached through ConnectionStringNFe for a given natureza and
' tax situation code, and returns every matching row as a List(Of Model.Regras).
' ConsultarRegraPorNatureza fixes the query and its filters. Consultar binds the parameters, opens
' the connection and loops over the reader. AtualizaCampos maps the current row and fills defaults
' for null columns. It depends on Consultar having advanced the shared MyDR to a row.
Namespace DAO
    Public Class Regras


        ''' <summary>
        ''' Only rows with pessoa 'F' and estado 'SP' are considered, whatever the caller passes.
        ''' Results are sorted by cfop.
        ''' </summary>
        Public Function ConsultarRegraPorNatureza(ByVal Natureza As String, cst As String)
            MySql = "select * from sittributaria " & _
                     " where natureza= ? and pessoa ='F' and estado ='SP' and sittributaria= ? " & _
                     " order by cfop  "

            ' Natureza is trimmed first, so " VENDA " is matched as "VENDA". Arguments follow the
            ' order of the ? placeholders: natureza first, then sittributaria. OleDb binds
            ' parameters by position, so swapping them would compare each value against the wrong
            ' column.
            Return Consultar(MySql, Trim(Natureza), cst)
        End Function

        ''' <summary>
        ''' Returns a list when at least one row matches and Nothing when none do. After an error it
        ''' also returns Nothing, because the Catch path ends without a Return and leaves the
        ''' default Object value.
        ''' </summary>
        Private Function Consultar(ByVal mysql As String, ByVal ParamArray parametros() As Object)
            ConexaoNFe = New OleDb.OleDbConnection(ConnectionStringNFe)

            cmd = New OleDb.OleDbCommand(mysql, ConexaoNFe)
            For Each parametro As Object In parametros
                cmd.Parameters.AddWithValue("?", parametro)
            Next

            Try
                'lista de regras de impostos existentes
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim lst As New List(Of Model.Regras)
                ' Checking HasRows first means an empty result comes back as Nothing, not as an
                ' empty list. Callers must test for Nothing before iterating.
                If MyDR.HasRows Then
                    Do While MyDR.Read
                        ' ws_erro is reset before each row is mapped. It is not read anywhere in
                        ' this class.
                        ws_erro = 0
                        lst.Add(AtualizaCampos())
                    Loop
                    Return lst
                Else
                    Return Nothing

                End If


            Catch ex As Exception
                MsgBox("Erro: " & Err.Description)
            Finally
                If ConexaoNFe.State = ConnectionState.Open Then
                    ConexaoNFe.Close()
                End If
            End Try
        End Function

        Private Function AtualizaCampos()
            'verifica antes se campos estão nulos
            Dim obj As New Model.Regras
            ' codigoNFE, cfop, estado, natureza and pessoa are read without a DBNull check. A null
            ' in any of them throws, and the Catch in Consultar then discards the whole list.
            obj.codigoNFE = MyDR("codigoNFE")
            obj.cfop = MyDR("cfop")
            If (IsDBNull(MyDR("cfopEntrada"))) Then
                obj.cfopEntrada = ""
            Else
                obj.cfopEntrada = MyDR("cfopEntrada")
            End If
            If (IsDBNull(MyDR("classeEnqIpi"))) Then
                obj.classeEnqIpi = ""
            Else
                obj.classeEnqIpi = MyDR("classeEnqIpi")
            End If
            If (IsDBNull(MyDR("codEnqIpi"))) Then
                obj.codEnqIpi = ""
            Else
                obj.codEnqIpi = MyDR("codEnqIpi")
            End If
            If (IsDBNull(MyDR("pis"))) Then
                obj.pis = 0
            Else
                obj.pis = MyDR("pis")
            End If

            If (IsDBNull(MyDR("cofins"))) Then
                obj.cofins = 0
            Else
                obj.cofins = MyDR("cofins")
            End If
            ' Null compoeTotal defaults to "S", null pis and cofins to 0, the two boolean columns
            ' to False, and most text columns to an empty string.
            If (IsDBNull(MyDR("compoeTotal"))) Then
                obj.compoeTotal = "S"
            Else
                obj.compoeTotal = MyDR("compoeTotal")
            End If
            obj.estado = MyDR("estado")
            If (IsDBNull(MyDR("mensagem1"))) Then
                obj.mensagem1 = ""
            Else
                obj.mensagem1 = MyDR("mensagem1")
            End If
            If (IsDBNull(MyDR("mensagem2"))) Then
                obj.mensagem2 = ""
            Else
                obj.mensagem2 = MyDR("mensagem2")
            End If
            obj.natureza = MyDR("natureza")
            If (IsDBNull(MyDR("opcao1"))) Then
                obj.opcao1 = ""
            Else
                obj.opcao1 = MyDR("opcao1")
            End If
            If (IsDBNull(MyDR("opcao2"))) Then
                obj.opcao2 = ""
            Else
                obj.opcao2 = MyDR("opcao2")
            End If
            If (IsDBNull(MyDR("operacaoPropria"))) Then
                obj.operacaoPropria = False
            Else
                obj.operacaoPropria = MyDR("operacaoPropria")
            End If
            If (IsDBNull(MyDR("permiteIcms"))) Then
                obj.permiteIcms = False
            Else
                obj.permiteIcms = MyDR("permiteIcms")
            End If
            obj.pessoa = MyDR("pessoa")
            If (IsDBNull(MyDR("regime"))) Then
                obj.regime = ""
            Else
                obj.regime = MyDR("regime")
            End If
            ' Null tipoCofins and tipoPis default to "99", and null sitTribIpi to "50". A null in
            ' these columns therefore never yields an empty string.
            If (IsDBNull(MyDR("tipoCofins"))) Then
                obj.tipoCofins = "99"
            Else
                obj.tipoCofins = MyDR("tipoCofins")
            End If
            If (IsDBNull(MyDR("tipoPis"))) Then
                obj.tipoPis = "99"
            Else
                obj.tipoPis = MyDR("tipoPis")
            End If
            If (IsDBNull(MyDR("sitTribIpi"))) Then
                obj.sitTribIpi = "50"
            Else
                obj.sitTribIpi = MyDR("sitTribIpi")
            End If
            If (IsDBNull(MyDR("sitTributaria"))) Then
                obj.sitTributaria = ""
            Else
                obj.sitTributaria = MyDR("sitTributaria")
            End If
            If (IsDBNull(MyDR("sitTributariaNfe"))) Then
                obj.sitTributariaNfe = ""
            Else
                obj.sitTributariaNfe = MyDR("sitTributariaNfe")
            End If

            Return obj
        End Function
    End Class
End Namespace
