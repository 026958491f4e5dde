' Imports a bank statement file in OFX layout, shows its transactions in a grid, and posts the
' selected rows as payment records (debits) or receipt records (credits). The Load handler fills
' the accounting-account combo and builds the grid. Button3 picks the file, and LerArquivoTexto
' parses it line by line, checks that its bank and account exist in contacorrente, and adds rows
' through InserirItemGrid. Picking an accounting account checks that it belongs to that bank and
' account, and enables or disables Button1. Button1 builds one INSERT per selected row, runs it
' through CriarLançamento, counts successes in the shared contador, and stores the last reconciled
' date in the ini file.
Imports Pagamentos.BLL
Imports Pagamentos.Model
Imports System.IO

Public Class ImportarExtrato
    Public ListaDescriçãoRecebimentos() As String
    Public ListaDescriçãoPagamentos() As String
    ''' <summary>
    ''' Button1_Click uses this to test whether a debit row's generated title number already exists
    ''' in pagamento.
    ''' </summary>
    Dim OPagamento As New BLL.Pagamentos
    Dim Pagamento As New Model.Pagamentos
    ''' <summary>
    ''' Button1_Click uses this to test whether a credit row's generated title number already exists
    ''' in recebimento.
    ''' </summary>
    Dim ORecebimento As New BLL.Recebimento
    Dim Recebimento As New Model.Recebimento

    ''' <summary>
    ''' Working fields that LerArquivoTexto fills for the transaction it is reading. Button1_Click
    ''' reuses ws_docto for the generated title number.
    ''' </summary>
    Public ws_banco As String
    Public ws_conta As String
    Public ws_docto As String
    Public ws_tipo As String
    Public ws_data As String
    Public ws_valor As Decimal
    Public ws_obs As String
    ''' <summary>
    ''' Set when the closing transaction-list tag is read, which ends the transaction loop.
    ''' </summary>
    Public ws_fim As Boolean
    ''' <summary>
    ''' Holds the pieces of the BANKID and ACCTID lines after splitting.
    ''' </summary>
    Public VarArray() As String
    Dim contem As Boolean
    ''' <summary>
    ''' CriarLançamento sets this, and Button1_Click reads it right after each call to count
    ''' successful inserts.
    ''' </summary>
    Dim lançamentoOk As Boolean
    ''' <summary>
    ''' Stores the shown reconciliation date under DataConciliacao before closing, the same setting
    ''' the Load handler reads back.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        EscreveIni("Pagamentos", "DataConciliacao", txtUltimaDataConc.Text)

        Me.Close()
    End Sub


    ''' <summary>
    ''' Clears any earlier file and grid rows, lets the user choose one file, then parses it at
    ''' once.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        txtarquivos.Text = ""
        DataGridView1.Rows.Clear()

        ' With Multiselect off, the FileNames loop adds at most one path, and LerArquivoTexto
        ' treats the whole text box as a single path.
        Me.ofd1.Multiselect = False
        Me.ofd1.Title = "Selecionar Arquivos"
        Me.ofd1.InitialDirectory = "C:\"
        ofd1.Filter = "Texts (*.txt;*.csv)|*.txt;*.csv|All files (*.*)|*.*"
        Me.ofd1.CheckFileExists = True
        Me.ofd1.CheckPathExists = True
        ' FilterIndex is 1-based, so the dialog opens on the "All files" filter.
        ofd1.FilterIndex = 2
        Me.ofd1.RestoreDirectory = True
        Me.ofd1.ReadOnlyChecked = True
        Me.ofd1.ShowReadOnly = True

        If Me.ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each arq As String In ofd1.FileNames
                ' The trailing CrLf is stripped again by LerArquivoTexto before the file is
                ' opened.
                txtarquivos.Text &= arq & ControlChars.CrLf
            Next
        End If
        ' A cancelled dialog leaves the box empty, so nothing is parsed.
        If txtarquivos.Text.Trim = "" Then
            MsgBox("Selecionar Arquivo Origem.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        LerArquivoTexto()
    End Sub

    Private Sub ImportarExtrato_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both boxes start checked, so debits and credits are both listed unless the user unchecks
        ' one before loading.
        CheckCrédito.Checked = True
        ChecDébito.Checked = True

        ' Restores the last reconciliation date saved by Button1 or Button2.
        txtUltimaDataConc.Text = Fu_le_Meuini("pagamentos", "dataconciliacao", 20).Trim
        CriarGrid()
        ' The code column becomes the combo's SelectedValue, which the inserts store as the
        ' accounting account.
        MySql2 = " select código, descrição from contacontabil order by descrição"
        Dim dt As New DataTable
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Dim da As New OleDb.OleDbDataAdapter(MySql2, Conexao)
        da.Fill(dt)
        Conexao.Close()

        ComboContábil.DataSource = dt
        ComboContábil.DisplayMember = "descrição"
        ComboContábil.ValueMember = "código"
        ' No account is preselected, so Button1 refuses to post until the user picks one.
        ComboContábil.Text = ""
        dt = Nothing
        ComboContábil.SelectedIndex = -1

        ' Val returns 0 for empty or non-numeric text. These ids are concatenated unquoted into
        ' the INSERT statements.
        FornecedorPadrão = Val(Fu_le_Meuini("pagamentos", "FornecedorPadrao", 10).Trim)
        ClientePadrão = Val(Fu_le_Meuini("Recebimentos", "ClientePadrao", 10).Trim)

    End Sub

    ''' <summary>
    ''' Builds six text columns plus a seventh combo column, "cmb", at index 6. Button1_Click reads
    ''' Cells(6) as the chosen document code.
    ''' </summary>
    Private Sub CriarGrid()
        ' InserirItemGrid fills these columns by position: Data, Docto, Histórico, Tipo, Valor.
        ' Complemento starts empty and can be typed in.
        DataGridView1.ColumnCount = 6
        DataGridView1.ColumnHeadersVisible = True
        DataGridView1.RowHeadersVisible = False
        Dim columnHeaderStyle As _
               New DataGridViewCellStyle
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        columnHeaderStyle.Font = New Font("Arial", 10, FontStyle.Regular)
        DataGridView1.ColumnHeadersDefaultCellStyle = columnHeaderStyle

        ' Colocando nome nas colunas
        DataGridView1.Columns(0).Name = "Data"
        DataGridView1.Columns(0).Width = 70
        DataGridView1.Columns(1).Name = "Docto"
        DataGridView1.Columns(1).Width = 70
        DataGridView1.Columns(2).Name = "Histórico"
        DataGridView1.Columns(2).Width = 330
        DataGridView1.Columns(3).Name = "Tipo"
        DataGridView1.Columns(3).Width = 80
        DataGridView1.Columns(4).Name = "Valor"
        DataGridView1.Columns(4).Width = 80
        DataGridView1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(5).Width = 150
        DataGridView1.Columns(5).Name = "Complemento"

        Dim comboboxColumn As New DataGridViewComboBoxColumn

        comboboxColumn.HeaderText = "Documento"
        comboboxColumn.Name = "cmb"

        comboboxColumn.MaxDropDownItems = 4
        comboboxColumn.Width = 150

        ' The documento column is the ValueMember, so a row's Cells(6).Value is the code of the
        ' document the user picked.
        MySql2 = " select documento,descrição  from documentos order by descrição"
        Dim dt As New DataTable
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        Dim da As New OleDb.OleDbDataAdapter(MySql2, Conexao)
        da.Fill(dt)
        Conexao.Close()

        comboboxColumn.DataSource = dt
        comboboxColumn.DisplayMember = "descrição"
        comboboxColumn.ValueMember = "documento"
        dt = Nothing
        ' Added after the six text columns, so it always sits at index 6.
        DataGridView1.Columns.Add(comboboxColumn)

    End Sub

    ''' <summary>
    ''' Posts every selected grid row. Rows with Tipo "Débito" become payments, and any other row
    ''' becomes a receipt.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim MyRow As Object
        If txtarquivos.Text.Trim = "" Then
            MsgBox("Selecionar Arquivo Origem.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ComboContábil.SelectedIndex = -1 Then
            MsgBox("Selecionar conta contábil.", MsgBoxStyle.Critical)
            Exit Sub
        End If


        ' InserirItemGrid also increments contador, so it is reset here to count only successful
        ' inserts.
        contador = 0
        For Each MyRow In DataGridView1.Rows
            If MyRow.Selected() = True Then
                If DataGridView1.Rows(MyRow.index).Cells("tipo").Value.ToString = "Débito" Then
                    ' The title number combines docto and the date with dashes. For example, docto
                    ' 123456 with data dd/mm/yyyy gives 123456-dd-mm-yyyy, so importing the same
                    ' statement again finds the existing record.
                    ws_docto = DataGridView1.Rows(MyRow.index).Cells("docto").Value & "-" & DataGridView1.Rows(MyRow.index).Cells("data").Value.ToString.Replace("/", "-")
                    Sql = " Select * frOM pagamento where numerotitulo='" & TextoSql(ws_docto) & "'"
                    If OPagamento.ExecutarConsultaleituraexiste(Sql) = False Then
                        ' Emissao, Vencimento and Pagamento all receive the row date. Valor and
                        ' ValorPago receive the grid value, CCusto gets the account description,
                        ' ContaContabil gets its code, and the remaining text columns get a single
                        ' space.
                        MySql = "INSERT INTO Pagamento(NumeroTitulo,IdFornecedor,Tipo,Emissao,Valor,Vencimento,Pagamento," &
                            "Desconto,Acrescimo,Obs,NumTitulo,Banco,Agencia,conta"
                        MySql &= ",CCusto,cheque,NotaFiscal,Parcela,NumBanco,Bordero,CodBarras,Referência,ValorPago,DocTedFin,TipoPagamento," &
                            "FormaDePagamento,dcAgencia,dcConta,ContaContabil)"
                        MySql &= " VALUES('" & TextoSql(ws_docto) & "'," & FornecedorPadrão & ",'" & TextoSql(DataGridView1.Rows(MyRow.index).Cells(6).Value) &
                            "','" & ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "','"
                        ' The grid shows values with a decimal comma and no grouping, so replacing
                        ' the comma is enough for SQL. For example, 1234,50 becomes 1234.50.
                        MySql &= Replace(DataGridView1.Rows(MyRow.index).Cells("valor").Value, ",", ".") & "','" &
                        ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "','"
                        MySql &= ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "','0','0','" & TextoSql(DataGridView1.Rows(MyRow.index).Cells("histórico").Value) & " " &
                        TextoSql(DataGridView1.Rows(MyRow.index).Cells("complemento").Value) & "',' ',"
                        MySql &= "' ',' ',' ','" & TextoSql(ComboContábil.Text) & "',' ',' ',' ',' ',' ',' ',' ','"
                        MySql &= Replace(DataGridView1.Rows(MyRow.index).Cells("valor").Value, ",", ".") & "',' ',' ',' ',' ',' ','"
                        MySql &= TextoSql(ComboContábil.SelectedValue) & "')"

                        CriarLançamento(MySql)
                        If lançamentoOk Then contador += 1
                    Else
                        ' An existing debit is reported and skipped, and it is not counted.
                        MsgBox("lançamento já conciliado: " & DataGridView1.Rows(MyRow.index).Cells("docto").Value & " de " &
                               DataGridView1.Rows(MyRow.index).Cells("data").Value & " Valor R$ " & DataGridView1.Rows(MyRow.index).Cells("valor").Value)
                    End If

                Else ' CRÉDITO
                    ws_docto = DataGridView1.Rows(MyRow.index).Cells("docto").Value & "-" & DataGridView1.Rows(MyRow.index).Cells("data").Value.ToString.Replace("/", "-")


                    ' Unlike debits, an existing credit is skipped without a message.
                    Sql = " SELECT * frOM recebimento where numerotitulo='" & TextoSql(ws_docto) & "'"
                    If ORecebimento.ExecutarConsultaExiste(Sql) = False Then
                        MySql = "INSERT INTO recebimento(NumeroTitulo, idcliente, Tipo, Emissao, Valor, Vencimento,"
                        MySql &= "Desconto,Acrescimo, OBS,  Banco, Agencia, Conta, CCusto,NotaFiscal,Parcela"
                        MySql &= ",contabil,pagamento)"
                        ' The receipt stores only Histórico, not Complemento. Conta receives the
                        ' account number from the file followed by a space.
                        MySql &= " values ('" & TextoSql(ws_docto) & "'," & ClientePadrão & ",'" & TextoSql(DataGridView1.Rows(MyRow.index).Cells(6).Value) & "', "
                        MySql &= " '" & ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "','"
                        MySql &= Replace(DataGridView1.Rows(MyRow.index).Cells("valor").Value, ",", ".") & "','" & ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "',"
                        MySql &= " '0','0','" & TextoSql(DataGridView1.Rows(MyRow.index).Cells("histórico").Value) & "', "
                        MySql &= "' ',' ' ,'" & TextoSql(txtConta.Text) & " ', "
                        MySql &= " '" & CarregaCCusto & "',' ',' '"
                        MySql &= ",'" & TextoSql(ComboContábil.SelectedValue) & "'"
                        MySql &= ",'" & ConverteDataSQL(DataGridView1.Rows(MyRow.index).Cells("data").Value) & "')"

                        CriarLançamento(MySql)
                        If lançamentoOk Then contador += 1
                    End If
                End If
            End If
        Next

        ' The date saved here is the one LerArquivoTexto derived from the statement header, unless
        ' the user edited it.
        EscreveIni("Pagamentos", "DataConciliacao", txtUltimaDataConc.Text)

        Me.Cursor = Cursors.Default
        MsgBox("Operação Concluída, última data conciliada:    " & txtUltimaDataConc.Text & vbCrLf & contador & " lançamentos.", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Returns "" for Nothing or DBNull and doubles single quotes so the text fits inside a quoted
    ''' SQL literal. For example, D'Água becomes D''Água.
    ''' </summary>
    Private Function TextoSql(valor As Object) As String
        If valor Is Nothing OrElse IsDBNull(valor) Then
            Return ""
        End If
        Return CStr(valor).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Resets the flag first, so an empty statement or a failed execution leaves lançamentoOk
    ''' False. The flag turns True only after ExecuteNonQuery returns.
    ''' </summary>
    Private Sub CriarLançamento(MySql As String)
        lançamentoOk = False
        If MySql.Trim = "" Then
            Exit Sub
        End If
        Try
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.ExecuteNonQuery()
            lançamentoOk = True
            Conexao.Close()
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            ' Runs on success and on failure, so no connection stays open after an error.
            If Conexao IsNot Nothing Then Conexao.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds an id from the current date and time text with slashes and colons removed, plus the
    ''' shared counter padded to three digits, so contador 7 ends in 007. It increments the counter
    ''' as a side effect.
    ''' </summary>
    Private Function GerarDocumento()

        contador += 1
        GerarDocumento = CStr(Date.Now).Replace("/", "").Replace(":", "") & Format(contador, "000")
    End Function
    Public Shared Function getNumberRandom() As Integer
        Dim oRandom As Random = New Random
        ' Next(999) returns a value from 0 to 998.
        Return oRandom.Next(999)

    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub LerArquivoTexto()
        ' Opening and closing the file first makes a bad path throw before any parsing starts.
        Dim sr As System.IO.StreamReader = System.IO.File.OpenText(txtarquivos.Text.Trim)
        sr.Close()

        If System.IO.File.Exists(txtarquivos.Text.Trim) = True Then
            ' Removing the CrLf gives the same path as the Trim used above.
            Dim objReader As New System.IO.StreamReader(txtarquivos.Text.Replace(ControlChars.CrLf, ""))
            Dim Myline As String = objReader.ReadLine

            'Finding the OFX Element
            While Myline.Trim <> "OFXHEADER:100"

                ' Skips lines until the OFXHEADER:100 line. Meeting a /OFX line first aborts the
                ' import.
                Myline = objReader.ReadLine
                If Myline.Trim = "/OFX" Then
                    MsgBox("Fim de arquivo. " & Myline, MsgBoxStyle.Critical)
                    objReader.Close()
                    Exit Sub
                End If

            End While

            ' Contains lets the tag match even with surrounding spaces or text on the line.
            While Myline <> "<BANKACCTFROM>"
                Myline = objReader.ReadLine
                contem = Myline.Contains("BANKACCTFROM")
                If contem = True Then
                    'retira a conta e banco
                    Exit While
                End If
            End While
            ' BANKID is expected on the line right after BANKACCTFROM, and ACCTID on the next one.
            ' If either is missing, the matching text box keeps its previous value.
            Myline = objReader.ReadLine
            contem = Myline.Contains("BANKID")
            If contem = True Then
                VarArray = Myline.Split(">")
                ' Splitting on ">" leaves the value in VarArray(1), and Mid drops its first
                ' character. For example, <BANKID>0341 gives 341.
                txtBanco.Text = Mid(VarArray(1), 2, 3)
            End If
            Myline = objReader.ReadLine
            contem = Myline.Contains("ACCTID")
            If contem = True Then
                ' If the value has a slash, the part after it is used. Otherwise, characters 9 to
                ' 14 follow the eight-character <ACCTID> tag, so <ACCTID>12345-6 gives 12345-. The
                ' positions assume the line has no leading indentation.
                VarArray = Myline.Split("/")
                If VarArray.Length > 1 Then
                    txtConta.Text = VarArray(1)
                Else
                    txtConta.Text = Mid(VarArray(0), 9, 6)
                End If

            End If

            ' OleDb binds ? placeholders by order, not by name, so the two AddWithValue calls must
            ' stay in this order.
            MySql = " SELECT * frOM contacorrente where banco = ? and conta = ?"

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("banco", txtBanco.Text)
            cmd.Parameters.AddWithValue("conta", txtConta.Text)

            Try
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                ' A timeout of 0 means the command waits with no limit.
                cmd.CommandTimeout = 0
                ' CloseConnection makes MyDR.Close also close Conexao.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' An unknown bank and account stops the import before any rows are listed. A
                ' database error only shows a message, and parsing continues.
                If (MyDR.Read()) = False Then
                    MsgBox("Conta Corrente não localizada.", MsgBoxStyle.Critical)
                    MyDR.Close()
                    objReader.Close()
                    Exit Sub
                End If
                MyDR.Close()

            Catch ex As Exception

                MsgBox("Erro Durante verificação da conta corrente. " & Err.Description)
            End Try

            'Finding the DTSTART Element
            While (1)
                ' Starts from the ACCTID line and reads forward until a line contains DTSTART.
                contem = Myline.Contains("DTSTART")
                If contem = True Then
                    'retira data
                    Exit While
                End If
                Myline = objReader.ReadLine
            End While
            Dim largo As String = ""
            ' The date comes from the line after DTSTART. Positions 8 to 15 follow a
            ' seven-character tag, so <DTEND>yyyymmdd becomes dd/mm/yyyy.
            Myline = objReader.ReadLine
            largo = Mid(Myline.Trim, 14, 2) 'dia
            largo &= "/"
            largo &= Mid(Myline.Trim, 12, 2) 'mês
            largo &= "/"
            largo &= Mid(Myline.Trim, 8, 4) 'ano
            txtUltimaDataConc.Text = largo


            ws_fim = False
            While objReader.EndOfStream = False
                Myline = objReader.ReadLine


                ' The closing transaction-list tag ends the read. Lines outside <STMTTRN> blocks
                ' are otherwise ignored.
                contem = Myline.Contains("</BANKTRANLIST>")
                If contem = True Then
                    ws_fim = True
                    Exit While

                End If
                If ws_fim = True Then
                    Exit While
                End If
                ' Each block is read in a fixed line order: TRNTYPE, the posting date, TRNAMT,
                ' FITID, one skipped line, then MEMO.
                contem = Myline.Contains("<STMTTRN>")
                If contem = True Then

                    Myline = objReader.ReadLine
                    ws_erro = 0
                    contem = Myline.Contains("TRNTYPE")
                    If contem = True Then

                        ' The nine-character <TRNTYPE> tag puts the value at position 10. Types
                        ' other than DEBIT and CREDIT add no row.
                        If Mid(Myline.Trim, 10, 5) = "DEBIT" Then
                            Myline = objReader.ReadLine
                            ' After the ten-character date tag, year, month and day sit at
                            ' positions 11, 15 and 17, giving dd/mm/yyyy.
                            ws_data = Mid(Myline.Trim, 17, 2) & "/"
                            ws_data &= Mid(Myline.Trim, 15, 2) & "/"
                            ws_data &= Mid(Myline.Trim, 11, 4)
                            Myline = objReader.ReadLine

                            ' The capturing group keeps the tag as its own piece, so Split returns
                            ' the text before, the tag, and then the amount, which is why index 2
                            ' is used.
                            Dim mySplit As New System.Text.RegularExpressions.Regex("(<TRNAMT>)")

                            Dim vlr() As String = mySplit.Split(Myline)

                            ' The dot becomes a comma for conversion under the current culture,
                            ' and the sign is flipped, so -150.00 becomes 150.
                            ws_valor = Replace(vlr(2), ".", ",") * -1
                            Myline = objReader.ReadLine
                            Dim mySplit1 As New System.Text.RegularExpressions.Regex("(<FITID>)")
                            vlr = mySplit1.Split(Myline.Trim)
                            ' Only the first six characters of FITID become docto, the base of the
                            ' title number.
                            ws_docto = Mid(vlr(2), 1, 6)
                            ' Skips the line between FITID and MEMO.
                            Myline = objReader.ReadLine
                            Myline = objReader.ReadLine
                            Dim mySplit3 As New System.Text.RegularExpressions.Regex("(<MEMO>)")
                            vlr = mySplit3.Split(Myline)
                            ' Keeps everything after the <MEMO> tag on that line.
                            ws_obs = vlr(2)
                            'adcionar ao datagrid
                            If ChecDébito.Checked = True Then
                                ' The block's lines are consumed even when debits are unchecked,
                                ' so parsing stays aligned.
                                InserirItemGrid(ws_data, ws_docto, ws_obs, "Débito", ws_valor)
                            End If
                        ElseIf Mid(Myline.Trim, 10, 6) = "CREDIT" Then
                            ' Same layout as the debit branch, but the amount keeps the sign it
                            ' has in the file.
                            Myline = objReader.ReadLine
                            ws_data = Mid(Myline.Trim, 17, 2) & "/"
                            ws_data &= Mid(Myline.Trim, 15, 2) & "/"
                            ws_data &= Mid(Myline.Trim, 11, 4)
                            Myline = objReader.ReadLine
                            Dim mySplit As New System.Text.RegularExpressions.Regex("(<TRNAMT>)")
                            Dim vlr() As String = mySplit.Split(Myline.Trim)

                            ws_valor = vlr(2).Replace(".", ",")
                            Myline = objReader.ReadLine

                            Dim mySplit1 As New System.Text.RegularExpressions.Regex("(<FITID>)")
                            vlr = mySplit1.Split(Myline.Trim)
                            ws_docto = Mid(vlr(2), 1, 6)
                            Myline = objReader.ReadLine

                            Myline = objReader.ReadLine
                            Dim mySplit3 As New System.Text.RegularExpressions.Regex("(<MEMO>)")
                            vlr = mySplit3.Split(Myline.Trim)
                            ws_obs = vlr(2)
                            'adcionar ao datagrid
                            If CheckCrédito.Checked = True Then
                                InserirItemGrid(ws_data, ws_docto, ws_obs, "Crédito", ws_valor)
                            End If
                        End If
                        ' Consumes one more line after the block before the loop looks for the
                        ' next <STMTTRN>.
                        Myline = objReader.ReadLine
                    End If
                End If
            End While
            objReader.Close()
            Me.Cursor = Cursors.Default
        Else
            MessageBox.Show("Arquivo não existe")
        End If
    End Sub

    ''' <summary>
    ''' The dd/mm/yyyy text from LerArquivoTexto converts to Date under the current culture. The
    ''' value is written with two decimals and no grouping, which Button1_Click relies on when it
    ''' turns the comma into a dot.
    ''' </summary>
    Private Sub InserirItemGrid(data As Date, docto As String, descrição As String, tipo As String, Valor As Decimal)
        contador += 1
        Me.DataGridView1.Rows.Add(FormatDateTime(data, DateFormat.ShortDate), docto, descrição, tipo, FormatNumber(Valor, 2, , , TriState.False))
    End Sub

    Private Sub ComboBancos_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub ComboBancos_SelectedValueChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Runs only after a statement has supplied a bank. It looks up the chosen account by
    ''' description and enables Button1 only when its banco and conta columns equal the bank and
    ''' account read from the file.
    ''' </summary>
    Private Sub ComboContábil_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboContábil.SelectedIndexChanged
        If txtBanco.Text.Trim <> "" Then
            MySql = "select * from contaContabil where descrição = ?"

            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDb.OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("descrição", ComboContábil.Text.Trim)

            Try

                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                cmd.CommandTimeout = 0
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' If the lookup finds nothing, the handler exits and Button1 keeps its previous
                ' state.
                If (MyDR.Read()) = False Then
                    MsgBox("Conta Contábil não localizada.", MsgBoxStyle.Critical)
                    MyDR.Close()
                    Exit Sub
                End If

            Catch ex As Exception

                MsgBox("Erro Durante verificação da conta Contábil. " & Err.Description)
            End Try
            If MyDR.Item("banco") <> txtBanco.Text.Trim Or MyDR.Item("conta") <> txtConta.Text.Trim Then
                MsgBox("Verificar Conta Contábil.", MsgBoxStyle.Critical)

                Button1.Enabled = False
            Else
                Button1.Enabled = True

            End If
            MyDR.Close()
        End If


    End Sub

 
    Private Sub DataGridView1_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub
End Class
