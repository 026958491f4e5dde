' Loads the tax rules stored in sittributaria for one natureza, ordered by cfop, as a list of
' Model.Regras. ConsultarRegraPorNatureza trims the natureza and passes it to Consultar, which
' opens a connection on ConnectionString, fills MyDR and calls AtualizaCampos for each row.
' ws_erro reports the outcome: 0 after a run that did not fail, 1 when an exception was caught.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO

    Public Class Regras

        Public Function ConsultarRegraPorNatureza(ByVal Natureza As String)

            MySql = "select * from sittributaria  where natureza= ? order by cfop  "
            Return Consultar(MySql, Trim(Natureza))
        End Function

        ''' <summary>
        ''' Returns Nothing both when no rule matches and when the query fails; the Catch has no
        ''' Return, so a failure ends with Nothing and ws_erro set to 1, which is how a caller can
        ''' tell the two cases apart.
        ''' </summary>
        Private Function Consultar(ByVal mysql As String, ParamArray parametros() As Object)
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(mysql, Conexao)
            For Each valor As Object In parametros
                ' Each value fills the next ? in order, with Nothing sent as an empty string.
                cmd.Parameters.AddWithValue("?", If(valor, ""))
            Next
            Try
                ws_erro = 0
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                Dim Lista As New List(Of Model.Regras)
                If MyDR.HasRows Then
                    While MyDR.Read()
                        ws_erro = 0
                        Lista.Add(AtualizaCampos())
                    End While
                    Return Lista
                Else
                    Return Nothing
                End If

            Catch ex As Exception
                ws_erro = 1
                MsgBox("Erro: " & Err.Description)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End Function

        ''' <summary>
        ''' Maps the current MyDR row; the columns before cBenef are read with no DBNull check and
        ''' are assumed to hold values, while the last four fall back to defaults when null.
        ''' </summary>
        Private Function AtualizaCampos()
            Dim rgras As New Model.Regras

            rgras.codigoNFE = MyDR("codigoNFE")
            rgras.cfop = MyDR("cfop")
            rgras.cfopEntrada = MyDR("cfopEntrada")
            rgras.classeEnqIpi = MyDR("classeEnqIpi")
            rgras.codEnqIpi = MyDR("codEnqIpi")
            rgras.codigoNFE = MyDR("codigoNFE")


            rgras.cofins = MyDR("cofins")
            rgras.compoeTotal = MyDR("compoeTotal")
            rgras.estado = MyDR("estado")
            rgras.mensagem1 = MyDR("mensagem1")
            rgras.mensagem2 = MyDR("mensagem2")

            rgras.natureza = MyDR("natureza")

            rgras.opcao1 = MyDR("opcao1")
            rgras.opcao2 = MyDR("opcao2")
            rgras.operacaoPropria = MyDR("operacaoPropria")
            rgras.permiteIcms = MyDR("permiteIcms")
            rgras.cofins = MyDR("cofins")
            rgras.compoeTotal = MyDR("compoeTotal")
            rgras.pessoa = MyDR("pessoa")
            rgras.pis = MyDR("pis")
            rgras.regime = MyDR("regime")
            rgras.sitTribIpi = MyDR("sitTribIpi")
            rgras.sitTributaria = MyDR("sitTributaria")
            rgras.sitTributariaNfe = MyDR("sitTributariaNfe")
            rgras.tipoCofins = MyDR("tipoCofins")
            rgras.tipoPis = MyDR("tipoPis")

            If IsDBNull(MyDR("cBenef")) Then
                rgras.CBenef = ""
            Else
                rgras.CBenef = MyDR("CBenef")
            End If

            ' A null IBS_CST or IBS_cClassTrib gets a fixed default code instead of an empty
            ' string, so these two fields are not left empty because of a null column.
            If IsDBNull(MyDR("IBS_CST")) Then
                rgras.IBS_CST = "000"
            Else
                rgras.IBS_CST = MyDR("IBS_CST")
            End If

            If IsDBNull(MyDR("IBS_cClassTrib")) Then
                rgras.IBS_cClassTrib = "000001"
            Else
                rgras.IBS_cClassTrib = MyDR("IBS_cClassTrib")
            End If

            If IsDBNull(MyDR("DispositivoLegal")) Then
                rgras.DispositivoLegal = ""
            Else
                rgras.DispositivoLegal = MyDR("DispositivoLegal")
            End If

            Return rgras

        End Function

    End Class
End Namespace
