''' <summary>
''' Edits one order line in Pedido1. It can bill all or part of the line's quantity, record the
''' invoice data, or cancel the line. Button1_Click checks the entered quantities and the product's
''' stock. When only part is billed, it cuts the line down to the billed amount, and
''' VerificarLançamento picks the next lançamento number so that the remainder is inserted as a new
''' line. The SQL statements share ConexaoWped and cmd: the connection is opened when closed and
''' closed after each successful statement. Afterwards frmTelaPedidos, whose current grid row
''' supplies the new line's prices, is refreshed and the form closes.
''' </summary>
Public Class FrmFaturarParcial
    ''' <summary>
    ''' Set by VerificarLançamento. It is True only when the max-lançamento query returned a row, so
    ''' Button1_Click inserts the split line only when Lançamento holds a freshly computed number.
    ''' </summary>
    Private lançamentoLido As Boolean

    ''' <summary>
    ''' Closes without writing anything to the database.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Enter moves focus along the entry order: product code, quantity, amount to bill.
    ''' </summary>
    Private Sub TxtCodPro_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtCodPro.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtQtde.Focus()
        End If
    End Sub

    Private Sub TxtCodPro_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtCodPro.KeyPress

    End Sub

    Private Sub TxtCodPro_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtCodPro.TextChanged

    End Sub

    Private Sub TxtQtde_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtQtde.KeyDown
        If e.KeyCode = Keys.Enter Then
            TxtFaturar.Focus()
        End If
    End Sub

    Private Sub TxtQtde_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtQtde.TextChanged

    End Sub

    ''' <summary>
    ''' Turns any value into text by concatenation, with Nothing giving an empty string, so every
    ''' parameter built with it is a String.
    ''' </summary>
    Private Function Texto(ByVal valor As Object) As String
        Return "" & valor
    End Function

    Private Function Numero(ByVal texto As String) As Double
        Dim valor As Double = 0
        Double.TryParse(texto, valor)
        Return valor
    End Function

    ''' <summary>
    ''' Saves the edit in this order: the cancellation shortcut, the quantity checks, the date
    ''' check, the product and stock check, then either the split-and-update path (Faturar &gt; 0)
    ''' or a plain update, and finally the parent refresh. A failed check shows a message and
    ''' returns before any SQL runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim produto As New BLL.Produtos
        Dim objproduto As New Model.Produtos
        Dim Diferença As Decimal = 0
        Dim Fatu As Decimal = 0
        ' Cancelling skips every quantity and stock check below and closes the window after
        ' CancelarItem returns, unless it refused the cancellation.
        If Me.CheckBox1.Checked = True Then
            CancelarItem()
            ' CancelarItem reports nothing back, so its two refusal conditions are tested again
            ' here. Only when both pass is the cancellation taken as done and the parent
            ' refreshed.
            If Trim(Me.TxtObsCancelar.Text) = "" OrElse CDbl(Me.TxtFaturado.Text) > 0 Then Exit Sub
            frmTelaPedidos.AtualizaTela_TB1()
            Me.Close()
            Exit Sub
        End If
        ' An empty quantity is reset to 0 and refused, keeping the CDbl conversions below on
        ' numeric text.
        If Trim(Me.TxtQtde.Text) = "" Then

            Me.TxtQtde.Text = 0
            MsgBox("Quantidade Inválida.", 16)
            Me.TxtQtde.Focus()
            Exit Sub
        End If

        ' A blank amount to bill becomes 0, which later sends the save down the plain-update path.
        If Trim(Me.TxtFaturar.Text) = "" Then
            Me.TxtFaturar.Text = 0

        End If

        ' Numero reads the number in the current culture and gives 0 for empty text, so blank
        ' Faturado counts as 0 in these checks.
        If Numero(Me.TxtFaturar.Text) > Numero(Me.TxtQtde.Text) Then
            MsgBox("Quantidade a Faturar Inválida.", 16)
            Me.TxtFaturar.Focus()
            Exit Sub
        End If


        ' What is billed now plus what was billed before may not exceed the quantity. Qtde 10,
        ' Faturado 3 and Faturar 8 give -1 and are refused; Faturar 7 gives 0 and passes.
        If Numero(Me.TxtQtde.Text) - Numero(Me.TxtFaturar.Text) - Numero(Me.TxtFaturado.Text) < 0 Then
            MsgBox("Quantidade a Faturar Inválida.", 16)
            Me.TxtFaturar.Focus()
            Exit Sub

        End If

        ' The emission date is optional. It is validated only when typed, and IsDate reads it in
        ' the current culture.
        If Me.txtEmissão.Text.Trim <> "" Then
            If Not IsDate(Me.txtEmissão.Text) Then
                MsgBox("Data de emissão inválida, utilizar o formato xx/xx/xxxx.", 16)
                txtEmissão.Focus()
                Exit Sub
            End If
        End If


        ' Reads the product by the code in TxtCodPro. The stock figures and the description used
        ' for the inserted line come from this object.
        Dim estoques = CType(produto.ConsultarProdutoPorCódigo(Me.TxtCodPro.Text), Model.Produtos)


        If estoques Is Nothing Then
            MsgBox("Erro Durante Leitura do Produto.", 16)

            Exit Sub

        End If

        ' Freight lines skip the stock check. Otherwise, when the EstoqueZero setting is N, stock
        ' is Estoque_Anterior + entradas − Saídas, and billing more than that is refused: 5 + 10 −
        ' 12 = 3 refuses a bill of 4.
        If UCase(Me.LblDescrição.Text) <> "FRETE" Then

            If UCase(Fu_le_Meuini("Produtos", "EstoqueZero", 3)) = "N" Then
                If CDbl(Me.TxtFaturar.Text) > 0 Then
                    If (CDec(estoques.Estoque_Anterior) + estoques.entradas) - estoques.Saídas < CDbl(Me.TxtFaturar.Text) Then
                        MsgBox("Produto Não Possui Estoque Para Faturar : " & CDec((estoques.Estoque_Anterior) + (estoques.entradas) - estoques.Saídas) & ", Operação Cancelada.", 16)

                        Exit Sub
                    End If
                End If
            End If
        End If


        ' Fim d processo
        If CDbl(Me.TxtFaturar.Text) > 0 Then
            ' Diferença is the unbilled remainder, and TxtQtde is cut to the billed amount: Qtde
            ' 10 and Faturar 4 give Diferença 6 and TxtQtde 4.
            Diferença = CDbl(Me.TxtQtde.Text) - CDbl(Me.TxtFaturar.Text)
            Me.TxtQtde.Text = CDbl(Me.TxtQtde.Text) - (Diferença)

            '*******MÓDULO PARA GERAR UMA SEGUNDA LINHA********
            If Diferença > 0 Then
                ' Gets the number for the new line. If the number could not be read, the box is
                ' restored (4 + 6 = 10) and nothing is written.
                VerificarLançamento()
                If Not lançamentoLido Then
                    ConexaoWped.Close()
                    Me.TxtQtde.Text = CDbl(Me.TxtQtde.Text) + Diferença
                    Exit Sub
                End If
                '*******MÓDULO PARA ARMAZENAR OS ITENS NA PEDIDO1*******
                ModuloPedidos.Desconto1 = 0
                ModuloPedidos.SubTotal1 = 0
                ModuloPedidos.ValorProduto1 = 0
                ' OleDb binds the ? placeholders by position, so the AddWithValue calls below must
                ' follow the column list order; their @ names are only labels.
                Sql = " INSERT INTO Pedido1(Produto,lançamento, Descrição,Cliente, qte, valor, desconto, total, Data, pagto, Status, PerIcms, PerIpi, ValIcms, ValIpi, tabela,Descrição2,datadeentrega,faturar,faturado,faltas,itemcompra,obs)"
                Sql = Sql & "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"

                Try
                    cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
                    cmd.CommandText = (Sql)
                    ' Price, discount, table, second description, delivery date and purchase item
                    ' come from the parent grid's current row, which is taken to be the line being
                    ' split. qte and faltas both get the remainder (6 in the example), and faturar
                    ' and faturado start at 0.
                    With frmTelaPedidos.DataGridviewPedido1.CurrentRow
                        cmd.Parameters.AddWithValue("@Produto", Texto(estoques.estoque_codigo))
                        cmd.Parameters.AddWithValue("@lançamento", Lançamento)
                        cmd.Parameters.AddWithValue("@Descrição", Texto(estoques.estoque_descrição))
                        cmd.Parameters.AddWithValue("@Cliente", Val(frmTelaPedidos.txtCodClienteTB1.Text))
                        cmd.Parameters.AddWithValue("@qte", Texto(Diferença))
                        cmd.Parameters.AddWithValue("@valor", Texto(.Cells("valor").Value))
                        cmd.Parameters.AddWithValue("@desconto", Texto(.Cells("desconto").Value))
                        cmd.Parameters.AddWithValue("@total", Texto(.Cells("valor").Value - .Cells("desconto").Value))
                        cmd.Parameters.AddWithValue("@Data", Format(Today, "dd/MM/yyyy"))
                        cmd.Parameters.AddWithValue("@pagto", "0")
                        cmd.Parameters.AddWithValue("@Status", "0")
                        cmd.Parameters.AddWithValue("@PerIcms", Texto(PerICMS1))
                        cmd.Parameters.AddWithValue("@PerIpi", Texto(PerIPI1))
                        cmd.Parameters.AddWithValue("@ValIcms", Texto(ValICMS1))
                        cmd.Parameters.AddWithValue("@ValIpi", Texto(ValIPI1))
                        cmd.Parameters.AddWithValue("@tabela", Texto(.Cells("tabela").Value))
                        cmd.Parameters.AddWithValue("@Descrição2", Texto(.Cells("descrição2").Value))
                        ' A null delivery date is passed as DBNull so the new row keeps a null
                        ' rather than text.
                        cmd.Parameters.AddWithValue("@datadeentrega", If(IsDBNull(.Cells("datadeentrega").Value), CObj(DBNull.Value), Texto(.Cells("datadeentrega").Value)))
                        cmd.Parameters.AddWithValue("@faturar", "0")
                        cmd.Parameters.AddWithValue("@faturado", "0")
                        cmd.Parameters.AddWithValue("@faltas", Texto(Diferença))
                        cmd.Parameters.AddWithValue("@itemcompra", Texto(.Cells("itemcompra").Value))
                        cmd.Parameters.AddWithValue("@obs", " ")
                    End With
                    cmd.ExecuteNonQuery()

                    MsgBox("Faturamento Parcial, Duplicando Item: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text, 64)
                    log(String.Format("{0}", Now() & "- Faturamento Parcial, Duplicando Item: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text), App_Path() & "LOGwalleg.dat")

                Catch ex As Exception

                    MsgBox("Erro: Faturamento Parcial, Duplicando Item: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text, 64)
                    log(String.Format("{0}", Now() & "- Erro: Faturamento Parcial, Duplicando Item: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text), App_Path() & "LOGwalleg.dat")

                    MsgBox("Erro. " & Err.Description, 16)
                    ConexaoWped.Close()
                    ' Puts the quantity back to its value before the split (4 + 6 = 10) before
                    ' returning, so the original line is left untouched.
                    Me.TxtQtde.Text = CDbl(Me.TxtQtde.Text) + Diferença
                    Exit Sub

                End Try
                ' The connection is closed whether the INSERT succeeded or failed, and after a
                ' success is reopened below for the UPDATE.
                ConexaoWped.Close()

            End If

            ' The connection is closed here after the INSERT or when no split happened, so it is
            ' reopened for the UPDATE.
            If ConexaoWped.State = ConnectionState.Closed Then
                ConexaoWped.Open()
            End If

            Try

                ' Compares the two boxes as text. When they match, the line is fully billed and
                ' nothing is pending.
                If Me.TxtFaturar.Text = Me.TxtQtde.Text Then
                    Me.TxtPendente.Text = 0
                End If


                ' Rewrites the original line, matched by product and lançamento, with the billed
                ' quantity, pending amount, invoice number and purchase item, and clears
                ' cancelado. Its emissão is left unchanged on this path.
                MySql = " update pedido1 set  qte=?,faltas=?, faturar=?,faturado=?,notafiscal=?,cancelado=0,obs=' ',itemcompra=? where produto =? and  lançamento=?"

                cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = (MySql)
                cmd.Parameters.AddWithValue("@qte", Trim(Me.TxtQtde.Text))
                cmd.Parameters.AddWithValue("@faltas", Me.TxtPendente.Text)
                cmd.Parameters.AddWithValue("@faturar", Trim(Me.TxtFaturar.Text))
                cmd.Parameters.AddWithValue("@faturado", Me.TxtFaturado.Text)
                cmd.Parameters.AddWithValue("@notafiscal", Me.TxtNota.Text)
                cmd.Parameters.AddWithValue("@itemcompra", Me.txtItemCompra.Text.Trim)
                cmd.Parameters.AddWithValue("@produto", Trim(Me.TxtCodPro.Text))
                cmd.Parameters.AddWithValue("@lançamento", Val(Me.TxtLançamento.Text))
                cmd.ExecuteNonQuery()
                ConexaoWped.Close()

                log(String.Format("{0}", Now() & "- Faturamento Parcial, Alterando Faltas do produto: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text) & " " & MySql, App_Path() & "LOGwalleg.dat")

                MsgBox("Registro Atualizado.", 64)
            Catch ex As Exception
                MsgBox("Erro Atualizando Item. " & Err.Description, 16)
                Exit Sub
            End Try

        Else
            ' Nothing is billed now or before, so the whole quantity is pending: Qtde 10 gives
            ' Pendente 10.
            If CDbl(Me.TxtFaturar.Text) = 0 And CDbl(Me.TxtFaturado.Text) = 0 Then
                Me.TxtPendente.Text = Me.TxtQtde.Text
            End If
            If ConexaoWped.State = ConnectionState.Closed Then
                ConexaoWped.Open()
            End If

            Try


                ' Same matching as the split path, but this update also writes the emissão text
                ' and keeps the quantity as entered, since no new line was created.
                MySql = " update pedido1 set faturado=?,notafiscal=?,emissão=?, qte=?,faltas=?, faturar=?,cancelado=0,obs='',itemcompra=? where produto =? and  lançamento=?"

                cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
                cmd.CommandText = (MySql)
                cmd.Parameters.AddWithValue("@faturado", Me.TxtFaturado.Text)
                cmd.Parameters.AddWithValue("@notafiscal", Me.TxtNota.Text)
                cmd.Parameters.AddWithValue("@emissão", Me.txtEmissão.Text)
                cmd.Parameters.AddWithValue("@qte", Trim(Me.TxtQtde.Text))
                cmd.Parameters.AddWithValue("@faltas", Me.TxtPendente.Text)
                cmd.Parameters.AddWithValue("@faturar", Trim(Me.TxtFaturar.Text))
                cmd.Parameters.AddWithValue("@itemcompra", Me.txtItemCompra.Text.Trim)
                cmd.Parameters.AddWithValue("@produto", Trim(Me.TxtCodPro.Text))
                cmd.Parameters.AddWithValue("@lançamento", Val(Me.TxtLançamento.Text))
                cmd.ExecuteNonQuery()
                ConexaoWped.Close()
                log(String.Format("{0}", Now() & "- Faturamento Parcial, Alterando Faltas do produto: " & estoques.estoque_codigo & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text) & " " & MySql, App_Path() & "LOGwalleg.dat")
                MsgBox("Registro Atualizado.", 64)
            Catch ex As Exception
                MsgBox("Erro Atualizando Item. " & Err.Description, 16)
                Exit Sub
            End Try
        End If

        ' Relocks the fields that F12 unlocks, apart from the emission date, before the form
        ' closes.
        Me.TxtNota.Enabled = False
        Me.TxtFaturado.Enabled = False
        Me.TxtPendente.Enabled = False

        ' Shifts the parent's item total by the change in this line's quantity: QteAnterior 10 and
        ' a final Qtde of 4 shift it by -6.
        frmTelaPedidos.lblTotalItens.Text += (CDbl(Me.TxtQtde.Text) - CDbl(Me.TxtQteAnterior.Text))
        frmTelaPedidos.AtualizaTela_TB1()
        frmTelaPedidos.ValorLabel_TB1()

        Me.Close()

    End Sub
    ''' <summary>
    ''' Marks the line as cancelled with the typed reason and chosen date, and zeroes faturar and
    ''' faltas. It needs a reason and refuses lines that are already billed. It reports only through
    ''' message boxes, which is why Button1_Click repeats its two checks.
    ''' </summary>
    Public Sub CancelarItem()
        If Trim(Me.TxtObsCancelar.Text) = "" Then
            MsgBox("Informar Motivo do Cancelamento.", 16)
            Exit Sub

        End If
        If CDbl(Me.TxtFaturado.Text) > 0 Then
            MsgBox("Produto Já Faturado, Não Pode Ser Cancelado.", 16)
            Exit Sub
        End If

        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped.Open()
        End If

        Try

            MySql = " update pedido1 set canceladoobs=?,Datacancelado=?,cancelado=1, faturar='0',faltas='0' where produto =? and  lançamento=?"

            cmd = New OleDb.OleDbCommand(MySql, ConexaoWped)
            cmd.CommandText = (MySql)
            cmd.Parameters.AddWithValue("@canceladoobs", Trim(Me.TxtObsCancelar.Text))
            ' CStr gives the date and time as text in the current culture's format.
            cmd.Parameters.AddWithValue("@Datacancelado", CStr(Me.DataCancelado.Value))
            cmd.Parameters.AddWithValue("@produto", Trim(Me.TxtCodPro.Text))
            cmd.Parameters.AddWithValue("@lançamento", Val(Me.TxtLançamento.Text))
            cmd.ExecuteNonQuery()
            ConexaoWped.Close()
            MsgBox("Item Cancelado.", 64)

            ' Logged only after the UPDATE succeeds; on error only the message box appears.
            log(String.Format("{0}", Now() & "- Pedido, Item Cancelado: " & Trim(Me.TxtCodPro.Text) & ", do Pedido : " & frmTelaPedidos.txtPedNumTB1.Text) & " " & MySql, App_Path() & "LOGwalleg.dat")


        Catch ex As Exception
            MsgBox("Erro Atualizando Item. " & Err.Description, 16)

        Finally

        End Try


    End Sub
    ''' <summary>
    ''' Finds the next lançamento as the table's largest value plus one, stores it in Lançamento and
    ''' sets lançamentoLido. It replaces ConexaoWped with a new connection, which the later INSERT
    ''' uses.
    ''' </summary>
    Sub VerificarLançamento()
        Sql = "Select max(lançamento) as Lançamento from pedido1 "
        lançamentoLido = False

        ConexaoWped = New OleDb.OleDbConnection(ConnectionStringWped)
        If ConexaoWped.State = ConnectionState.Closed Then
            ConexaoWped.Open()
        End If
        Try
            cmd = New OleDb.OleDbCommand(Sql, ConexaoWped)
            ' CloseConnection makes closing the reader also close the connection that was just
            ' opened.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' MAX returns null on an empty table, so numbering then starts at 1.
                If IsDBNull(MyDR("lançamento")) Then
                    Lançamento = 1
                Else
                    ' A largest existing value of 57 gives 58 for the new line.
                    Lançamento = MyDR("lançamento") + 1
                End If
                lançamentoLido = True
            End If

        Catch ex As Exception
            ' lançamentoLido stays False here, which makes the caller restore the quantity and
            ' stop.
            MsgBox("Erro Verificando Lançamento em Wped01. " & Err.Description, vbOKOnly)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Enter fills in the pending amount before moving on. Qtde 10, Faturar 4 and Faturado 3 give
    ''' Pendente 3.
    ''' </summary>
    Private Sub TxtFaturar_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtFaturar.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.TxtPendente.Text = CDbl(Me.TxtQtde.Text) - CDbl(Me.TxtFaturar.Text) - CDbl(Me.TxtFaturado.Text)
            ' SendKeys sends Tab so focus moves to the next control in tab order.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtFaturar_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtFaturar.KeyPress

    End Sub

    Private Sub TxtFaturar_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtFaturar.TextChanged

    End Sub

    ''' <summary>
    ''' F12 unlocks the invoice fields (invoice number, billed, pending, emission date) for manual
    ''' entry.
    ''' </summary>
    Private Sub FrmFaturarParcial_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F12 Then
            Me.TxtNota.Enabled = True
            Me.TxtFaturado.Enabled = True
            Me.TxtPendente.Enabled = True
            Me.txtEmissão.Enabled = True


        End If
    End Sub

    ''' <summary>
    ''' Starts on the amount to bill with its text selected. The quantity can be edited only when
    ''' the AlterarQuantidade setting in section pedido is S, compared after trimming and
    ''' upper-casing.
    ''' </summary>
    Private Sub FrmFaturarParcial_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Me.TxtFaturar.Focus()
        Me.TxtFaturar.SelectAll()
        If Fu_le_Meuini("pedido", "AlterarQuantidade", 3).Trim.ToUpper = "S" Then
            Me.TxtQtde.Enabled = True

        Else
            Me.TxtQtde.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' The cancellation reason and date are shown only while cancellation is checked, matching the
    ''' branch in Button1_Click that uses them.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked Then
            Me.TxtObsCancelar.Visible = True
            Me.DataCancelado.Visible = True
        Else
            Me.TxtObsCancelar.Visible = False
            Me.DataCancelado.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Enter moves on in tab order from the billed, pending, invoice and emission fields alike.
    ''' </summary>
    Private Sub TxtFaturado_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtFaturado.KeyDown
        If e.KeyCode = Keys.Enter Then

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtFaturado_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtFaturado.TextChanged

    End Sub

    Private Sub TxtPendente_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TxtPendente.KeyDown
        If e.KeyCode = Keys.Enter Then

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtPendente_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtPendente.KeyPress

    End Sub

    Private Sub TxtPendente_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TxtPendente.TextChanged

    End Sub

    Private Sub TxtNota_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtNota.KeyDown
        If e.KeyCode = Keys.Enter Then

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtNota_TextChanged(sender As Object, e As EventArgs) Handles TxtNota.TextChanged

    End Sub

    Private Sub txtEmissão_TextChanged(sender As Object, e As EventArgs) Handles txtEmissão.TextChanged

    End Sub

    Private Sub txtEmissão_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEmissão.KeyDown
        If e.KeyCode = Keys.Enter Then

            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
