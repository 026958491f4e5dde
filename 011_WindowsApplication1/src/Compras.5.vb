' Saves purchase orders. The header goes to the Compras table and the item lines from the
' DataGridCompra grid go to Compras2, keyed by Número, and new order numbers come from the
' pedidocompra column of the status table. GravarAlteracoes_Click only updates an existing header.
' GravarCompra branches on WS_Opção: for "Incluir" it takes a new number from UltimoCodigo and
' inserts items and then the header; for "Alterar" it replaces all items and then updates the
' header. Every method reuses the shared Conexao, cmd, MyDR and MySql fields, so each step builds
' a fresh connection and command before it runs.
Imports System.Data.OleDb
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Save button handler that writes header fields only and never touches Compras2. The checks
    ''' run in order (permission, at least one grid row, supplier code, payment condition), and the
    ''' first one that fails shows its message and returns before any database access.
    ''' </summary>
    Private Sub GravarAlteracoes_Click(sender As System.Object, e As System.EventArgs) Handles Salvar.Click
        If Not PermissãoParaAlterar Then
            MsgBox("Usuário Não tem Permissão Para Alterar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If DataGridCompra.RowCount = 0 Then
            MsgBox("Adicione Produtos à Lista Para Efetuar Compra.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        If Trim(txtCodFornecedor.Text) = "" Then
            MsgBox("Campo Obrigatório Não Preenchido (Código do Fornecedor).", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If
        If Trim(cbCondPagto.Text) = "" Then
            MsgBox("Verificar Campo condições de pagamento.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' A blank number counts as not on file without running a query. If the lookup throws, the
        ' message is shown and WS_Opção keeps whatever value it already had, which then decides
        ' the check below.
        If Not Trim(txtNumero.Text) = "" Then
            Conexao = New OleDbConnection(ConnectionString)
            MySql = " select * from Compras where Número = ?"
            cmd = New OleDbCommand(MySql, Conexao)
            ' OleDb binds "?" placeholders by position and ignores the parameter name, so
            ' parameters must be added in the same order as the placeholders.
            cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
            Try
                cmd.Connection.Open()

                ' With CloseConnection, closing the reader also closes the connection. The Finally
                ' block covers the case where the reader was never created.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    ' WS_Opção tells whether the order is on file to be updated.
                    WS_Opção = "Alterar"
                Else
                    WS_Opção = "Incluir"
                End If
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        Else
            WS_Opção = "Incluir"
        End If
        ' OK saves the header and each item as they are added, so an order that is not on file
        ' here has nothing to update.
        If WS_Opção = "Incluir" Then
            MsgBox("Compra Não Localizada no Bando de Dados.", MsgBoxStyle.Information, "Garmevio")
            Exit Sub
        End If

        ' The statement is built in pieces. DataRecebida becomes a placeholder only when
        ' CheckRecebido is checked, and otherwise becomes a literal null. This yields 11
        ' placeholders when checked and 10 when not, which is why the matching parameter further
        ' down is added under the same condition.
        MySql = " UPDATE Compras SET DataPedido = ?,CodFor = ?,"
        MySql = MySql & "Condições = ?,Obs = ?,DataPrevista = ?,"
        MySql = MySql & "HoraPrevista = ?,Contato = ?,Comprador = ?,"
        If CheckRecebido.Checked = True Then
            MySql = MySql & "DataRecebida = ?"
        Else
            MySql = MySql & "DataRecebida =null"
        End If
        MySql = MySql & ",frete=? "
        MySql = MySql & ",situação=? "
        MySql = MySql & " where Número = ?"
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        ' Dates are sent as formatted strings, not DateTime values, so the database must convert
        ' the text.
        cmd.Parameters.AddWithValue("?", Format(DataCompra.Value, "dd-MM-yyyy"))
        cmd.Parameters.AddWithValue("?", Trim(txtCodFornecedor.Text))
        ' The payment condition gets a trailing space and the observation text a leading space, so
        ' neither is stored as an empty string.
        cmd.Parameters.AddWithValue("?", Trim(cbCondPagto.Text) & " ")
        cmd.Parameters.AddWithValue("?", " " & txtOBS.Text)
        cmd.Parameters.AddWithValue("?", Format(DataEntrega.Value, "dd-MM-yyyy"))
        cmd.Parameters.AddWithValue("?", Trim(txtHora.Text))
        cmd.Parameters.AddWithValue("?", Trim(txtContato.Text))
        cmd.Parameters.AddWithValue("?", Trim(cbComprador.Text))
        If CheckRecebido.Checked = True Then
            cmd.Parameters.AddWithValue("?", Format(DataRecebida.Value, "dd/MM/yyyy"))
        End If
        cmd.Parameters.AddWithValue("?", txtFrete.Text.Trim)
        ' Only the first character of the status combo text is stored. For example, "Xyz" becomes
        ' "X", and empty text becomes "".
        cmd.Parameters.AddWithValue("?", Mid(ComboStatus.Text, 1, 1))
        cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))

        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
            Conexao.Close()
        Catch ex As Exception
            ' The cursor is reset here and again after the Try, so it returns to normal on both
            ' the success and the failure path.
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao Atualizar Dados na Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Inserts a header row only, with situação fixed to the literal '0' and without frete or
    ''' contador, and no item rows are written.
    ''' </summary>
    Private Sub IncluirCompra()
        Me.Cursor = Cursors.WaitCursor
        ' A blank or "0" value, after trimming, is normalized to the comma-decimal "0,00". For
        ' example, " 0 " trims to "0" and becomes "0,00".
        If Trim(txtValor.Text) = "" Or Trim(txtValor.Text) = "0" Then txtValor.Text = "0,00"
        If Trim(txtVrIPI.Text) = "" Or Trim(txtVrIPI.Text) = "0" Then txtVrIPI.Text = "0,00"
        ' A blank observation becomes a single space so the stored value is never an empty string.
        If Trim(txtOBS.Text) = "" Then txtOBS.Text = " "
        ' There are eleven columns but ten placeholders, because situação is the literal '0'. The
        ' ten parameters below follow the column order from Número to DataRecebida.
        MySql = "INSERT INTO Compras (Número,DataPedido,CodFor,Condições,Obs,DataPrevista,HoraPrevista,Contato,Comprador,DataRecebida,situação)"
        MySql = MySql & " values (?,?,?,"
        MySql = MySql & "?,?,?,"
        MySql = MySql & "?,?,?,?,'0')"
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
        cmd.Parameters.AddWithValue("?", Format(DataCompra.Value, "dd-MM-yyyy"))
        cmd.Parameters.AddWithValue("?", Trim(txtCodFornecedor.Text))
        cmd.Parameters.AddWithValue("?", Trim(cbCondPagto.Text) & " ")
        cmd.Parameters.AddWithValue("?", txtOBS.Text)
        cmd.Parameters.AddWithValue("?", Format(DataEntrega.Value, "dd/MM/yyyy"))
        cmd.Parameters.AddWithValue("?", Trim(txtHora.Text) & " ")
        cmd.Parameters.AddWithValue("?", Trim(txtContato.Text) & " ")
        cmd.Parameters.AddWithValue("?", Trim(cbComprador.Text) & " ")
        cmd.Parameters.AddWithValue("?", Format(DataRecebida.Value, "dd/MM/yyyy"))

        cmd.Connection.Open()

        Try
            cmd.ExecuteNonQuery()
            MsgBox("Pedido de Compra Incluido.", MsgBoxStyle.Information, "Garmevio")
            Conexao.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox("Erro ao Gravar Dados na Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Does work only when WS_Opção is "Incluir" or "Alterar"; any other value just switches the
    ''' cursor to wait and back. Each item row is written by its own command before the header, so a
    ''' failure partway leaves the rows already written in place.
    ''' </summary>
    Private Sub GravarCompra()
        Me.Cursor = Cursors.WaitCursor

        If Trim(txtValor.Text) = "" Or Trim(txtValor.Text) = "0" Then txtValor.Text = "0,00"
        If Trim(txtVrIPI.Text) = "" Or Trim(txtVrIPI.Text) = "0" Then txtVrIPI.Text = "0,00"
        If Trim(txtFrete.Text) = "" Or Trim(txtFrete.Text) = "0" Then txtFrete.Text = "0,00"
        If Trim(txtOBS.Text) = "" Then txtOBS.Text = " "

        'em inclusão
        If WS_Opção = "Incluir" Then
            ' UltimoCodigo puts the new number in txtNumero and blanks it when it cannot read
            ' status. The blank check below therefore stops the save before any insert.
            UltimoCodigo() 'busca proximo numero de compra
            If Trim(txtNumero.Text) = "" Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' Rows are written from the last one to the first, but each stores its index + 1 as
            ' contador. With 3 grid rows, indexes 2, 1, 0 are inserted with contador 3, 2, 1.
            Contador = DataGridCompra.RowCount
            While Not Contador = 0 'gravando itens
                Contador = Contador - 1
                MySql = "INSERT INTO Compras2 (Número,contador,CodProduto,DataEntrega,Descrição,Quantidade,UN,Valor,ValIPI,ICMSSubst)"
                MySql = MySql & " values (?,?,?,?,"
                MySql = MySql & "?,?,?,"
                MySql = MySql & "?,?,?)"
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
                cmd.Parameters.AddWithValue("?", Contador + 1)
                ' In this branch cells are read by position 0–7, so the grid's column order must
                ' match the Compras2 column list. The "Alterar" branch reads the same values by
                ' column name.
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(0).Value))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(1).Value))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(2).Value))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(3).Value))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(4).Value))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(5).Value))
                ' The IPI cell is converted to Double and formatted with the current culture's
                ' separators. For example, 1234.5 becomes "1.234,50" under a comma-decimal
                ' culture.
                cmd.Parameters.AddWithValue("?", Format(Convert.ToDouble(DataGridCompra.Rows(Contador).Cells(6).Value), "#,##0.00"))
                cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells(7).Value))

                cmd.Connection.Open()

                Try
                    cmd.ExecuteNonQuery()
                    Conexao.Close()

                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    MsgBox("Erro ao Gravar Dados na Tabela Compras2: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                    ' Leaving here skips the header insert. Item rows inserted before the failure
                    ' stay in Compras2.
                    Exit Sub
                Finally
                    If Conexao.State = ConnectionState.Open Then Conexao.Close()
                End Try
            End While
            'gravando cabeçalho
            MySql = "INSERT INTO Compras (Número,contador,DataPedido,CodFor,Condições,Obs,DataPrevista,HoraPrevista,Contato,Comprador,DataRecebida,frete)"
            ' The header row's contador is the literal 0, which sets it apart from item rows
            ' numbered from 1. Eleven placeholders match the eleven parameters below.
            MySql = MySql & " values (?,0,?,?,"
            MySql = MySql & "?,?,?,"
            MySql = MySql & "?,?,?,?,?)"

            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
            cmd.Parameters.AddWithValue("?", Format(DataCompra.Value, "dd-MM-yyyy"))
            cmd.Parameters.AddWithValue("?", Trim(txtCodFornecedor.Text))
            cmd.Parameters.AddWithValue("?", Trim(cbCondPagto.Text))
            cmd.Parameters.AddWithValue("?", txtOBS.Text)
            cmd.Parameters.AddWithValue("?", Format(DataEntrega.Value, "dd/MM/yyyy"))
            cmd.Parameters.AddWithValue("?", Trim(txtHora.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtContato.Text))
            cmd.Parameters.AddWithValue("?", Trim(cbComprador.Text))
            cmd.Parameters.AddWithValue("?", Format(DataRecebida.Value, "dd/MM/yyyy"))
            cmd.Parameters.AddWithValue("?", txtFrete.Text.Trim)

            cmd.Connection.Open()

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Salvo Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                Conexao.Close()
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro ao Gravar Dados na Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If
        'em alteração
        If WS_Opção = "Alterar" Then

            ' Contador is loaded before the empty check because the reinsertion loop counts it
            ' down to zero.
            Contador = DataGridCompra.RowCount

            If DataGridCompra.RowCount = 0 Then
                MsgBox("Adicione Produto ao Pedido de Compra.", MsgBoxStyle.Information, "Garmevio")
                Exit Sub
            End If
            If Not DataGridCompra.RowCount = 0 Then
                'DELETA itens
                MySql = "Delete * from Compras2 where Número = ?"
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
                ' The delete runs outside any Try, so an error here is not caught by this method.
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
                Conexao.Close()
                'regrava itens
                While Not Contador = 0
                    Contador = Contador - 1
                    ' This insert sets contador and UN, like the insert used for a new
                    ' order.
                    MySql = "INSERT INTO Compras2 (Número,contador,CodProduto,DataEntrega,Descrição,Quantidade,UN,Valor,ValIPI,ICMSSubst)"
                    MySql = MySql & " values (?,?,?,?,"
                    MySql = MySql & "?,?,?,"
                    MySql = MySql & "?,?,?)"

                    Conexao = New OleDbConnection(ConnectionString)
                    cmd = New OleDbCommand(MySql, Conexao)
                    cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))
                    cmd.Parameters.AddWithValue("?", Contador + 1)
                    ' Cells are read by column name here: produto, entrega, descrição, Qte, UN,
                    ' valor, ipi and icms. Renaming a grid column breaks this lookup.
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("produto").Value))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("entrega").Value))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("descrição").Value))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("Qte").Value))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("UN").Value))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("valor").Value))
                    cmd.Parameters.AddWithValue("?", Format(Convert.ToDouble(DataGridCompra.Rows(Contador).Cells("ipi").Value), "#,##0.00"))
                    cmd.Parameters.AddWithValue("?", Trim(DataGridCompra.Rows(Contador).Cells("icms").Value))

                    cmd.Connection.Open()

                    Try
                        ' If one row fails, an error is shown and the save stops before the
                        ' header is rewritten.
                        cmd.ExecuteNonQuery()
                        Conexao.Close()

                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox("Erro ao Atualizar Dados na Tabela Compras2: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
                        Exit Sub
                    Finally
                        If Conexao.State = ConnectionState.Open Then Conexao.Close()
                    End Try
                End While
            End If
            'regrava cabeçalho
            MySql = " UPDATE Compras SET DataPedido = ?,CodFor = ?,"
            MySql = MySql & "Condições = ?,Obs = ?,DataPrevista = ?,"
            MySql = MySql & "HoraPrevista = ?,Contato = ?,Comprador = ?,"
            MySql = MySql & "DataRecebida = ?,frete=? "
            MySql = MySql & " where Número = ?"
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            cmd.Parameters.AddWithValue("?", Format(DataCompra.Value, "dd-MM-yyyy"))
            cmd.Parameters.AddWithValue("?", Trim(txtCodFornecedor.Text))
            cmd.Parameters.AddWithValue("?", Trim(cbCondPagto.Text) & " ")
            cmd.Parameters.AddWithValue("?", txtOBS.Text)
            cmd.Parameters.AddWithValue("?", Format(DataEntrega.Value, "dd-MM-yyyy"))
            cmd.Parameters.AddWithValue("?", Trim(txtHora.Text))
            cmd.Parameters.AddWithValue("?", Trim(txtContato.Text))
            cmd.Parameters.AddWithValue("?", Trim(cbComprador.Text))
            cmd.Parameters.AddWithValue("?", Format(DataRecebida.Value, "dd/MM/yyyy"))
            cmd.Parameters.AddWithValue("?", txtFrete.Text.Trim)
            cmd.Parameters.AddWithValue("?", Trim(txtNumero.Text))

            cmd.Connection.Open()

            Try
                cmd.ExecuteNonQuery()
                MsgBox("Registro Atualizado Com Sucesso.", MsgBoxStyle.Information, "Garmevio")
                Conexao.Close()
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox("Erro ao Atualizar Dados na Tabela Compras: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub NovaCompra_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Reserves the next order number by reading pedidocompra from the first row of status, adding
    ''' 1, showing the result in txtNumero and writing it back. A stored 41 yields "42" in
    ''' txtNumero, and status is then set to 42.
    ''' </summary>
    Private Sub UltimoCodigo()
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from status  "
        cmd = New OleDbCommand(MySql, Conexao)

        Try
            cmd.Connection.Open()

            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                ' A null column or an empty status table both start numbering at 1.
                If IsDBNull(MyDR.Item("pedidocompra")) Then
                    txtNumero.Text = 1
                Else
                    ' Late-bound addition on the column value, with the sum converted implicitly
                    ' to text for the TextBox.
                    txtNumero.Text = MyDR.Item("pedidocompra") + 1
                End If
            Else
                txtNumero.Text = 1
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Status: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            ' The number is blanked so that GravarCompra's blank check stops the save, and the
            ' exit skips the status update.
            txtNumero.Text = ""
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
        Conexao = New OleDbConnection(ConnectionString)

        ' The update has no WHERE clause, so every row of status receives the new number.
        cmd = New OleDbCommand("update status set pedidocompra =?", Conexao)
        cmd.Parameters.AddWithValue("?", txtNumero.Text.Trim)

        cmd.Connection.Open()
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' On failure the message is shown, but txtNumero keeps the new number, and
            ' GravarCompra goes on to use it.
            MsgBox("Erro ao atualizar status: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")

        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Sub

End Class
