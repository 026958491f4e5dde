' Partial code of the invoice form that handles the invoice's duplicates (rows in wduplicatas
' keyed by client code and invoice number), Enter-key shortcuts on the order-number and freight
' fields, and reopening a saved invoice for editing. Several handlers share form-level state:
' Conexao, cmd and MySql are rebuilt on each call, ws_erro flags a failed operation, and ws_botão
' records the current mode.
Imports System.Drawing.Imaging
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports ValvoDor.ManipulacaoString

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes every duplicate of the current client and invoice. On failure it shows the error and
    ''' sets ws_erro to 1; the Finally block still closes the connection after Exit Sub.
    ''' </summary>
    Private Sub LimpaDuplicatas()
        Conexao = New OleDbConnection(ConnectionString)
        ' Only a back end named "SQL" gets plain DELETE; any other value uses the "delete *" form.
        If TipoBcoDados = "SQL" Then
            MySql = "  delete  from wduplicatas  "
        Else
            MySql = "  delete * from wduplicatas  "
        End If
        MySql = MySql + " where cliente=? and Notafiscal =?"

        cmd = New OleDbCommand(MySql, Conexao)
        ' OleDb parameters are positional, so they must be added in the order of the placeholders:
        ' client first, then invoice number.
        cmd.Parameters.AddWithValue("?", Trim(codcli.Text))
        cmd.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))

        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Atualização da Tabela Duplicatas. " & Err.Description, 16)
            ws_erro = 1
            Exit Sub
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the same client and invoice duplicates into DataGridView2; the adapter opens and
    ''' closes the connection itself during Fill.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "  select * from wduplicatas  "
        MySql = MySql + " where cliente=? and Notafiscal =?"
        da = New OleDbDataAdapter(MySql, Conexao)
        da.SelectCommand.Parameters.AddWithValue("?", Trim(codcli.Text))
        da.SelectCommand.Parameters.AddWithValue("?", Trim(NúmeroDaNota.Text))
        ds = New DataSet
        da.Fill(ds, "wduplicatas")
        DataGridView2.DataSource = ds.Tables("wduplicatas")

        With DataGridView2.RowTemplate
            .Height = 15
            .MinimumHeight = 15
        End With
    End Sub

    Private Sub Ajuda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim X As Double
        X = Shell("c:\windows\system32\calc.exe", vbNormalFocus)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRecalcular.Click
        Recalcula_Totais()
    End Sub

    Private Sub NumPedido_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumPedido.KeyPress
        ' Enter is marked handled so the form does no default processing, then AbrirPedido's click
        ' runs.
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            e.Handled = True
            AbrirPedido.PerformClick()
        End If

    End Sub

    Private Sub NumPedido_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FormAlterado = True
    End Sub

    Private Sub Frete_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Frete.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then

            ' Logs the raw freight text before it is normalized. The user name is padded to 20
            ' columns; Math.Max avoids a negative count for longer names.
            MeuLog.log(String.Format("{0}", Now() & " - NF Saida     - " & Trim(NomeDoUsuário) &
                                     Space(Math.Max(0, 20 - Len(Trim(NomeDoUsuário)))) & " - Frete alterado: " & Trim(NúmeroDaNota.Text) &
                                     " - R$ " & Frete.Text), App_Path() & "LogNFeXML.dat")

            e.Handled = True

            ' Non-numeric input becomes 0 with two decimals. Freight is apportioned before
            ' Recalcula_Totais runs.
            If IsNumeric(Frete.Text) Then
                Frete.Text = FormatNumber(Frete.Text, 2)
            Else
                Frete.Text = FormatNumber(0, 2)
            End If
            RatearFrete()
            Recalcula_Totais()
            Despesas.Focus()
        End If
    End Sub

    Private Sub Frete_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Frete_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ComboCondPagto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCondPagto.SelectedIndexChanged
        ' Both branches call CalcularDuplicatas; outside "Novo" mode the mode is cleared first.
        If ws_botão <> "Novo" Then
            ws_botão = ""
            CalcularDuplicatas()
        Else
            CalcularDuplicatas()
        End If

    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Val reads leading digits, so "A12" is skipped. "123" is padded to "00000123", while a
        ' number containing "A" is left as typed.
        If Val(NúmeroDaNota.Text) <> 0 Then
            If Not NúmeroDaNota.Text.Contains("A") Then
                ws_NúmeroDaNota = NúmeroDaNota.Text
                NúmeroDaNota.Text = ws_NúmeroDaNota.ToString("00000000")
            End If

            If Trim(NúmeroDaNota.Text) <> "" Then
                ws_botão = "Editar"
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                LimparWitensNota()
                ' ws_erro is reset so an earlier failure does not carry into AbrirNotaFiscal.
                ws_erro = 0
                AbrirNotaFiscal()
                NumPedido.Enabled = False
            End If
        End If

    End Sub

End Class
