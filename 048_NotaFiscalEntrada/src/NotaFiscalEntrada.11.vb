' Part of the entry-invoice form. LerDadosItens walks an XML invoice whose elements follow the
' NF-e layout (det, prod, imposto, ICMS, IPI, PIS, COFINS) and shows each product and tax value in
' a message box. Estornar_Click reverses an entry: it reverses the items first, then updates the
' Entradas header row, then deletes the matching pagamento rows, with the shared ws_erro flag
' gating each later step. The remaining handlers open the browse forms, recalculate installments,
' or hand a chosen spreadsheet to Importar_Excel.
Imports System.Data
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Logging

Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form


    Sub LerDadosItens()

        ' The reader is forward-only over the path or URL held in arquivo, so every field must be
        ' read in document order; the order of the checks below follows the element order in the
        ' file.
        Dim ReadXml As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(arquivo)
        Dim i As Integer = 0
        'Busca dados do Item
        Dim arrProduto As New ArrayList

        'Busca Dados de imposto
        Dim arrimposto As ArrayList


        ' ReadToFollowing jumps to the next det start tag after the current position and returns
        ' False at the end of the document, so each item is visited once and the loop ends after
        ' the last one.
        Do While ReadXml.ReadToFollowing("det")
            MsgBox("Item " & ReadXml.GetAttribute("nItem"))
            ' Moves to the node right after the det start tag; the prod test only passes when that
            ' node is the prod element itself, with no whitespace node between the tags.
            ReadXml.Read()

            If ReadXml.Name = "prod" Then
                ReadXml.Read()
                i += 1
                ' Reads the text of prod's first child and moves past its end tag; the value is
                ' not shown, and i counts the prod blocks entered.
                ReadXml.ReadElementString()
                ' Name is the same for a start tag and its end tag, so the prod check at the
                ' bottom fires on the closing prod tag; its Read leaves the reader on the next
                ' sibling, where the imposto test expects to find imposto.
                Do While ReadXml.Read
                    If ReadXml.Name = "cEAN" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "xProd" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "NCM" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "CFOP" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "uCom" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "qCom" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "vUnCom" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "vProd" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "cEANTrib" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "uTrib" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "qTrib" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "vUnTrib" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "indTot" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "xPed" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "nItemPed" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If

                    If ReadXml.Name = "prod" Then
                        ReadXml.Read()
                        Exit Do
                    End If

                Loop


            End If

            ' Steps into imposto and then into the ICMS wrapper, so the reader sits on the
            ' concrete ICMS group.
            If ReadXml.Name = "imposto" Then
                ReadXml.Read()
                If ReadXml.Name = "ICMS" Then ReadXml.Read()

                ' Only the ICMS10 group is read field by field here; any other ICMS group is not
                ' entered and the reader stays on it.
                If ReadXml.Name = "ICMS10" Then
                    Do While ReadXml.Read
                        If ReadXml.Name = "orig" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "CST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "modBC" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vBC" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "pICMS" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vICMS" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "modBCST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vBCST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "pICMSST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vICMSST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        ' On the closing ICMS10 tag, one Read moves to the closing ICMS tag, which
                        ' ends the loop at the next check.
                        If ReadXml.Name = "ICMS10" Then
                            ReadXml.Read()
                        End If

                        If ReadXml.Name = "ICMS" Then Exit Do

                    Loop

                    ' Moves past the closing ICMS tag onto the next tax group, which the IPI test
                    ' checks.
                    ReadXml.Read()

                End If

                If ReadXml.Name = "IPI" Then
                    ReadXml.Read()

                    ' cEnq comes before IPITrib inside IPI; ReadElementString leaves the reader on
                    ' the next sibling, so the IPITrib test sees it directly.
                    If ReadXml.Name = "cEnq" Then
                        MsgBox(ReadXml.ReadElementString())
                    End If
                    If ReadXml.Name = "IPITrib" Then
                        ReadXml.Read()

                        Do While ReadXml.Read
                            If ReadXml.Name = "CST" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "vBC" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "pIPI" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "vIPI" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "IPITrib" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If

                            ' The loop ends on the closing IPI tag; the Read after it moves on to
                            ' the PIS group.
                            If ReadXml.Name = "IPI" Then Exit Do

                        Loop

                        ReadXml.Read()

                    End If

                End If
                If ReadXml.Name = "PIS" Then
                    ReadXml.Read()

                    ' Only the PISAliq form of PIS is read; the loop ends on the closing PIS tag.
                    If ReadXml.Name = "PISAliq" Then

                        Do While ReadXml.Read
                            If ReadXml.Name = "CST" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "vBC" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "pPIS" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "vPIS" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If
                            If ReadXml.Name = "PISAliq" Then
                                MsgBox(ReadXml.ReadElementString())
                            End If

                            If ReadXml.Name = "PIS" Then Exit Do

                        Loop

                        ReadXml.Read()

                    End If
                End If


                If ReadXml.Name = "COFINS" Then
                    ReadXml.Read()

                    ' Unlike the groups above, this loop runs until the closing imposto tag,
                    ' stepping over the COFINSAliq and COFINS tags it meets on the way.
                    Do While ReadXml.Read
                        If ReadXml.Name = "CST" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vBC" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "pCOFINS" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "vCOFINS" Then
                            MsgBox(ReadXml.ReadElementString())
                        End If
                        If ReadXml.Name = "COFINSAliq" Then
                            ReadXml.Read()
                        End If
                        If ReadXml.Name = "COFINS" Then
                            ReadXml.Read()
                        End If

                        If ReadXml.Name = "imposto" Then Exit Do

                    Loop

                    ' Moves past the closing imposto tag, and the outer ReadToFollowing then looks
                    ' for the next det.
                    ReadXml.Read()

                End If


            End If

        Loop

        ' Releases the file handle held by the reader once every det has been processed.
        ReadXml.Close()

    End Sub

    Private Sub Localizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Localizar.Click
        ExplorarNotas.Show()
    End Sub

    Private Sub LocalizarFor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LocalizarFor.Click
        ' ws_tela is set before Show, so the value is already in place when the supplier browser
        ' opens.
        ws_tela = "Entradas"
        ExplorarFornecedores.Show()
    End Sub

    Private Sub Condição_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Condição.Click

    End Sub

    ''' <summary>
    ''' Changing the payment condition rebuilds the installments right away, the same as pressing
    ''' Calcular.
    ''' </summary>
    Private Sub Condição_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Condição.SelectedIndexChanged
        CalcularDuplicatas()
    End Sub

    Private Sub TabPage2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles totais.Click


    End Sub

    Private Sub Calcular_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Calcular.Click
        CalcularDuplicatas()
    End Sub
    ''' <summary>
    ''' Reverses an entry invoice in three ordered steps: item reversal, header update, payable
    ''' deletion. Each later step runs only while ws_erro is still 0.
    ''' </summary>
    Private Sub Estornar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Estornar.Click
        ' The connection is opened before any check, so the commands below can run on it without
        ' opening it again.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        If PermissãoParaAlterar = False Then
            MsgBox("Usuário Não tem Permissão Para alterar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Both values are required because the header update and every payable delete are keyed on
        ' the invoice number and the supplier code.
        If NotaFiscal.Text.Trim = "" Or CodFor.Text.Trim = "" Then
            MsgBox("Informar número da nota e código do Fornecedor.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("Confirma Estorno Da Nota de Entrada: " & NotaFiscal.Text & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Atenção") = vbYes Then

            ' Items are reversed first. The header and payables are touched only if ws_erro is 0
            ' once this returns.
            EstornarItensDaNota()
            If ws_erro = 0 Then
                ' OleDb binds ? placeholders by position, not by name, so the AddWithValue calls
                ' must stay in this order: valor, formapagto, emissão, DataEntrada, NFiscal,
                ' codfor.
                cmd = New OleDbCommand(" update Entradas set flag ='0' , valor = ?,formapagto=?,emissão=?, DataEntrada = ? where NFiscal = ?  and codfor=?", Conexao)
                cmd.Parameters.AddWithValue("@valor", Trim(TotalNota.Text))
                ' A space is appended to the condition text, so an empty combo still stores one
                ' space.
                cmd.Parameters.AddWithValue("@formapagto", Condição.Text & " ")
                cmd.Parameters.AddWithValue("@emissao", Emissão.Text)
                ' CStr(Today) formats the date with the current culture's short date pattern.
                cmd.Parameters.AddWithValue("@DataEntrada", CStr(Today))
                cmd.Parameters.AddWithValue("@NFiscal", Trim(NotaFiscal.Text))
                ' Val reads leading digits only, so "15a" gives 15.
                cmd.Parameters.AddWithValue("@codfor", Val(CodFor.Text))

                Try
                    ws_erro = 0
                    cmd.ExecuteNonQuery()
                    ' After a successful update the note can be saved again but not reversed a
                    ' second time.
                    Atualizar.Enabled = True
                    Estornar.Enabled = False
                Catch ex As Exception
                    MsgBox("Erro Durante Estorno Da Nota Fiscal, Atualizando Status. " & Err.Description, MsgBoxStyle.Critical)
                    ws_erro = 1
                End Try
                'exclui Contas a pagar daquela Nota
                If ws_erro = 0 AndAlso DataGridView2.Rows.Count > 0 Then
                    ' One delete runs per installment row. When cell 2 of the first row is "001",
                    ' each title is the invoice number joined to that row's cell 3 (invoice "123"
                    ' with cell 3 "1" gives "1231"). Otherwise every iteration deletes the title
                    ' equal to the bare invoice number.
                    For j = 0 To DataGridView2.Rows.Count - 1
                        ' The non-SQL branch uses the DELETE * FROM form that Access accepts,
                        ' while the SQL branch uses plain DELETE FROM; single quotes are doubled
                        ' in both.
                        If TipoBcoDados = "SQL" Then
                            If DataGridView2.Rows(0).Cells(2).Value.ToString = "001" Then
                                MySql = " delete  from pagamento where NumeroTitulo='" & Replace(Trim(NotaFiscal.Text) & DataGridView2.Rows(j).Cells(3).Value.ToString, "'", "''") & "' and IdFornecedor =" & Val(CodFor.Text)
                            Else
                                MySql = " delete  from pagamento where NumeroTitulo='" & Replace(Trim(NotaFiscal.Text), "'", "''") & "' and IdFornecedor =" & Val(CodFor.Text)
                            End If
                        Else
                            If DataGridView2.Rows(0).Cells(2).Value.ToString = "001" Then
                                MySql = " delete * from pagamento where NumeroTitulo='" & Replace(Trim(NotaFiscal.Text) & DataGridView2.Rows(j).Cells(3).Value.ToString, "'", "''") & "' and IdFornecedor =" & Val(CodFor.Text)
                            Else
                                MySql = " delete * from pagamento where NumeroTitulo='" & Replace(Trim(NotaFiscal.Text), "'", "''") & "' and IdFornecedor =" & Val(CodFor.Text)
                            End If
                        End If

                        cmd = New OleDbCommand(MySql, Conexao)
                        Try
                            ws_erro = 0
                            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                            cmd.ExecuteNonQuery()
                        Catch ex As Exception
                            MsgBox("Erro Durante Estorno Da Nota Fiscal, excluindo Pagamentos. " & Err.Description, MsgBoxStyle.Critical)
                            ws_erro = 1
                            ' Stops at the first failed delete, so titles for later rows stay in
                            ' place and ws_erro stays 1.
                            Exit For
                        End Try
                    Next j
                End If

            End If

            If ws_erro = 0 Then
                Limpar.PerformClick()
                Atualizar.Enabled = True
                Estornar.Enabled = False
            End If
            ' Limpar runs again whatever the outcome, so the form is cleared even after an error;
            ' on success it is clicked twice.
            Limpar.PerformClick()
            ' The confirmation is shown only on full success; failures were already reported in
            ' their own Catch blocks.
            If ws_erro = 0 Then MsgBox("Operação Concluída.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information)
            Exit Sub



        End If
    End Sub
    Private Sub Excel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Excel.Click

        '----------artigo excel
        If Trim(CodFor.Text) = "" Or Trim(NotaFiscal.Text) = "" Then
            MsgBox("Favor Informar Número da Nota Fiscal e Código do Fornecedor.", MsgBoxStyle.Information)
            NotaFiscal.Focus()
            Exit Sub
        End If
        ' Lists the Estoque.ini keys and the column numbers the import reads, so the user can
        ' check the layout before picking a file.
        MsgBox("Atenção! O Formato Da Planilha Deve Estar No Padrão Garmevio, Verificar no Estoque.ini a configuração abaixo :" & Chr(13) & "[Entradas]" & Chr(13) & _
               "ExcelNomePlanilha =ENTRADA ESTOQUE" & Chr(13) & "ExcelColQTde = 1" & Chr(13) & "ExcelColCodigo = 2" & Chr(13) & "ExcelColCusto = 16" & Chr(13) & _
               "ExcelColPerIpi = 17" & Chr(13) & "ExcelColValIpi = 18" & Chr(13) & "ExcelColPerIcms = 23" & Chr(13) & _
               "ExcelColValIcms = 24" & Chr(13) & "ExcelColDespesas = 2" & Chr(13) & "Ao Encontrar Código do Produto Vazio o Sistema Encerra o Processamento.", MsgBoxStyle.Information)


        ' FileName is cleared first, so a cancelled dialog leaves it empty and the check below
        ' skips the import.
        OpenFileDialog1.FileName = ""
        ' The folder name is appended directly to App_Path(), with no separator added between
        ' them.
        OpenFileDialog1.InitialDirectory = App_Path() & "arquivos"
        OpenFileDialog1.Filter = "arquivos|*.*"
        OpenFileDialog1.Title = "Selecione um Arquivo Para Importar"
        OpenFileDialog1.ShowDialog()

        If Not OpenFileDialog1.FileName = "" Then

            Importar_Excel(OpenFileDialog1.FileName)

        End If


    End Sub

End Class
