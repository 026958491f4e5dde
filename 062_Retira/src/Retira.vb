' Turns a customer's open withdrawal rows (table Retirada) into one new order in the Pedidos
' table, built from the rows the grid and the filter boxes select. The method checks the grid and
' the options, then builds a grouped SELECT for one of four filter modes: everything, a date
' range, a date range plus an order range, or an order range alone. It reserves the next order
' number, inserts one item row for each group with a positive quantity, and then inserts a header
' row carrying the totals gathered in that loop. Last, it marks the source rows with flag 'A' and
' the new number. The SQL text, command, connection, order number, totals and item counter live in
' shared fields outside this method; the totals and the item counter are set back to zero at the
' end so the next run starts clean.
Imports System.Data.OleDb
Partial Public Class Retira
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole grouping in one pass. Each exit taken before the order number is reserved
    ''' leaves Pedidos and Retirada untouched.
    ''' </summary>
    Public Sub AgrupandoProdutos()

        Dim Tudo As String = ""
        Dim codigosAgrupados As New List(Of String)
        Dim pedidoAgrupado As String = ""
        ' Values for the positional "?" placeholders of the grouped query. They must be added in
        ' the same order as the placeholders appear in the SQL text, because OleDb matches
        ' parameters by position, not by name.
        Dim filtroValores As New List(Of String)
        If dgvRetira.Rows.Count = 0 Then
            MsgBox("Sem Registros.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Grouping is allowed only while the open-withdrawals option is checked.
        If rdbEmAberto.Checked = False Then
            MsgBox("opção inválida.", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' With no row selected, the user must confirm grouping everything listed. Any selection
        ' sets "seleção", which is refused further down, after the connection is opened and the
        ' first log line is written.
        If dgvRetira.SelectedRows.Count = 0 Then
            If MsgBox("Atenção! Deseja agrupar todos os pedidos listados?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbNo Then
                Exit Sub
            Else
                Tudo = "todos"
            End If


        Else
            Tudo = "seleção"
        End If

        RetiraModulo.Conexao = New OleDbConnection(ConnectionString)

        If Conexao.State = ConnectionState.Closed Then Conexao.Open()

        MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " -  Agrupando Retira do cliente: " & txtCodCliente.Text, App_Path() & "LogRetira.dat")

        ' Becomes true when at least one grid row is selected; only then is the check for an
        ' earlier grouping skipped.
        Dim verificaAgrupado As Boolean = False
        For Each ROW In dgvRetira.Rows
            If ROW.Selected = True Then
                verificaAgrupado = True
            End If
        Next
        If verificaAgrupado = False Then
            ' The first row that already has a grouped order number triggers a warning. Answering
            ' No ends the method; answering Yes logs that number and stops the scan, so the prompt
            ' appears at most once.
            For Each ROW In dgvRetira.Rows
                If dgvRetira.Rows(ROW.index).Cells("pedidoAgrupado").Value.ToString <> "" Then
                    pedidoAgrupado = dgvRetira.Rows(ROW.index).Cells("pedidoAgrupado").Value.ToString
                    If MsgBox("Atenção! Já existem pedidos agrupados para este cliente, Deseja gerar novo agrupamento?.", MsgBoxStyle.Critical + MsgBoxStyle.YesNo) = vbNo Then
                        Exit Sub
                    Else
                        MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " " & "- Pedido anterior agrupado: " & pedidoAgrupado & ", " & "Reagrupado retira do cliente: " & txtCodCliente.Text, App_Path() & "LogRetira.dat")
                        Exit For
                    End If

                End If
            Next
        End If


        ' Grouping by a row selection is refused; only the filter boxes decide which rows are
        ' grouped.
        If Tudo = "seleção" Then
            MsgBox("Opção não permitida, selecionar período para agrupamento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If


        ' "  /  /" is the text of an empty date mask. With both dates and both order numbers
        ' blank, every open row of the customer is grouped.
        If txtDataInicial.Text = "  /  /" And txtDataFinal.Text = "  /  /" And txtPedidoInicial.Text = "" And txtPedidoFinal.Text = "" Then
            Me.Cursor = Cursors.WaitCursor
            BtnAgrupar.Enabled = False
            Tudo = "todos"
            ' Rows flagged 'P' are excluded, and products are joined on estoque_codigo. Valor is
            ' grouped, not summed, so SomaValor is the unit price, and the same product at two
            ' prices yields two groups. The SQL backend compares cliente directly, while the other
            ' backend compares int(cliente).
            Sql = " SELECT Cliente as Cli, produto as Pro,estoque_descrição, valor AS SomaValor,sum(qte) AS SomaQte, sum(desconto) as Desconto,vendedor "
            Sql = Sql & " from Retirada, produtos "
            Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto "
            Sql = Sql & " GROUP BY cliente, produto,estoque_descrição, valor,vendedor "

            If TipoBcoDados = "SQL" Then
                Sql = Sql & " HAVING cliente = ?"
            Else
                Sql = Sql & " HAVING int(cliente) = ?"
            End If
            filtroValores.Add(txtCodCliente.Text)

            MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira do cliente:  " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

        ElseIf txtDataInicial.Text <> "  /  /" And txtDataFinal.Text <> "  /  /" And txtPedidoInicial.Text = "" And txtPedidoFinal.Text = "" Then

            ' Closes the connection and exits when either date fails to parse; a start date later
            ' than the end date also exits.
            If Not IsDate(txtDataInicial.Text) Or Not IsDate(txtDataFinal.Text) Then
                MsgBox("Data Inválida.", MsgBoxStyle.Information, "Garmevio")
                Conexao.Close()
                Exit Sub
            ElseIf DateValue(txtDataInicial.Text) > DateValue(txtDataFinal.Text) Then
                MsgBox("Data Inicial Maior Que Data Final.", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                BtnAgrupar.Enabled = False
                ' The dates are kept in shared fields because the flag update after the inserts
                ' filters on them again.
                DInicial = txtDataInicial.Text
                Dfinal = txtDataFinal.Text
                Tudo = "período"

                Sql = " SELECT Cliente as Cli, produto as Pro,estoque_descrição, valor AS SomaValor, Sum(qte) AS SomaQte, sum(desconto) as Desconto,vendedor "
                Sql = Sql & " from Retirada, produtos "
                If TipoBcoDados = "SQL" Then
                    ' The SQL backend gets the dates as quoted strings from ConverteDataSQL; the
                    ' other backend gets #MM/dd/yyyy# literals.
                    Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  data>='" & ConverteDataSQL(DInicial) & "' And data<='" & ConverteDataSQL(Dfinal) & "' "
                Else
                    Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  data>=#" & Format(DInicial, "MM/dd/yyyy") & "# And data<=#" & Format(Dfinal, "MM/dd/yyyy") & "# "
                End If
                Sql = Sql & " GROUP BY cliente, produto,estoque_descrição, valor,vendedor "

                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " HAVING cliente = ?"
                Else
                    Sql = Sql & " HAVING int(cliente) = ?"
                End If
                filtroValores.Add(txtCodCliente.Text)
                MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira do cliente:  " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")
            End If


        ElseIf IsDate(txtDataInicial.Text) And IsDate(txtDataFinal.Text) And txtPedidoInicial.Text <> "" And txtPedidoFinal.Text <> "" Then

            DInicial = txtDataInicial.Text
            Dfinal = txtDataFinal.Text
            Me.Cursor = Cursors.WaitCursor
            BtnAgrupar.Enabled = False
            Tudo = "dataEpedido"
            Sql = " SELECT Cliente as Cli, produto as Pro, estoque_descrição,valor AS SomaValor,  Sum(qte) AS SomaQte, sum(desconto) as Desconto,vendedor "
            Sql = Sql & " from Retirada, produtos "
            If TipoBcoDados = "SQL" Then
                Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  data>='" & ConverteDataSQL(DInicial) & "' And data<='" & ConverteDataSQL(Dfinal) & "' and Pedido >= ?  and  Pedido <= ?"
            Else
                Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  data>=#" & Format(DInicial, "MM/dd/yyyy") & "# And data<=#" & Format(Dfinal, "MM/dd/yyyy") & "#  and val(Pedido) >= ?  and  val(Pedido) <= ?"
            End If
            ' The two order-range values are added before the customer code because their
            ' placeholders sit in WHERE, ahead of the one in HAVING.
            filtroValores.Add(txtPedidoInicial.Text)
            filtroValores.Add(txtPedidoFinal.Text)

            Sql = Sql & " GROUP BY cliente, produto,estoque_descrição, valor,vendedor "
            If TipoBcoDados = "SQL" Then
                Sql = Sql & " HAVING cliente = ?"
            Else
                Sql = Sql & " HAVING int(cliente) = ?"
            End If
            filtroValores.Add(txtCodCliente.Text)
            MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira do cliente: " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

        ElseIf txtDataInicial.Text = "  /  /" Or txtDataFinal.Text = "  /  /" Then

            If txtPedidoInicial.Text <> "" Or txtPedidoFinal.Text <> "" Then
                Me.Cursor = Cursors.WaitCursor
                BtnAgrupar.Enabled = False

                MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira por pedido: " & txtPedidoInicial.Text & " a " & txtPedidoFinal.Text & ", Cliente:   " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

                Tudo = "pedido"

                Sql = " SELECT Cliente as Cli, produto as Pro, estoque_descrição,valor AS SomaValor,  Sum(qte) AS SomaQte, sum(desconto) as Desconto,vendedor "
                Sql = Sql & " from Retirada, produtos "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  Pedido >= ?  and  Pedido <= ?"
                Else
                    Sql = Sql & " WHERE Retirada.flag <>'P' and estoque_codigo=produto and  val(Pedido) >= ?  and  val(Pedido) <= ?"
                End If
                filtroValores.Add(txtPedidoInicial.Text)
                filtroValores.Add(txtPedidoFinal.Text)
                Sql = Sql & " GROUP BY cliente, produto,estoque_descrição, valor,vendedor "
                If TipoBcoDados = "SQL" Then
                    Sql = Sql & " HAVING cliente = ?"
                Else
                    Sql = Sql & " HAVING int(cliente) = ?"
                End If
                filtroValores.Add(txtCodCliente.Text)
                MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira do cliente: " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

            End If
        End If

        ' No branch added a value, so nothing was selected. For example, both dates filled with
        ' only one order number matches none of the four conditions and lands here.
        If filtroValores.Count = 0 Then
            MsgBox("Informe o período e/ou a faixa de pedidos.", MsgBoxStyle.Information, "Garmevio")
            Conexao.Close()
            Exit Sub
        End If

        Try

            ' The new order number is one more than the largest número in pedidos. The reader is
            ' closed before the UPDATE that stores the number in status.PedidoVenda runs on the
            ' same connection.
            MySql = "Select max(número)+1 as UltNumero from pedidos"
            cmd = New OleDbCommand(MySql, RetiraModulo.Conexao)

            MyDrUltPed = cmd.ExecuteReader

            If MyDrUltPed.Read Then
                UltNumero = MyDrUltPed.Item("UltNumero")
                MyDrUltPed.Close()
                MySql = "Update status set PedidoVenda = " & UltNumero & ""
                cmd = New OleDbCommand(MySql, RetiraModulo.Conexao)
                cmd.ExecuteNonQuery()
            End If
            MyDrUltPed.Close()

        Catch ex As Exception
            MsgBox("erro ao criar número do pedido.", MsgBoxStyle.Critical)
            If MyDrUltPed IsNot Nothing Then MyDrUltPed.Close()
            Me.Cursor = Cursors.Default
            BtnAgrupar.Enabled = True
            Exit Sub
        End Try

        Try

            If Conexao.State = ConnectionState.Closed Then Conexao.Open()

            cmd = New OleDb.OleDbCommand(Sql, Conexao)
            For Each valor As String In filtroValores
                ' Every filter value goes through CLng, so the order numbers and the customer code
                ' must be numeric text.
                cmd.Parameters.AddWithValue("?", CLng(valor))
            Next

            MyDrGroup = cmd.ExecuteReader
            ' No matching groups means no rows are inserted; the reserved number stays in status.
            If MyDrGroup.HasRows = False Then
                MsgBox("registros não encontrados", MsgBoxStyle.Critical)
                MyDrGroup.Close()
                Me.Cursor = Cursors.Default
                BtnAgrupar.Enabled = True
                Exit Sub
            End If
            Do While MyDrGroup.Read
                ' Only groups whose summed quantity is above zero become items and count toward
                ' the totals. Groups that net to zero or below are skipped, yet their source rows
                ' are still flagged later.
                If MyDrGroup.Item("somaqte") > 0 Then

                    ' Looks the seller up in vendedores. When the seller is missing, the user is
                    ' warned and seller 1 is used for the item.
                    Sql = "Select código from vendedores where código =" & MyDrGroup.Item("vendedor")
                    cmd = New OleDbCommand(Sql, Conexao)
                    MyDR = cmd.ExecuteReader
                    If MyDR.Read Then
                        Vendedor = MyDR.Item("código")
                    Else
                        MsgBox("Atenção! verificar cadastro de vendedores: " & MyDrGroup.Item("vendedor"))
                        Vendedor = 1
                    End If
                    MyDR.Close()

                    Cliente = MyDrGroup.Item("Cli")
                    Produtos = MyDrGroup.Item("Pro")
                    ' Item numbers run 1, 2, 3… within the order. This depends on the counter
                    ' being zero on entry, which the resets at the end and in the header error
                    ' path keep true.
                    ContaLançamento = ContaLançamento + 1

                    Try

                        If TipoBcoDados = "SQL" Then

                            ' The SQL branch turns decimal commas into points, and drops '.' from
                            ' the value before doing so. For example, "12,50" becomes "12.50". The
                            ' two placeholders take the customer code and then the product
                            ' description, in that order.
                            Sql = " INSERT INTO Pedidos(Número, Lançamento, Produto, Cliente, Vendedor, qte, Valor, Desconto, Acrescimo, data, Pagto, Operação, "
                            Sql = Sql & "Status, Hora, nome, Transporte, Condição, PerIcms, ValIcms, PerIpi, ValIpi,statuspedido,descrição,cancelado,cupom) "
                            Sql = Sql & "values ('" & UltNumero & "', '" & ContaLançamento & "', '" & Produtos & "', ?," & Vendedor & ", "
                            Sql = Sql & "'" & MyDrGroup.Item("SomaQte").ToString.Replace(",", ".") & "', '" & MyDrGroup.Item("SomaValor").ToString.Replace(".", "").Replace(",", ".") & "', '" & MyDrGroup.Item("Desconto").ToString.Replace(",", ".") & "', '0', '" & ConverteDataSQL(Today.ToShortDateString) & "', '0', '" & opNota & "', '0', "
                            ' The remaining columns get fixed literals: the name 'Agrupa Retira',
                            ' PerIcms '7' and statuspedido '00'.
                            Sql = Sql & "'" & TimeOfDay & "' , 'Agrupa Retira', '0', '0', '7', '0', '0', '0','00',?,'0','0')"

                        Else
                            Sql = " INSERT INTO Pedidos(Número, Lançamento, Produto, Cliente, Vendedor, qte, Valor, Desconto, Acrescimo, data, Pagto, Operação, "
                            Sql = Sql & "Status, Hora, nome, Transporte, Condição, PerIcms, ValIcms, PerIpi, ValIpi,statuspedido,descrição,cancelado,cupom) "
                            Sql = Sql & "values ('" & UltNumero & "', '" & ContaLançamento & "', '" & Produtos & "', ?," & Vendedor & ", "
                            Sql = Sql & "'" & MyDrGroup.Item("SomaQte") & "', '" & MyDrGroup.Item("SomaValor") & "', '" & MyDrGroup.Item("Desconto") & "', '0', '" & Today & "', '0', '" & opNota & "', '0', "
                            Sql = Sql & "'" & TimeOfDay & "' , 'Agrupa Retira', '0', '0', '7', '0', '0', '0','00',?,'0','0')"

                        End If

                        cmd = New OleDb.OleDbCommand(Sql, Conexao)
                        cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
                        cmd.Parameters.AddWithValue("?", MyDrGroup.Item("estoque_descrição").ToString)
                        cmd.ExecuteNonQuery()

                    Catch ex As Exception
                        ' The error is rethrown to the outer handler, which only shows a message.
                        ' Items inserted before the failure stay in Pedidos, because no
                        ' transaction wraps the inserts.
                        MsgBox("erro ao gerar item do pedido: " & UltNumero & " item: " & Produtos & " " & Err.Description, MsgBoxStyle.Critical)
                        Throw

                    End Try

                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retira ( Baixados ) do cliente: " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

                    ' The line value is unit price times summed quantity, less the group discount.
                    ' For example, price 10, quantity 3 and discount 2 add 28 to ValorTotalPed and
                    ' 3 to TotalProdPed.
                    ValorProXQte = MyDrGroup.Item("SomaValor") * MyDrGroup.Item("somaqte")

                    ValorTotalPed = (ValorTotalPed + ValorProXQte) - MyDrGroup.Item("desconto")
                    'Calculo de totais do pedido
                    ValorTotalDesc = ValorTotalDesc + MyDrGroup.Item("desconto")

                    QteProd = MyDrGroup.Item("Somaqte")
                    TotalProdPed = TotalProdPed + QteProd

                End If

            Loop
            MyDrGroup.Close()

            For Each row In dgvRetira.Rows
                ' Gathers the distinct first-column values of every grid row, not only the grouped
                ' ones, to list them in the header's Obs field.
                If Not codigosAgrupados.Contains(row.cells(0).value.ToString) Then
                    codigosAgrupados.Add(row.cells(0).value.ToString)
                End If
            Next
            Dim abc As String = String.Join(",", codigosAgrupados)
            MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - " & "Pedido Retira" & UltNumero & "Agrupado Com Sucesso, pedidos: " & abc, App_Path() & "logRetira.dat")

            ' The full list goes to the log, but only its first 200 characters go into Obs.
            abc = Mid(abc, 1, 200)

            Try

                ' The header row uses Lançamento 0 and Produto '00000'. Its seller and, on the
                ' non-SQL backend, its customer come from the last group read. In the SQL branch
                ' the formatted total "1.234,50" becomes "1234.50".
                If TipoBcoDados = "SQL" Then

                    Sql = " INSERT INTO Pedidos(Número, Lançamento, Produto, Cliente, Vendedor, qte, Valor, Desconto, Acrescimo, data, Pagto, Operação, "
                    Sql = Sql & " Status, Hora, Transporte, Condição, Obs, SeuPedido, PerIcms, ValIcms, PerIpi, ValIpi,statuspedido,cancelado,cupom) "
                    Sql = Sql & "values ('" & UltNumero & "', 0, '00000',?," & Vendedor & ", '" & TotalProdPed.ToString.Replace(",", ".") & "', "
                    Sql = Sql & "'" & Format((ValorTotalPed), "###,##0.00").ToString.Replace(".", "").Replace(",", ".") & "', '" & Format((ValorTotalDesc), "###,##0.00").ToString.Replace(".", "").Replace(",", ".") & "', '0', '" & ConverteDataSQL(Today.ToShortDateString) & "', '0', '" & opNota & "', '0', '" & TimeOfDay & "' , '0', "
                    Sql = Sql & "'0', 'Agrupa Retira: " & abc & "', '0', '0', '0', '0', '0','00','0','0')"
                Else

                    Sql = " INSERT INTO Pedidos(Número, Lançamento, Produto, Cliente, Vendedor, qte, Valor, Desconto, Acrescimo, data, Pagto, Operação, "
                    Sql = Sql & " Status, Hora, Transporte, Condição, Obs, SeuPedido, PerIcms, ValIcms, PerIpi, ValIpi,statuspedido,cancelado,cupom) "
                    Sql = Sql & "values ('" & UltNumero & "', 0, '00000'," & Cliente & "," & Vendedor & ", '" & TotalProdPed & "', "
                    Sql = Sql & "'" & Format((ValorTotalPed), "###,##0.00") & "', '" & Format((ValorTotalDesc), "###,##0.00") & "', '0', '" & Today & "', '0', '" & opNota & "', '0', '" & TimeOfDay & "' , '0', "
                    Sql = Sql & "'0', 'Agrupa Retira: " & abc & "', '0', '0', '0', '0', '0','00','0','0')"
                End If
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                ' Only the SQL text has a customer placeholder; the other branch writes Cliente
                ' into the text.
                If TipoBcoDados = "SQL" Then
                    cmd.Parameters.AddWithValue("?", CLng(txtCodCliente.Text))
                End If
                cmd.ExecuteNonQuery()
                ' This log line goes to the database folder, found by removing "emp01.mdb" from
                ' BancoDeDados, rather than to App_Path.
                MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - " & "Pedido Retira" & UltNumero & "Agrupado Com Sucesso.", Replace(BancoDeDados, "emp01.mdb", "") & "logRetira.dat")

            Catch ex As Exception
                ' A failed header leaves the inserted items in place, but resets the totals and
                ' the item counter so the next run starts from zero.
                MsgBox("erro criando header do pedido.", MsgBoxStyle.Critical)
                Me.Cursor = Cursors.Default
                BtnAgrupar.Enabled = True
                ValorTotalPed = 0
                TotalProdPed = 0
                ValorTotalDesc = 0
                ContaLançamento = 0
                Exit Sub
            End Try



            ' The four flag-update branches test the same boxes as the query branches, in a
            ' different order. Each combination still reaches the matching mode; for example,
            ' valid dates plus both order numbers fail the second and third tests and reach the
            ' last one.
            If txtDataInicial.Text = "  /  /" And txtDataFinal.Text = "  /  /" And txtPedidoInicial.Text = "" And txtPedidoFinal.Text = "" Then

                If TipoBcoDados = "SQL" Then
                    ' Marks every non-'P' row of the customer with flag 'A' and the new order
                    ' number. Rows flagged 'A' by an earlier grouping are included too, which is
                    ' what regrouping relies on.
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where cliente = '" & Cliente & "' and flag <> 'P' "
                Else
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where int(cliente) = '" & Cliente & "' and flag <> 'P' "
                End If
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Try
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando todas as retiras em aberto do cliente: " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

                Catch ex As Exception
                    ' A failed flag update only shows a message; the order already exists, and the
                    ' success message below is still shown.
                    MsgBox("Erro durante atualização de Flag." + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
                End Try

            ElseIf txtDataInicial.Text <> "  /  /" And txtDataFinal.Text <> "  /  /" And txtPedidoInicial.Text = "" And txtPedidoFinal.Text = "" Then

                If TipoBcoDados = "SQL" Then
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where  data>='" & ConverteDataSQL(DInicial) & "' And data<='" & ConverteDataSQL(Dfinal) & "' AND cliente = '" & Cliente & "' and flag <> 'P' "
                Else
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where  data>=#" & Format(DInicial, "MM/dd/yyyy") & "# And data<=#" & Format(Dfinal, "MM/dd/yyyy") & "# AND int(cliente) = '" & Cliente & "' and flag <> 'P' "
                End If
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Try
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retiras em aberto do cliente: " & txtCodCliente.Text & " - " & "no período: " & Sql, App_Path() & "LogRetira.dat")

                Catch ex As Exception
                    MsgBox("Erro durante atualização de Flag." + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
                End Try

            ElseIf txtDataInicial.Text = "  /  /" Or txtDataFinal.Text = "  /  /" Then

                If TipoBcoDados = "SQL" Then
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where  Pedido >= ?  and  Pedido <= ? AND cliente = '" & Cliente & "' and flag <> 'P' "
                Else
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado='" & UltNumero & "' where Pedido >= ?  and  Pedido <= ? And Int(Cliente) = '" & Cliente & "' and flag <> 'P' "
                End If
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                ' The order-range values are bound as the raw text from the boxes, in placeholder
                ' order.
                cmd.Parameters.AddWithValue("?", txtPedidoInicial.Text)
                cmd.Parameters.AddWithValue("?", txtPedidoFinal.Text)

                Try
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retiras por faixa de pedido em aberto do cliente: " & txtCodCliente.Text & " - " & "no período: " & Sql, App_Path() & "LogRetira.dat")

                Catch ex As Exception
                    MsgBox("Erro durante atualização de Flag." + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
                End Try

            ElseIf IsDate(txtDataInicial.Text) And IsDate(txtDataFinal.Text) And txtPedidoInicial.Text <> "" And txtPedidoFinal.Text <> "" Then

                If TipoBcoDados = "SQL" Then
                    ' Fully parameterised, the six values must follow the placeholder order:
                    ' number, the two dates, the two order numbers, then the customer.
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado = ? where data >= ? And data <= ? and Pedido >= ? and Pedido <= ? AND cliente = ? and flag <> 'P' "
                Else
                    Sql = "Update Retirada set flag = 'A',pedidoAgrupado = ? where data >= ? And data <= ? and val(Pedido) >= ? and val(Pedido) <= ? AND int(cliente) = ? and flag <> 'P' "
                End If
                cmd = New OleDb.OleDbCommand(Sql, Conexao)
                cmd.Parameters.AddWithValue("?", UltNumero)
                cmd.Parameters.AddWithValue("?", DInicial)
                cmd.Parameters.AddWithValue("?", Dfinal)
                cmd.Parameters.AddWithValue("?", CLng(txtPedidoInicial.Text))
                cmd.Parameters.AddWithValue("?", CLng(txtPedidoFinal.Text))
                cmd.Parameters.AddWithValue("?", CLng(Cliente))

                Try
                    cmd.CommandText = Sql
                    cmd.ExecuteNonQuery()
                    MeuLog.log(Now & " " & Environment.MachineName & " - Usuário: " & CodigoDoUsuario & " - Agrupando Retiras por período e faixa de pedido em aberto do cliente: " & txtCodCliente.Text & " - " & Sql, App_Path() & "LogRetira.dat")

                Catch ex As Exception
                    MsgBox("Erro durante atualização de Flag." + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
                End Try

            End If

            ' Reports the order number and ValorTotalPed, the net total of the items.
            MsgBox("Pedido Gerado N° " & UltNumero & " No Valor de: " & Format(ValorTotalPed, "###,##0.00"), MsgBoxStyle.Information)


        Catch ex As Exception
            MsgBox("Erro Durante Agrupamento de Produtos: " + ex.Message.ToString, MsgBoxStyle.Critical, "Garmevio")
            ' Any error in the grouping block ends here; the open group reader is closed if
            ' needed.
            If MyDrGroup IsNot Nothing AndAlso Not MyDrGroup.IsClosed Then MyDrGroup.Close()

        End Try
        ' Always runs after the main block: it restores the cursor and the button, then fires
        ' cmdConfirma's Click handler. It clears the shared totals and counter, which would
        ' otherwise carry over into the next grouping.
        Me.Cursor = Cursors.Default
        BtnAgrupar.Enabled = True
        Me.cmdConfirma.PerformClick()
        ValorTotalPed = 0
        TotalProdPed = 0
        ValorTotalDesc = 0
        ContaLançamento = 0

    End Sub

End Class
