' Reads a bank return file in one of two fixed-width layouts, shows one grid row per title, and
' then writes each row's outcome into the recebimento table of an Access database through OleDb.
' Choosing a file clears the form. populaGrid then opens the shared StreamReader and picks
' populaGrid400 or populaGrid240 by the length of the first line; that routine slices fields by
' position and hands them to addLinha, after which totals are computed and code 03 rows are
' highlighted. btnBaixar later walks the grid and calls baixaPagamento for each row, which updates
' the title's payment data and observation text. Parsing state lives in form-level fields, so the
' readers, addLinha and getDescricaoOcorrencia depend on being called in that order within one
' read.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO

Public Class frmRetorno
    Dim AbrirComo As New OpenFileDialog
    Dim caminho As DialogResult
    ''' <summary>
    ''' Opened in populaGrid, advanced by populaGrid400 and populaGrid240, and closed in
    ''' populaGrid's Finally, so neither reader routine can run on its own.
    ''' </summary>
    Dim fluxoTexto As StreamReader

    ''' <summary>
    ''' retorno always holds the line most recently read; getDescricaoOcorrencia reads positions
    ''' 319-320 of it for the rejection reason, so it must run while the detail line is still
    ''' current.
    ''' </summary>
    Dim Arquivo, retorno, Nome, NúmeroSeqDoArquivo, DataCrédito As String
    Dim NumeroDoTitulo, DacNumeroDoTitulo, ocorrencia, Dataocorrencia As String
    ''' <summary>
    ''' Dataocorrencia and DataCredito are slash-joined date strings built from the file;
    ''' Dataocorrencia keeps the last detail line's value and btnBaixar uses it to total that date's
    ''' payments.
    ''' </summary>
    Dim DataCredito As String
    Dim ValorTítulo, ValorPago As Double
    ''' <summary>
    ''' QtdePagos and TotalPago are zeroed by btnBaixar and increased only by baixaPagamento for
    ''' codes 06, 07, 08 and 17.
    ''' </summary>
    Dim QtdePagos As Integer
    Dim MultaJuros As Double
    Dim CodLiquidação, SeqRegistros As String
    Dim valor As Double
    Dim TotalPago, Valor2 As Double, contareg As Integer
    ''' <summary>
    ''' Set per detail line by the reader routines and read by addLinha; codBanco comes from a
    ''' header line and stays fixed for the whole file.
    ''' </summary>
    Dim tipoLinha, numeroBanco, ocorrenciaTitulo, vecto, carteira As String
    Dim tarifaCobranca, outrosCreditos As Double
    Dim codBanco, descOcorrencia As String


    Private Sub btnProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcurar.Click
        AbrirComo.InitialDirectory = App_Path() & "Retorno"
        AbrirComo.Title = "Abrir como"
        AbrirComo.FileName = "Nome Arquivo"
        AbrirComo.Filter = "Arquivos de Retorno|*.ret; *.txt"

        caminho = AbrirComo.ShowDialog
        If caminho = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        ' Clearing happens only after a non-cancel result, so cancelling keeps the previous grid;
        ' limpar also empties txtCaminho, which is refilled just below before populaGrid checks
        ' it.
        limpar()

        Arquivo = AbrirComo.FileName

        If Arquivo = vbNullString Then
            MessageBox.Show("Arquivo Invalido", "Abrir Como", MessageBoxButtons.OK)
        Else
            txtCaminho.Text = AbrirComo.FileName
        End If

        ' Order matters: the totals and the highlighting read cells 4, 5 and 8 of the rows that
        ' populaGrid has just added.
        populaGrid()
        calculaValorTotal()
        destacarTitulos("03", Color.Red)
    End Sub

    ''' <summary>
    ''' Colours every row whose trimmed code in cell 8 equals ocorrencia, then shows a single notice
    ''' if at least one matched; error rows hold the marker text there and never match a two-digit
    ''' code.
    ''' </summary>
    Sub destacarTitulos(ByVal ocorrencia As String, ByVal cor As Color)
        Dim flag As Boolean = False
        For Each row As DataGridViewRow In dgvbaixamento.Rows
            If Not IsDBNull(row.Cells(8).Value) Then
                If Trim(row.Cells(8).Value) = ocorrencia Then
                    row.DefaultCellStyle.ForeColor = cor
                    flag = True
                End If
            End If
        Next
        If flag = True Then
            MsgBox("Existem Titulos Rejeitados!" & vbNewLine & "Verifique Os Titulos Destacados", MsgBoxStyle.Information, "Garmevio!")
        End If
    End Sub

    ''' <summary>
    ''' Posts each grid row to the database through baixaPagamento, then appends the date's total
    ''' and a run summary to txtOcorrencias.
    ''' </summary>
    Private Sub btnBaixar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaixar.Click
        If txtCaminho.Text = "" Then
            MsgBox("Nenhum Arquivo Selecionado !")
            Exit Sub
        End If
        ' This connection serves only the closing pegaValorTitulo query; each baixaPagamento call
        ' opens its own connection.
        Dim conOcorrencia As New OleDbConnection(ConnectionStringReceber)
        Me.Cursor = Cursors.WaitCursor
        Try
            If conOcorrencia.State = ConnectionState.Closed Then
                conOcorrencia.Open()
            End If
            ' Counters are zeroed here so each click reports only the rows it posted.
            QtdePagos = 0
            TotalPago = 0
            For Each row As DataGridViewRow In dgvbaixamento.Rows
                ' Error rows from addLinha and rows whose title number contains "/" are skipped;
                ' the reader routines already warned about the latter while loading.
                If Not dgvbaixamento.Rows(row.Index).Cells(0).Value.ToString = "Erro, Conferir!" Then
                    If Not dgvbaixamento.Rows(row.Index).Cells(1).Value.ToString.Contains("/") Then
                        ' Grid-to-argument mapping: cell 0 name, 5 paid value, 11 credit date
                        ' passed as the occurrence date, 1 title number, 2 bank number, 8 code, 9
                        ' description, 6 fine and interest as acrescimo, 4 title value. CDate on
                        ' cell 11 parses with the current culture.
                        baixaPagamento(dgvbaixamento.Rows(row.Index).Cells(0).Value.ToString, CDbl(dgvbaixamento.Rows(row.Index).Cells(5).Value.ToString), CDate(dgvbaixamento.Rows(row.Index).Cells(11).Value.ToString), dgvbaixamento.Rows(row.Index).Cells(1).Value.ToString, dgvbaixamento.Rows(row.Index).Cells(2).Value.ToString, dgvbaixamento.Rows(row.Index).Cells(8).Value.ToString, dgvbaixamento.Rows(row.Index).Cells(9).Value.ToString, dgvbaixamento.Rows(row.Index).Cells(6).Value.ToString, dgvbaixamento.Rows(row.Index).Cells(4).Value.ToString)
                    End If
                End If
            Next
            ' Dataocorrencia is whatever the last parsed detail line left in the field, so the
            ' total shown covers that one date only.
            txtOcorrencias.Text += vbNewLine & "Valor baixado em :" & Dataocorrencia & " R$ " & pegaValorTitulo(conOcorrencia, 3, Dataocorrencia)

            rolarBarra()

            txtOcorrencias.Text += vbNewLine & "Operação Concluída, Foram Processados : " & QtdePagos & " Registros, no Valor de R$ " & Format(TotalPago, "##,##0.00")
            rolarBarra()
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio !1")
        Finally
            If conOcorrencia.State = ConnectionState.Open Then
                conOcorrencia.Close()
            End If
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Parses the 400-column layout: the header line already in retorno must carry RETORNO at
    ''' positions 3-9 and the bank code at 77-79; each following line starting with 1 is a detail
    ''' line, and all other lines are skipped.
    ''' </summary>
    Sub populaGrid400()
        If Not Mid(retorno, 3, 7) = "RETORNO" Then
            MsgBox("Atenção!, Este Arquivo Não é De Retorno.", MsgBoxStyle.Critical)
            fluxoTexto.Close()
            Exit Sub
        End If
        codBanco = Trim(Mid(retorno, 77, 3))
        ocorrencia = Trim(Mid(retorno, 1, 2))
        ' The shared connection must be open because addLinha calls getDescricaoOcorrencia, which
        ' queries the ocorrencias table through it.
        If conOcorrencia.State = ConnectionState.Closed Then
            conOcorrencia.Open()
        End If
        While Not fluxoTexto.EndOfStream()
            retorno = fluxoTexto.ReadLine()


            tipoLinha = Mid(retorno, 1, 1)
            If tipoLinha = "1" Then
                ' codBanco is a string compared against numeric cases, so "341" and "237" match
                ' after conversion; for any other code Nome and numeroBanco are not set here and
                ' keep earlier values.
                Select Case codBanco
                    Case 341
                        Nome = Trim(Mid(retorno, 325, 30))
                        numeroBanco = Trim(Mid(retorno, 86, 8))
                        Me.Text = "Retorno (Itau)"
                    Case 237
                        Nome = "Nao Informado"
                        numeroBanco = Trim(Mid(retorno, 135, 12))
                        Me.Text = "Retorno (Bradesco)"
                End Select

                ocorrenciaTitulo = Trim(Mid(retorno, 109, 2))
                ' Dates are stored as three two-digit pieces and the year gets a 20 prefix, so
                ' positions 147-152 holding AABBCC become AA/BB/20CC.
                vecto = Mid(retorno, 147, 2) & "/" & Mid(retorno, 149, 2) & "/" & "20" & Mid(retorno, 151, 2)
                carteira = Mid(retorno, 108, 1)
                NumeroDoTitulo = Trim(Mid(retorno, 117, 10))
                Dataocorrencia = Mid(retorno, 111, 2) & "/" & Mid(retorno, 113, 2) & "/" & "20" & Mid(retorno, 115, 2)
                DataCredito = Mid(retorno, 296, 2) & "/" & Mid(retorno, 298, 2) & "/" & "20" & Mid(retorno, 300, 2)

                ' A blank credit date produces exactly this string, and the occurrence date is
                ' used instead so the grid and CDate in btnBaixar get a real date.
                If DataCredito = "  /  /20  " Then
                    DataCredito = Dataocorrencia
                End If


                ' Money fields are whole cents: the 13 digits 0000000012345 become 123.45.
                ' FormatCurrency returns text that is converted back to Double on assignment,
                ' relying on the current culture to parse it.
                ValorPago = FormatCurrency(CDbl(Mid(retorno, 254, 13)) / 100)
                MultaJuros = Convert.ToDouble(CDbl(Mid(retorno, 267, 13)) / 100)
                outrosCreditos = CDbl(Mid(retorno, 280, 13)) / 100
                ValorTítulo = Convert.ToDouble(CDbl(Mid(retorno, 153, 13)) / 100)

                ' Each amount is formatted with R$ removed here, and addLinha formats it again;
                ' cell 4 of the grid comes from the ValorTítulo field, not from this argument.
                addLinha(Nome, NumeroDoTitulo, numeroBanco, Convert.ToString(Dataocorrencia), Replace(FormatCurrency(ValorTítulo, , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(ValorPago), , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(MultaJuros), , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(outrosCreditos), , , , ), "R$", ""), ocorrenciaTitulo, vecto, DataCredito)


                ' The net paid value is computed after the row is added, so the grid shows the
                ' amounts exactly as the file gives them.
                MultaJuros = MultaJuros + outrosCreditos

                ValorPago = CDbl(ValorPago) - CDbl(MultaJuros)
            End If
            ' This check runs for every line, including non-detail ones, against the last title
            ' number parsed; such titles are later skipped by btnBaixar.
            If NumeroDoTitulo.Contains("/") Then
                MsgBox("Titulo Nº " & NumeroDoTitulo & vbNewLine & "Contem o Caracter '/'. Favor Verificar")
            End If
        End While
        If conOcorrencia.State = ConnectionState.Open Then
            conOcorrencia.Close()
        End If

    End Sub
    ''' <summary>
    ''' Parses the 240-column layout: position 143 of the first header must be 2, then the next line
    ''' is read as a second header whose first three characters give codBanco.
    ''' </summary>
    Sub populaGrid240()
        If Not Mid(retorno, 143, 1) = "2" Then
            MsgBox("Atenção!, Este Arquivo Não é De Retorno.", MsgBoxStyle.Critical)
            fluxoTexto.Close()
            Exit Sub
        End If


        retorno = fluxoTexto.ReadLine()
        codBanco = Trim(Mid(retorno, 1, 3))
        If codBanco = "033" Then
            Me.Text = "Retorno (Santander)"
        End If
        ' ocorrencia is the first two characters of that same bank code field, so only a code
        ' beginning with 03, such as 033, passes the test below; anything else ends with the
        ' not-a-return message.
        ocorrencia = Trim(Mid(retorno, 1, 2))
        If ocorrencia = "03" Then
            If conOcorrencia.State = ConnectionState.Closed Then
                conOcorrencia.Open()
            End If
            While Not fluxoTexto.EndOfStream()
                retorno = fluxoTexto.ReadLine()

                ' The segment letter sits at position 14; only T lines start a record, and all
                ' other lines are passed over.
                tipoLinha = Mid(retorno, 14, 1)

                If tipoLinha = "T" Then

                    ValorTítulo = Convert.ToDouble(CDbl(Mid(retorno, 78, 15)) / 100)
                    vecto = Mid(retorno, 70, 2) & "/" & Mid(retorno, 72, 2) & "/" & Mid(retorno, 74, 4)

                    Nome = Trim(Mid(retorno, 144, 40))
                    numeroBanco = Trim(Mid(retorno, 41, 13))

                    NumeroDoTitulo = Trim(Mid(retorno, 55, 15))
                    ocorrenciaTitulo = Trim(Mid(retorno, 16, 2))
                    ' The line after each T line is consumed here unconditionally and supplies
                    ' dates and amounts, so every T line must be followed by its companion line or
                    ' the fields below are read from the wrong record.
                    retorno = fluxoTexto.ReadLine()

                    ' Dates in this layout have a four-digit year, so no 20 prefix is added; a
                    ' blank credit date falls back to the occurrence date as in the 400 layout.
                    Dataocorrencia = Mid(retorno, 138, 2) & "/" & Mid(retorno, 140, 2) & "/" & Mid(retorno, 142, 4)

                    DataCredito = Mid(retorno, 146, 2) & "/" & Mid(retorno, 148, 2) & "/" & Mid(retorno, 150, 4)
                    If DataCredito = "  /  /    " Then
                        DataCredito = Dataocorrencia
                    End If


                    ' Amounts are 15 digits of cents; 000000000010000 becomes 100.00.
                    ValorPago = FormatCurrency(CDbl(Mid(retorno, 78, 15)) / 100)
                    MultaJuros = Convert.ToDouble(CDbl(Mid(retorno, 18, 15)) / 100)
                    outrosCreditos = CDbl(Mid(retorno, 123, 15)) / 100

                    ' A popup appears for every code 03 title, in addition to the red highlight
                    ' applied after loading.
                    If ocorrenciaTitulo = "03" Then
                        MsgBox("Titulo: " & NumeroDoTitulo & "")
                    End If

                    addLinha(Nome, NumeroDoTitulo, numeroBanco, Convert.ToString(Dataocorrencia), Replace(FormatCurrency(ValorTítulo, , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(ValorPago), , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(MultaJuros), , , , ), "R$", ""), Replace(FormatCurrency(Convert.ToString(outrosCreditos), , , , ), "R$", ""), ocorrenciaTitulo, vecto, DataCredito)


                    MultaJuros = MultaJuros + outrosCreditos

                    ValorPago = CDbl(ValorPago) - CDbl(MultaJuros)
                End If
                If NumeroDoTitulo.Contains("/") Then
                    MsgBox("Titulo Nº " & NumeroDoTitulo & vbNewLine & "Contem o Caracter '/'. Favor Verificar")
                End If

            End While
            If conOcorrencia.State = ConnectionState.Open Then
                conOcorrencia.Close()
            End If
        Else
            MsgBox("Este Arquivo Não é de Retorno !!!")
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Opens the chosen file, reads its first line and picks the layout by length: exactly 400
    ''' characters goes to populaGrid400, any other length to populaGrid240. Errors from either
    ''' reader, such as CDbl on a non-numeric amount field, end in one message box, and the reader
    ''' is closed in Finally.
    ''' </summary>
    Sub populaGrid()
        If txtCaminho.Text = "" Then
            Exit Sub
        End If
        Try
            fluxoTexto = New StreamReader(Arquivo)
            retorno = fluxoTexto.ReadLine()

            If retorno.Length = 400 Then
                'ARQUIVO RETORNO 400 - BANCO ITAÚ
                populaGrid400()
                'ARQUIVO RETORNO 240 - BANCO SANTANDER
            Else
                populaGrid240()
            End If

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
        Finally
            fluxoTexto.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Maps a two-character rejection code to text, storing it in the shared DescriçãoRejeição
    ''' field as well as returning it; getDescricaoOcorrencia reads the field, not the return value.
    ''' Codes not listed give "Erro Não Catalogado.".
    ''' </summary>
    Function VerificarErrosDeRejeição(ByVal Código As String) As Object
        Select Case Código
            Case "02"
                DescriçãoRejeição = "Código do registro detalhe inválido"

            Case "03"
                DescriçãoRejeição = "Código da ocorrência inválida"


            Case "04"
                DescriçãoRejeição = "Código de ocorrência não permitida para a carteira"

            Case "05"
                DescriçãoRejeição = "Código de ocorrência não numérico"

            Case "07"
                DescriçãoRejeição = "Agência/conta/Digito - |Inválido"

            Case "08"
                DescriçãoRejeição = "Nosso número inválido "

            Case "09"
                DescriçãoRejeição = "Nosso número duplicado "

            Case "10"
                DescriçãoRejeição = "carteira(inválida)"

            Case "16"
                DescriçãoRejeição = "Data de vencimento inválida "

            Case "18"
                DescriçãoRejeição = "Vencimento fora do prazo de operação "

            Case "20"
                DescriçãoRejeição = "Valor do Título inválido "

            Case "21"
                DescriçãoRejeição = "Espécie do Título inválida "

            Case "22"
                DescriçãoRejeição = "Espécie não permitida para a carteira "

            Case "24"
                DescriçãoRejeição = "Data de emissão inválida "

            Case "38"
                DescriçãoRejeição = "Prazo para protesto inválido "

            Case "44"
                DescriçãoRejeição = "Agência Cedente não prevista "

            Case "50"
                DescriçãoRejeição = "CEP irregular - Banco Correspondente "

            Case "63"
                DescriçãoRejeição = "Entrada para Título já cadastrado "

            Case "68"
                DescriçãoRejeição = "Débito não agendado - erro nos dados de remessa "

            Case "69"
                DescriçãoRejeição = "Débito não agendado - Sacado não consta no cadastro de autorizante "

            Case "70"
                DescriçãoRejeição = "Débito não agendado - Cedente não autorizado pelo Sacado "

            Case "71"
                DescriçãoRejeição = "Débito não agendado - Cedente não participa do débito Automático "

            Case "72"
                DescriçãoRejeição = "Débito não agendado - Código de moeda diferente de R$ "

            Case "73"
                DescriçãoRejeição = "Débito não agendado - Data de vencimento inválida "

            Case "74"
                DescriçãoRejeição = "Débito não agendado - Conforme seu pedido, Título não registrado "

            Case "75"
                DescriçãoRejeição = "Débito não agendado – Tipo de número de inscrição do debitado inválido "
            Case Else
                DescriçãoRejeição = "Erro Não Catalogado."
        End Select

        Return DescriçãoRejeição
    End Function

    ''' <summary>
    ''' Returns numeroBanco when recebimento has a row with that NumBanco and an empty string
    ''' otherwise, reusing the caller's command after replacing its text and parameters. Only the
    ''' first returned row is inspected, and a query error is shown and also yields an empty string.
    ''' </summary>
    Function verificaNumBanco(ByVal cmdRec As OleDbCommand, ByVal numeroBanco As String, ByVal drRec As OleDbDataReader) As String
        Dim strSQL, banco As String
        banco = ""
        strSQL = "SELECT NumBanco FROM recebimento WHERE NumBanco = ?"
        cmdRec.CommandText = strSQL
        cmdRec.Parameters.Clear()
        cmdRec.Parameters.AddWithValue("@NumBanco", If(numeroBanco, ""))

        Try
            drRec = cmdRec.ExecuteReader
            If drRec.Read = True Then


                If Not IsDBNull(drRec("NumBanco")) AndAlso drRec("NumBanco").ToString = numeroBanco Then
                    banco = numeroBanco
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
        Finally
            drRec.Close()
        End Try
        Return banco
    End Function

    ''' <summary>
    ''' Builds the new observation by putting obs first and the title's current Obs after it, joined
    ''' by " - "; obs A with stored B gives A - B. A non-empty numBanco filters by bank number,
    ''' otherwise by title number, and each call in this form passes an empty numBanco. With no
    ''' matching row the result is Nothing, which callers bind as an empty string.
    ''' </summary>
    Function montaObs(ByVal obs As String, ByVal conObs As OleDbConnection, ByVal numBanco As String, ByVal numTitulo As String) As String

        Dim novoSQL, retorno, valorFiltro As String
        Dim drTmp As OleDbDataReader
        Dim cmdTmp As OleDbCommand

        If Not numBanco = "" Then
            novoSQL = "SELECT Obs FROM recebimento WHERE NumBanco = ?"
            valorFiltro = numBanco
        Else
            novoSQL = "SELECT Obs FROM recebimento WHERE NumeroTitulo = ?"
            valorFiltro = If(numTitulo, "")
        End If

        cmdTmp = New OleDbCommand(novoSQL, conObs)
        ' OleDb binds by position rather than by name, so this single value fills the one ? in
        ' either query.
        cmdTmp.Parameters.AddWithValue("@Filtro", valorFiltro)
        Try
            drTmp = cmdTmp.ExecuteReader

            If drTmp.Read = True Then
                retorno = obs & " - " & drTmp("obs").ToString
            End If
            drTmp.Close()
        Catch ex As Exception
            MsgBox("Erro: (Monta Obs)" & ex.Message, MsgBoxStyle.Information, "Nortetra!")
        End Try

        Return retorno
    End Function

    ''' <summary>
    ''' Posts one grid row: finds the title by NumeroTitulo, builds a new observation and runs an
    ''' UPDATE whose columns depend on the code. Codes 06, 07, 08 and 17 write payment date,
    ''' acrescimo, net paid value, Obs and NumBanco and add to the run totals; 09 writes payment
    ''' date, Obs and NumBanco; 03 and all other codes write only Obs and NumBanco, with 03 tagged
    ''' as rejected. A title that is not found only logs a line.
    ''' </summary>
    Sub baixaPagamento(ByVal nome As String, ByVal ValorPago As Double, ByVal DataOcorrencia As Date, ByVal NumeroTitulo As String, ByVal numeroBanco As String, ByVal codOcorrencia As String, ByVal descOcorrencia As String, ByVal acrescimo As String, ByVal ValorTítulo As String)
        ' The paid value from the grid includes fines and interest; subtracting acrescimo (cell 6)
        ' leaves the net, so 105.00 paid with 5.00 acrescimo stores 100.00.
        ValorPago -= acrescimo

        Dim strObs, obs As String

        ' The observation prefix is the date, the code and the description joined by " - ".
        strObs = DataOcorrencia & " - " & codOcorrencia & " - " & descOcorrencia

        Dim conOcorrencia As New OleDbConnection(ConnectionStringReceber)
        Try
            Dim selecionaCatálogo As String = "SELECT NumeroTitulo, NumBanco FROM recebimento WHERE  NumeroTitulo = ?"
            Dim comandoSql As New OleDbCommand(selecionaCatálogo, conOcorrencia)
            comandoSql.Parameters.AddWithValue("@NumeroTitulo", If(NumeroTitulo, ""))
            If conOcorrencia.State = ConnectionState.Closed Then
                conOcorrencia.Open()
            End If
            Dim dr As OleDbDataReader
            dr = comandoSql.ExecuteReader
            ' Only the first row matching the title number is inspected; the reader is closed
            ' before montaObs and the UPDATE run further commands on this connection.
            If dr.Read = True Then
                If Not IsDBNull(dr("NumBanco")) Then
                    obs = dr("NumBanco")
                Else
                    obs = ""
                End If
                dr.Close()

                Dim strSQL, novaObs As String
                Dim comValores As Boolean = False
                If codOcorrencia = "06" Or codOcorrencia = "07" Or codOcorrencia = "08" Or codOcorrencia = "17" Then
                    novaObs = montaObs(strObs, conOcorrencia, "", NumeroTitulo)
                    ' The payment date is inlined as a Jet #MM-dd-yyyy# literal, month first,
                    ' while the other values are parameters; the WHERE also requires Emissao on or
                    ' after a fixed cutoff, so older titles with the same number are left
                    ' unchanged.
                    strSQL = "UPDATE recebimento set Pagamento=#" & Format(DataOcorrencia, "MM-dd-yyyy") & "#, Acrescimo = ?, ValorPago= ?, Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                    comValores = True
                    TotalPago = TotalPago + ValorPago
                    QtdePagos = QtdePagos + 1
                ElseIf codOcorrencia = "09" Then
                    novaObs = montaObs(strObs, conOcorrencia, "", NumeroTitulo)
                    strSQL = "UPDATE recebimento set Pagamento=#" & Format(DataOcorrencia, "MM-dd-yyyy") & "# , Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"

                ElseIf codOcorrencia = "03" Then
                    novaObs = montaObs(strObs, conOcorrencia, "", NumeroTitulo) & " Rejeitado: "
                    strSQL = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                Else
                    novaObs = montaObs(strObs, conOcorrencia, "", NumeroTitulo)
                    strSQL = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                End If

                Dim cmd As OleDbCommand = New OleDbCommand(strSQL, conOcorrencia)
                ' Parameters bind by position, so Acrescimo and ValorPago must come first, and
                ' only for the query that contains them, followed by Obs, NumBanco and
                ' NumeroTitulo in that order.
                If comValores Then
                    cmd.Parameters.AddWithValue("@Acrescimo", If(acrescimo, ""))
                    cmd.Parameters.AddWithValue("@ValorPago", CStr(ValorPago))
                End If
                cmd.Parameters.AddWithValue("@Obs", If(novaObs, ""))
                cmd.Parameters.AddWithValue("@NumBanco", If(numeroBanco, ""))
                cmd.Parameters.AddWithValue("@NumeroTitulo", If(NumeroTitulo, ""))
                Dim titulo As Double = Convert.ToDouble(ValorTítulo)
                Dim Pago As Double = Convert.ToDouble(ValorPago)
                ' The underpayment warning covers 06, 07 and 08 but not 17, and compares the title
                ' value with the net paid value after acrescimo was subtracted.
                If titulo > Pago And (codOcorrencia = "06" Or codOcorrencia = "07" Or codOcorrencia = "08") Then
                    MsgBox("Valor do Título Maior é que o Valor do Pagamento!!!..." & _
                           vbNewLine & "Numero do Título: " & NumeroTitulo & _
                           " - Valor do Título: " & Replace(FormatCurrency(Convert.ToString(ValorTítulo), , , , ), "R$", "") & _
                           " | Valor Pago: " & ValorPago)
                End If

                rolarBarra()

                If codOcorrencia.Trim = "02" And obs.Trim <> vbNullString Then

                    cmd.ExecuteNonQuery()
                Else
                    cmd.ExecuteNonQuery()
                End If
                txtOcorrencias.Text += vbNewLine & "Titulo Numero: " & NumeroTitulo & " Processado com Sucesso!!!"
                rolarBarra()
            Else
                txtOcorrencias.Text += vbNewLine & "Titulo Numero: " & NumeroTitulo & " Não Encontrado !!!"
            End If

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")

        Finally
            If conOcorrencia.State = ConnectionState.Open Then
                conOcorrencia.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the newest log line visible by moving the caret to the end of the text and scrolling
    ''' to it.
    ''' </summary>
    Sub rolarBarra()
        txtOcorrencias.SelectionStart = txtOcorrencias.Text.Length()
        txtOcorrencias.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Fills the shared descOcorrencia field from the ocorrencias table for the given code and
    ''' bank, using the form's shared connection, which must already be open. A two-character code
    ''' is looked up once, and for 03 the rejection reason from positions 319-320 of the current
    ''' line is appended; any other length is split on "-", and each trimmed part's description is
    ''' concatenated without a separator.
    ''' </summary>
    Sub getDescricaoOcorrencia(ByVal codOcorrencia As String, ByVal codBanco As String)
        Dim drRec As OleDbDataReader, cmdRec As OleDbCommand
        Dim strSQL As String
        strSQL = "SELECT ocorrenciaDesc FROM ocorrencias where ocorrenciaCod = ? and bancosCod = ?"
        cmdRec = New OleDbCommand(strSQL, conOcorrencia)
        cmdRec.Parameters.AddWithValue("@ocorrenciaCod", If(codOcorrencia, ""))
        ' Val turns the bank code into a number, so "033" is bound as 33.
        cmdRec.Parameters.AddWithValue("@bancosCod", Val(codBanco))
        If codOcorrencia.Length = 2 Then
            Try
                drRec = cmdRec.ExecuteReader
                If drRec.Read = True Then
                    ' When no row matches, descOcorrencia keeps the text left by the previous
                    ' line.
                    descOcorrencia = drRec("ocorrenciaDesc")
                    If codOcorrencia = "03" Then
                        VerificarErrosDeRejeição(Mid(retorno, 319, 2))
                        descOcorrencia = descOcorrencia & " - " & DescriçãoRejeição

                    End If
                End If
                drRec.Close()
            Catch ex As Exception
                MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
            End Try
        Else
            Dim arr() As String = Split(codOcorrencia, "-")
            descOcorrencia = ""
            For index As Int16 = 0 To arr.Length - 1
                Try
                    strSQL = "SELECT ocorrenciaDesc FROM ocorrencias where ocorrenciaCod = ? and bancosCod = ?"
                    ' Only the code parameter is replaced for each part; the bank parameter set
                    ' above is reused.
                    cmdRec.Parameters(0).Value = Trim(arr(index))

                    drRec = cmdRec.ExecuteReader
                    If drRec.Read = True Then
                        descOcorrencia = descOcorrencia & drRec("ocorrenciaDesc")
                    End If
                    drRec.Close()
                Catch ex As Exception
                    MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
                End Try
            Next

        End If


    End Sub

    ''' <summary>
    ''' Adds one grid row, or a row of marker text when numeroBanco equals the literal tested below.
    ''' A normal row first refreshes descOcorrencia from the shared ocorrenciaTitulo and codBanco
    ''' fields, so the caller must have set them for this line; the title number has its spaces
    ''' removed, passes through formataCodigo and gets a trailing space.
    ''' </summary>
    Private Sub addLinha(ByVal nome As String, ByVal numeroDoTitulo As String, ByVal numeroBanco As String, ByVal dataOcorrencia As String, ByVal valorTitulo As String, ByVal valorPago As String, ByVal multa As String, ByVal outrosCreditos As String, ByVal codOcorrencia As String, ByVal vecto As String, ByVal datcredito As String)
        If Not numeroBanco = "00000000" Then
            getDescricaoOcorrencia(ocorrenciaTitulo, codBanco)
            numeroDoTitulo = formataCodigo(Replace(numeroDoTitulo, " ", ""), numeroBanco, codOcorrencia) & " "

            ' Cell 4 formats the form-level ValorTítulo, not the valorTitulo parameter; the two
            ' hold the same amount when called from the readers. Formatting again and removing R$
            ' leaves plain numeric text that calculaValorTotal converts.
            Dim row As String() = New String() {nome, numeroDoTitulo, numeroBanco, dataOcorrencia, Replace(FormatCurrency(ValorTítulo, , , , ), "R$", ""), Replace(FormatCurrency(valorPago, , , , ), "R$", ""), Replace(FormatCurrency(multa, , , , ), "R$", ""), Replace(FormatCurrency(outrosCreditos, , , , ), "R$", ""), codOcorrencia, descOcorrencia, vecto, datcredito}
            dgvbaixamento.Rows.Add(row)
            Exit Sub
        End If
        ' The error row fills 11 of the 12 cells with the marker text; btnBaixar skips any row
        ' whose first cell holds it.
        Dim row2 As String() = New String() {"Erro, Conferir!", "Erro, Conferir!", "Erro, Conferir!", _
                                             "Erro, Conferir!", "Erro, Conferir!", "Erro, Conferir!", _
                                             "Erro, Conferir!", "Erro, Conferir!", "Erro, Conferir!", _
                                             "Erro, Conferir!", "Erro, Conferir!"}
        dgvbaixamento.Rows.Add(row2)
    End Sub

    ''' <summary>
    ''' Returns a formatted sum of recebimento's valor column: op 1 sums rows with a payment date,
    ''' op 2 rows without one, and op 3 rows whose payment date equals data. The result has R$
    ''' removed, and a NULL sum, as when no row matches, gives a hint message instead.
    ''' </summary>
    Function pegaValorTitulo(ByVal conVal As OleDbConnection, ByVal op As Int16, Optional ByRef data As String = "") As String
        Dim sqlVal As String
        If op = 1 Then
            sqlVal = "SELECT Sum(valor)  as valortot FROM recebimento   WHERE Not isnull(pagamento)"
        ElseIf op = 2 Then
            sqlVal = "SELECT Sum(valor) as valortot FROM recebimento   WHERE isnull(pagamento)"
        ElseIf op = 3 Then
            sqlVal = "SELECT  Sum(valor) as valortot FROM recebimento   WHERE pagamento=? "
        End If

        Dim comSql As OleDbCommand, dread As OleDbDataReader, val As String
        Try
            comSql = New OleDbCommand(sqlVal)
            comSql.Connection = conVal
            If op = 3 Then
                ' Day-first is tried before month-first, so an ambiguous value such as 05/03 is
                ' read as day 5, month 3.
                comSql.Parameters.Add("@pagamento", OleDbType.Date).Value = DateTime.ParseExact(Trim(data), New String() {"d/M/yyyy", "M/d/yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None)
            End If
            dread = comSql.ExecuteReader
            If dread.Read = True Then
                If Not IsDBNull(dread("valortot")) Then
                    val = Replace(FormatCurrency(dread("valortot"), , , , ), "R$", "")
                Else
                    val = "Verifique se o mesmo existe no banco !"
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro: (Leitura de valores!)" & ex.Message, MsgBoxStyle.Information, "Garmevio !")
        End Try
        Return val
    End Function

    ''' <summary>
    ''' Builds the 12 grid columns whose indexes every other method relies on (0 name through 11
    ''' credit date), then picks the database: receber01.mdb when Dir finds it under App_Path,
    ''' otherwise emp01.mdb.
    ''' </summary>
    Private Sub frmRetorno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            With dgvbaixamento
                .ColumnCount = 12

                .Columns(0).Name = "Nome"
                .Columns(1).Name = "Numero Do Titulo"
                .Columns(2).Name = "Numero Do Banco"
                .Columns(3).Name = "Data Da Ocorrencia"
                .Columns(4).Name = "Valor Titulo"
                .Columns(5).Name = "Valor Pago"
                .Columns(6).Name = "Multa Juros"
                .Columns(7).Name = "Outros Créditos"
                .Columns(8).Name = "Cod. Ocorrencia"
                .Columns(9).Name = "Ocorrencia"
                .Columns(10).Name = "Vencimento"
                .Columns(11).Name = "Data Credito"

                .Columns(0).Width = 250 'Nome
                .Columns(1).Width = 100 'Numero do Titulo
                .Columns(2).Width = 100 'Numero do Banco
                .Columns(3).Width = 90 'Data da Ocorrencia
                .Columns(4).Width = 90 'Valor Titulo
                .Columns(5).Width = 90 'Valor Pago
                .Columns(6).Width = 100 'Multa Juros
                .Columns(7).Width = 80 'Outros Créditos
                .Columns(8).Width = 80 'Cod. Ocorrencia
                .Columns(9).Width = 650 'Ocorrencia
                .Columns(10).Width = 103 'Vencimento
                .Columns(11).Width = 103 'Data Crédito

                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            End With
            colorirGrid(dgvbaixamento)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        If Dir(App_Path() & "receber01.mdb") <> "" Then
            ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\receber01.mdb;User Id=admin;Password=;"
        Else
            ConnectionStringReceber = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "\emp01.mdb;User Id=admin;Password=;"
        End If
    End Sub

    ''' <summary>
    ''' Setting ColumnCount to 0 and back to 12 removes all rows along with the columns, which is
    ''' how the grid is emptied; the widths differ slightly from those in Load, and column 8 is not
    ''' re-centred.
    ''' </summary>
    Sub limpar()
        txtOcorrencias.Text = ""
        Me.Text = "Retorno"

        With dgvbaixamento
            .ColumnCount = 0
            .ColumnCount = 12

            .Columns(0).Name = "Nome"
            .Columns(1).Name = "Numero Do Titulo"
            .Columns(2).Name = "Numero Do Banco"
            .Columns(3).Name = "Data Da Ocorrencia"
            .Columns(4).Name = "Valor Titulo"
            .Columns(5).Name = "Valor Pago"
            .Columns(6).Name = "Multa Juros"
            .Columns(7).Name = "Outros Créditos"
            .Columns(8).Name = "Cod. Ocorrencia"
            .Columns(9).Name = "Ocorrencia"
            .Columns(10).Name = "Vencimento"
            .Columns(11).Name = "Data Credito"

            .Columns(0).Width = 250 'Nome
            .Columns(1).Width = 100 'Numero do Titulo
            .Columns(2).Width = 100 'Numero do Banco
            .Columns(3).Width = 80 'Data da Ocorrencia
            .Columns(4).Width = 100 'Valor Titulo
            .Columns(5).Width = 100 'Valor Pago
            .Columns(6).Width = 100 'Multa Juros
            .Columns(7).Width = 80 'Outros Créditos
            .Columns(8).Width = 100 'Cod. Ocorrencia
            .Columns(9).Width = 200 'Ocorrencia
            .Columns(10).Width = 103 'Vencimento
            .Columns(11).Width = 103 'Data Crédito

            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        End With
        ' With the path empty, btnBaixar refuses to run and populaGrid returns at once.
        txtCaminho.Text = ""
    End Sub

    Private Sub bntLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntLimpar.Click
        limpar()

    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sums title values (cell 4) and paid values (cell 5) over rows with codes 06, 07 and 08 only,
    ''' converting the cell text to Double implicitly, and shows both without R$. Error rows hold
    ''' the marker text in cell 8 and are left out.
    ''' </summary>
    Sub calculaValorTotal()
        Dim vl2, vl As Double
        For Each row As DataGridViewRow In dgvbaixamento.Rows
            If row.Cells(8).Value.ToString = "06" Or row.Cells(8).Value.ToString = "07" Or row.Cells(8).Value.ToString = "08" Then
                vl += row.Cells(4).Value
                vl2 += row.Cells(5).Value
            End If
        Next
        lblTotalPago.Text = Replace(FormatCurrency(vl2, , , , ), "R$", "")
        lblTotalTit.Text = Replace(FormatCurrency(vl, , , , ), "R$", "")
    End Sub
End Class
