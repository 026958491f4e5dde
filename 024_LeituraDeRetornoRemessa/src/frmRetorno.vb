' Loads a bank return file chosen by the user into a grid with one row per title, then writes each
' row's result into the recebimento table. The length of the first line picks the layout. A
' 400-character line goes to populaGrid400; anything else goes to populaGrid240, which hands
' headers starting with "077" to populaGrid240Inter. All parsers share the form-level reader and
' current-line fields, and each detail record is passed to addLinha, which looks up occurrence
' descriptions on conOcorrencia and adds a row. The write-back button walks the grid calling
' baixaPagamento per row and then moves the file into Retorno\Processados. The Load handler must
' run first, because it sets the company, database type and connection string that every query
' here uses.
Imports System
Imports System.IO
Imports System.Data.OleDb

Public Class frmRetorno

    'Declaração da Classes 
    Dim OEmpresas As New BLL.Empresa
    Dim EMpresas As New Model.Empresa

    ''' <summary>
    ''' fluxoTexto stays open across populaGrid and the layout routine it calls. retorno always
    ''' holds the most recently read line, which addLinha and getDescricaoOcorrencia read again at
    ''' position 319.
    ''' </summary>
    Dim AbrirComo As New OpenFileDialog
    Dim caminho As DialogResult
    Dim fluxoTexto As StreamReader
    ''' <summary>
    ''' These hold the parsed fields of the current detail record and are overwritten for each
    ''' record. NumeroDoTitulo keeps its last value between lines, so the '/' check after each line
    ''' sees the last title read.
    ''' </summary>
    Dim Arquivo, retorno, Nome, NúmeroSeqDoArquivo, DataCrédito, NumeroDoTitulo, DacNumeroDoTitulo, ocorrencia, Dataocorrencia, DataCredito As String
    Dim ValorTítulo, ValorPago, MultaJuros As Double
    ''' <summary>
    ''' QtdePagos and TotalPago are reset by btnBaixar_Click. baixaPagamento increases them only for
    ''' payment occurrence codes, and they are then reported in the summary line.
    ''' </summary>
    Dim QtdePagos As Integer
    Dim CodLiquidação, SeqRegistros As String
    Dim valor As Double

    Dim TotalPago As Decimal
    Dim Valor2 As Double
    Dim contareg As Integer
    Dim tipoLinha As String
    Dim numeroBanco As String
    ''' <summary>
    ''' addLinha reads this field directly rather than its codOcorrencia parameter, so it must be
    ''' set before addLinha is called.
    ''' </summary>
    Dim ocorrenciaTitulo As String
    Dim vecto As String
    Dim carteira As String
    Dim tarifaCobranca As Double
    Dim outrosCreditos As Double
    Dim codBanco As String
    ''' <summary>
    ''' Built up by getDescricaoOcorrencia and reset to empty at the end of every addLinha call, so
    ''' each row starts with a fresh description.
    ''' </summary>
    Dim descOcorrencia As String
    ''' <summary>
    ''' Used by the customer-name lookup in populaGrid400 and by the test connection in
    ''' AbreBancoDados.
    ''' </summary>
    Dim conexao As OleDbConnection
    Dim cmd As OleDbCommand
    Dim mydr As OleDbDataReader

    ''' <summary>
    ''' File name without its folder, used as the destination name when the processed file is moved.
    ''' </summary>
    Dim NomeArquivo As String

    ''' <summary>
    ''' Lets the user pick a .ret or .txt file, clears the previous load, parses the file, totals
    ''' the paid rows and marks rows with code "03" in red. Cancelling changes nothing. If no file
    ''' name comes back, txtCaminho stays empty (limpar cleared it), so populaGrid returns at once.
    ''' </summary>
    Private Sub btnProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcurar.Click
        AbrirComo.InitialDirectory = App_Path() + "Retorno"
        AbrirComo.Title = "Abrir como"
        AbrirComo.FileName = "Nome Arquivo"
        AbrirComo.Filter = "Arquivos de Retorno|*.ret; *.txt"
        caminho = AbrirComo.ShowDialog()
        If caminho = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        Else
            limpar()
            Arquivo = AbrirComo.FileName
            NomeArquivo = AbrirComo.SafeFileName
            If Arquivo = Nothing Then
                MessageBox.Show("Arquivo Invalido", "Abrir Como", MessageBoxButtons.OK)
            Else
                txtCaminho.Text = AbrirComo.FileName
            End If
        End If
        ' Parsing must finish before totals and highlighting, because both read the grid cells.
        populaGrid()
        calculaValorTotal()
        destacarTitulos("03", Color.Red)

    End Sub

    ''' <summary>
    ''' Colours every row whose trimmed occurrence code in column 8 equals the given code, and shows
    ''' a single message after the loop if any row matched. Rows with DBNull in that cell are
    ''' skipped. It is called with "03", the same code baixaPagamento marks as rejected.
    ''' </summary>
    Public Sub destacarTitulos(ByVal ocorrencia As String, ByVal cor As Color)
        Dim temRejeicao As Boolean = False
        For Each row As DataGridViewRow In dgvbaixamento.Rows
            If Not IsDBNull(row.Cells(8).Value) Then
                If Trim(row.Cells(8).Value) = ocorrencia Then
                    row.DefaultCellStyle.ForeColor = cor
                    temRejeicao = True
                End If
            End If

        Next
        If temRejeicao = True Then
            MsgBox("Existem Titulos Rejeitados!" & vbCrLf & "Verifique Os Titulos Destacados", MsgBoxStyle.Information, "Garmevio!")
        End If
    End Sub

    ''' <summary>
    ''' Writes each grid row back through baixaPagamento. It skips rows filled with addLinha's error
    ''' marker and titles containing '/', which the parsers warned about during loading. Columns
    ''' passed: 0 name, 5 paid, 11 credit date (used as the occurrence date), 1 title, 2 bank
    ''' number, 8 code, 9 description, 6 interest, 4 title value.
    ''' </summary>
    Private Sub btnBaixar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBaixar.Click

        If txtCaminho.Text = "" Then
            MsgBox("Nenhum Arquivo Selecionado !")
            Exit Sub
        Else

            Dim conexao As New OleDbConnection(ConnectionString)
            Me.Cursor = Cursors.WaitCursor
            Try
                If conexao.State = ConnectionState.Closed Then conexao.Open()
                ' Reset here so the summary covers only this run.
                QtdePagos = 0
                TotalPago = 0
                Dim row As DataGridViewRow
                For Each row In dgvbaixamento.Rows
                    If Not dgvbaixamento.Rows(row.Index).Cells(0).Value.ToString() = "Erro, Conferir!" Then
                        If Not dgvbaixamento.Rows(row.Index).Cells(1).Value.ToString().Contains("/") Then
                            ' If CDate cannot read column 11, the exception leaves the loop for
                            ' the outer Catch, so the remaining rows and the file move are
                            ' skipped.
                            baixaPagamento(dgvbaixamento.Rows(row.Index).Cells(0).Value.ToString(), _
                                           dgvbaixamento.Rows(row.Index).Cells(5).Value.ToString(), _
                                           CDate(dgvbaixamento.Rows(row.Index).Cells(11).Value.ToString()), _
                                           dgvbaixamento.Rows(row.Index).Cells(1).Value.ToString(), _
                                           dgvbaixamento.Rows(row.Index).Cells(2).Value.ToString(), _
                                           dgvbaixamento.Rows(row.Index).Cells(8).Value.ToString(), _
                                           dgvbaixamento.Rows(row.Index).Cells(9).Value.ToString(), _
                                           dgvbaixamento.Rows(row.Index).Cells(6).Value.ToString(), dgvbaixamento.Rows(row.Index).Cells(4).Value.ToString())
                        End If
                    End If
                Next
                With txtOcorrencias
                    .Text &= vbCrLf & "Operação Concluída, Foram Processados : " & QtdePagos & " Registros, no Valor de R$ " & Format(TotalPago, "##,##0.00")
                End With
                rolarBarra()
                If conexao.State = ConnectionState.Open Then conexao.Close()
                ' File.Move throws when the destination exists, so an earlier file with the same
                ' name in Processados is deleted first. The move only happens after every row was
                ' processed without an exception escaping.
                If System.IO.File.Exists(App_Path() & "\Retorno\Processados\" & NomeArquivo) Then
                    System.IO.File.Delete(App_Path() & "\Retorno\Processados\" & NomeArquivo)
                End If
                System.IO.File.Move(Arquivo, App_Path() & "\Retorno\Processados\" & NomeArquivo)
            Catch ex As Exception
                MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio")
            Finally
                If conexao.State = ConnectionState.Open Then conexao.Close()
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Parses the 400-character layout. It expects retorno to hold the header and fluxoTexto to be
    ''' positioned just after it, as populaGrid leaves them. The header must carry "RETORNO" at
    ''' positions 3–9 and the bank code at 77–79. Each following line that starts with "1" is a
    ''' detail record.
    ''' </summary>
    Public Sub populaGrid400()

        If Mid(retorno, 3, 7) <> "RETORNO" Then
            MsgBox("Atenção!, Este Arquivo Não é De Retorno.", MsgBoxStyle.Critical)
            fluxoTexto.Close()
            Exit Sub
        Else
            ' The bank code decides where the payer name and the bank's number for the title are
            ' read. For 341 the name is at 325 and the 8-character number at 86; for 237 the name
            ' is fixed and the 12-character number is at 135.
            codBanco = Trim(Mid(retorno, 77, 3))
            ocorrencia = Trim(Mid(retorno, 1, 2))
            ' Both connections are opened before the loop: conOcorrencia for description lookups
            ' in addLinha, and conexao for the customer-name lookup below.
            If conOcorrencia.State = ConnectionState.Closed Then conOcorrencia.Open()
            conexao = New OleDbConnection(ConnectionString)
            If conexao.State = ConnectionState.Closed Then conexao.Open()

            Do Until fluxoTexto.EndOfStream

                retorno = fluxoTexto.ReadLine
                tipoLinha = Mid(retorno, 1, 1)
                If tipoLinha = "1" Then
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
                    ' Dates arrive as DDMMYY and are rebuilt with a fixed "20" century, so
                    ' positions 147–152 become "DD/MM/20YY".
                    vecto = Mid(retorno, 147, 2) & "/" & Mid(retorno, 149, 2) & "/20" & Mid(retorno, 151, 2)
                    carteira = Mid(retorno, 108, 1)

                    NumeroDoTitulo = Trim(Mid(retorno, 38, 10))

                    Dataocorrencia = Mid(retorno, 111, 2) & "/" & Mid(retorno, 113, 2) & "/20" & Mid(retorno, 115, 2)
                    DataCredito = Mid(retorno, 296, 2) & "/" & Mid(retorno, 298, 2) & "/20" & Mid(retorno, 300, 2)
                    ' A blank or zero credit date falls back to the occurrence date, so column 11
                    ' gets a usable date when the bank leaves it empty.
                    If DataCredito = "  /  /20  " Or DataCredito = "00/00/2000" Then DataCredito = Dataocorrencia
                    ' Amounts are 13 digits with two implied decimals, so "0000000012345" becomes
                    ' 123.45.
                    ValorPago = FormatCurrency((Mid(retorno, 254, 13) / 100))
                    MultaJuros = Mid(retorno, 267, 13) / 100
                    outrosCreditos = Mid(retorno, 280, 13) / 100
                    ValorTítulo = Mid(retorno, 153, 13) / 100

                    ' When the record has no name (the 341 field can be blank), the name comes
                    ' from clientes through the recebimento row with the same bank number. No
                    ' match gives "Não Informado", and a failed query leaves the name unchanged.
                    If Nome.Trim = "" Then
                        cmd = New OleDbCommand("select numerotitulo,razaosocial as Nome from recebimento r,clientes c where numbanco = ? and r.idcliente=c.codigocliente ", conexao)
                        cmd.Parameters.AddWithValue("?", numeroBanco)
                        Try
                            mydr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            If mydr.Read Then
                                Nome = CStr(mydr("nome"))
                            Else
                                Nome = "Não Informado"
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                    ' Amounts are passed already formatted without the currency symbol. The grid
                    ' later converts them back for totals and write-back.
                    addLinha(Nome, NumeroDoTitulo, numeroBanco, _
                             CStr(Dataocorrencia), _
                             Replace(FormatCurrency(ValorTítulo), "R$", ""), _
                             Replace(FormatCurrency(CStr(ValorPago)), "R$", ""), _
                             Replace(FormatCurrency(CStr(MultaJuros)), "R$", ""), _
                             Replace(FormatCurrency(CStr(outrosCreditos)), "R$", ""), _
                             ocorrenciaTitulo, vecto, DataCredito)

                    ' These adjustments run after the row was added, so the grid shows the amounts
                    ' as read from the file.
                    MultaJuros += outrosCreditos
                    ValorPago -= MultaJuros
                End If
                ' btnBaixar_Click skips titles containing '/', so the user is warned here while
                ' loading.
                If NumeroDoTitulo.Contains("/") Then
                    MsgBox("Titulo Nº " & NumeroDoTitulo & vbCrLf & "Contem o Caracter '/'. Favor Verificar")
                End If

            Loop
            If conOcorrencia.State = ConnectionState.Open Then
                conOcorrencia.Close()
                conexao.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Parses the 240-position layout. A header starting with "077" goes to populaGrid240Inter;
    ''' otherwise position 143 of the header must be "2". The second line's first three characters
    ''' give the bank code, and processing continues only if its first two characters are "03",
    ''' which holds for "033". Detail data comes in pairs: a line with "T" at position 14, followed
    ''' directly by the line holding its dates and amounts.
    ''' </summary>
    Public Sub populaGrid240()

        If Mid(retorno, 1, 3) = "077" Then
            populaGrid240Inter()
            Exit Sub
        ElseIf Mid(retorno, 143, 1) <> "2" Then
            MsgBox("Atenção!, Este Arquivo Não é De Retorno.", MsgBoxStyle.Critical)
            fluxoTexto.Close()
            Exit Sub
        Else
            ' This read consumes the line after the header, so the loop below starts at the first
            ' detail line.
            retorno = fluxoTexto.ReadLine
            codBanco = Trim(Mid(retorno, 1, 3))
            If codBanco = "033" Then Me.Text = "Retorno (Santander)"
            ocorrencia = Trim(Mid(retorno, 1, 2))
            If ocorrencia = "03" Then
                If conOcorrencia.State = ConnectionState.Closed Then conOcorrencia.Open()

                Do Until fluxoTexto.EndOfStream
                    retorno = fluxoTexto.ReadLine
                    tipoLinha = Mid(retorno, 14, 1)

                    If tipoLinha = "T" Then
                        ' Amounts here are 15 digits with two implied decimals. Dates are
                        ' DDMMYYYY, so positions 70–77 become "DD/MM/YYYY".
                        ValorTítulo = Mid(retorno, 78, 15) / 100
                        vecto = Mid(retorno, 70, 2) & "/" & Mid(retorno, 72, 2) & "/" & Mid(retorno, 74, 4)
                        Nome = Trim(Mid(retorno, 144, 40))
                        numeroBanco = Trim(Mid(retorno, 41, 13))
                        NumeroDoTitulo = Trim(Mid(retorno, 55, 15))
                        ocorrenciaTitulo = Trim(Mid(retorno, 16, 2))

                        ' The companion line is read in the same iteration, so it must directly
                        ' follow its "T" line.
                        retorno = fluxoTexto.ReadLine
                        DataCredito = Mid(retorno, 146, 2) & "/" & Mid(retorno, 148, 2) & "/" & Mid(retorno, 150, 4)
                        Dataocorrencia = Mid(retorno, 138, 2) & "/" & Mid(retorno, 140, 2) & "/" & Mid(retorno, 142, 4)
                        ' A blank credit date falls back to the occurrence date.
                        If DataCredito = "  /  /    " Then DataCredito = Dataocorrencia
                        ValorPago = FormatCurrency((Mid(retorno, 78, 15) / 100))
                        MultaJuros = Mid(retorno, 18, 15) / 100
                        outrosCreditos = Mid(retorno, 123, 15) / 100
                        ' Each title with code "03" shows its own message during loading, in
                        ' addition to the red highlight applied later.
                        If ocorrenciaTitulo = "03" Then
                            MsgBox("Titulo: " & NumeroDoTitulo & "")
                        End If
                        addLinha(Nome, NumeroDoTitulo, numeroBanco, CStr(Dataocorrencia), Replace(FormatCurrency(ValorTítulo), "R$", ""), Replace(FormatCurrency(CStr(ValorPago)), "R$", ""), _
                                 Replace(FormatCurrency(CStr(MultaJuros)), "R$", ""), Replace(FormatCurrency(CStr(outrosCreditos)), "R$", ""), ocorrenciaTitulo, vecto, DataCredito)

                        MultaJuros += outrosCreditos
                        ValorPago -= MultaJuros
                    End If
                    If NumeroDoTitulo.Contains("/") Then
                        MsgBox("Titulo Nº " & NumeroDoTitulo & vbCrLf & "Contem o Caracter '/'. Favor Verificar")
                    End If
                Loop
                If conOcorrencia.State = ConnectionState.Open Then conOcorrencia.Close()
            Else
                MsgBox("Este Arquivo Não é de Retorno !!!")
            End If
        End If

    End Sub

    Public Sub populaGrid()
        If txtCaminho.Text = "" Then Exit Sub
        Try

            fluxoTexto = New StreamReader(Arquivo)
            retorno = fluxoTexto.ReadLine

            If retorno.Length = 400 Then
                populaGrid400()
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
    ''' Parses the layout whose header starts with "077". The line after the header must carry, at
    ''' positions 19–32, the same 14 characters as the loaded company's cgc; otherwise loading stops
    ''' with a message and no rows. Detail pairs are marked by "59" at positions 175–176 and are
    ''' read from the same positions as the "T" pairs in populaGrid240.
    ''' </summary>
    Public Sub populaGrid240Inter()

        retorno = fluxoTexto.ReadLine
        codBanco = Trim(Mid(retorno, 1, 3))
        If codBanco = "077" Then Me.Text = "Retorno (Banco Inter)"
        If Mid(retorno, 19, 14) <> EMpresas.cgc Then
            MsgBox("Arquivo não pertence a esta empresa: " & Mid(retorno, 19, 14))
            ' Returning here leaves conOcorrencia as it was, because it is opened only after this
            ' check.
            Exit Sub
        End If

        If conOcorrencia.State = ConnectionState.Closed Then conOcorrencia.Open()

        Do Until fluxoTexto.EndOfStream

            retorno = fluxoTexto.ReadLine
            tipoLinha = Mid(retorno, 175, 2)

            If tipoLinha = "59" Then
                ValorTítulo = Mid(retorno, 78, 15) / 100
                vecto = Mid(retorno, 70, 2) & "/" & Mid(retorno, 72, 2) & "/" & Mid(retorno, 74, 4)
                Nome = Trim(Mid(retorno, 144, 40))
                numeroBanco = Trim(Mid(retorno, 41, 13))
                NumeroDoTitulo = Trim(Mid(retorno, 55, 15))
                ocorrenciaTitulo = Trim(Mid(retorno, 16, 2))

                retorno = fluxoTexto.ReadLine
                DataCredito = Mid(retorno, 146, 2) & "/" & Mid(retorno, 148, 2) & "/" & Mid(retorno, 150, 4)
                Dataocorrencia = Mid(retorno, 138, 2) & "/" & Mid(retorno, 140, 2) & "/" & Mid(retorno, 142, 4)
                If DataCredito = "  /  /    " Then DataCredito = Dataocorrencia
                ValorPago = FormatCurrency((Mid(retorno, 78, 15) / 100))
                MultaJuros = Mid(retorno, 18, 15) / 100
                outrosCreditos = Mid(retorno, 123, 15) / 100
                If ocorrenciaTitulo = "03" Then
                    MsgBox("Titulo: " & NumeroDoTitulo & "")
                End If
                addLinha(Nome, NumeroDoTitulo, numeroBanco, CStr(Dataocorrencia), Replace(FormatCurrency(ValorTítulo), "R$", ""), Replace(FormatCurrency(CStr(ValorPago)), "R$", ""), _
                         Replace(FormatCurrency(CStr(MultaJuros)), "R$", ""), Replace(FormatCurrency(CStr(outrosCreditos)), "R$", ""), ocorrenciaTitulo, vecto, DataCredito)

                MultaJuros += outrosCreditos
                ValorPago -= MultaJuros
            End If
        Loop
        If conOcorrencia.State = ConnectionState.Open Then conOcorrencia.Close()
    End Sub

    ''' <summary>
    ''' Maps a two-character reason code to its text, stores it in DescriçãoRejeição and returns it.
    ''' Any unlisted code, including an empty one, yields "Erro Não Catalogado.".
    ''' getDescricaoOcorrencia reads the stored field, not the return value.
    ''' </summary>
    Public Function VerificarErrosDeRejeição(ByVal Código As String)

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
    ''' Moves the caret to the end of the log and scrolls to it, so the latest appended line is
    ''' visible.
    ''' </summary>
    Public Sub rolarBarra()
        txtOcorrencias.SelectionStart = txtOcorrencias.Text.Length
        txtOcorrencias.ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Appends descriptions from the ocorrencias table to descOcorrencia using conOcorrencia, which
    ''' the parsing routines open before calling addLinha. A two-character code is looked up once,
    ''' and its text is placed before whatever descOcorrencia already holds. Any other length is
    ''' split on '-' and each part's text is appended with no separator, so "02-06" queries "02" and
    ''' then "06".
    ''' </summary>
    Public Sub getDescricaoOcorrencia(ByVal codOcorrencia As String, ByVal codBanco As String)
        Dim sqlOcorrencia As String = "SELECT ocorrenciaDesc FROM ocorrencias where ocorrenciaCod = ? and bancosCod = " & codBanco
        Dim cmd As New OleDbCommand(sqlOcorrencia, conOcorrencia)
        cmd.Parameters.AddWithValue("?", codOcorrencia)
        Dim dr As OleDbDataReader

        If codOcorrencia.Length = 2 Then
            Try
                dr = cmd.ExecuteReader
                If dr.Read Then
                    ' Because text is prepended, after addLinha's two calls the title's own
                    ' description comes first: "text of title code - text of position-319 code -
                    ' ".
                    descOcorrencia = dr("ocorrenciaDesc") & " - " & descOcorrencia
                    ' For code "03", the reason at positions 319–320 of the current line is
                    ' translated and appended after the database text.
                    If codOcorrencia = "03" Then
                        VerificarErrosDeRejeição(Mid(retorno, 319, 2))
                        descOcorrencia = descOcorrencia & " - " & DescriçãoRejeição
                    End If
                End If
                dr.Close()

            Catch ex As Exception
                MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
            End Try
        Else
            Dim ox() As String = Split(codOcorrencia, "-")

            For i As Int16 = 0 To ox.Length - 1
                Try
                    cmd.Parameters(0).Value = ox(i)
                    dr = cmd.ExecuteReader
                    If dr.Read Then
                        descOcorrencia &= dr("ocorrenciaDesc")
                    End If
                    dr.Close()
                Catch ex As Exception
                    MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
                End Try
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Returns numeroBanco when recebimento has a non-null NumBanco equal to it, otherwise an empty
    ''' string, also after a query error. The given command is reused, with its text and parameters
    ''' replaced. drRec is passed ByVal, so the reader opened here is not seen by the caller; it is
    ''' closed in Finally.
    ''' </summary>
    Public Function verificaNumBanco(ByVal cmdRec As OleDbCommand, ByVal numeroBanco As String, ByVal drRec As OleDbDataReader) As String
        Dim numBanco As String = ""
        Dim sql As String = "SELECT NumBanco FROM recebimento WHERE NumBanco = ?"
        cmdRec.CommandText = sql
        cmdRec.Parameters.Clear()
        cmdRec.Parameters.AddWithValue("?", numeroBanco)
        Try
            drRec = cmdRec.ExecuteReader
            If drRec.Read Then
                If Not IsDBNull(drRec("NumBanco")) Then
                    numBanco = numeroBanco
                End If
            End If

        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
        Finally
            drRec.Close()
        End Try
        verificaNumBanco = numBanco
    End Function

    ''' <summary>
    ''' Builds the new Obs text by putting obs in front of the stored Obs of the matching
    ''' recebimento row, joined by " - ". It searches by NumBanco when one is given, otherwise by
    ''' the trimmed title number; baixaPagamento always passes an empty bank number, so the title
    ''' number is used. With no matching row it returns Nothing, which baixaPagamento turns into an
    ''' empty string. conObs must already be open.
    ''' </summary>
    Public Function montaObs(ByVal obs As String, ByVal conObs As OleDbConnection, ByVal numBanco As String, ByVal numTitulo As String) As String
        Dim drObs As OleDbDataReader
        Dim texto As String
        Dim sql As String
        Dim valorBusca As String
        If numBanco <> "" Then
            sql = "SELECT Obs FROM recebimento WHERE NumBanco = ?"
            valorBusca = numBanco
        Else
            sql = "SELECT Obs FROM recebimento WHERE NumeroTitulo = ?"
            valorBusca = Trim(numTitulo)
        End If
        Dim cmdObs As New OleDbCommand(sql, conObs)
        cmdObs.Parameters.AddWithValue("?", valorBusca)

        Try
            drObs = cmdObs.ExecuteReader
            If drObs.Read() Then
                texto = obs & " - " & drObs("obs").ToString
            End If
            drObs.Close()

        Catch ex As Exception
            MsgBox("Erro no Título: " & numTitulo & ", (Monta Obs)" & ex.Message, MsgBoxStyle.Information, "Wallleg!")
        End Try
        montaObs = texto
    End Function

    ''' <summary>
    ''' Updates the recebimento row for one title, found by trimmed title number; a missing row only
    ''' logs "Não Encontrado". Codes 06, 07, 08, 15 and 17 set the payment date, Acrescimo, valor
    ''' and ValorPago and count toward the totals. Code 09 sets only the payment date. Code 03 and
    ''' every other code only rewrite Obs and NumBanco, and 03 adds " Rejeitado: " to the note.
    ''' Every update is limited to rows whose Emissao is on or after the cutoff in its WHERE clause.
    ''' </summary>
    Public Sub baixaPagamento(ByVal nome As String, _
                              ByVal ValorPago As String, _
                              ByVal DataOcorrencia As Date, _
                              ByVal NumeroTitulo As String, _
                              ByVal numeroBanco As String, _
                              ByVal codOcorrencia As String, _
                              ByVal descOcorrencia As String, _
                              ByVal acrescimo As String, _
                              ByVal ValorTítulo As Double)

        Dim sql As String
        Dim Obs As String
        Dim textoObs As String
        Dim dr As OleDbDataReader
        Dim mudanca As String
        Dim parametrosValor As String() = Nothing
        Dim concliente As New OleDbConnection(ConnectionString)

        ' The note prefix joins date, code and description with " - ". montaObs adds the existing
        ' Obs after it, so the newest entry comes first.
        Obs = DataOcorrencia & " - " & codOcorrencia & " - " & descOcorrencia

        ' Removes the dots left by the grid's currency formatting, so "1.234,56" becomes "1234,56"
        ' before conversion.
        ValorPago = ValorPago.Replace(".", "")

        Try

            sql = "SELECT NumeroTitulo, NumBanco FROM recebimento WHERE  NumeroTitulo = ?"

            Dim cmdRec As New OleDbCommand(sql, concliente)
            cmdRec.Parameters.AddWithValue("?", Trim(NumeroTitulo))

            If concliente.State = ConnectionState.Closed Then concliente.Open()

            dr = cmdRec.ExecuteReader

            Dim Numbanco As String

            If dr.Read Then

                If Not IsDBNull(dr("NumBanco")) Then
                    Numbanco = dr("NumBanco")
                Else
                    Numbanco = ""
                End If
                ' The reader is closed before montaObs and the update run further commands on the
                ' same connection.
                dr.Close()

                If TipoBcoDados = "SQL" Then
                    ' For the server database, decimal commas become dots, and the payment date is
                    ' written as a text literal through ConverteDataSQL.
                    acrescimo = Replace(acrescimo, ",", ".")
                    ValorPago = Replace(ValorPago, ",", ".")
                    If codOcorrencia = "06" Or _
                        codOcorrencia = "07" Or _
                        codOcorrencia = "08" Or _
                        codOcorrencia = "17" Or _
                        codOcorrencia = "15" Then
                        sql = "UPDATE recebimento set Pagamento='" & ConverteDataSQL(DataOcorrencia) & "', Acrescimo = ?,valor= ?, ValorPago= ?, Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= '2012/01/01'"
                        ' In this branch, valor and ValorPago both receive the paid amount without
                        ' the interest, and the running total adds both amounts divided by 100.
                        parametrosValor = New String() {acrescimo, ValorPago, ValorPago}
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)
                        TotalPago += (CDbl(ValorPago) / 100) + (CDbl(acrescimo) / 100)
                        QtdePagos += 1
                    ElseIf codOcorrencia = "09" Then
                        sql = "UPDATE recebimento set Pagamento='" & ConverteDataSQL(DataOcorrencia) & "' , Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= '2012/01/01'"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)

                    ElseIf codOcorrencia = "03" Then
                        sql = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >='2012/01/01'"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo) & " Rejeitado: "
                    Else
                        sql = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= '2012/01/01'"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)
                    End If
                Else
                    If codOcorrencia = "06" Or _
                       codOcorrencia = "07" Or _
                       codOcorrencia = "08" Or _
                       codOcorrencia = "17" Or _
                       codOcorrencia = "15" Then
                        ' The date literal uses MM-dd-yyyy inside '#', the month-first form the
                        ' file database reads.
                        sql = "UPDATE recebimento set Pagamento=#" & Format(DataOcorrencia, "MM-dd-yyyy") & "#, Acrescimo = ?,valor= ?, ValorPago= ?, Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                        ' Here valor and ValorPago receive paid plus interest: with comma
                        ' decimals, "100,00" and "2,50" give 102,5, and the same sum is added to
                        ' TotalPago.
                        Dim valorTotal As String = CStr(CDbl(ValorPago) + CDbl(acrescimo))
                        parametrosValor = New String() {acrescimo, valorTotal, valorTotal}
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)
                        TotalPago += CDbl(ValorPago) + CDbl(acrescimo)
                        QtdePagos += 1
                    ElseIf codOcorrencia = "09" Then
                        sql = "UPDATE recebimento set Pagamento=#" & Format(DataOcorrencia, "MM-dd-yyyy") & "# , Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)

                    ElseIf codOcorrencia = "03" Then
                        sql = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo) & " Rejeitado: "

                    Else
                        sql = "UPDATE recebimento set Obs= ?, NumBanco= ?  WHERE NumeroTitulo = ? AND Emissao >= #01/01/2012#"
                        textoObs = montaObs(Obs, concliente, "", NumeroTitulo)
                    End If
                End If

                ' Parameters are positional '?' markers, so they must be added in the order of the
                ' SQL text. The value parameters (Acrescimo, valor, ValorPago) come first and only
                ' for payment codes, followed by Obs, NumBanco and the title number.
                Dim cmdRecebimento As New OleDbCommand(sql, concliente)
                If parametrosValor IsNot Nothing Then
                    For Each valorParametro As String In parametrosValor
                        cmdRecebimento.Parameters.AddWithValue("?", valorParametro)
                    Next
                End If
                cmdRecebimento.Parameters.AddWithValue("?", If(textoObs, ""))
                cmdRecebimento.Parameters.AddWithValue("?", numeroBanco)
                cmdRecebimento.Parameters.AddWithValue("?", Trim(NumeroTitulo))
                'Atualiza recebimento
                Dim valor As Double = ValorTítulo
                ' Val parses '.' as the decimal separator, matching the dots substituted in the
                ' server branch. CDbl follows the current culture, which the other branch relies
                ' on.
                Dim pagto As Double = If(TipoBcoDados = "SQL", Val(ValorPago), CDbl(ValorPago))

                ' For codes 06, 07 and 08, a title value above the payment only shows a warning;
                ' the update still runs.
                If valor > pagto And (codOcorrencia = "06" Or codOcorrencia = "07" Or codOcorrencia = "08") Then
                    MsgBox("Valor do Título Maior é que o Valor do Pagamento!!!..." & vbCrLf & _
                           "Numero do Título: " & NumeroTitulo & " - Valor do Título: " & Replace(FormatCurrency(CStr(ValorTítulo)), "R$", "") & " | Valor Pago: " & ValorPago)
                End If

                rolarBarra()
                If codOcorrencia.Trim = "02" And Numbanco.Trim <> Nothing Then
                    cmdRecebimento.ExecuteNonQuery()
                Else
                    cmdRecebimento.ExecuteNonQuery()
                End If

                With txtOcorrencias
                    .Text &= vbCrLf & "Titulo Numero: " & NumeroTitulo & " Processado com Sucesso!!!"
                End With
                rolarBarra()
            Else
                With txtOcorrencias
                    .Text &= vbCrLf & "Titulo Numero: " & NumeroTitulo & " Não Encontrado !!!"
                End With
            End If
        Catch ex As Exception
            MsgBox("Erro, Título : " & NumeroTitulo & " " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
        Finally
            If concliente.State = ConnectionState.Open Then concliente.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Returns the title number of the first recebimento row with the given bank number, or an
    ''' empty string when there is none or the query fails. Its own connection is opened before the
    ''' Try, so a failure to open reaches the caller. A Nothing argument is sent to the query as an
    ''' empty string.
    ''' </summary>
    Public Function getBuscaNumBanco(ByVal NumBanco As String)
        Dim cn As New OleDbConnection
        cn = New OleDbConnection(ConnectionString)
        Dim cmd As New OleDbCommand("SELECT numerotitulo,numbanco from recebimento where numbanco=?", cn)
        cmd.Parameters.AddWithValue("?", If(NumBanco, ""))
        cmd.Connection = cn
        If cn.State = ConnectionState.Closed Then cn.Open()
        Try
            Dim dr As OleDbDataReader = cmd.ExecuteReader()
            If dr.Read() = True Then
                Return dr("numerotitulo")
            Else
                Return ""
            End If
        Catch ex As Exception
            MsgBox("Erro: " & ex.Message, MsgBoxStyle.Information, "Garmevio!")
            Return ""
        Finally
            cn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Adds one grid row from the parsed values and the shared fields retorno, ocorrenciaTitulo,
    ''' codBanco and ValorTítulo. When positions 319–320 of the current line are not "00", that code
    ''' is looked up first, then the title's own code, so both descriptions end up in column 9. A
    ''' bank number of "00000000" produces a row of error markers instead, which btnBaixar_Click
    ''' skips and calculaValorTotal never totals.
    ''' </summary>
    Private Sub addLinha(ByVal nome As String, ByVal numeroDoTitulo As String, ByVal numeroBanco As String, ByVal dataOcorrencia As String, _
                         ByVal valorTitulo As String, ByVal valorPago As String, ByVal multa As String, ByVal outrosCreditos As String, _
                         ByVal codOcorrencia As String, ByVal vecto As String, ByVal datcredito As String)

        If Mid(retorno.Trim, 319, 2) <> "00" Then
            Dim ocorrenciaGeral As String = codOcorrencia
            codOcorrencia = Mid(retorno, 319, 2)
            getDescricaoOcorrencia(codOcorrencia, codBanco)
            ' Restored so column 8 keeps the title's code, not the code from position 319.
            codOcorrencia = ocorrenciaGeral
        End If
        If numeroBanco <> "00000000" Then
            getDescricaoOcorrencia(ocorrenciaTitulo, codBanco)

            ' formataCodigo receives the title number with all spaces removed, and a trailing
            ' space is added to its result before it goes into column 1.
            numeroDoTitulo = formataCodigo(Replace(numeroDoTitulo, " ", ""), numeroBanco, codOcorrencia) & " "

            Dim ocorrencias() As String = {
                                           nome, _
                                           numeroDoTitulo, _
                                           numeroBanco, _
                                           dataOcorrencia, _
                                           Replace(FormatCurrency(ValorTítulo), "R$", ""), _
                                           Replace(FormatCurrency(valorPago), "R$", ""), _
                                           Replace(FormatCurrency(multa), "R$", ""), _
                                           Replace(FormatCurrency(outrosCreditos), "R$", ""), _
                                           codOcorrencia, _
                                           descOcorrencia, _
                                           vecto, datcredito}

            dgvbaixamento.Rows.Add(ocorrencias)
        Else
            ' Only 11 markers are given for the 12 columns, so the last column of an error row
            ' stays empty. Column 0 holds the marker that btnBaixar_Click checks.
            Dim ocorrencias() As String = {
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!", _
                                           "Erro, Conferir!"}
            dgvbaixamento.Rows.Add(ocorrencias)
        End If
        ' Reset so the next row's lookups start from an empty description.
        descOcorrencia = ""
    End Sub

    'op = 1 ( Para total Pago)
    'op = 2 ( Para total Titulos)
    'op = 3 ( Para total Acrescimo)

    Public Function pegaValorTitulo(ByVal conVal As OleDbConnection, ByVal op As Int16, Optional ByRef data As String = "") As String
        ' Sums valor in recebimento on an already open connection. op selects paid rows, unpaid
        ' rows, or rows paid on the date in data, which is written as a text or '#' literal
        ' depending on TipoBcoDados. A NULL sum, which is what no matching rows give, returns a
        ' message text instead of an amount. An op outside 1–3 leaves the SQL empty, so the
        ' command fails and the error is shown.
        Dim sqlvalor As String
        Dim dr As OleDbDataReader

        Select Case op
            Case 1
                sqlvalor = "SELECT Sum(valor)  as valortot FROM recebimento   WHERE Not isnull(pagamento)"
            Case 2
                sqlvalor = "SELECT Sum(valor) as valortot FROM recebimento   WHERE isnull(pagamento)"
            Case 3
                If TipoBcoDados = "SQL" Then
                    sqlvalor = "SELECT  Sum(valor) as valortot FROM recebimento   WHERE pagamento='" & data & "' "
                Else
                    sqlvalor = "SELECT  Sum(valor) as valortot FROM recebimento   WHERE pagamento=#" & data & "# "
                End If


        End Select

        Try
            Dim cmdval As New OleDbCommand(sqlvalor)
            cmdval.Connection = conVal
            dr = cmdval.ExecuteReader()
            If dr.Read Then
                If Not IsDBNull(dr("valortot")) Then
                    pegaValorTitulo = Replace(FormatCurrency(dr("valortot")), "R$", "")
                Else
                    pegaValorTitulo = "Verifique se o mesmo existe no banco !"
                End If

            End If

        Catch ex As Exception
            MsgBox("Erro: (Leitura de valores!)" & ex.Message, MsgBoxStyle.Information, "Garmevio !")
        End Try
    End Function


    ''' <summary>
    ''' Builds the 12 grid columns, then reads company, user and path settings with GetSetting; a
    ''' failure there ends the program. CarregarEmpresas must run before AbreBancoDados, because it
    ''' sets EMpresas and TipoBcoDados, from which the connection string is built.
    ''' </summary>
    Private Sub frmRetorno_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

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
                .Columns(0).Width = 250
                .Columns(1).Width = 100
                .Columns(2).Width = 100
                .Columns(3).Width = 90
                .Columns(4).Width = 90
                .Columns(5).Width = 90
                .Columns(6).Width = 100
                .Columns(7).Width = 80
                .Columns(8).Width = 80
                .Columns(9).Width = 650
                .Columns(10).Width = 103
                .Columns(11).Width = 103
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
        Try
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        ArquivoIni = App_Path() & "estoque.ini"

        CarregarEmpresas()
        AbreBancoDados(CódigoDaEmpresa)

        ' When Retorno.ex exists, its file timestamp is appended to the window title.
        If File.Exists(App_Path() & "Retorno.ex") Then
            Dim dtAtual As Date = FileDateTime(App_Path() & "\Retorno.ex")
            Me.Text = Me.Text & " - " & dtAtual
        End If

        ' The Processados folder is created up front so the move at the end of btnBaixar_Click has
        ' a destination.
        If Not System.IO.Directory.Exists(App_Path() & "\Retorno\Processados") Then
            System.IO.Directory.CreateDirectory(App_Path() & "\Retorno\Processados")
        End If
    End Sub

    ''' <summary>
    ''' Loads the company saved in the settings. If it is missing, it falls back to company 1 and
    ''' stores "1" as the current code, ending the program if that one is missing too. TipoBcoDados
    ''' changes only for the values SQL and POSTGRESQL; any other value leaves it as it was.
    ''' </summary>
    Private Sub CarregarEmpresas()
        EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(ModuloRetorno.CódigoDaEmpresa)
        If EMpresas Is Nothing Then
            MsgBox("Empresa " & ModuloRetorno.CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(1)
            If EMpresas Is Nothing Then
                MsgBox("Empresa " & ModuloRetorno.CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ModuloRetorno.CódigoDaEmpresa = "1"
        End If
        If EMpresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf EMpresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        TipoDataSql = EMpresas.TipoDataSQL
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' For the server database, builds the connection string from the company record and opens and
    ''' closes a connection once to prove it works; any error ends the program. Otherwise the
    ''' company is reloaded by code and the connection string points at its database file, ending
    ''' the program if that file does not exist.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ModuloRetorno.ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & (EMpresas.Usuario) & ";Password=" & CripSenha(EMpresas.Senha) & ";Initial Catalog=" & (EMpresas.NomeDoBanco) & ";Data Source=" & (EMpresas.Servidor)
                conexao = New OleDbConnection(ModuloRetorno.ConnectionString)
                conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            conexao.Close()
        Else
            EMpresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
            If EMpresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            ModuloRetorno.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & (EMpresas.BancoDeDados) & ";User Id=admin;Password=;"
            conexao = New OleDbConnection(ModuloRetorno.ConnectionString)

            If Not File.Exists(EMpresas.BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & EMpresas.BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the log, window title and path, and rebuilds the grid. Setting ColumnCount to 0 drops
    ''' all columns and rows before the 12 columns are recreated.
    ''' </summary>
    Public Sub limpar()

        With txtOcorrencias
            .Text = ""
        End With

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
            .Columns(0).Width = 250
            .Columns(1).Width = 100
            .Columns(2).Width = 100
            .Columns(3).Width = 80
            .Columns(4).Width = 100
            .Columns(5).Width = 100
            .Columns(6).Width = 100
            .Columns(7).Width = 80
            .Columns(8).Width = 100
            .Columns(9).Width = 200
            .Columns(10).Width = 103
            .Columns(11).Width = 103
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        End With
        txtCaminho.Text = ""


    End Sub

    Private Sub bntLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bntLimpar.Click
        limpar()
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Totals the title value (column 4) and paid value (column 5) over rows with codes 06, 07 or
    ''' 08. The cell strings are converted to Double implicitly, so they must parse in the current
    ''' culture. Error rows hold the marker in column 8 and are never added.
    ''' </summary>
    Public Sub calculaValorTotal()
        Dim valorPago, valorTit As Double

        For Each row As DataGridViewRow In dgvbaixamento.Rows
            If row.Cells(8).Value.ToString() = "06" Or row.Cells(8).Value.ToString() = "07" Or row.Cells(8).Value.ToString() = "08" Then
                valorTit += row.Cells(4).Value
                valorPago += row.Cells(5).Value
            End If

        Next
        lblTotalPago.Text = Replace(FormatCurrency(CStr(valorPago)), "R$", "")
        lblTotalTit.Text = Replace(FormatCurrency(CStr(valorTit)), "R$", "")
    End Sub

End Class
