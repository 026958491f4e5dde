' Looks up a receivable title in the Recebimento table and loads it into the form.
' LocalizaDocumentos builds a positional-parameter query, opens two connections and reads the
' first matching row. It then calls CarregaGridDuplicidade to fill the Duplicidades grid with
' every matching title, and copies the row into the fields only when that grid has exactly one
' row. VerificaTipoDocumento turns the stored document type into its description over the second
' connection. The methods pass work through form-level state (MySql, cmd, MyDR, Conexao,
' conexaoReceber, TipoDoc, Tela), and TipoBcoDados picks SQL Server or Access date and substring
' syntax.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports Recebimentos.RecebimentosModulo
Imports GerarBoletoApi
Imports GerarBoletoApi.Classes

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No return value is ever assigned, so every path returns 0. Callers see the outcome only
    ''' through the form's fields and messages.
    ''' </summary>
    Function LocalizaDocumentos(CodigoTitulo As String) As Integer

        Novo = False
        If Trim(CodigoTitulo) = "" Then

            MsgBox("Preencha o Campo Número do Documento.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Garmevio")
            txtNumDoc.Focus()
            ' Leaving here skips the log line and the cursor reset at the end of the method.
            Exit Function

        Else

            Dim Parametros As New List(Of Object)

            ' Tela is set elsewhere to ask for a search by bank number. That branch matches
            ' numbanco exactly against the argument and applies no emission-date filter.
            If Tela = "ProcuraNúmeroBanco" Then

                MySql = "Select NumeroTitulo,IdCliente,Tipo,Emissao,Valor,Vencimento,Pagamento,ValorPago,Desconto,ValidadeDesconto,"
                MySql = MySql & "Acrescimo,Obs,banco,Agencia,conta,NumBanco,NumOrigem,flag,CCusto,Contabil,comissRepres,comissVend,"
                MySql = MySql & "bordero,vendedor,CodRepres,custo,NotaFiscal,Parcela "
                ' This assignment starts MySql afresh, so the statement that runs selects every
                ' column. The reader below relies on that for columns such as codbarras.
                MySql = "select * from Recebimento "
                MySql = MySql & " where  numbanco = ? "
                Parametros.Add(CodigoTitulo.Trim)

            Else

                MySql = "Select NumeroTitulo,IdCliente,Tipo,Emissao,Valor,Vencimento,Pagamento,ValorPago,Desconto,ValidadeDesconto,"
                MySql = MySql & "Acrescimo,Obs,banco,Agencia,conta,NumBanco,NumOrigem,flag,CCusto,Contabil,comissRepres,comissVend,"
                MySql = MySql & "bordero,vendedor,CodRepres,custo,NotaFiscal,Parcela,codbarras "
                MySql = "select * from Recebimento "
                ' This branch takes its values from txtNumDoc and txtCodigo rather than from
                ' CodigoTitulo. OleDb binds "?" markers by position, so the add order must match
                ' the order of the markers.
                If txtCodigo.Text.Trim <> "" Then
                    MySql = MySql & " where  NumeroTitulo = ? and idcliente=?"
                    Parametros.Add(Trim(txtNumDoc.Text))
                    Parametros.Add(Val(txtCodigo.Text))
                Else
                    MySql = MySql & " where  NumeroTitulo = ?"
                    Parametros.Add(Trim(txtNumDoc.Text))

                End If
                ' Both forms of the filter keep only titles issued after the start of 2017. SQL
                ' Server takes a quoted string, while Access needs a #...# date literal.
                If TipoBcoDados = "SQL" Then
                    MySql = MySql & " and emissao >'2017/01/01' "
                Else
                    MySql = MySql & " and emissao >#2017/01/01# "
                End If

            End If

            ' Tela is cleared so the next lookup falls back to the title-number search unless a
            ' caller sets it again.
            Tela = ""
            ' Conexao serves the lookups made while MyDR still holds conexaoReceber, such as
            ' VerificaTipoDocumento. The command itself runs on conexaoReceber.
            Conexao = New OleDbConnection(ConnectionString)
            Conexao.Open()
            conexaoReceber = New OleDbConnection(ConnectionString)
            conexaoReceber.Open()
            cmd = New OleDbCommand(MySql, conexaoReceber)
            For Each Parametro As Object In Parametros
                cmd.Parameters.AddWithValue("?", Parametro)
            Next
            Try
                ' With CloseConnection, closing MyDR also closes conexaoReceber.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' If no row is found, nothing is filled and no message is shown, but the log below
                ' still runs.
                If MyDR.Read() Then
                    'Preenchendo o DataGrid 
                    CarregaGridDuplicidade()

                    ' The grid query is built from the text boxes as they stand now, before any
                    ' field below is filled from this row. Its row count decides between loading
                    ' the row, warning about duplicates and reporting not found.
                    If Duplicidades.DataDuplicidades.Rows.Count = 1 Then
                        txtNumDoc.Text = MyDR("numerotitulo")
                        txtCodigo.Text = MyDR("IDCliente")
                        LocalizaCliente(CInt(txtCodigo.Text))
                        ' A missing emission or due date shows today's date rather than a blank.
                        If IsDBNull(MyDR("Emissao")) = True Then
                            DateEmissão.Text = Today
                        Else
                            DateEmissão.Text = MyDR("Emissao")
                        End If

                        If IsDBNull(MyDR("Valor")) = True Then
                            txtValor.Text = ""
                        Else
                            ' Format uses the current culture. For example, 1234.5 shows as
                            ' 1,234.50 with en-US separators and as 1.234,50 under pt-BR.
                            txtValor.Text = Format(MyDR("Valor"), "###,##0.00")
                        End If

                        If IsDBNull(MyDR("Vencimento")) = True Then
                            DateVencimento.Text = Today
                        Else
                            DateVencimento.Text = MyDR("Vencimento")
                        End If

                        ' The payment checkbox follows the payment date, so a null Pagamento means
                        ' unpaid: blank date, box cleared.
                        If IsDBNull(MyDR("Pagamento")) = True Then
                            DatePagamento.Text = ""
                            CheckPagamento.Checked = False
                        Else
                            DatePagamento.Text = MyDR("Pagamento")
                            CheckPagamento.Checked = True
                        End If

                        ' A null ValidadeDesconto shows today's date but leaves the checkbox
                        ' cleared, so the date shown is not a stored value.
                        If IsDBNull(MyDR("ValidadeDesconto")) = True Then
                            DateValidadeDesc.Text = Today
                            CheckValidadeDesconto.Checked = False
                        Else
                            CheckValidadeDesconto.Checked = True
                            DateValidadeDesc.Text = MyDR("ValidadeDesconto")
                        End If

                        If IsDBNull(MyDR("Desconto")) = True Then
                            txtDesconto.Text = ""
                        Else
                            txtDesconto.Text = Format(MyDR("Desconto"), "###,##0.00")
                        End If

                        If IsDBNull(MyDR("Acrescimo")) = True Then
                            txtAcrescimo.Text = ""
                        Else
                            txtAcrescimo.Text = Format(MyDR("Acrescimo"), "###,##0.00")
                        End If

                        ' Cost centre, seller and representative codes are kept in variables and
                        ' turned into descriptions by the VerificaDescricao calls further down.
                        If IsDBNull(MyDR("CCusto")) = True Then
                            CarregaCCusto = ""
                        Else
                            CarregaCCusto = MyDR("CCusto")
                        End If

                        If IsDBNull(MyDR("Numbanco")) = True Then
                            txtNumBanco.Text = ""
                        Else
                            txtNumBanco.Text = MyDR("NumBanco")
                        End If

                        If IsDBNull(MyDR("Banco")) = True Then
                            txtBanco.Text = ""
                        Else
                            txtBanco.Text = MyDR("Banco")
                        End If

                        If IsDBNull(MyDR("bordero")) = True Then
                            ' A null bordero shows a single space, unlike the other text fields,
                            ' which get "".
                            TxtBordero.Text = " "
                        Else
                            TxtBordero.Text = MyDR("bordero")
                        End If

                        If IsDBNull(MyDR("Agencia")) = True Then
                            txtAgencia.Text = ""
                        Else
                            txtAgencia.Text = MyDR("Agencia")
                        End If

                        ' SelectedIndex -1 clears the account combo's selection when no account is
                        ' stored.
                        If IsDBNull(MyDR("Contabil")) = True Then
                            txtContabil.SelectedIndex = -1
                        Else
                            txtContabil.Text = LocalizaContaContabil(MyDR("Contabil"))
                        End If

                        If IsDBNull(MyDR("NotaFiscal")) = True Then
                            txtnotafiscal.Text = ""
                        Else
                            txtnotafiscal.Text = MyDR("NotaFiscal")
                        End If

                        If IsDBNull(MyDR("Parcela")) = True Then
                            txtparcela.Text = ""
                        Else
                            txtparcela.Text = MyDR("Parcela")
                        End If
                        If IsDBNull(MyDR("OBS")) = True Then
                            txtOBS.Text = ""
                        Else
                            txtOBS.Text = MyDR("OBS")
                        End If
                        If IsDBNull(MyDR("codbarras")) = True Then
                            txtCodBarras.Text = ""
                        Else
                            txtCodBarras.Text = MyDR("codbarras")
                        End If

                        If IsDBNull(MyDR("Vendedor")) = True Then
                            CarregaVendedor = ""
                        Else

                            CarregaVendedor = MyDR("Vendedor")

                            CarregaVendedor = CarregaVendedor

                        End If

                        If IsDBNull(MyDR("CodRepres")) = True Then
                            CarregaRepresentante = ""
                        Else

                            CarregaRepresentante = MyDR("CodRepres")

                            CarregaRepresentante = CarregaRepresentante

                        End If

                        If IsDBNull(MyDR("comissRepres")) = True Then
                            txtRepresComiss.Text = ""
                        Else

                            txtRepresComiss.Text = Format(MyDR("comissRepres"), "###,##0.00")

                            ' Zero is tested by comparing formatted strings, so any value that
                            ' rounds to 0.00 (for example 0.004) also shows as blank.
                            If txtRepresComiss.Text = Format(0, "###,##0.00") Then
                                txtRepresComiss.Text = ""
                            Else

                                txtRepresComiss.Text = (txtRepresComiss.Text)
                            End If
                        End If

                        If IsDBNull(MyDR("comissVend")) = True Then
                            txtVendedorComiss.Text = ""
                        Else

                            txtVendedorComiss.Text = Format(MyDR("comissVend"), "###,##0.00")

                            If txtVendedorComiss.Text = Format(0, "###,##0.00") Then
                                txtVendedorComiss.Text = ""
                            Else

                                txtVendedorComiss.Text = (txtVendedorComiss.Text)
                            End If

                        End If

                        ' TipoDoc is reset first so a type left over from an earlier lookup is
                        ' never reused.
                        TipoDoc = ""

                        If IsDBNull(MyDR("Tipo")) = True Then
                            TipoDoc = ""
                        Else
                            TipoDoc = MyDR("Tipo")
                            VerificaTipoDocumento()
                        End If

                        ' These calls run after every field is filled, because they read the codes
                        ' stored just above.
                        VerificaDescricaoVendedor()

                        VerificaDescricaoRepresentante()

                        VerificaDescricaoCCusto()

                        ' Both key fields are locked once a single title has been loaded.
                        txtNumDoc.Enabled = False
                        txtCodigo.Enabled = False
                        txtCodigo.Focus()
                        ' SendKeys queues an Enter keystroke for whichever control has focus when
                        ' it is processed.
                        SendKeys.Send("{ENTER}")
                    ElseIf Duplicidades.DataDuplicidades.Rows.Count > 1 Then
                        MsgBox("Atenção! existem titulos em duplicidade, verificar.", MsgBoxStyle.Critical, Nothing)
                        ' With duplicates, no field is filled and the user picks the title from
                        ' the Duplicidades form.
                        Duplicidades.Show()
                    Else
                        MsgBox("Documento Não Localizado No Banco de Dados.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Garmevio")

                        txtNumDoc.Focus()
                        ' Exit Function still runs the Finally block, which closes the
                        ' connections, but it skips the log below.
                        Exit Function
                    End If

                End If

            Catch ex As Exception
                ' Err.Description holds the message of the caught exception, so the error is
                ' reported without being rethrown.
                MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                ' Either connection may already be closed, conexaoReceber by the reader and
                ' Conexao by VerificaTipoDocumento's reader, so each is closed only if it is still
                ' open.
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
                If conexaoReceber.State = ConnectionState.Open Then conexaoReceber.Close()
            End Try
        End If

        ' Runs after any lookup that got past the empty check, including not-found and failed
        ' ones. It logs whatever the fields now hold. The user name is padded to 20 characters.
        MeuLog.log(String.Format("{0}", Now & " - Recebimentos - " & Trim(NomeDoUsuário) & Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Consulta Recebimento. " & txtNumDoc.Text & " - " & Val(txtCodigo.Text) & " - Numbanco: " & txtNumBanco.Text & " Valor: " & txtValor.Text), App_Path & "LOGWALLEG.dat")
        ' Restores the default cursor for every path that reached the lookup.
        Cursor = Cursors.Default

    End Function
    ''' <summary>
    ''' Fills the Duplicidades grid with every Recebimento row matching the current key.
    ''' LocalizaDocumentos uses the grid's row count to detect duplicate titles.
    ''' </summary>
    Private Sub CarregaGridDuplicidade()

        ' A bank number of 11 or more characters switches the search to its first 11 characters.
        ' For example, "12345678901-7" matches every numbanco starting with "12345678901",
        ' whatever follows.
        If Len(txtNumBanco.Text) >= 11 Then
            If TipoBcoDados = "SQL" Then
                MySql = "select IDCliente as Cliente, NumeroTitulo as [Número do Titulo], Tipo as [Documento], Emissao as [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento,"
                MySql = MySql & "Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], "
                MySql = MySql & "NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS "
                ' Valor, Desconto and Acrescimo come back already formatted as text, so the grid
                ' shows them as strings, not numbers.
                MySql = MySql & " from Recebimento where substring(numbanco,1,11) = ? and emissao > '2017/01/01' " & " order by Emissao "
            Else
                MySql = "Select IDCliente As Cliente, NumeroTitulo As [Número Do Titulo], Tipo As [Documento], Emissao As [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS from Recebimento where mid(numbanco,1,11) = ? and emissao > #2017/01/01# " & " order by Emissao"
            End If
        Else
            If TipoBcoDados = "SQL" Then
                If Trim(txtCodigo.Text) <> "" Then
                    MySql = "select IDCliente as Cliente, NumeroTitulo as [Número do Titulo], Tipo as [Documento], Emissao as [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS from Recebimento where NumeroTitulo = ? and IDCliente = ? and emissao > '2017/01/01' " & " order by Emissao"
                Else
                    MySql = "select IDCliente as Cliente, NumeroTitulo as [Número do Titulo], Tipo as [Documento], Emissao as [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS from Recebimento where NumeroTitulo = ? and emissao > '2017/01/01' " & " order by Emissao"
                End If
            Else
                If Trim(txtCodigo.Text) <> "" Then
                    MySql = "select IDCliente as Cliente, NumeroTitulo as [Número do Titulo], Tipo as [Documento], Emissao as [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS from Recebimento where NumeroTitulo = ? and IDCliente = ? and emissao > #2017/01/01# " & " order by Emissao"
                Else
                    MySql = "select IDCliente as Cliente, NumeroTitulo as [Número do Titulo], Tipo as [Documento], Emissao as [Emissão], Format(Valor, '###,##0.00') as [Valor], Vencimento, Pagamento, Format(Desconto, '###,##0.00') as [Desconto], ValidadeDesconto as [Validade Desconto], Format(Acrescimo, '###,##0.00') as [Acrescimo], NumOrigem as Origem, Banco, Agencia, Conta as [Contabil], CCusto as [Centro Custo], OBS from Recebimento where NumeroTitulo = ? and emissao > #2017/01/01# " & " order by Emissao"
                End If
            End If
        End If

        ' The adapter uses conexaoReceber, the same connection the caller's reader is using.
        da = New OleDbDataAdapter(MySql, conexaoReceber)
        ' The parameters are added in the same order as the "?" markers of the query chosen above:
        ' bank prefix alone, or title number followed by the optional client code.
        If Len(txtNumBanco.Text) >= 11 Then
            da.SelectCommand.Parameters.AddWithValue("?", Mid(Trim(txtNumBanco.Text), 1, 11))
        Else
            da.SelectCommand.Parameters.AddWithValue("?", Trim(txtNumDoc.Text))
            If Trim(txtCodigo.Text) <> "" Then da.SelectCommand.Parameters.AddWithValue("?", Val(txtCodigo.Text))
        End If
        ds = New DataSet
        ' Fill loads all matching rows into the "Recebimento" table that the grid binds to next.
        da.Fill(ds, "Recebimento")
        With Duplicidades.DataDuplicidades.RowTemplate
            .Height = 20
            .MinimumHeight = 20
        End With
        Duplicidades.DataDuplicidades.DataSource = ds.Tables("Recebimento")
        Duplicidades.DataDuplicidades.GridColor = Color.Red
        Duplicidades.DataDuplicidades.CellBorderStyle = DataGridViewCellBorderStyle.None
        Duplicidades.DataDuplicidades.BackgroundColor = Color.LightGray
        Duplicidades.DataDuplicidades.DefaultCellStyle.SelectionBackColor = Color.Green
        Duplicidades.DataDuplicidades.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Duplicidades.DataDuplicidades.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Duplicidades.DataDuplicidades.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Duplicidades.DataDuplicidades.AllowUserToResizeColumns = False
        Duplicidades.DataDuplicidades.RowsDefaultCellStyle.BackColor = Color.Bisque
        Duplicidades.DataDuplicidades.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column widths are set by position in the select list: 0 is Cliente, 14 is Centro Custo
        ' and 15 is OBS. Reordering the selected columns shifts these sizes onto other columns.
        Duplicidades.DataDuplicidades.Columns(0).Width = 65
        Duplicidades.DataDuplicidades.Columns(1).Width = 115
        Duplicidades.DataDuplicidades.Columns(2).Width = 120
        Duplicidades.DataDuplicidades.Columns(4).Width = 120
        Duplicidades.DataDuplicidades.Columns(8).Width = 120
        Duplicidades.DataDuplicidades.Columns(14).Width = 65
        Duplicidades.DataDuplicidades.Columns(15).Width = 400
        With Duplicidades.DataDuplicidades.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub
    ''' <summary>
    ''' Fills cbTipoDoc with the description of TipoDoc from the Documentos table. A blank type
    ''' clears the combo without querying.
    ''' </summary>
    Private Sub VerificaTipoDocumento()

        If TipoDoc = "" Then
            cbTipoDoc.Text = ""
        Else
            MySql2 = "select Descrição from Documentos where Documento = ?"
            ' This runs on Conexao because conexaoReceber is still held by the caller's open
            ' reader.
            cmd2 = New OleDbCommand(MySql2, Conexao)
            cmd2.Parameters.AddWithValue("?", TipoDoc)
            Try
                ' CloseConnection ties Conexao to this reader, so Conexao closes once MyDR2 is
                ' closed.
                MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)

                ' When no document matches, cbTipoDoc keeps whatever text it already had.
                If MyDR2.Read() Then
                    If IsDBNull(MyDR2("Descrição")) = True Then
                        cbTipoDoc.Text = ""
                    Else
                        cbTipoDoc.Text = MyDR2("Descrição")
                    End If
                End If

            Catch ex As Exception
                ' A lookup error is reported but not rethrown, so LocalizaDocumentos goes on
                ' filling the remaining fields.
                MsgBox("Erro Durante Leitura da Tabela Documentos." + Err.Description, MsgBoxStyle.Information, "Garmevio")
            End Try

        End If
    End Sub

End Class
