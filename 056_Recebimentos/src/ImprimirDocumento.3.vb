' Builds and runs the query behind the "Lista de Recebimentos" print job when printing starts.
' Begin_Print picks a status condition from four check boxes: all rows, rows with a Pagamento
' value, rows due on or after DataAtual, or rows due on or before DataAtual. It adds the optional
' client code from txtCod and the optional condition in LinhaTitulo, and writes dates as quoted
' text or as Access #…# literals depending on TipoBcoDados. The results are left open in MyDR, and
' the company name is left open in MyDR2. The report title and page counter are also reset, so
' these shared fields hold this run's data only after the handler has run.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form


    Private Sub Begin_Print(ByVal sender As Object,
ByVal e As System.Drawing.Printing.PrintEventArgs)

        ' The cursor is not set back anywhere in this method, so it stays a wait cursor until
        ' other code changes it.
        Me.Cursor = Cursors.WaitCursor

        ' TipoBcoDados chooses the date syntax: "SQL" gets quoted text dates, and any other value
        ' falls to the Access branch with #-delimited literals.
        If TipoBcoDados = "SQL" Then    'SQL

            ' With CheckTodos no payment or due-date test is added; only the PeriodoRPT range, the
            ' client code and LinhaTitulo limit the rows.
            If CheckTodos.Checked Then

                ' Each status has four cases: client and condition, client only, condition only,
                ' neither. VB And evaluates both sides, which costs nothing here. The client test
                ' uses the untrimmed text, so a code of only spaces counts as present and Val
                ' turns it into 0.
                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Contacontabil.descrição "
                    ' PeriodoRPT is spliced in as the column to test, and both bounds are
                    ' 'dd-MM-yyyy' text; BETWEEN includes both ends.
                    MySql += " from Recebimento,contacontabil where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "'  "
                    ' Pairs each receipt with the contacontabil row whose código equals its
                    ' contabil value, so a receipt with no matching account is left out of the
                    ' result.
                    MySql += " and contabil=contacontabil.código "
                    ' LinhaTitulo is inserted verbatim as a complete condition. Val reads the
                    ' leading number of the trimmed code, so "42" and "42x" both give 42 and text
                    ' with no leading digits gives 0. Rows sort on the OrdemRPT column, then
                    ' NumeroTitulo ascending, which fixes the order of rows with equal sort keys.
                    MySql += " and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    ' Client-only case with no join, so every receipt in the range for that
                    ' IdCliente is returned whether or not it has an account.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    ' Trim is applied here, so a LinhaTitulo of only spaces with no client code
                    ' skips this case and takes the unfiltered one.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "'  and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    ' Neither filter: every receipt whose PeriodoRPT date lies in the range,
                    ' whatever its payment state.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        Else    'ACCESS

            If CheckTodos.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    ' Banco and Agencia are prefixed with recebimento to name their source table
                    ' now that two tables are in the FROM list.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, recebimento.Banco, recebimento.Agencia, Contacontabil.descrição "
                    ' Access literals are written month first as #MM-dd-yyyy#, the reverse of the
                    ' SQL branch's day-first text. Changing this format would silently shift the
                    ' range for any day numbered 12 or below.
                    MySql += " from Recebimento,contacontabil where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "#  "
                    MySql += " and contacontabil.código=contabil "
                    MySql += " and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    ' Client-only Access case; unlike its SQL counterpart it still joins
                    ' contacontabil, so receipts without a matching account are dropped.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, recebimento.Banco, recebimento.Agencia, Contacontabil.descrição "
                    MySql += " from Recebimento,contacontabil "
                    MySql += " where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# "
                    MySql += " and contacontabil.código=contabil "
                    MySql += " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, recebimento.Banco, recebimento.Agencia, Contacontabil.descrição "
                    MySql += "  from Recebimento,contacontabil where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "#  "
                    MySql += " and contacontabil.código=contabil "
                    MySql += " and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else

                    ' With no client or condition, the only limits are the date range and the
                    ' account join.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, recebimento.Banco, recebimento.Agencia, contacontabil.descrição "
                    MySql += " from Recebimento,contacontabil where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# "
                    MySql += " and contacontabil.código=contabil "
                    MySql += " order by " & OrdemRPT & ", NumeroTitulo asc"
                End If

            End If

        End If


        If TipoBcoDados = "SQL" Then    'SQL

            ' Rows count as paid when Pagamento is not null; none of the Pagos cases join
            ' contacontabil.
            If CheckPagos.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Pagamento is not null order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        Else    'ACCESS

            ' Access form of the paid filter, with the same four cases and no join.
            If CheckPagos.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then
                    ' Access tests for null with the isnull function, giving the same row set as
                    ' "is not null" in the SQL branch.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and not isnull(Pagamento) order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        End If


        ' Third status block, overriding the earlier ones when CheckVencer is checked.
        If TipoBcoDados = "SQL" Then    'SQL

            ' Keeps rows whose Vencimento is on or after DataAtual. Pagamento is not tested, so
            ' titles already paid but due later still appear.
            If CheckVencer.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    ' Vencimento is compared with 'yyyy-MM-dd' text while the period bounds use
                    ' 'dd-MM-yyyy', so one query holds two date layouts.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento >= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        Else    'ACCESS

            ' The Access Vencer cases use #MM-dd-yyyy# for DataAtual as well as for the period
            ' bounds.
            If CheckVencer.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    ' Same four-case layout as the SQL branch, with the due-date test placed
                    ' before the optional filters.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento >= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        End If

        ' Last status block, so CheckVencidos takes precedence over every other checked box.
        If TipoBcoDados = "SQL" Then    'SQL

            ' Keeps rows whose Vencimento is on or before DataAtual. A title due exactly on
            ' DataAtual therefore matches both this filter and the Vencer one.
            If CheckVencidos.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    ' No Pagamento test in this case, so paid titles whose due date has passed are
                    ' listed too.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    ' Only this no-filter case also requires pagamento to be null, so the three
                    ' cases above include paid titles and this one does not.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between '" & Format(DateInicial.Value, "dd-MM-yyyy") & "' and '" & Format(DateFinal.Value, "dd-MM-yyyy") & "' and Vencimento <= '" & Format(DataAtual.Value, "yyyy-MM-dd") & "' and pagamento is null order by " & OrdemRPT & ", NumeroTitulo asc"

                End If

            End If

        Else    'ACCESS

            ' Access form of the overdue filter, with #-delimited DataAtual.
            If CheckVencidos.Checked Then

                If txtCod.Text <> "" And LinhaTitulo <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf txtCod.Text <> "" And LinhaTitulo = "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and IdCliente = " & Val(Trim(txtCod.Text)) & " order by " & OrdemRPT & ", NumeroTitulo asc"

                ElseIf Trim(LinhaTitulo) <> "" Then

                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and " & LinhaTitulo & " order by " & OrdemRPT & ", NumeroTitulo asc"

                Else
                    ' As in the SQL branch, only the unfiltered case excludes rows that have a
                    ' pagamento value.
                    MySql = "select CCusto, IDCliente, OBS, Vendedor, CodRepres, ComissVend, ComissRepres, Tipo, NumeroTitulo, Valor, Emissao, Vencimento, Pagamento, NumOrigem, Banco, Agencia, Conta from Recebimento where " & PeriodoRPT & " between #" & Format(DateInicial.Value, "MM-dd-yyyy") & "# and #" & Format(DateFinal.Value, "MM-dd-yyyy") & "# and Vencimento <= #" & Format(DataAtual.Value, "MM-dd-yyyy") & "# and pagamento is null order by " & OrdemRPT & ", NumeroTitulo asc"

                End If
            End If

        End If

        ' Runs whatever MySql holds after the four blocks, on the shared Conexao connection.
        cmd = New OleDbCommand(MySql, Conexao)
        ' Opens through the command's connection, which is Conexao. OleDbConnection.Open throws if
        ' that connection is already open, so it must be closed when a print job starts.
        cmd.Connection.Open()
        ' The reader is kept in MyDR rather than a local, so it and Conexao stay open after this
        ' handler returns.
        MyDR = cmd.ExecuteReader

        ' The company record is read over a separate connection built from
        ' ConnectionStringEmpresa2, so two readers are open at the same time on two connections.
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa2)
        ' The trimmed CódigoDaEmpresa is spliced in without quotes, so it is compared as an
        ' unquoted literal against Código.
        MySql2 = "select Empresa from Empresa where Código = " & Trim(CódigoDaEmpresa) & "" & ""
        cmd2 = New OleDbCommand(MySql2, ConexaoEmpresa)
        cmd2.Connection.Open()
        ' No Read is called here, so MyDR2 is left positioned before its first row.
        MyDR2 = cmd2.ExecuteReader

        ' Fixed title, the same whichever status box produced the query.
        RelatorioTitulo = "Lista de Recebimentos"

        ' Reset here so that each print run, including a repeat print from the same form, numbers
        ' its pages from 1.
        paginaAtual = 1

    End Sub

End Class
