' Fills the product form's tax fields from its NCM code, taking them either from ApiIBPT or from
' local Access databases depending on the ImpostoIBPTOnLine setting. Online, the service's
' national, state and imported rates are summed into Tributo and TributoST. Offline, imposto.mdb
' is read twice through the shared ConexaoImposto, cmd and MyDR fields: first for the summed
' rates, then for the NCM description. After that, cest.mdb can supply a CEST code.
Imports System.Data.OleDb
Imports System.Net.Http
Imports System.Net.Http.Formatting
Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this is an Async Sub, callers cannot await it. During the HTTP call the UI thread
    ''' stays free, and the method resumes on that thread to set the controls.
    ''' </summary>
    Private Async Sub MontaImposto()

        'COLETAR OS DADOS DA EMPRESA
        If UCase(Fu_le_Meuini("Produtos", "ImpostoIBPTOnLine", 3)) = "S" Then

            Dim ApiIBPT As New ApiIBPT
            Dim imposto As New ImpostoIBPT

            'Http Client 
            imposto = Await ApiIBPT.GetIbptPorNcm(empresa.Estado, Trim(txtNCM.Text), "codigointerno", txtDescricao.Text, txtUnidade.Text, txtTabela.Text, "0")

            ' Nothing here means the service answered with a status other than 200.
            If imposto Is Nothing Then
                MsgBox("Verificar NCM, Impostos Não Localizados no site do IBPT.", MsgBoxStyle.Critical)
            Else
                ' The rates are treated as text with a dot separator, and swapping the dot for a
                ' comma lets CDbl read them under a comma-decimal culture. For example, national
                ' "12.5" plus state "4.2" gives 16.7. TributoST adds the imported rate instead of
                ' the national one.
                Tributo.Text = CDbl(Replace(imposto.Nacional, ".", ",")) + CDbl(Replace(imposto.Estadual, ".", ","))
                TributoST.Text = CDbl(Replace(imposto.Importado, ".", ",")) + CDbl(Replace(imposto.Estadual, ".", ","))
                lblNcm.Text = imposto.Descricao
            End If

        Else


            ' Dir returns an empty string when imposto.mdb is not in the system folder, which
            ' sends control to the message at the end.
            If Dir(PastaSistema & "\" + "imposto.mdb", vbNormal) <> "" Then
                If Trim(txtNCM.Text) <> "" Then
                    'FORMULÁRIO PRINCIPAL DE ITENS
                    'CRIO UM OBJETO DO TIPO CONECTION
                    ConexaoImposto = New OleDbConnection(ConnectionStringImposto)
                    '
                    'SE NA ESTADUAL JÁ PREENCHI O CAMPO TRIBUTO, EO PROCESSO DE IR PELA NACIONAL,
                    'DEVE OBTER A MESMA OU ALIQUOTA, QUE DEVE SER PREENCHIDA NO CAMPO TRIBUTO. MESMO PROCESSO ACONTECE NO CAMPO TRIBUTOST
                    'CRIO UM DATAREADER, E UM COMANDO SQL PARA IR BUSCAR O REGISTRO NA TABELA DE PRODUTOS
                    If UCase(Fu_le_Meuini("NotaFiscal", "ImpostoIBPTEstado", 3)) <> "" Then
                        ' The table is IBPT followed by the ImpostoIBPTEstado value, so a value of
                        ' SP reads IBPTSP; without that setting, IBPTSP is used. Federal, state
                        ' and municipal rates are summed separately for national and imported
                        ' products, over the rows that have this code and a null ex.
                        MySql = "select sum(ccur(nacionalFederal) + ccur(estadual) + ccur(municipal)) as Nacional, sum(ccur(importadosfederal) + ccur(estadual) + ccur(municipal)) as Importado  from IBPT" _
                                    & Trim(Fu_le_Meuini("notafiscal", "ImpostoIBPTEstado", 3)) & "  where codigo = ? and isnull(ex) "

                    Else
                        MySql = "select sum(ccur(nacionalFederal) + ccur(estadual) + ccur(municipal)) as Nacional, sum(ccur(importadosfederal) + ccur(estadual) + ccur(municipal)) as Importado  from IBPTSP " _
                                    & " where codigo = ? and isnull(ex) "
                    End If

                    ' OleDb placeholders are positional, so the single parameter binds the trimmed
                    ' NCM to codigo.
                    cmd = New OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("?", Trim(txtNCM.Text))
                    Try
                        cmd.Connection.Open()
                        ' With CloseConnection, closing MyDR also closes ConexaoImposto.
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDR.Read Then
                            ' A SUM query returns one row even when nothing matches, so an unknown
                            ' NCM arrives here as a null Nacional.
                            If IsDBNull(MyDR("nacional")) = True Then
                                MsgBox("Atenção! Aliquota de Impostos, Não Localizada na Tabela de Impostos(IBPT), Verificar NCM (Classificação Fiscal).", MsgBoxStyle.Critical)
                                Tributo.Text = 0
                                TributoST.Text = 0
                            Else
                                ' The sums are percentages, rounded to two places and then divided
                                ' by 100. For example, a sum of 13.45 stores 0.1345.
                                Tributo.Text = FormatNumber(MyDR("Nacional"), 2) / 100
                                TributoST.Text = Format((FormatNumber(MyDR("Importado"), 2)) / 100, "")
                            End If
                        Else
                            MsgBox("Aliquota de Impostos, Não Localizada na Tabela de Impostos(IBPT), Verificar NCM (Classificação Fiscal).", MsgBoxStyle.Critical)
                        End If
                    Catch erro As Exception
                        cmd.Connection.Close()
                        MsgBox("Erro: " & Err.Description)
                    End Try
                    MyDR.Close()
                Else
                    MsgBox("Código NCM(Classificação Fiscal) Não Informado, Aliquota de Imposto Não Foi Atualizada.", MsgBoxStyle.Critical)
                End If
                'LBLNCM TEM A DESCRIÇÃO DO NCM
                If Trim(txtNCM.Text) <> "" Then
                    ' This description query takes its table name from empresa.Estado, not from
                    ' the ImpostoIBPTEstado setting used above.
                    ConexaoImposto = New OleDbConnection(ConnectionStringImposto)

                    MySql = " select descricao  from IBPT" + empresa.Estado + "  where codigo = ? and isnull(ex) "
                    cmd = New OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("?", Trim(txtNCM.Text))
                    Try
                        cmd.Connection.Open()
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDR.Read Then
                            lblNcm.Text = MyDR("descricao")
                        Else
                            lblNcm.Text = "NCM - Classificação Fiscal, Não Encontrado na tabela IBPT, Verificar."
                        End If
                    Catch ex As Exception
                        lblNcm.Text = ""
                        MsgBox("Erro: " & ex.Message)
                    End Try
                    MyDR.Close()
                End If
            Else
                MsgBox("Atenção! Arquivo de Impostos IBPT, Não foi Encontrado, Verificar.")
            End If

            ' The CEST lookup runs only on the offline path and only when cest.mdb exists. The NCM
            ' may appear anywhere in the ncm column, and only the first row read is used.
            If Dir(PastaSistema & "\" + "cest.mdb", vbNormal) <> "" Then
                If Trim(Me.txtNCM.Text) <> "" Then
                    'FORMULÁRIO PRINCIPAL DE ITENS
                    'CRIO UM OBJETO DO TIPO CONECTION
                    ConexaoImposto = New OleDbConnection(ConnectionStringCest)
                    MySql = "select Cest,NCM from cest where ncm like ?"
                    cmd = New OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("?", "%" & Trim(Me.txtNCM.Text) & "%")
                    Try
                        cmd.Connection.Open()
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDR.Read Then
                            ' An existing CEST is replaced only after the user confirms, while an
                            ' empty field is filled directly.
                            If Trim(Me.txtCest.Text) <> "" Then
                                If MsgBox("Atualizar código CEST = " & MyDR.Item("cest") & " ?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                    Me.txtCest.Text = MyDR.Item("cest")
                                End If
                            Else
                                Me.txtCest.Text = MyDR.Item("cest")
                            End If
                        End If
                    Catch erro As Exception
                        MsgBox("Erro Verificando CEST. " & Err.Description)
                    End Try
                    MyDR.Close()
                End If
            End If

        End If

    End Sub


End Class
