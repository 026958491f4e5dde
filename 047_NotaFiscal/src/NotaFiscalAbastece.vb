Imports System, System.Collections.Generic, System.ComponentModel
Imports System.Drawing, System.Data, System.Windows.Forms
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Security.Cryptography.X509Certificates
Imports BarcodeLib
Imports BarcodeLib.Barcode
Imports GerarBoleto
Imports System.Math
Imports System.Security.Cryptography
Imports ValvoDor.NFe
Imports System.Xml.Serialization
Imports System.Net.Mail
Imports System.Data.SqlClient.SqlDbType
Imports NotaFiscal.Model
Imports NotaFiscal.Utils

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Sub VerificarRegrasAbastece(ByVal valorproduto As Decimal)
        '   Estado com Substituição
        ws_EstadoComSubstituição = "N"

        '10 / 12 /17
        If (UCase(Fu_le_Meuini("NotaFiscal", "RegrasPorEstado", 3)) = "S") And Natureza.EntrSaída = "S" And VerificarSynezaPro Then

            ' ST and DIFAL values are cleared for every product so figures from the previous item
            ' don't carry into this one when no calculation runs.
            ws_baseIcmsSubst = 0
            ws_valorIcmsSubst = 0
            ws_PercIcmsSubst = 0
            vBCUFDest = 0
            vICMSUFDest = 0
            vICMSUFRemet = 0
            vFCPUFDest = 0

            MySql = " select * from synezaPro where estado=? and ncm =?"
            cmd = New OleDbCommand(MySql, ConexaoConexao2)
            cmd.Parameters.AddWithValue("@estado", Trim(Estado.Sigla))
            cmd.Parameters.AddWithValue("@ncm", Convert.ToString(EliminaPontoseBarras(Produto.NCM)))

            Try
                ' CloseConnection closes ConexaoConexao2 only when this reader is closed. The
                ' reader must stay open past the SitTributaria lookup, because its protocolo
                ' column is read afterwards.
                MydrSyneza = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MydrSyneza.Read Then
                    ws_cfop = EliminaPontoseBarras(MydrSyneza("cfop"))

                    '  Monta Situação Tributaria Origem+De
                    ws_sitTribNfe = Mid(Produto.SitTributária, 1, 1) & Mid(EliminaPontoseBarras(MydrSyneza("CSON")), 1, 3)

                    ' Se estado de Destino = ao Estado do Emitente 
                    If Trim(Empresas.Estado) = Trim(Endereço.Estado) Then
                        If ws_EstadoComSubstituição = "S" Then
                            '  ver o estado e a natureza qual sittributaria para aplicar 
                            MySql = " select * from SitTributaria where estado=?" & " and natureza=?" & " and sittributaria=?" & " and operacaopropria=true and pessoa =? order by sittributaria"
                        Else
                            '  ver o estado e a natureza qual sittributaria para aplicar 
                            MySql = " select * from SitTributaria where estado=?" & " and natureza=?" & " and sittributaria=?" & " and operacaopropria=false and pessoa =? order by sittributaria"
                        End If
                    Else
                        If ws_EstadoComSubstituição = "S" Then
                            '  ver o estado e a natureza qual sittributaria para aplicar 
                            MySql = " select * from SitTributaria where estado='XX'" & " and natureza=?" & " and sittributaria=?" & " and OperacaoPropria=true and pessoa =? order by sittributaria "
                        Else
                            '  ver o estado e a natureza qual sittributaria para aplicar 
                            MySql = " select * from SitTributaria where estado='XX'" & " and natureza=?" & " and sittributaria=?" & " and OperacaoPropria=false and pessoa =? order by sittributaria"

                        End If

                    End If

                    cmd = New OleDbCommand(MySql, ConexaoNfe)
                    ' OLE DB parameters are matched by position, not name. The interstate SQL has
                    ' the literal 'XX' in place of the estado marker, so @estado is added only for
                    ' same-state sales to keep the parameter count equal to the ? count.
                    If Trim(Empresas.Estado) = Trim(Endereço.Estado) Then cmd.Parameters.AddWithValue("@estado", Trim(Empresas.Estado))
                    cmd.Parameters.AddWithValue("@natureza", Trim(ComboNatureza.Text))
                    cmd.Parameters.AddWithValue("@sittributaria", Trim(ws_sitTribNfe))
                    cmd.Parameters.AddWithValue("@pessoa", If(Cliente.Pessoa, ""))
                    Try
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDR.Read Then
                            ws_sitTribNfe = Trim(MyDR("sittributariaNfe"))

                            ' For pessoa F the CFOP comes from the SitTributaria rule. For others
                            ' it stays as read from synezaPro unless the consumer or ISENTO
                            ' rule below applies.
                            If Cliente.Pessoa = "F" Then
                                ws_cfop = EliminaPontoseBarras(MyDR("cfop"))
                            End If
                            'Troca o CFOP caso seja consumidor final ou nao tenha inscriçao estadual do Cliente.
                            '--------------------------------------------------------------------
                            If Cliente.Pessoa = "J" AndAlso (CheckConsumidorFinal.Checked Or Cliente.Rg_inscr.ToUpper() = "ISENTO") Then
                                ws_cfop = EliminaPontoseBarras(MyDR("cfopisento"))
                                ' Keeps the origin digit and forces "00", so the code becomes
                                ' three characters, e.g. "0" & "00" = "000".
                                ws_sitTribNfe = Mid(ws_sitTribNfe, 1, 1) & "00"
                            End If
                        Else

                            ws_msg = ws_msg & " - Regra Não Encontrada Para ST : " & Trim(ws_sitTribNfe) & " - " & ComboNatureza.Text & " Produto: " & Produto.estoque_codigo & vbCr
                            ' "0000" and "999" together with ws_erro = 1 mark this item as having
                            ' no rule.
                            ws_cfop = "0000"
                            ws_erro = 1
                            ws_sitTribNfe = "999"

                        End If
                        'Se o cliente for consumidor final, modifica csosn.
                        If CheckConsumidorFinal.Checked Then
                            ' Characters 2 to 4 are the CSOSN after the origin digit. For example,
                            ' "0101" becomes "0102". The "999" failure code is left as it is.
                            If Mid(ws_sitTribNfe, 2, 3) = "101" Then
                                ws_sitTribNfe = Mid(Trim(ws_sitTribNfe), 1, 1) & "102"
                            End If
                        End If

                        ' Overrides any CFOP chosen above whenever an ISENTO customer is in
                        ' another state.
                        If Cliente.Rg_inscr.Trim.ToUpper = "ISENTO" And Empresas.Estado.Trim <> Endereço.Estado.Trim Then
                            ws_cfop = "6108"
                        End If

                        If MyDR.HasRows Then
                        ' Caso tenha regra com Venda sem incica do Total da N.F dar prioridade ao sql abaixo 
                        If Trim(MyDR("compoeTotal")) = "" Then
                            ws_CompoeTotalNf = "1"
                            ws_cobrarCofins = MyDR("cofins")
                            ws_CobrarPis = MyDR("pis")
                        End If

                        ' Runs after the compoeTotal block, so the pis flag decides PIS and COFINS
                        ' together. A value of 1 charges both; anything else charges neither.
                        If Trim(MyDR("pis")) = "1" Then
                            ws_cobrarCofins = True
                            ws_CobrarPis = True

                        Else
                            ws_cobrarCofins = False
                            ws_CobrarPis = False

                        End If

                        ' verifica se na tabela de sittrib para abastece se existe CSTPis no parametro, ou seja, se existe diferente
                        '  de 99 ou nao existe registro. Eu preferi ter duas consultas no mesmo sql em vez de dois sql's separados
                        If IsDBNull(MyDR("tipopis")) = False Then
                            ' Only a two-character code is taken. Otherwise ws_CSTPis keeps
                            ' whatever value it already had.
                            If MyDR("tipopis").ToString.Length = 2 Then
                                ws_CSTPis = MyDR("tipopis")
                            End If
                        End If

                        If IsDBNull(MyDR("tipocofins")) = False Then
                            If MyDR("tipocofins").ToString.Length = 2 Then
                                ws_CSTCofins = MyDR("tipocofins")
                            End If
                        End If
                        End If
                        '---------------------------------------------------------------
                        ' Se informado no arquivo de configuração dar prioridade ao CSTIPI
                        If Trim(Fu_le_Meuini("Geral", "CSTIPI", 10)) <> "" Then
                            ' A non-blank CSTIPI setting in the config file always wins over the
                            ' table.
                            ws_CSTIPI = Fu_le_Meuini("Geral", "CSTIPI", 10)

                        End If

                        '---------------------------------------------------------------


                    Catch ex As Exception

                        ws_msg = ws_msg & " - Regra Não Encontrada Para ST : " & Trim(Produto.SitTributária) & " - " & ComboNatureza.Text & " Produto: " & Produto.estoque_codigo & vbCr
                        ws_cfop = "0000"
                        ' Falls back to the product's own tax situation. Exiting skips the
                        ' protocol, DIFAL and freight steps for this item.
                        ws_sitTribNfe = Produto.SitTributária
                        ws_erro = 1
                        Exit Sub
                    End Try


                    ' CR and LF are stripped before the InStr check so the same protocol is listed
                    ' once. Entries accumulate as " X / ".
                    If IsDBNull(MydrSyneza("protocolo")) = False Then
                        If Trim(MydrSyneza("protocolo")) <> "" Then
                            ws_opção = MydrSyneza("protocolo")
                            ws_opção = ws_opção.Replace(vbCrLf, "")
                            ws_opção = ws_opção.Replace(vbCr, "")
                            If InStr(ws_protocoloFCP, ws_opção) = 0 Then
                                ws_protocoloFCP = ws_protocoloFCP & " " & ws_opção & " / "
                            End If
                        End If
                    End If

                    ' The difference calculation runs only with a positive own ICMS rate and a
                    ' destination state different from the company's. In that case no freight is
                    ' apportioned here.
                    If ws_PercIcms > 0 And Trim(Estado.Sigla) <> Empresas.Estado.Trim Then

                        '------CALCULAR DIFAL
                        If UCase(Fu_le_Meuini("NotaFiscal", "RegrasDifalPorDentro", 3)) = "S" Then
                            calcular_Icms_ST_Difal_PorDentro(valorproduto)
                        Else
                            calcular_Icms_ST_Difal(valorproduto)
                        End If

                        If Natureza.Descrição.ToUpper.Contains("SIMPLES FATURAMENTO") Then
                            If Fu_le_Meuini("NotaFiscal", "ConsiderarICMSSTComoDespesa", 3).ToUpper = "S" Then
                                'Se a natureza de operação é simples faturamento e a configuração ConsiderarICMSSTComoDespesa
                                'estiver com 'S', é considerado o valor do ICMS-ST como despesa
                                'para retira-lo da base de cáculo.
                                Despesas.Text = Despesas.Text + ws_valorIcmsSubst
                                ws_ICMSOrigem = 0
                                ws_BaseIcms = 0
                                ws_baseIcmsSubst = 0
                                ws_valorIcmsSubst = 0
                                ws_valorIcmsSubst = 0
                                vFCPUFDest = 0
                            End If
                        End If

                    ElseIf Frete.Text.Trim <> "" AndAlso CDbl(Frete.Text) > 0 Then
                        ' The item's share of the product total is rounded to two decimals, then
                        ' applied to freight. For example, 250 of 1000 gives 25.00%, and freight
                        ' of 80 gives 20.00. Because the share is rounded first, item parts may
                        ' not add up exactly to the freight.
                        ws_rateioFrete = Format((Decimal.Divide(valorproduto, ws_ValorProdutos) * 100), "##0.00")
                        ws_rateioFrete = Format(((CDbl(Frete.Text) * ws_rateioFrete) / 100), "###,##0.00")
                    Else

                        ws_rateioFrete = 0
                    End If

                Else
                    ' The header is written only once. After that, each unmatched item adds its
                    ' own line.
                    If Trim(NCM_NãoLocalizado) = "" Then
                        NCM_NãoLocalizado = "Atenção! NCMs Não Localizados em Catálogo/Syneza Produtos." & vbNewLine
                    End If
                    NCM_NãoLocalizado += "Item: " + Produto.estoque_codigo + " - " + Produto.NCM + vbNewLine
                    ws_erro = 1
                End If

            Catch ex As Exception
                ' Inside a Catch, Err holds the caught exception, so Err.Description is its
                ' message.
                MsgBox("Erro Verificando Classificação Por Estado. " & Err.Description)
            End Try
        Else

            ' Estado de Destino = Emintente destino = Consumidor
            ' ver o estado e a natureza qual sittributaria para aplicar 
            If Trim(Empresas.Estado) = Trim(Endereço.Estado) Then
                If ws_EstadoComSubstituição = "S" Then
                    MySql = " select * from SitTributaria where estado=?" & " and natureza=?" & " and sittributaria=?" & " and operacaopropria=true and pessoa =? order by sittributaria"
                Else
                    MySql = " select * from SitTributaria where estado=?" & " and natureza=?" & " and sittributaria=?" & " and operacaopropria=false and pessoa =? order by sittributaria"
                End If
            Else
                If ws_EstadoComSubstituição = "S" Then
                    '  ver o estado e a natureza qual sittributaria para aplicar 
                    MySql = " select * from SitTributaria where estado='XX'" & " and natureza=?" & " and sittributaria=?" & " and OperacaoPropria=true and pessoa =? order by sittributaria "
                Else
                    '  ver o estado e a natureza qual sittributaria para aplicar 
                    MySql = " select * from SitTributaria where estado='XX'" & " and natureza=?" & " and sittributaria=?" & " and OperacaoPropria=false and pessoa =? order by sittributaria"
                End If
            End If

            cmd = New OleDbCommand(MySql, ConexaoNfe)
            ' Same positional rule: @estado is added only when the SQL has an estado=? marker.
            If Trim(Empresas.Estado) = Trim(Endereço.Estado) Then cmd.Parameters.AddWithValue("@estado", Trim(Empresas.Estado))
            cmd.Parameters.AddWithValue("@natureza", Trim(ComboNatureza.Text))
            cmd.Parameters.AddWithValue("@sittributaria", Produto.SitTributária.Trim)
            cmd.Parameters.AddWithValue("@pessoa", If(Cliente.Pessoa, ""))
            Try
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                    ws_cfop = EliminaPontoseBarras(MyDR("cfop"))
                    ws_sitTribNfe = Trim(MyDR("sittributariaNfe"))

                    If Cliente.Pessoa = "F" Then
                        'Aqui entraram os cfops do NFCE
                        ws_cfop = EliminaPontoseBarras(MyDR("cfop"))
                    End If
                    'Troca o CFOP caso seja consumidor final ou nao tenha inscriçao estadual do Cliente.
                    '--------------------------------------------------------------------
                    If CheckConsumidorFinal.Checked And Trim(MyDR("cfopisento").ToString) <> "" Then
                        ws_cfop = EliminaPontoseBarras(MyDR("cfopisento"))
                        ws_sitTribNfe = Mid(ws_sitTribNfe, 1, 1) & "00"
                    End If

                    If Trim(MyDR("pis")) = "1" Then
                        ws_cobrarCofins = True
                        ws_CobrarPis = True

                    Else
                        ws_cobrarCofins = False
                        ws_CobrarPis = False

                    End If

                    ' verifica se na tabela de sittrib para abastece se retorna CSTPis do parametro, ou seja, se existe diferente
                    '  de 99. Eu preferi ter duas consultas no mesmo sql em vez de dois sql's separados
                    If IsDBNull(MyDR("tipopis")) = False Then
                        If MyDR("tipopis").ToString.Length = 2 Then
                            ws_CSTPis = MyDR("tipopis")
                        End If
                    End If

                    If IsDBNull(MyDR("tipocofins")) = False Then
                        If MyDR("tipocofins").ToString.Length = 2 Then
                            ws_CSTCofins = MyDR("tipocofins")
                        End If
                    End If

                    If Trim(Fu_le_Meuini("Geral", "CSTIPI", 10)) <> "" Then
                        ws_CSTIPI = Fu_le_Meuini("Geral", "CSTIPI", 10)

                    End If
                    '---------------------------------------------------------------
                Else
                    ' When no rule is found, the item is marked with "0000", "999" and ws_erro = 1.
                    MsgBox("Regra não encontrada.", MsgBoxStyle.Critical)
                    ws_cfop = "0000"
                    ws_erro = 1
                    ws_sitTribNfe = "999"
                End If
            Catch ex As Exception
                ws_msg = ws_msg & " - Regra Não Encontrada Para ST : " & Trim(Produto.SitTributária) & " - " & ComboNatureza.Text & " Produto: " & Produto.estoque_codigo & vbCr
                ws_cfop = "0000"
                ws_sitTribNfe = Produto.SitTributária
                ws_erro = 1
                Exit Sub
            End Try
            ' Runs after the lookup, also when no rule was found.
            Calcular_Icms_ProprioAbastece(valorproduto)


        End If

    End Sub

End Class
