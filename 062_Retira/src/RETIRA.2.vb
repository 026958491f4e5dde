' A Windows Forms screen for looking up a client's rows in the Retirada table and showing them in
' dgvRetira with a total in TxtTotal. The Enter key moves focus from the start date to the end
' date and then to the confirm button. The two radio buttons and the cmdBaixar button reload the
' grid through ChamaGrid. The code relies on the class-level Conexao, cmd, MyDR and Sql variables,
' and chooses the query syntax by TipoBcoDados.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading.Thread

Partial Public Class Retira
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtCodCliente As System.Windows.Forms.TextBox
    Friend WithEvents txtNome As System.Windows.Forms.TextBox
    Friend WithEvents rdbBaixados As System.Windows.Forms.RadioButton
    Friend WithEvents rdbEmAberto As System.Windows.Forms.RadioButton
    Friend WithEvents txtPedidoInicial As System.Windows.Forms.TextBox
    Friend WithEvents txtPedidoFinal As System.Windows.Forms.TextBox
    Friend WithEvents cmdConfirma As System.Windows.Forms.Button
    Friend WithEvents txtDataInicial As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtDataFinal As System.Windows.Forms.MaskedTextBox
    Friend WithEvents dgvRetira As System.Windows.Forms.DataGridView
    Friend WithEvents TxtTotal As System.Windows.Forms.TextBox

    Private Sub DateInicial_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Return is turned into a Tab keystroke, so focus moves to the next control in tab order.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub DateFinal_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub BtnSair_Click(sender As Object, e As System.EventArgs) Handles BtnSair.Click
        Close()
    End Sub
    Private Sub cmdLimpar_Click(sender As Object, e As System.EventArgs) Handles cmdLimpar.Click
        LimparTela()
    End Sub
    ''' <summary>
    ''' Resets the form to its starting state: all inputs are emptied, the grid is unbound,
    ''' rdbEmAberto is selected and rdbBaixados is disabled.
    ''' </summary>
    Sub LimparTela()
        txtCodCliente.Text = ""
        txtDataInicial.Text = ""
        txtDataFinal.Text = ""
        txtPedidoInicial.Text = ""
        txtPedidoFinal.Text = ""
        TxtTotal.Text = ""
        txtNome.Text = ""
        dgvRetira.DataSource = Nothing
        dgvRetira.Refresh()
        txtCodCliente.Enabled = True
        txtCodCliente.Focus()
        rdbEmAberto.Checked = True
        rdbBaixados.Enabled = False
    End Sub

    Private Sub txtDataInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDataInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' The start date is copied into the end date, so a one-day range needs only one entry.
            txtDataFinal.Text = txtDataInicial.Text
            txtDataFinal.Focus()
        End If
    End Sub
    Private Sub txtDataFinal_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDataFinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdConfirma.Focus()
        End If
    End Sub

    Private Sub rdbBaixados_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbBaixados.Click
        ' The non-SQL text wraps Cliente in int() so the match is numeric. In both versions the
        ' OleDb ? placeholder is filled by position.
        If TipoBcoDados = "SQL" Then
            Sql = "Select Cliente, Flag from Retirada where  Cliente = ? and Flag = 'P' "
        Else
            Sql = "Select Cliente, Flag from Retirada where  int(Cliente) = ? and Flag = 'P' "
        End If

        Dim codCliente As Integer
        If Not Integer.TryParse(txtCodCliente.Text, codCliente) Then
            MsgBox("Por favor, Informe o Código do Cliente.", MsgBoxStyle.Information, "ATENÇÃO!")
            Exit Sub
        End If

        If Conexao.State = System.Data.ConnectionState.Closed Then
            Conexao.Open()
        End If

        cmd = New OleDbCommand(Sql, Conexao)
        ' The code text is converted to an integer before the command is built; a non-numeric
        ' code shows a message instead.
        cmd.Parameters.Add("?", OleDbType.Integer).Value = codCliente
        ' With CloseConnection, closing MyDR also closes Conexao. The state check above then
        ' reopens it on the next click.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' This only tests whether one matching row exists; ChamaGrid fills the grid itself. When
        ' no row matches, the grid and total are cleared.
        If MyDR.Read Then
            ChamaGrid()
        Else
            dgvRetira.DataSource = Nothing
            TxtTotal.Text = ""
        End If
        MyDR.Close()

    End Sub

    Private Sub rdbEmAberto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbEmAberto.Click

        ' An empty code shows the warning; any other text reloads the grid.
        If Not txtCodCliente.Text = "" Then
            If Not txtCodCliente.Text = "" Then
                ChamaGrid()
            Else
                Exit Sub
            End If
        ElseIf txtCodCliente.Text = "" Then
            MsgBox("Por favor, Informe o Código do Cliente.", MsgBoxStyle.Information, "ATENÇÃO!")
        End If
    End Sub

    Private Sub cmdBaixar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBaixar.Click
        BaixaRetira()
        ' Sleep blocks the UI thread for 2000 ms. Setting Checked in code does not raise
        ' rdbBaixados.Click, so ChamaGrid is called directly.
        Sleep(2000)
        rdbBaixados.Checked = True
        ChamaGrid()

    End Sub
End Class
