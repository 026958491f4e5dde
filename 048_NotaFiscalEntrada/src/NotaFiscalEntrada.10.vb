' Computes the payment installments (duplicatas) of an incoming invoice from the day offsets of a
' payment condition, writes them to table duplicatasin and shows them in DataGridView2. It also
' walks an invoice XML through a class-level reader. CalcularDuplicatas drives the installment
' path: it deletes the invoice's old rows, calls GravarDuplicatas once per installment, then calls
' VisualizarCondiçãoPagto to refresh the grid. All methods share the class-level Conexao, MySql,
' cmd, da and ds. Failures show a message box and set ws_erro to 1 instead of raising.
Imports System.Data.OleDb
Imports System.Xml
Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form

    Public Sub CalcularDuplicatas()
        ' The condition text selects the condições row, and supplier plus invoice key every
        ' duplicatasin row, so nothing is deleted or written without them.
        If Trim(Condição.Text) = "" Then Exit Sub
        If Trim(CodFor.Text) = "" Or Trim(NotaFiscal.Text) = "" Then Exit Sub
        ' A condition of "XML" skips recalculation and only displays the rows already stored for
        ' this invoice.
        If Trim(Condição.Text) = "XML" Then
            VisualizarCondiçãoPagto()
            Exit Sub
        End If
        ' Access (Jet) needs "delete *", while SQL Server rejects the asterisk; the WHERE clause
        ' is shared.
        If TipoBcoDados = "SQL" Then
            MySql = "  delete  from duplicatasin  "
        Else
            MySql = "  delete * from duplicatasin  "
        End If
        MySql = MySql & " where codfor=? and Nfiscal =?"
        ' Old installments are deleted first so that recalculating replaces them rather than
        ' adding to them; if the delete fails, ws_erro is 1 and nothing is written.
        If Conexao.State = ConnectionState.Closed Then Conexao.Open()
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codfor", CodFor.Text)
        cmd.Parameters.AddWithValue("@nfiscal", NotaFiscal.Text)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Atualização da Tabela DuplicatasIn. " & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            ws_erro = 1
            Exit Sub
        End Try
        Dim wnumpc As String
        Dim wvencto As Date
        Dim k As Integer
        Dim ws_suti As Integer = 0
        Dim ws_suti1 As Integer = 64
        Dim ws_valor As Decimal = CDec(TotalNota.Text)
        Dim ws_valor1 As Decimal
        Dim ws_valor2 As Decimal = 0
        MySql = "  select * from condições where descrição=?"
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@descricao", Trim(Condição.Text))
        Try
            ' CommandBehavior.CloseConnection makes the Close in Finally also close Conexao, which
            ' is why the second query reopens it.
            MyDrCondições = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDrCondições.Read = True Then
                ' Counts consecutive usable terms from prazo1 and stops at the first null or value
                ' below 1. For example, prazo1=30, prazo2=60, prazo3=0 gives ws_suti=2, and any
                ' later prazo columns are ignored.
                For k = 1 To 24
                    If IsDBNull(MyDrCondições("prazo" & k)) = True OrElse Val(MyDrCondições("prazo" & k)) < 1 Then
                        Exit For
                    Else
                        ws_suti = ws_suti + 1
                    End If
                Next
                ws_erro = 0
            Else
                MsgBox("Não Localizou Condições de Pagamento.")
                ws_erro = 1
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura de Condições de Pagamento." & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            ws_erro = 1
        Finally
            If MyDrCondições IsNot Nothing Then MyDrCondições.Close()
        End Try

        ' Installments are written only if the condition row was found and read without error.
        If ws_erro <> 1 Then
            ws_suti1 = 64
            ws_valor = CDec(TotalNota.Text)
            If ws_suti > 0 Then
                ' Each installment gets the total divided by the term count, rounded to 2 places,
                ' and the rounding remainder goes to the last one. For a total of 100 with 3
                ' terms, ws_valor1 is 33.33 and ws_valor2 is 100 - 99.99 = 0.01. TotalNota.Text
                ' must hold a number.
                ws_valor1 = FormatNumber(TotalNota.Text / ws_suti, 2)
            Else
                ws_valor1 = FormatNumber(TotalNota.Text, 2)
            End If
            ws_valor2 = TotalNota.Text - (ws_valor1 * ws_suti)
            ' The installment number is the invoice number padded to 8 digits plus a letter.
            ' ws_suti1 starts at 64 and is incremented before each use, so invoice 123 yields
            ' 00000123A, 00000123B, and so on, up to X for 24 terms.
            wnumpc = CDbl(NotaFiscal.Text).ToString("00000000") & Chr(ws_suti1)
            MySql = "  select * from condições where descrição=?"
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("@descricao", Trim(Condição.Text))
            Try
                MyDrCondições = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDrCondições.Read = True Then
                    ' With several terms, this loop writes every installment except the last, each
                    ' for ws_valor1 and due Emissão plus prazo k days.
                    If ws_suti > 1 Then
                        For k = 1 To ws_suti - 1
                            If IsDBNull(MyDrCondições("prazo" & k)) = True OrElse Val(MyDrCondições("prazo" & k)) < 1 Then
                                Exit For
                            End If
                            ws_suti1 = ws_suti1 + 1
                            wnumpc = CDbl(NotaFiscal.Text).ToString("00000000") & Chr(ws_suti1)
                            wvencto = FormatDateTime(DateAdd("d", CDbl(MyDrCondições("prazo" & k)), Emissão.Value), DateFormat.ShortDate)
                            Call GravarDuplicatas(wnumpc, wvencto, ws_valor1)
                        Next
                    Else
                        ' With zero or one term there is a single installment "A". When ws_suti is
                        ' 0, ws_valor1 is the whole total, and a prazo1 of 0 makes it due on the
                        ' emission date; a null prazo1 writes nothing.
                        ws_suti1 = ws_suti1 + 1
                        wnumpc = CDbl(NotaFiscal.Text).ToString("00000000") & Chr(ws_suti1)
                        If IsDBNull(MyDrCondições("prazo" & 1)) = False Then
                            wvencto = FormatDateTime(DateAdd("d", CDbl(MyDrCondições("prazo" & 1)), Emissão.Value), DateFormat.ShortDate)
                            Call GravarDuplicatas(wnumpc, wvencto, ws_valor1)
                        End If
                    End If
                Else
                    MsgBox("Erro Durante Leitura de Condições de Pagamento.", MsgBoxStyle.Information, "Garmevio")
                    ws_erro = 1
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura de Condições de Pagamento." & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
                ws_erro = 1
            End Try
            ' The last installment reads prazo(ws_suti) from the reader, which is still open until
            ' the Close below, and adds the remainder: 33.33 + 0.01 = 33.34 in the example above.
            If ws_suti > 1 Then
                ws_suti1 = ws_suti1 + 1
                wnumpc = CDbl(NotaFiscal.Text).ToString("00000000") & Chr(ws_suti1)
                wvencto = FormatDateTime(DateAdd("d", CDbl(MyDrCondições("prazo" & ws_suti)), Emissão.Value), DateFormat.ShortDate)
                Call GravarDuplicatas(wnumpc, wvencto, ws_valor1 + ws_valor2)
            End If
            If MyDrCondições IsNot Nothing Then MyDrCondições.Close()
            ' Refreshes the grid from the table so the user sees what was actually stored.
            Call VisualizarCondiçãoPagto()
        End If
    End Sub

    ''' <summary>
    ''' Date and amount arrive as strings converted with the current culture. For SQL Server a
    ''' decimal comma becomes a point, so "33,33" is sent as "33.33". OleDb binds parameters by
    ''' position, so the order of AddWithValue calls must match the column list.
    ''' </summary>
    Private Sub GravarDuplicatas(ByVal Número As String, ByVal Vencto As String, ByVal Valor As String)
        MySql = " insert into duplicatasin (codfor,nfiscal,duplicata,emissão, vencto,valor) values ("
        MySql = MySql & "?,?,?,?,?,?)"
        If TipoBcoDados = "SQL" Then
            Valor = Valor.Replace(",", ".")
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codfor", CodFor.Text)
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        cmd.Parameters.AddWithValue("@duplicata", Número)
        cmd.Parameters.AddWithValue("@emissao", CStr(Emissão.Value))
        cmd.Parameters.AddWithValue("@vencto", Vencto)
        cmd.Parameters.AddWithValue("@valor", Valor)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Gravação de Duplicatas: " & Número & " " & Err.Description, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical)
            ' A failed insert only flags ws_erro, so CalcularDuplicatas goes on writing the
            ' remaining installments.
            ws_erro = 1
        End Try
    End Sub

    ''' <summary>
    ''' Fills DataGridView2 with this invoice's installments ordered by number. DataAdapter.Fill
    ''' opens and closes Conexao itself if it is closed.
    ''' </summary>
    Public Sub VisualizarCondiçãoPagto()

        ' comando SQL para consultar o banco de dados
        If TipoBcoDados = "SQL" Then
            ' Style 103 renders the due date as dd/mm/yyyy on SQL Server. Both branches format
            ' Valor with two decimals and return the same five columns.
            MySql = "select codfor,nfiscal,duplicata,convert(varchar, vencto,103),format(valor,'0.00') as [Valor]  from duplicatasin where codfor = ? and nfiscal=? order by Duplicata "
        Else
            MySql = "select codfor,nfiscal,duplicata, vencto,format(valor,'0.00') as [Valor]  from duplicatasin where codfor = ? and nfiscal=? order by Duplicata "
        End If
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("@codfor", Trim(CodFor.Text))
        cmd.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        ' instancia o DataAdapter
        da = New OleDbDataAdapter(cmd)

        ' instancia o DataSet
        ds = New DataSet()
        ' preenche e retorna o DataSet de acordo com a instrução SQL 'MySql'
        da.Fill(ds, "duplicatasin")


        ' fonte de dados para o grid de visualização -
        ' a fonte de dados é a tabela 'duplicatasin' do DataSet
        DataGridView2.DataSource = ds.Tables("duplicatasin")
        ' Row height is set on the template that the grid copies when it creates rows.
        Dim row As DataGridViewRow = DataGridView2.RowTemplate
        row.Height = 22          ' set row height
        row.MinimumHeight = 22   ' set minimum row height

        ' aparência
        DataGridView2.GridColor = Color.Red
        DataGridView2.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView2.BackgroundColor = Color.LightGray
        DataGridView2.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView2.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView2.DefaultCellStyle.WrapMode = DataGridViewTriState.True

        ' cada seleção é de uma linha inteira
        DataGridView2.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        ' desabilita a opção que permite redimensionar as colunas
        DataGridView2.AllowUserToResizeColumns = False

        ' cores diferentes para linhas pares e ímpares
        DataGridView2.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView2.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige

        ' largura das colunas em quantidade de pixels
        DataGridView2.Columns(0).Width = DataGridView2.Columns(0).MinimumWidth
        DataGridView2.Columns(1).Width = DataGridView2.Columns(1).MinimumWidth
        DataGridView2.Columns(2).Width = 100
        DataGridView2.Columns(3).Width = 100
        DataGridView2.Columns(4).Width = 100


        ' seta alinhamento da coluna numérica
        DataGridView2.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

    End Sub

    ''' <summary>
    ''' Reloads this invoice's rows into a new ds, but then detaches the grid, so the visible effect
    ''' is an empty DataGridView2 with the row template reset.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click

        ' dispara a leitura
        da = New OleDbDataAdapter("select * from duplicatasin where codfor = ? and nfiscal=?", Conexao)
        da.SelectCommand.Parameters.AddWithValue("@codfor", Trim(CodFor.Text))
        da.SelectCommand.Parameters.AddWithValue("@nfiscal", Trim(NotaFiscal.Text))
        ds = New DataSet()
        da.Fill(ds, "duplicatasin")
        DataGridView2.DataSource = Nothing

        ' seta linhas no formato original
        Dim row As DataGridViewRow = DataGridView2.RowTemplate
        row.Height = 22          ' set row height
        row.MinimumHeight = 22   ' set minimum row height

    End Sub

    Public Function lerXML(ByVal arquivo As String)

        ' The file name is taken relative to the folder returned by App_Path.
        arquivo = App_Path() & arquivo
        Dim doc As XmlDocument = New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities referenced by the
        ' file.
        doc.XmlResolver = Nothing

        doc.Load(arquivo)


        ' Navigation uses the class-level reader, not doc. Each If tests reader.Name again after
        ' earlier branches may have moved the reader, so one loop pass can handle several elements
        ' in sequence.
        While reader.Read()
            Select Case reader.NodeType

                Case XmlNodeType.Element

                    ' Steps from the nfeProc wrapper onto the next node.
                    If reader.Name = "nfeProc" Then
                        reader.Read()

                    End If
                    'Dados da Nota Fiscal
                    If reader.Name = "infNFe" Then

                        ' Scans the infNFe attributes for Id and versao, then reads past the
                        ' element's start.
                        While reader.MoveToNextAttribute()
                            If reader.Name = "Id" Then
                                Dim _Id As String = reader.Value
                            End If
                            If reader.Name = "versao" Then
                                Dim versao As String = reader.Value
                            End If
                        End While
                        reader.Read()
                    End If
                    ' Reads forward through the ide children until verProc, consuming the text of
                    ' nNF, dEmi and natOp along the way.
                    If reader.Name = "ide" Then
                        While reader.Read()
                            If reader.Name = "nNF" Then

                                reader.ReadElementString()
                            End If
                            If reader.Name = "dEmi" Then

                                reader.ReadElementString()
                            End If
                            If reader.Name = "natOp" Then
                                reader.MoveToNextAttribute()

                                reader.ReadElementString()

                            End If
                            If reader.Name = "verProc" Then
                                Exit While
                            End If
                        End While
                    End If
                    ' dados pessoa 
                    If reader.Name = "emit" Then
                        ' Hands the reader to LerDadosEmitente, which returns with the reader
                        ' positioned on enderEmit.
                        LerDadosEmitente()

                    End If
                    If reader.Name = "det" Then
                        ' Item details are read by LerDadosItens from the current reader position.
                        LerDadosItens()
                    End If
                    If reader.Name = "total" Then
                        If reader.Name = "ICMSTot" Then

                        End If
                    End If
                    ' dados do Transportas 

                    If reader.Name = "transp" Then
                        If reader.Name = "transporta" Then

                        End If
                    End If

                    If reader.Name = "cobr" Then
                        If reader.Name = "dup" Then

                        End If
                    End If


                    If reader.Name = "infAdic" Then


                    End If


                    If reader.Name = "compra" Then

                    End If
                    If reader.Name = "chNFe" Then

                    End If

                Case XmlNodeType.Text
            End Select

        End While

    End Function

    ''' <summary>
    ''' Advances the shared reader through the emit section, so lerXML resumes from wherever this
    ''' method leaves it.
    ''' </summary>
    Public Sub LerDadosEmitente()

        While (reader.Read())
            ' ReadElementString leaves the reader on the following node, so the next If in the
            ' same pass tests that node. The checks therefore follow the element order CNPJ,
            ' xNome, xFant, IE.
            If reader.Name = "CNPJ" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xNome" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xFant" Then
                reader.ReadElementString()
            End If

            If reader.Name = "IE" Then
                reader.ReadElementString()
            End If

            ' Returns at the first node named enderEmit and leaves the reader on it.
            If reader.Name = "enderEmit" Then
                Exit Sub
            End If

            If reader.Name = "enderEmit" Then
                reader.ReadElementString()
            End If

            If reader.Name = "nro" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xCpl" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xBairro" Then
                reader.ReadElementString()
            End If

            If reader.Name = "cMun" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xMun" Then
                reader.ReadElementString()
            End If

            If reader.Name = "UF" Then
                reader.ReadElementString()
            End If

            If reader.Name = "CEP" Then
                reader.ReadElementString()
            End If

            If reader.Name = "cPais" Then
                reader.ReadElementString()
            End If

            If reader.Name = "xPais" Then
                reader.ReadElementString()
            End If

            If reader.Name = "fone" Then
                reader.ReadElementString()
            End If
            ' dados Inscrição Estadual e CRT

            If reader.Name = "enderEmit" Then
                Exit Sub
            End If


            If reader.Name = "IE" Then
                reader.ReadElementString()
            End If

            ' After consuming CRT, one extra Read moves past the following node before the loop
            ' reads again.
            If reader.Name = "CRT" Then
                reader.ReadElementString()
                reader.Read()

            End If


        End While

    End Sub

End Class
