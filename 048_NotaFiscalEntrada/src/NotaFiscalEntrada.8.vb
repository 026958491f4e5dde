' When an incoming invoice is posted, this code rewrites the product record for the current note
' item with one UPDATE on the produtos table. AtualizarCadastroProduto reads the item at
' IndexItendaNota in listaItensNota, plus form-wide values such as ws_CustoMédio, ws_CustoB and
' the margins. It appends column='value' pairs to the shared MySql string, and INI flags read
' through Fu_le_Meuini decide which pairs go in. Numbers and dates are formatted by TipoBcoDados,
' and for "SQL" decimal commas become points. When AtualizarLojas is set, AtualizarFilial runs the
' finished statement against each SQL-type company database in place of the local Conexao. ws_erro
' carries a failure from one call to the next.
Imports System.Web.Services.Protocols
Imports System.Data.Odbc
Imports NotaFiscalEntrada.Oracle.DataAccess.Client
Imports System.Collections.Generic
Imports NotaFiscalEntrada.Model
Imports NotaFiscalEntrada.DAL
Imports NotaFiscalEntrada.BLL


Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Needs IndexItendaNota on the current item and ws_CustoMédio and ws_CustoB already computed,
    ''' since the price and cost fragments read them directly.
    ''' </summary>
    Private Sub AtualizarCadastroProduto(ByVal Codpro As String)
        Dim ProdutosBLL As BLL.Produtos
        Dim DadosProduto As Model.Produtos
        Dim p_preco1, p_preco2, p_preco3 As Double
        Dim ws_MedCustoCompra As Double


        ' ws_erro is form-wide and only goes back to 0 after a successful local UPDATE at the end
        ' of this method.
        If ws_erro = 1 Then Exit Sub 'aconteceu erro na atualização do estoque, não atualizar os preços.
        ProdutosBLL = New BLL.Produtos
        DadosProduto = New Model.Produtos
        ' The stored record supplies the current margins used for recalculation and the barcode
        ' that decides whether a new one is written.
        DadosProduto = ProdutosBLL.ConsultarProdutoPorCódigo(Codpro)


        'atualizar a data do ultimo cadastro
        MySql = " update produtos set "
        ' The SET clause always opens with estoque_cadastro, so every later fragment can start
        ' with a comma.
        If TipoBcoDados = "SQL" Then
            MySql += " estoque_cadastro='" & ConverteDataSQL(Today.ToShortDateString) & "'"
        Else
            MySql += " estoque_cadastro='" & Today & "'"
        End If

        '-----------------------------------------
        ' atualizar a sittributária
        '-----------------------------------------

        If IsDBNull(listaItensNota(IndexItendaNota).Sittributaria2) = True Then
            ' A single space, not empty, but the Trim test further down still treats it as blank
            ' and writes nothing.
            ws_sittrib = " "
        Else
            ws_sittrib = listaItensNota(IndexItendaNota).Sittributaria2

        End If

        ' The outer flag enables the CST update. With fixarcstProduto on, the fixed configured
        ' text replaces the item's value. Otherwise only a non-blank item value is written, with
        ' embedded quotes doubled.
        If Trim(Fu_le_Meuini("NotaFiscal", "AtualizarStNaEntrada", 3)) = "S" Then
            If Trim(Fu_le_Meuini("NotaFiscalentrada", "fixarcstProduto", 3)) = "S" Then
                MySql += ",sittributária='" & Fu_le_Meuini("notafiscalentrada", "FixarCSTProdutoDescricao", 10).Trim & "'"
            Else
                If Trim(ws_sittrib) <> "" Then
                    MySql += ",sittributária='" & Replace(Trim(ws_sittrib), "'", "''") & " ' "

                End If
            End If
        End If

        '-----------------------------------------
        ' verificar o cfop
        '-----------------------------------------
        If IsDBNull(listaItensNota(IndexItendaNota).Cfop) = False Then
            ws_cfop = listaItensNota(IndexItendaNota).Cfop
        Else
            ' A null CFOP reaches VerificarCFOPEntrada as an empty string.
            ws_cfop = ""
        End If

        If Trim(Fu_le_Meuini("NotaFiscal", "AtualizarCfopNaEntrada", 3)) = "S" Then
            VerificarCFOPEntrada(ws_cfop)
        End If


        '-----------------------------------------
        ' calcular os preços se for para calcular
        '-----------------------------------------
        If Trim(Fu_le_Meuini("produtos", "CalculaMargem", 3)) = "S" Then
            ' CalcularMargem sets ws_margem, ws_margem2 and ws_margem3, which are written straight
            ' after it.
            CalcularMargem()
            If TipoBcoDados = "SQL" Then
                MySql += ",estoque_margem='" & ws_margem.ToString.Replace(",", ".") & "',estoque_margem2='" & ws_margem2.ToString.Replace(",", ".") & "',estoque_margem3='" & ws_margem3.ToString.Replace(",", ".") & "' "
            Else
                MySql += ",estoque_margem='" & ws_margem & "',estoque_margem2='" & ws_margem2 & "',estoque_margem3='" & ws_margem3 & "' "
            End If

        End If

        'recalcular os preços sugeridos pela tabela de preços.
        If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then
            ' Each price is the average cost raised by the stored margin and rounded to two
            ' places. For example, cost 10 and margin 25 give 10 + 10*25/100 = 12.50. Val returns
            ' 0 for a blank or non-numeric margin, so such a margin leaves the price variable as
            ' it was.
            If Val(DadosProduto.estoque_margem) > 0 Then
                If TipoBcoDados = "SQL" Then
                    ws_avista = Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem) / 100), "0.00")
                Else
                    ws_avista = CDbl(Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem) / 100), "0.00"))
                End If
            End If
            If Val(DadosProduto.estoque_margem2) > 0 Then
                If TipoBcoDados = "SQL" Then
                    ws_tabela = Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem2) / 100), "0.00")
                Else
                    ws_tabela = CDbl(Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem2) / 100), "0.00"))
                End If
            End If
            If Val(DadosProduto.estoque_margem3) > 0 Then
                If TipoBcoDados = "SQL" Then
                    ws_promoção = Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem3) / 100), "0.00")
                Else
                    ws_promoção = CDbl(Format(ws_CustoMédio + (ws_CustoMédio * Convert.ToDouble(DadosProduto.estoque_margem3) / 100), "0.00"))
                End If
            End If
        End If

        ' With RecalcularPrecos also on, the ws_ price variables are written, including any left
        ' unchanged above. Otherwise the item's own AVista, Tabela and Promoção values are used.
        If Trim(Fu_le_Meuini("produtos", "AtualizarPrecos", 3)) = "S" Then
            If Trim(Fu_le_Meuini("produtos", "RecalcularPrecos", 3)) = "S" Then

                If TipoBcoDados = "SQL" Then
                    MySql += ",estoque_avista='" & ws_avista.ToString.Replace(",", ".") & "',estoque_tabela='" & ws_tabela.ToString.Replace(",", ".") & "',estoque_promocao='" & ws_promoção.ToString.Replace(",", ".") & "' "
                Else
                    MySql += ",estoque_avista='" & ws_avista & "',estoque_tabela='" & ws_tabela & "',estoque_promocao='" & ws_promoção & "' "
                End If

            Else

                If TipoBcoDados = "SQL" Then
                    MySql += ",estoque_avista='" & listaItensNota(IndexItendaNota).AVista.ToString.Replace(",", ".") & "',estoque_tabela='" & listaItensNota(IndexItendaNota).Tabela.ToString.Replace(",", ".") & "',estoque_promocao='" & listaItensNota(IndexItendaNota).Promoção.ToString.Replace(",", ".") & "' "
                Else
                    MySql += ",estoque_avista='" & listaItensNota(IndexItendaNota).AVista & "',estoque_tabela='" & listaItensNota(IndexItendaNota).Tabela & "',estoque_promocao='" & listaItensNota(IndexItendaNota).Promoção & "' "
                End If
            End If
        End If

        ' The wholesale value goes to estoque_desconto and the wholesale quantity goes to
        ' estoque_ultqte.
        If Trim(Fu_le_Meuini("produtos", "AtualizarAtacado", 3)) = "S" Then
            If TipoBcoDados = "SQL" Then
                MySql += ",estoque_desconto='" & listaItensNota(IndexItendaNota).atacadoValor.ToString.Replace(",", ".") & "',estoque_ultqte='" & listaItensNota(IndexItendaNota).atacadoQte & "' "
            Else
                MySql += ",estoque_desconto='" & listaItensNota(IndexItendaNota).atacadoValor & "',estoque_ultqte='" & listaItensNota(IndexItendaNota).atacadoQte & "' "
            End If
        End If


        '-----------------------------------------
        ' atualizar custo
        '-----------------------------------------
        If Trim(Fu_le_Meuini("produtos", "AtualizarCusto", 3)) = "S" Then
            If TipoBcoDados = "SQL" Then
                ' The last cost stored is per unit: total item cost over quantity. For example,
                ' ws_CustoB 120 with qte 12 stores 10. The note's entry date is stored with it.
                MySql += ",estoque_ultcusto='" & (ws_CustoB / listaItensNota(IndexItendaNota).qte).ToString.Replace(",", ".") & "',estoque_ultdata='" & FormatDateTime(DataEntrada.Value, DateFormat.ShortDate) & "' "
            Else
                MySql += ",estoque_ultcusto='" & ws_CustoB / listaItensNota(IndexItendaNota).qte & "',estoque_ultdata='" & FormatDateTime(DataEntrada.Value, DateFormat.ShortDate) & "' "
            End If
        End If

        ' AndAlso means the stored barcode is only checked when the flag is on. A new barcode is
        ' written only when the product has none.
        If Trim(Fu_le_Meuini("NotaFiscalEntrada", "AtualizarCodBarras", 3)) = "S" AndAlso DadosProduto.estoque_CodBarras.Trim = "" Then
            MySql += ",estoque_codbarras='" & Replace(listaItensNota(IndexItendaNota).CodBarras.Trim, "'", "''") & "'"
        End If
        '-----------------------------------------
        ' atualizar NCM
        '-----------------------------------------
        If Trim(Fu_le_Meuini("produtos", "AtualizarNCMNaEntradaNotas", 3)) = "S" Then
            ' The NCM comes from the item's classificação, with embedded quotes doubled.
            MySql += ",ncm='" & Replace(listaItensNota(IndexItendaNota).classificação, "'", "''") & "' "
        End If

        ' Every update is limited to the trimmed product code.
        MySql += " where estoque_codigo = '" & Replace(Trim(Codpro), "'", "''") & "'"

        ' In this mode the local connection is never used and ws_erro keeps its previous value,
        ' because the method returns here.
        If Fu_le_Meuini("Produtos", "AtualizarLojas", 3).Trim.ToUpper = "S" Then
            AtualizarFilial(MySql)
            Exit Sub
        End If

        Try
            ' The shared connection is opened only when closed and is left open for later calls.
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.CommandText = MySql
            cmd.ExecuteNonQuery()
            ws_erro = 0

        Catch ex As Exception
            MsgBox("Erro Durante Atualização de Cadastro do Produto: " & listaItensNota(IndexItendaNota).coditem & Err.Description, MsgBoxStyle.Critical)
            ' With the flag set, the next call returns at its first line.
            ws_erro = 1 'aconteceu erro na atualização do estoque, não atualizar os preços.
        End Try

    End Sub

    ''' <summary>
    ''' The same statement runs on each company whose TipoBcoDados is "SQL", and other companies are
    ''' skipped. The connection string uses a 10-second connect timeout and takes its password
    ''' through CripSenha. An inner Try catches statement errors and a middle Try catches an
    ''' unreachable branch. The outer Try catches anything else and records the branch in
    ''' atualizadas. Successes increase Contador, and each outcome goes to LOGWALLEG.dat under
    ''' PastaSistema.
    ''' </summary>
    Public Sub AtualizarFilial(SQL As String)
        Dim X As Integer

        ' A list that is empty but not Nothing skips the loop without a message.
        ListaDeEmpresas = oListaDeEmpresas.ConsultarListaDeEmpresas

        If ListaDeEmpresas Is Nothing Then
            MsgBox("Empresas não localizadas, operação cancelada.", MsgBoxStyle.Critical)
            Exit Sub

        End If
        ' atualizadas is cleared on each call and filled only by the outermost handler.
        atualizadas = ""
        For X = 0 To ListaDeEmpresas.Count - 1
            If ListaDeEmpresas(X).TipoBcoDados = "SQL" Then
                Try
                    ConnectionString2 = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" & ListaDeEmpresas(X).Usuario & ";Password=" & CripSenha(ListaDeEmpresas(X).Senha) & ";Initial Catalog=" & ListaDeEmpresas(X).NomeDoBanco & ";Data Source=" & ListaDeEmpresas(X).Servidor
                    ' A new connection object is made for each branch and replaces the previous
                    ' one in ConexaoSQL.
                    ConexaoSQL = New OleDb.OleDbConnection(ConnectionString2)
                    NomeDaFilial = ListaDeEmpresas(X).NomeFilial
                    Try
                        If ConexaoSQL.State = ConnectionState.Closed Then
                            ConexaoSQL.Open()
                        End If

                        Try
                            cmd = New OleDb.OleDbCommand(SQL, ConexaoSQL)
                            cmd.ExecuteNonQuery()
                            Contador += 1
                            ' Space(20 - Len(...)) pads the user name to 20 characters so the log
                            ' columns line up.
                            MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Produto criado - " & MySql), PastaSistema & "LOGWALLEG.dat")


                        Catch ex As Exception
                            MsgBox("Erro ao criar produto na filial: " & NomeDaFilial & " : " & Err.Description & " " & MySql)
                            MeuLog.log(String.Format("{0}", Now & " - Produtos       - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Erro Criando Produto - " & Err.Description & " " & MySql), PastaSistema & "LOGWALLEG.dat")
                        End Try

                    Catch Err As Exception
                        MsgBox("Filial: " & NomeDaFilial & " não esta on-Line.", vbCritical)
                        MeuLog.log(String.Format("{0}", Now & " - Produtos - " & "Filial: " & NomeDaFilial & " não esta on-line - " & Trim(NomeDoUsuário) & Space(20 - Len(Trim(NomeDoUsuário))) & " - Salvando Produto. - " & MySql), PastaSistema & "LOGWALLEG.dat")
                    End Try

                Catch ex As Exception
                    atualizadas &= "*** Produto não atualizado em: " & ListaDeEmpresas(X).NomeFilial & vbNewLine
                    MsgBox("Não foi possível atualizar Filial: " & ListaDeEmpresas(X).NomeFilial & " não encontrada. " & Err.Description)
                    MeuLog.log(String.Format("{0}", Now & " - Filial: " & ListaDeEmpresas(X).NomeFilial & " - Produtos:  não foi possível atualizar o Produto. " & MySql), PastaSistema & "LOGWALLEG.dat")

                End Try

            End If
        Next X
        ' Only the connection held from the last loop pass is closed here.
        ConexaoSQL.Close()
    End Sub

End Class
