' Generates bank payment slips (boletos) for invoices selected in DataGridViewProcuraProduto,
' prints address labels, opens an invoice's TXT or XML file, and restricts input in the
' justification box. GerarBoleto goes from each selected row to the invoice (fatura), then to its
' receivables (Recebimentos), then to one slip per receivable, and writes the returned bank data
' back to the recebimento table. Settings read through Fu_le_Meuini choose most branches. The
' form-level fields ws_nota, fatura, Recebimentos and contador are shared, so whichever handler
' ran last decides the ws_nota value that EtiqEndereço_Click uses.
Imports System.Data.OleDb
Partial Public Class ProcuraNotas
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each failed invoice lookup, authorization check or receivable lookup, and an unknown default
    ''' slip type, leaves through Exit Sub. Selected rows after that one are then skipped and the
    ''' final count message is not shown.
    ''' </summary>
    Public Sub GerarBoleto()
        Dim dadosbol As List(Of String)
        ' contador counts receivables found, not slips that succeeded. Invoices with 3 and 2
        ' parcels report 5 even if some generation calls fail.
        contador = 0

        For Each linha As DataGridViewRow In DataGridViewProcuraProduto.Rows()

            If linha.selected = True Then
                ' Stored in the shared ws_nota field, which the label handler and the log lines
                ' read later.
                ws_nota = Trim(DataGridViewProcuraProduto.Rows(linha.index).Cells("número").Value.ToString)
                Application.DoEvents()
                fatura = OFatura.ConsultarFaturaPorNúmero(ws_nota)
                If fatura Is Nothing Then
                    MsgBox("Fatura Não Localizada.", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                '*******************************************************************************************************
                'Verificando se configuração de gerar boleto autorizado está ativa
                '*******************************************************************************************************
                Dim GerarComoAutorizada As String = Fu_le_Meuini("NotaFiscal", "GerarBoletoAutorizado", 3).Trim.ToUpper
                ' The check runs only when the setting is exactly "S". The invoice status must
                ' then equal the string "100", or the whole run stops.
                If GerarComoAutorizada = "S" Then
                    If fatura.Status <> "100" Then
                        'não autorizada
                        MsgBox("Atenção, NFe: " & ws_nota & " não autorizada, operação cancelada.", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If

                '*******************************************************************************************************
                'Consultando No Cad. De Recebimentos
                '*******************************************************************************************************
                Dim NumOrigem As String = Fu_le_Meuini("NotaFiscal", "NumOrigemPedido", 3).Trim.ToUpper
                ' NumOrigemPedido picks the key for the receivable lookup: the invoice's Pedido
                ' when set to "S", otherwise its trimmed Número.
                If NumOrigem = "S" Then
                    Recebimentos = ORecebimentos.ConsultarTítuloPorNúmeroOrigem(fatura.Cliente, fatura.Pedido)
                Else
                    Recebimentos = ORecebimentos.ConsultarTítuloPorNúmeroOrigem(fatura.Cliente, fatura.Número.Trim)
                End If
                If Recebimentos Is Nothing Then
                    MsgBox("Registros Não Encontrados em Recebimento, Para Esta NFe.", MsgBoxStyle.Information)
                    Exit Sub
                End If
                'O Cliente pode ter mais de uma parcela
                contador += Recebimentos.Count

                '*******************************************************************************************************
                'iniciando o loop para geração de boleto
                '*******************************************************************************************************

                Dim Boleto As New GerarBoletoApi.GerarBoletoClass
                ' The list is cleared for every selected invoice, so after the run it holds only
                ' the titles generated for the last one.
                NotaFiscalEletronica.ListaDeBoletos.Clear()

                ' One slip per parcel. Recebimentos(i).NumeroTitulo identifies the title in both
                ' the generation call and the database update.
                For i = 0 To Recebimentos.Count - 1
                    ' Reset so a parcel whose generation throws or is skipped leaves Nothing,
                    ' which the Finally block treats as failure.
                    dadosbol = Nothing
                    Try
                        ' The default slip type is read for every parcel and compared after
                        ' trimming and uppercasing.
                        Select Case Trim(Fu_le_Meuini("Boleto-Padrao", "boleto", 20)).ToUpper
                            Case "BOLETO-BRADESCO"
                                Cursor = Cursors.WaitCursor
                                Dim ImprimirBoleto As String = Fu_le_Meuini("NotaFiscal", "ImprimirBoletoAoCriar", 3).Trim.ToUpper
                                ' ImprimirBoletoAoCriar takes precedence over VisualizarBoletos.
                                ' Printing sets the sixth argument to True, viewing sets the
                                ' fifth, and otherwise all flags are False.
                                If ImprimirBoleto = "S" Then
                                    dadosbol = Boleto.GerarBoletoBradesco(NotaFiscalEletronica.CódigoDaEmpresa, fatura.Cliente, Recebimentos(i).NumeroTitulo, False, False, True, False, False)
                                Else
                                    Dim Visualizar As String = Fu_le_Meuini("NotaFiscal", "VisualizarBoletos", 3).Trim.ToUpper
                                    If Visualizar = "S" Then
                                        dadosbol = Boleto.GerarBoletoBradesco(NotaFiscalEletronica.CódigoDaEmpresa, fatura.Cliente, Recebimentos(i).NumeroTitulo, False, True, False, False, False)
                                    Else
                                        dadosbol = Boleto.GerarBoletoBradesco(NotaFiscalEletronica.CódigoDaEmpresa, fatura.Cliente, Recebimentos(i).NumeroTitulo, False, False, False, False, False)
                                    End If
                                End If
                                Cursor = Cursors.Default
                            Case "BOLETO-ITAU"
                                dadosbol = Boleto.GerarBoletoItau(NotaFiscalEletronica.CódigoDaEmpresa, fatura.Cliente, Recebimentos(i).NumeroTitulo, False, False, False, False)

                            ' Exit Sub inside Try still runs the Finally block first. With
                            ' dadosbol still Nothing, the slip message and log entry appear before
                            ' the method ends.
                            Case Else
                                MsgBox("Verificar Boleto Padrão, Operação Cancelada.", MsgBoxStyle.Critical)
                                Exit Sub
                        End Select
                    Catch ex As Exception
                        Obs.Text = Obs.Text & Now & " - Falha na Geração do Boleto NF-e: " & ws_nota & vbCrLf
                        MeuLogObs.log(Now & " - Falha na Geração do Boleto NF-e: " & ws_nota, App_Path() & "LogNfe.dat")
                        MsgBox("Falha na Geração do Boleto: " & ws_nota & " " & Err.Description)
                        ' Exit For stops only the remaining parcels of this invoice, after Finally
                        ' runs for the current one. The outer loop goes on to the next selected
                        ' row.
                        Exit For
                    Finally
                        ' Finally runs after both success and failure, so this line is logged for
                        ' every attempt. The real outcome is decided by the dadosbol test below.
                        Obs.Text = Obs.Text & Now & " - Criar Boletos - Boleto Gerado: " & Recebimentos(i).NumeroTitulo & vbCrLf
                        MeuLogObs.log(Now & " - Criar Boletos - Boleto Gerado: " & Recebimentos(i).NumeroTitulo, App_Path() & "LogNfe.dat")
                        '*******************************************************************************************************
                        'Gravando o Número do Boleto na Tabela Recebimento
                        '*******************************************************************************************************
                        If dadosbol IsNot Nothing Then
                            If Fu_le_Meuini("NotaFiscal", "ExibirBoletoAoCriar", 3).Trim.ToUpper = "S" Then
                                ' Index 2 of the returned list names the PDF, with "/" replaced by
                                ' "-". A value of "123/1" opens nfe\boletos\123-1.pdf under
                                ' App_Path().
                                If IO.File.Exists(App_Path() & "\nfe\boletos\" & Replace(dadosbol(2), "/", "-") & ".pdf") Then
                                    System.Diagnostics.Process.Start(App_Path() & "\nfe\boletos\" & Replace(dadosbol(2), "/", "-") & ".pdf")
                                Else
                                    MsgBox("Boleto não encontrado.", MsgBoxStyle.Critical)
                                End If
                            End If
                            ' Only titles whose generation returned data are added to the shared
                            ' list.
                            NotaFiscalEletronica.ListaDeBoletos.Add(Recebimentos(i).NumeroTitulo)
                            MeuLogObs.log(Now & " - Criar Boletos - Boleto Gerado: " & Recebimentos(i).NumeroTitulo & " NumBanco: " & dadosbol(3), App_Path() & "LogNfe.dat")
                        Else
                            MsgBox("Ocorrereu um problema ao gerar o número do banco em recebimentos, favor tentar novamente.", MsgBoxStyle.Critical)
                            MeuLogObs.log(Now & " - Criar Boletos - Erro ao gerar Boleto : " & Recebimentos(i).NumeroTitulo, App_Path() & "LogNfe.dat")
                        End If
                        '*******************************************************************************************************
                        'fim da gravação do número do banco
                        '*******************************************************************************************************

                        '*******************************************************************************************************
                        'Gravando na tabela de vendas o número do banco
                        '*******************************************************************************************************
                        If dadosbol IsNot Nothing Then
                            ' A new connection is opened for each parcel that returned data.
                            Conexao = New OleDbConnection(ConnectionString)
                            If Conexao.State = ConnectionState.Closed Then
                                Conexao.Open()
                            End If
                            Try
                                ' OleDb binds "?" placeholders by position, not by name. The
                                ' AddWithValue calls must stay in the same order as the SQL:
                                ' banco, agencia, numbanco, then numerotitulo. Index 0 is the
                                ' bank, 1 the agency and 3 the bank number.
                                MySql = "update recebimento set banco=?,agencia=?,numbanco=? where numerotitulo=?"
                                cmd = New OleDbCommand(MySql, Conexao)
                                cmd.Parameters.AddWithValue("@banco", dadosbol(0))
                                cmd.Parameters.AddWithValue("@agencia", dadosbol(1))
                                cmd.Parameters.AddWithValue("@numbanco", dadosbol(3))
                                cmd.Parameters.AddWithValue("@numerotitulo", Recebimentos(i).NumeroTitulo)
                                cmd.ExecuteNonQuery()
                                MeuLogObs.log(Now & " - Criar Boletos - Boleto atualizado em recebimentos: " & Recebimentos(i).NumeroTitulo & " NumBanco: " & dadosbol(3), App_Path() & "LogNfe.dat")
                            Catch ex As Exception
                                ' An update failure is only reported and logged. The loop
                                ' continues with the next parcel, and the slip stays counted in
                                ' ListaDeBoletos.
                                MsgBox("Erro Durante atualização do boleto em recebimentos: " & Err.Description)
                                MeuLogObs.log(Now & " - Criar Boletos - Erro ao atualizar número do banco: " & Recebimentos(i).NumeroTitulo, App_Path() & "LogNfe.dat")
                            End Try

                        End If
                    End Try
                Next


            End If
        Next

        ' Resets the cursor here because an exception in the Bradesco branch skips the reset
        ' inside the Select.
        Cursor = Cursors.Default
        MsgBox("Operação Concluída, Foram Gerados " & contador & " Boletos.", MsgBoxStyle.Information)
    End Sub

    Private Sub EtiqEndereço_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EtiqEndereço.Click
        ' Only an exact, trimmed match on this printer name opens FrmEtiquetas, with the barcode
        ' taken from ws_nota. ws_nota holds whatever GerarBoleto or Button4 last stored, not a
        ' value read from the current selection.
        If Fu_le_Meuini("produtos", "ImpressoraCodBarras", 200).Trim = "ZDesigner TLP 2844" Then
            If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
                MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                FrmEtiquetas.txtBarcode.Text = ws_nota
                FrmEtiquetas.Show()
            End If
        Else
            ' For any other printer the GerarEtiq path runs without checking that a row is
            ' selected.
            Dim et As New GerarEtiq
            et.DoPrint()
        End If
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Imprimir_Evento is reached only when at least one row of DataGridView1 is selected.
        If DataGridView1.SelectedRows.Count = 0 Then
            MsgBox("Favor Selecionar Evento.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Imprimir_Evento()
    End Sub

    Private Sub Justificativas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Justificativas.KeyPress
        Dim wKeyAscii As Short
        wKeyAscii = Asc(e.KeyChar)
        ' Rejects codes 34 to 45 (" # $ % & ' ( ) * + , -). Codes 33 (!) and 46 (.) stay allowed.
        ' Setting Handled keeps the character out of the box.
        If wKeyAscii > 33 And wKeyAscii < 46 Then
            MsgBox("Caracter Não Permitido.")
            e.Handled = True
        End If
        ' Code 13 is Enter, so the justification cannot contain line breaks typed from the
        ' keyboard.
        If wKeyAscii = 13 Then
            MsgBox("Caracter Não Permitido.")
            e.Handled = True
        End If
        ' Also blocks < (60) and > (62). The three checks are independent, but any one code
        ' matches at most one of them.
        If wKeyAscii = 62 Or wKeyAscii = 60 Then
            MsgBox("Caracter Não Permitido.")
            e.Handled = True
        End If
    End Sub

    Private Sub Justificativas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Justificativas.TextChanged
        ' Shows 500 minus the current length. At 120 characters it reads " restam 380 caracteres."
        txtcaracteres.Text = " restam " & 500 - Justificativas.Text.Length & " caracteres."
    End Sub

    Private Sub NotaInicial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaInicial.Click
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        Else
            ' Uses only the first selected row and overwrites the shared ws_nota.
            ws_nota = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("número").Value.ToString)
        End If
        ' Dir returns an empty string when nothing matches nfe\<number>.txt under App_Path().
        ' Otherwise the file opens in its associated program.
        If Dir(App_Path() & "\nfe\" & ws_nota & ".txt") <> "" Then
            System.Diagnostics.Process.Start(App_Path() & "\nfe\" & ws_nota & ".txt")
        Else
            MsgBox("Arquivo TXT Não Localizado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If DataGridViewProcuraProduto.SelectedRows.Count = 0 Then
            MsgBox("Selecionar Nota Fiscal.", MsgBoxStyle.Critical)
            Exit Sub
        Else
            ' The XML file name is the row's access key followed by "-nfe.xml".
            ws_chave = Trim(DataGridViewProcuraProduto.SelectedRows(0).Cells("chave").Value.ToString) & "-nfe.xml"
        End If

        ' PathResposta is filled from the ACBR settings only while it is blank, so the first
        ' lookup is kept for later clicks.
        If PathResposta.Trim = "" Then
            PathResposta = Fu_le_MeuiniACBR("Arquivos", "PathNFe", 200)
        End If
        Dim NFEDireto As String = UCase(Fu_le_Meuini("NotaFiscal", "NFEDireto", 3))
        ' With NFEDireto set to "S", a missing file stops here. A failed authorization check only
        ' warns, and the file is still opened.
        If NFEDireto = "S" Then
            NomeArquivo = PathResposta & "\" & ws_chave
            If System.IO.File.Exists(NomeArquivo) = False Then
                MsgBox("Arquivo XML não encontrado em: " & NomeArquivo)
                Exit Sub
            End If
            If VerificarXMLAutorizado(NomeArquivo) = False Then
                MsgBox("Arquivo XML não Autorizado." & ws_chave, MsgBoxStyle.Information)
            End If
            System.Diagnostics.Process.Start(NomeArquivo)
        Else
            ' Without NFEDireto the authorization check is skipped. A missing file reports the
            ' full path it looked for.
            NomeArquivo = PathResposta & "\" & ws_chave
            If System.IO.File.Exists(NomeArquivo) = False Then
                If System.IO.File.Exists(PathResposta & "\" & ws_chave) Then
                    System.Diagnostics.Process.Start(PathResposta & "\" & ws_chave)
                Else
                    MsgBox("Arquivo XML Não Localizado na Pasta: " & PathResposta & "\" & ws_chave, MsgBoxStyle.Critical)
                End If
                Exit Sub
            End If
            System.Diagnostics.Process.Start(NomeArquivo)
        End If
    End Sub

End Class
