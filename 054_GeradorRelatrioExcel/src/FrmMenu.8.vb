' Gathers accounts payable from every SQL-backed branch into one parpagamento table and exports
' one of four report layouts to an xlsx workbook that is then opened. The work runs in three
' passes: first each SQL branch's own parpagamento is emptied; then each SQL branch's pagamento
' rows are read and inserted one by one through the shared Conexao; finally Conexao is queried
' again and the result is written into an Independentsoft worksheet. The routine leans on
' form-level state: ListaDeEmpresas, mysql, cmd, Conexao, the running totals, and the date, combo
' and checkbox filters on the form.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports System.IO
Imports Independentsoft.Office
Imports Independentsoft.Office.Spreadsheet
Imports System.Collections.Generic
Imports Gerador_Relatório_Excel.Model
Imports Gerador_Relatório_Excel.business
Imports Gerador_Relatório_Excel.DAO

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears parpagamento in every SQL branch, copies the filtered payables of each SQL branch into
    ''' parpagamento through Conexao, then writes the chosen report to a workbook and opens it.
    ''' </summary>
    Private Sub PagamentosAgrupandoFiliais_Excel()
        Dim rsTmp As System.Data.OleDb.OleDbDataReader
        Dim strConnString As String
        Dim sqlcnx As OleDb.OleDbConnection
        ' The whole routine is refused unless the application itself runs on SQL, before any
        ' branch list is loaded.
        If TipoBcoDados <> "SQL" Then

            MsgBox("Relatório não liberado.", vbInformation)
            Exit Sub
        End If
        ' The branch list is reloaded on every run, so companies added since the last report are
        ' included; a Nothing result cancels before anything is deleted.
        ListaDeEmpresas = oListaDeEmpresas.ConsultarListadeEmpresas
        If ListaDeEmpresas Is Nothing Then
            MsgBox("Empresas não localizadas, operação cancelada.", vbCritical)
            Exit Sub
        End If

        sqlcnx = New OleDbConnection


        'apaga registros

        For f As Integer = 0 To ListaDeEmpresas.Count - 1
            ' Only SQL branches take part; other database types are skipped in both the delete
            ' pass and the copy pass.
            If ListaDeEmpresas(f).TipoBcoDados <> "SQL" Then Continue For
            ' The password comes from CripSenha applied to the stored value, and the connect
            ' timeout is 10 seconds here against 900 in the copy pass.
            strConnString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=10; User ID=" + ListaDeEmpresas(f).Usuario + ";" + "Password=" + CripSenha(ListaDeEmpresas(f).Senha) + ";" + "Initial Catalog=" + ListaDeEmpresas(f).NomeDoBanco + ";" + "Data Source=" + ListaDeEmpresas(f).Servidor
            sqlcnx = New OleDb.OleDbConnection(strConnString)
            Try
                If sqlcnx.State = ConnectionState.Closed Then
                    sqlcnx.Open()
                End If

                Try
                    ' The delete has no WHERE clause, so all rows from earlier runs are removed
                    ' and the later SELECTs see only this run's data.
                    mysql = " delete from parpagamento "
                    cmd = New OleDb.OleDbCommand(mysql, sqlcnx)
                    cmd.ExecuteNonQuery()
                Catch ex As Exception
                    ' A failed delete in any branch closes that connection and aborts the whole
                    ' routine, so no copy starts over partly cleared tables.
                    MsgBox("erro excluindo vendas do período." + Err.Description, vbCritical)
                    sqlcnx.Close()
                    Exit Sub
                End Try

            Catch ex As Exception
                ' An open failure is caught by this outer handler and also aborts everything,
                ' naming the branch by its Fantasia in upper case.
                MsgBox("Erro ao limpar registros na filial: >> " + ListaDeEmpresas(f).Fantasia.ToUpper + " << Operação não pode ser concluída.", vbCritical)
                Exit Sub
            End Try
            sqlcnx.Close()

        Next
        ' totco counts every source row read across all branches, whether or not its insert
        ' succeeds.
        Dim totco As Integer = 0
        Cursor = Cursors.WaitCursor
        ' Conexao is the destination of every insert and stays open across all branches until the
        ' copy pass ends.
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If


        For f As Integer = 0 To ListaDeEmpresas.Count - 1
            If ListaDeEmpresas(f).TipoBcoDados = "SQL" Then
                ' The same sqlcnx object is reused and only its ConnectionString is replaced; that
                ' works because the previous iteration closed it.
                strConnString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" + ListaDeEmpresas(f).Usuario + ";" + "Password=" + CripSenha(ListaDeEmpresas(f).Senha) + ";" + "Initial Catalog=" + ListaDeEmpresas(f).NomeDoBanco + ";" + "Data Source=" + ListaDeEmpresas(f).Servidor
                Try
                    sqlcnx.ConnectionString = strConnString
                    If sqlcnx.State = ConnectionState.Closed Then
                        sqlcnx.Open()
                    End If
                Catch ex As Exception
                    MsgBox("erro ao conectar com a loja: " + ListaDeEmpresas(f).Fantasia + " " + Err.Description, vbCritical)
                    ' Unlike the delete pass, a branch that cannot be reached here is skipped with
                    ' a message and the remaining branches are still copied.
                    Continue For
                End Try
                Dim parametros As New List(Of Object)
                ' The branch's Fantasia is embedded as a literal column named filial, with single
                ' quotes doubled, so a name like O'Neil becomes 'O''Neil' and every copied row
                ' records its source branch.
                mysql = "select Numerotitulo,idfornecedor,tipo,forn_razao, emissao, vencimento, valor,'" + ListaDeEmpresas(f).Fantasia.Replace("'", "''") + "' as filial,ccusto,tipodespesa,pagamento,obs "
                mysql += " from pagamento,fornecedores "
                ' Both ends of the due-date range are inclusive; any other ComboFiltro1 text adds
                ' no payment-status condition.
                mysql &= " where vencimento >='" & ConverteDataSQL(DataInicial.Value) & "' And vencimento <= '" & ConverteDataSQL(DataFinal.Value) & "'"
                If ComboFiltro1.Text = "Pagos" Then
                    mysql += " and pagamento is not null "
                ElseIf ComboFiltro1.Text = "Em Aberto" Then
                    mysql += " and pagamento is null "
                End If
                ' The supplier join is always added; the supplier code is only narrowed to a
                ' single value when txtCodFor is not blank.
                If txtCodFor.Text.Trim <> "" Then
                    mysql += " and forn_codigo=idfornecedor  and forn_codigo=?"
                    parametros.Add(txtCodFor.Text)
                Else
                    mysql += " and forn_codigo=idfornecedor  "
                End If
                If CheckCCusto.Checked Then
                    mysql += " and ccusto =?"
                    ' Appending an empty string turns a Nothing SelectedValue into an empty string
                    ' instead of passing Nothing as the parameter value.
                    parametros.Add(ComboCCusto.SelectedValue & "")
                End If
                If CheckDespesa.Checked Then
                    mysql += " and tipodespesa =?"
                    parametros.Add(ComboDespesa.SelectedValue & "")
                End If
                If CheckDocumentos.Checked Then
                    mysql += " and tipo =?"
                    parametros.Add(ComboDocumento.SelectedValue & "")
                End If
                Dim oCommand As OleDbCommand = sqlcnx.CreateCommand
                oCommand.CommandText = mysql
                ' OLE DB binds ? markers by position, so the names @p0, @p1 do not matter and
                ' parameters must be added in the same order the clauses were appended: supplier,
                ' cost centre, expense type, document.
                For Each valorParametro As Object In parametros
                    oCommand.Parameters.AddWithValue("@p" & oCommand.Parameters.Count, valorParametro)
                Next
                rsTmp = oCommand.ExecuteReader()
                Do While rsTmp.Read = True
                    totco += 1
                    ' Each source row becomes its own parameterised insert into parpagamento on
                    ' Conexao, so a large branch means one round trip per title.
                    mysql = "insert into parpagamento(numerotitulo,idfornecedor,tipo,fornecedor,emissao,vencimento,valor,ccusto,filial,tipodespesa,pagamento,obs) "
                    mysql += "values(?,?,?,?,?,?,?,?,?,?,?,?)"
                    Try
                        cmd = New OleDb.OleDbCommand(mysql, Conexao)
                        ' The array order must match the twelve ? markers in the insert;
                        ' forn_razao from the source is stored in the fornecedor column.
                        For Each campo As String In {"numerotitulo", "idfornecedor", "tipo", "forn_razao", "emissao", "vencimento", "valor", "ccusto", "filial", "tipodespesa", "pagamento", "obs"}
                            If campo = "valor" Then
                                ' valor is sent as text with commas swapped for dots, so a value
                                ' shown under a comma-decimal culture as 1234,56 is passed as
                                ' 1234.56.
                                cmd.Parameters.AddWithValue("@" & campo, rsTmp.Item(campo).ToString.Replace(",", "."))
                            Else
                                ' Concatenating with an empty string sends DBNull fields as empty
                                ' strings rather than nulls.
                                cmd.Parameters.AddWithValue("@" & campo, rsTmp.Item(campo) & "")
                            End If
                        Next
                        cmd.ExecuteNonQuery()
                    Catch ex As Exception
                        ' An insert error is reported with the title number and branch, and the
                        ' loop then moves on to the next row.
                        MsgBox("erro inserindo pagamento: " & rsTmp.Item("numerotitulo") & " Filial:  " & ListaDeEmpresas(f).Fantasia & " " & Err.Description, vbCritical)

                    End Try

                Loop
                ' Closing the branch connection also ends its reader, and it leaves sqlcnx closed
                ' so its ConnectionString can be changed for the next branch.
                sqlcnx.Close()
                ' The loop runs on the UI thread, so Refresh is needed for the status label to
                ' repaint between branches.
                lblStatus.Text = "verificando empresa " + ListaDeEmpresas(f).Fantasia

                Me.Refresh()
            End If
        Next
        ' Conexao is closed here and reopened by whichever report case runs next.
        Conexao.Close()
        lblStatus.Text = ""
        Dim wrk As New Independentsoft.Office.Spreadsheet.Worksheet
        ' The report is chosen by the first character of ComboTipoRelatório's text, so an entry
        ' such as "3 - ..." selects case 3; any other first character leaves the worksheet empty,
        ' and that empty workbook is still saved and opened.
        Select Case Mid(ComboTipoRelatório.Text, 1, 1)
            Case "1"
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                Try
                    ' The inner join to documentos drops any copied row whose tipo has no matching
                    ' document, and ordering is by due date and then supplier.
                    mysql = " select NumeroTitulo,Tipo,Fornecedor,Emissao,Vencimento,Pagamento,Valor,Filial,idfornecedor,ccusto,documentos.descrição as Documento,tipodespesa,obs "
                    mysql += " From parpagamento,documentos where documentos.documento=parpagamento.tipo order by vencimento,fornecedor "

                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    rsTmp = cmd.ExecuteReader
                Catch ex As Exception
                    MsgBox("erro verificando parpagamentos." + Err.Description, vbCritical)
                    Conexao.Close()
                    Cursor = Cursors.Default
                    Exit Sub

                End Try


                wrk("A1") = New Cell("NumeroTitulo")
                wrk("B1") = New Cell("Fornecedor")
                wrk("C1") = New Cell("vencimento")
                wrk("D1") = New Cell("Valor")
                wrk("E1") = New Cell("documento")
                wrk("F1") = New Cell("ccusto")
                wrk("G1") = New Cell("Filial")
                wrk("H1") = New Cell("Pagamento")
                wrk("I1") = New Cell("OBS")
                TotalQtde = 0
                TotalVendas = 0
                TotalGeral = 0
                Dim Lin As Integer = 1


                ' Lin starts at 1, so the header occupies row 1 and the first data row goes to row
                ' 2.
                wrk("A" & Lin) = New Cell("NumeroTitulo")
                wrk("B" & Lin) = New Cell("Fornecedor")
                wrk("C" & Lin) = New Cell("vencimento")
                wrk("D" & Lin) = New Cell("Valor")
                wrk("E" & Lin) = New Cell("Documento")
                wrk("F" & Lin) = New Cell("CCusto")
                wrk("G" & Lin) = New Cell("Filial")
                wrk("H" & Lin) = New Cell("Pagamento")
                wrk("I" & Lin) = New Cell("obs")

                Do While rsTmp.Read()
                    Lin = Lin + 1

                    wrk("A" & Lin) = New Cell(rsTmp.Item("NumeroTitulo").ToString)
                    wrk("B" & Lin) = New Cell(rsTmp.Item("Fornecedor").ToString)
                    ' The date is first normalised through CDate and a yyyy-MM-dd format before
                    ' FormataData produces the cell text.
                    wrk("C" & Lin) = New Cell(FormataData(Format(CDate(rsTmp.Item("vencimento")), "yyyy-MM-dd")).ToString)
                    wrk("D" & Lin) = New Cell(FormatNumber(rsTmp.Item("Valor"), 2).ToString)
                    wrk("E" & Lin) = New Cell(rsTmp.Item("documento").ToString)
                    wrk("F" & Lin) = New Cell(rsTmp.Item("ccusto").ToString)
                    wrk("G" & Lin) = New Cell(rsTmp.Item("Filial").ToString)
                    ' Rows whose pagamento matches this literal get an empty cell instead of a
                    ' formatted payment date.
                    If rsTmp.Item("pagamento") = "1900-01-01" Then
                        wrk("H" & Lin) = New Cell("")
                    Else
                        wrk("H" & Lin) = New Cell(FormataData(Format(CDate(rsTmp.Item("pagamento")), "yyyy-MM-dd")).ToString)
                    End If

                    wrk("I" & Lin) = New Cell(rsTmp.Item("obs").ToString)

                    TotalVendas = TotalVendas + rsTmp.Item("valor")
                    TotalGeral = TotalGeral + rsTmp.Item("valor")

                Loop

                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            Case "2"
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                Try
                    ' Grouping on title, value, supplier, branch and payment alongside the
                    ' document type keeps each title on its own row under its document
                    ' description.
                    mysql = " select tipo,documentos.descrição as Descrição,sum(valor) as valor,numerotitulo,valor,fornecedor,filial,pagamento from parpagamento,documentos where documentos.documento=tipo group by tipo,documentos.descrição,fornecedor,numerotitulo,valor,filial,pagamento "

                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    rsTmp = cmd.ExecuteReader
                Catch ex As Exception
                    MsgBox("erro verificando parpagamentos(Resumo)." + Err.Description, vbCritical)
                    Conexao.Close()
                    Cursor = Cursors.Default
                    Exit Sub
                End Try


                wrk("A1") = New Cell("Descrição")
                wrk("B1") = New Cell("NúmeroTitulo")
                wrk("C1") = New Cell("Fornecedor")
                wrk("D1") = New Cell("valor")
                wrk("E1") = New Cell("Filial")
                wrk("F1") = New Cell("Pagamento")
                TotalGeral = 0
                TotalVendas = 0
                Dim Lin As Integer = 1


                wrk("A" & Lin) = New Cell("descrição")
                wrk("B" & Lin) = New Cell("NumeroTitulo")
                wrk("C" & Lin) = New Cell("Fornecedor")
                wrk("D" & Lin) = New Cell("Valor")
                wrk("E" & Lin) = New Cell("Filial")
                wrk("F" & Lin) = New Cell("Pagamento")

                Do While rsTmp.Read()
                    Lin = Lin + 1
                    wrk("A" & Lin) = New Cell(rsTmp.Item("descrição").ToString)
                    wrk("B" & Lin) = New Cell(rsTmp.Item("NumeroTitulo").ToString)
                    wrk("C" & Lin) = New Cell(rsTmp.Item("Fornecedor").ToString)
                    wrk("D" & Lin) = New Cell(FormatNumber(rsTmp.Item("Valor"), 2).ToString)
                    wrk("E" & Lin) = New Cell(rsTmp.Item("Filial").ToString)
                    If rsTmp.Item("pagamento") = "1900-01-01" Then
                        wrk("F" & Lin) = New Cell("")
                    Else
                        wrk("F" & Lin) = New Cell(FormataData(Format(CDate(rsTmp.Item("pagamento")), "yyyy-MM-dd")).ToString)
                    End If

                    TotalVendas = TotalVendas + rsTmp.Item("valor")
                    TotalGeral = TotalGeral + rsTmp.Item("valor")


                Loop
            Case "3"
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                Try
                    ' Case 3 collapses all copied titles into one total per document description,
                    ' sorted by description.
                    mysql = " select documentos.descrição as Descrição,sum(valor) as valor from parpagamento,documentos where documentos.documento=tipo group by documentos.descrição order by descrição"

                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    rsTmp = cmd.ExecuteReader
                Catch ex As Exception
                    MsgBox("erro verificando parpagamentos(Resumo)." + Err.Description, vbCritical)
                    Conexao.Close()
                    Cursor = Cursors.Default
                    Exit Sub
                End Try
                TotalGeral = 0
                TotalVendas = 0
                wrk("A1") = New Cell("Descrição")
                wrk("B1") = New Cell("Valor")
                Dim Lin As Integer = 1

                wrk("A1") = New Cell("Descrição")
                wrk("B1") = New Cell("Valor")

                Do While rsTmp.Read()
                    Lin = Lin + 1
                    wrk("A" & Lin) = New Cell(rsTmp.Item("Descrição").ToString)
                    wrk("B" & Lin) = New Cell(FormatNumber(rsTmp.Item("valor"), 2).ToString)


                Loop
            Case "4"
                If Conexao.State = ConnectionState.Closed Then
                    Conexao.Open()
                End If
                Try
                    ' Case 4 totals by branch and due date, so each output row is one branch's
                    ' total for one day.
                    mysql = " select Filial,vencimento,sum(valor) as valor from parpagamento group by filial,vencimento order by vencimento "

                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    rsTmp = cmd.ExecuteReader
                Catch ex As Exception
                    MsgBox("erro verificando parpagamentos(Resumo)." + Err.Description, vbCritical)
                    Conexao.Close()
                    Cursor = Cursors.Default
                    Exit Sub
                End Try
                TotalGeral = 0
                TotalVendas = 0
                Dim acumloj2 As Decimal = 0
                wrk("A1") = New Cell("vencimento")
                ' This layout reads ListaDeEmpresas(0) and (1) directly, so it needs at least two
                ' entries in the list, and only those two branches get their own columns.
                wrk("B1") = New Cell(ListaDeEmpresas(0).Fantasia)
                wrk("C1") = New Cell(ListaDeEmpresas(1).Fantasia)
                wrk("D1") = New Cell("Total")
                Dim Lin As Integer = 1

                wrk("A1") = New Cell("vencimento")
                wrk("B1") = New Cell(ListaDeEmpresas(0).Fantasia)
                wrk("C1") = New Cell(ListaDeEmpresas(1).Fantasia)
                wrk("D1") = New Cell("Total")

                Do While rsTmp.Read()
                    Lin = Lin + 1
                    wrk("A" & Lin) = New Cell(FormataData(Format(CDate(rsTmp.Item("vencimento")), "yyyy-MM-dd")).ToString)
                    ' A row's value goes into the column of the branch whose trimmed Fantasia
                    ' matches; the other branch column gets 0.00, and a row from any third branch
                    ' shows 0.00 in both.
                    If rsTmp.Item("filial").trim = ListaDeEmpresas(0).Fantasia.Trim Then
                        wrk("B" & Lin) = New Cell(FormatNumber(rsTmp.Item("Valor"), 2).ToString)
                    Else
                        wrk("B" & Lin) = New Cell(FormatNumber(0, 2).ToString)

                    End If
                    If rsTmp.Item("filial").trim = ListaDeEmpresas(1).Fantasia.Trim Then
                        wrk("C" & Lin) = New Cell(FormatNumber(rsTmp.Item("Valor"), 2).ToString)
                    Else
                        wrk("C" & Lin) = New Cell(FormatNumber(0, 2).ToString)
                    End If
                    ' Column D is a running total taken before acumloj2 is updated: with values
                    ' 100 then 50, D2 = 100 + 0 = 100 and D3 = 50 + 100 = 150.
                    wrk("D" & Lin) = New Cell(FormatNumber(rsTmp.Item("Valor") + acumloj2, 2).ToString)

                    acumloj2 = acumloj2 + rsTmp.Item("valor")
                Loop

        End Select
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If


        ' The file name adds today's date with slashes turned into hyphens and the time of day
        ' with colons removed, so reports run at different times get different names.
        Dim arq As String = App_Path() & "arquivos\Pagamentos_Filial" & Replace(Today, "/", "-") + "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
        ' The arquivos folder under App_Path is created on first use so Save does not fail on a
        ' missing directory.
        If Directory.Exists(App_Path() & "arquivos") = False Then
            Directory.CreateDirectory(App_Path() & "arquivos")
        End If

        Try
            Dim work As New Independentsoft.Office.Spreadsheet.Workbook
            work.Sheets.Add(wrk)
            ' The workbook holds only the one sheet built above, and the second Save argument is
            ' passed as True.
            work.Save(arq, True)
            ' Process.Start opens the saved file with whatever program the system associates with
            ' xlsx; if saving or opening fails the message below is shown instead.
            System.Diagnostics.Process.Start(arq)
        Catch ex As Exception
            MsgBox("Erro: " + Err.Description)

        End Try
        ' The wait cursor set before the copy pass is restored here on the normal path, and the
        ' completion message appears even after a save error.
        Cursor = Cursors.Default
        MsgBox("Operação concluída.", vbInformation)

    End Sub


End Class
