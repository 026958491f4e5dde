' Drives keyboard and click behaviour on a product-change form. Ticking a field's check box moves
' focus to the matching text box. Enter in a text box is swallowed and sent on as a Tab, and price
' and quantity boxes are first reformatted to two decimals. The code-range check box fills the
' from and to code boxes with the lowest and highest estoque_codigo in produtos, using two reader
' queries over the class-level Conexao, cmd, MySql and MyDrCombo fields. Marking the product
' inactive also ticks chkInativo and relabels it.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Public Class AlteracaoProdutos
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on both checking and unchecking. Each toggle clears the reference range and overwrites
    ''' both code boxes with the current MIN and MAX of the product codes.
    ''' </summary>
    Private Sub CheckPorCódigo_CheckedChanged(sender As Object, e As EventArgs) Handles CheckPorCódigo.CheckedChanged

        txtReferencia1.Text = ""
        txtReferencia2.Text = ""

        ' Each query gets a new connection because the previous one is closed by the end of its
        ' Finally block.
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select min(estoque_codigo) as CodInicial from produtos"

        cmd = New OleDbCommand(MySql, Conexao)

        Try

            cmd.Connection.Open()

            ' CloseConnection makes closing the reader also close Conexao, so the connection's
            ' life follows the reader's.
            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' An empty produtos table still returns one row, but its value is null. Converting
            ' that null to text raises an exception, so that case ends in the Catch message rather
            ' than blank boxes.
            If MyDrCombo.Read Then
                ' Option Strict Off lets the reader's Object value convert implicitly to the box's
                ' String text.
                txtCodigo1.Text = MyDrCombo("CodInicial")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produto.", MsgBoxStyle.Critical)
        Finally
            ' This covers failures after Open succeeded, such as ExecuteReader throwing. If Open
            ' itself failed, the state is not Open and nothing is closed.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try

        ' The MAX query reuses the alias CodInicial, so the same column name is read in both
        ' blocks. Example: codes 5 through 120 give txtCodigo1 "5" and txtCodigo2 "120".
        Conexao = New OleDbConnection(ConnectionString)

        MySql = " select Max(estoque_codigo) as CodInicial from produtos"

        cmd = New OleDbCommand(MySql, Conexao)

        Try

            cmd.Connection.Open()

            MyDrCombo = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDrCombo.Read Then
                txtCodigo2.Text = MyDrCombo("CodInicial")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Produto.", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try

        ' Focus lands on the start code so the user can narrow the full range just filled.
        txtCodigo1.Focus()

    End Sub

    Private Sub CheckQteAtacado_Click(sender As Object, e As EventArgs)

        TxtQtdeAtacado.Focus()

    End Sub

    Private Sub ChkPrecoAtacado_Click(sender As Object, e As EventArgs)

        TxtPrecoAtacado.Focus()

    End Sub

    Private Sub TxtPrecoAtacado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Character 13 is the carriage return that Enter produces in KeyPress. Setting Handled
        ' keeps it out of the box, and the queued Tab moves focus to the next control in tab
        ' order.
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtQtdeAtacado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub ChkPrecoAtacado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CheckQteAtacado_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Example: "7" in a culture that uses a point as its decimal separator becomes "7.00". The
    ''' separators follow the current regional settings, not a fixed format.
    ''' </summary>
    Private Sub txtCustoMedio_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtCustoMedio.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            ' Blank or other non-numeric text is left as typed because FormatNumber needs a
            ' number.
            If Trim(txtCustoMedio.Text) <> "" AndAlso IsNumeric(txtCustoMedio.Text) Then
                ' Formatting happens before the Tab is queued, so the value is already rewritten
                ' when focus leaves the box.
                txtCustoMedio.Text = FormatNumber(txtCustoMedio.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Clicking a field's check box puts the cursor in its value box, so the new value can be typed
    ''' at once. The handlers below follow the same pairing.
    ''' </summary>
    Private Sub CheckCustoMedio_Click1(sender As Object, e As EventArgs) Handles CheckCustoMedio.Click
        txtCustoMedio.Focus()
    End Sub

    Private Sub CheckPrecoAVista_CheckedChanged_1(sender As Object, e As EventArgs) Handles CheckPrecoAVista.CheckedChanged

    End Sub

    Private Sub CheckPrecoAVista_Click1(sender As Object, e As EventArgs) Handles CheckPrecoAVista.Click
        txtPrecoAVista.Focus()
    End Sub

    Private Sub CheckPrecoTabela_Click1(sender As Object, e As EventArgs) Handles CheckPrecoTabela.Click
        txtPrecoTabela.Focus()
    End Sub

    Private Sub CheckPrecoPromocao_Click1(sender As Object, e As EventArgs) Handles CheckPrecoPromocao.Click
        txtPrecoPromocao.Focus()
    End Sub

    Private Sub ChkPrecoAtacado_Click1(sender As Object, e As EventArgs) Handles ChkPrecoAtacado.Click
        TxtPrecoAtacado.Focus()
    End Sub

    Private Sub CheckQteAtacado_Click1(sender As Object, e As EventArgs) Handles CheckQteAtacado.Click
        TxtQtdeAtacado.Focus()
    End Sub

    ''' <summary>
    ''' Same Enter handling as the average-cost box: format numeric text to two decimals, then move
    ''' on with Tab.
    ''' </summary>
    Private Sub txtPrecoAVista_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtPrecoAVista.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(txtPrecoAVista.Text) <> "" AndAlso IsNumeric(txtPrecoAVista.Text) Then
                txtPrecoAVista.Text = FormatNumber(txtPrecoAVista.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoTabela_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtPrecoTabela.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(txtPrecoTabela.Text) <> "" AndAlso IsNumeric(txtPrecoTabela.Text) Then
                txtPrecoTabela.Text = FormatNumber(txtPrecoTabela.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoPromocao_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles txtPrecoPromocao.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(txtPrecoPromocao.Text) <> "" AndAlso IsNumeric(txtPrecoPromocao.Text) Then
                txtPrecoPromocao.Text = FormatNumber(txtPrecoPromocao.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtPrecoPromocao_TextChanged_1(sender As Object, e As EventArgs) Handles txtPrecoPromocao.TextChanged

    End Sub

    Private Sub TxtPrecoAtacado_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TxtPrecoAtacado.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(TxtPrecoAtacado.Text) <> "" AndAlso IsNumeric(TxtPrecoAtacado.Text) Then
                TxtPrecoAtacado.Text = FormatNumber(TxtPrecoAtacado.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The wholesale quantity is also forced to two decimals, so "3" becomes "3.00" in a culture
    ''' that uses a point as its decimal separator.
    ''' </summary>
    Private Sub TxtQtdeAtacado_KeyPress1(sender As Object, e As KeyPressEventArgs) Handles TxtQtdeAtacado.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            e.Handled = True

            If Trim(TxtQtdeAtacado.Text) <> "" AndAlso IsNumeric(TxtQtdeAtacado.Text) Then
                TxtQtdeAtacado.Text = FormatNumber(TxtQtdeAtacado.Text, 2)
            End If

            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CheckEstoqueMinimo_Click1(sender As Object, e As EventArgs) Handles CheckEstoqueMinimo.Click
        txtEstoqueMinimo.Focus()
    End Sub

    Private Sub CheckICMS_Click1(sender As Object, e As EventArgs) Handles CheckICMS.Click
        txtICMS.Focus()
    End Sub

    Private Sub CheckClassFiscal_Click1(sender As Object, e As EventArgs) Handles CheckClassFiscal.Click
        txtClassFiscal.Focus()
    End Sub

    Private Sub CheckUnidade_Click1(sender As Object, e As EventArgs) Handles CheckUnidade.Click
        txtUnidade.Focus()
    End Sub

    Private Sub CheckMoeda_Click1(sender As Object, e As EventArgs) Handles CheckMoeda.Click
        txtMoeda.Focus()
    End Sub

    Private Sub CheckSitTrib_Click1(sender As Object, e As EventArgs) Handles CheckSitTrib.Click
        txtSitTrib.Focus()
    End Sub

    Private Sub CheckIVA_Click1(sender As Object, e As EventArgs) Handles CheckIVA.Click
        txtIVA.Focus()
    End Sub

    Private Sub CheckCodSitTrib_Click(sender As Object, e As EventArgs) Handles CheckCodSitTrib.Click
        txtCodSitTrib.Focus()
    End Sub

    Private Sub CheckClassFiscalNfe_Click1(sender As Object, e As EventArgs) Handles CheckClassFiscalNfe.Click
        txtClassFiscalNfe.Focus()
    End Sub

    ''' <summary>
    ''' Only the checked transition acts. Unchecking ProdutoInativo leaves chkInativo and its
    ''' "Ativar" label as they were.
    ''' </summary>
    Private Sub ProdutoInativo_CheckedChanged(sender As Object, e As EventArgs) Handles ProdutoInativo.CheckedChanged
        If ProdutoInativo.Checked Then
            chkInativo.Checked = True
            chkInativo.Text = "Ativar"
        End If
    End Sub

    Private Sub btExibirLog_Click(sender As Object, e As EventArgs)


    End Sub

    ''' <summary>
    ''' This box uses KeyDown with SuppressKeyPress instead of KeyPress with Handled. That also
    ''' stops the KeyPress event for Enter, so no carriage return reaches the filter text.
    ''' </summary>
    Private Sub TxtFiltroDescrição_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtFiltroDescrição.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub TxtFiltroDescrição_TextChanged(sender As Object, e As EventArgs) Handles TxtFiltroDescrição.TextChanged

    End Sub

    Private Sub txtEstoqueMinimo_TextChanged(sender As Object, e As EventArgs) Handles txtEstoqueMinimo.TextChanged

    End Sub

    Private Sub CheckCSTIPI_CheckedChanged(sender As Object, e As EventArgs) Handles CheckCSTIPI.CheckedChanged

    End Sub

    Private Sub CheckVerificarCodBarras_CheckedChanged(sender As Object, e As EventArgs) Handles CheckVerificarCodBarras.CheckedChanged

    End Sub

    Private Sub CheckZerarEstoque_CheckedChanged(sender As Object, e As EventArgs) Handles CheckZerarEstoque.CheckedChanged

    End Sub

    Private Sub ComboCampos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCampos.SelectedIndexChanged

    End Sub

    Private Sub txtSetor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles txtSetor.SelectedIndexChanged

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs) Handles GroupBox4.Enter

    End Sub

End Class
