Imports System.Data.OleDb

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    Public Function VerificarCampos()

        ' Reset first so a failure from an earlier call does not carry over. Every check below
        ' runs even after one fails, so a single call can show several message boxes; focus ends
        ' on the last failing control.
        RecebimentosModulo.ws_erro = 0
        ' A blank or single-space field becomes a single space in TrimBanco; any other value is
        ' trimmed. TrimConta and TrimAgencia below follow the same rule.
        If txtBanco.Text = "" Or txtBanco.Text = " " Then
            TrimBanco = " "
        Else
            TrimBanco = Trim(txtBanco.Text)
        End If

        If txtContabil.Text = "" Or txtContabil.Text = " " Then
            TrimConta = " "
        Else
            ' Uses SelectedValue, the bound value of the chosen item, rather than the displayed
            ' text that the emptiness test examined.
            TrimConta = Trim(txtContabil.SelectedValue)
        End If

        If txtAgencia.Text = "" Or txtAgencia.Text = " " Then
            TrimAgencia = " "
        Else
            TrimAgencia = Trim(txtAgencia.Text)
        End If

        ' The bank number is normalized in the text box itself rather than in a separate variable.
        If txtNumBanco.Text = "" Or txtNumBanco.Text = " " Then
            txtNumBanco.Text = " "
        Else
            txtNumBanco.Text = Trim(txtNumBanco.Text)
        End If

        ' Empty amount fields default to "0,00", which assumes a culture whose decimal separator
        ' is a comma.
        If Trim(txtDesconto.Text) = "" Then
            txtDesconto.Text = "0,00"
        End If
        If Trim(txtAcrescimo.Text) = "" Then
            txtAcrescimo.Text = "0,00"
        End If

        ' GravaRepresentante leaves "" when no name matches, so this turns "no representative"
        ' into code 0. The salesperson code is handled the same way.
        If Trim(CarregaRepresentante) = "" Then
            CarregaRepresentante = 0

        End If
        If Trim(CarregaVendedor) = "" Then
            CarregaVendedor = 0

        End If

        If Trim(txtRepresComiss.Text) = "" Then
            txtRepresComiss.Text = "0,00"
        End If
        If Trim(txtVendedorComiss.Text) = "" Then
            txtVendedorComiss.Text = "0,00"
        End If

        ' Because of the earlier normalization, the text is either " " or already trimmed here, so
        ' only " " reaches this branch, and it is written back unchanged.
        If Trim(txtNumBanco.Text) = "" Then
            txtNumBanco.Text = " "
        End If

        If Trim(txtBanco.Text) = "" Then
            txtBanco.Text = " "
        End If

        If Trim(txtAgencia.Text) = "" Then
            txtAgencia.Text = " "
        End If

        ' GravaCCusto can leave "" after a read error; this makes it the same " " placeholder used
        ' when no cost center is found.
        If Trim(CarregaCCusto) = "" Then
            CarregaCCusto = " "
        End If

        If Trim(txtContabil.Text) = "" Then
            txtContabil.Text = " "
        End If


        ' A client counts as given when either the name box or the code box has text; only both
        ' being empty fails.
        If Trim(txtCliente.Text) = "" And Trim(txtCodigo.Text) = "" Then
            MsgBox("Informe o Cliente.", MsgBoxStyle.Information, "Garmevio")
            txtCliente.Focus()
            RecebimentosModulo.ws_erro = 1
        End If
        If Trim(txtNumDoc.Text) = "" Then
            MsgBox("Informe o Número do Titulo.", MsgBoxStyle.Information, "Garmevio")
            txtNumDoc.Focus()
            RecebimentosModulo.ws_erro = 1
        End If

        If Trim(cbTipoDoc.Text) = "" Then
            MsgBox("Informe o Tipo de Documento.", MsgBoxStyle.Information, "Garmevio")
            cbTipoDoc.Focus()
            RecebimentosModulo.ws_erro = 1
        End If

        If Trim(txtValor.Text) = "" Then
            MsgBox("Informe o Valor do Titulo.", MsgBoxStyle.Information, "Garmevio")
            txtValor.Focus()
            RecebimentosModulo.ws_erro = 1
        End If

        ' The chart-of-accounts combo is required only when the setting read by Fu_le_Meuini for
        ' "recebimentos"/"ContaContabil" is "S", ignoring case and surrounding spaces.
        ' SelectedIndex -1 means no item is chosen.
        If Fu_le_Meuini("recebimentos", "ContaContabil", 3).Trim.ToUpper = "S" Then
            If txtContabil.SelectedIndex = -1 Then
                MsgBox("Informar Conta Contábil.", MsgBoxStyle.Critical)
                txtContabil.Focus()
                RecebimentosModulo.ws_erro = 1
            End If
        End If

        ' Removes the thousands separators added by the "#,##0.00" formatting in
        ' txtValor_KeyPress. In a comma-decimal culture, "1.234,56" becomes "1234,56".
        txtValor.Text = txtValor.Text.Replace(".", "")



    End Function

    ''' <summary>
    ''' Next excludes Max, so GetRandom(1, 10) returns 1 through 9. Min greater than Max throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function GetRandom(ByVal Min As Integer, ByVal Max As Integer) As Integer

        ' A Static local is initialized only once, so repeated calls draw from one generator
        ' instead of reseeding and repeating values.
        Static Generator As System.Random = New System.Random()
        Return Generator.Next(Min, Max)

    End Function

    Private Sub DateEmissão_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Blocks disallowed keys, then on Enter pads an empty value to "0,00" or reformats a parseable
    ''' one. For example, "1234,5" under a comma-decimal culture parses as 1234.5 and is shown as
    ''' "1.234,50". Unparseable text is left as typed.
    ''' </summary>
    Private Sub txtValor_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        ' SoNumeros returns 0 for any key that is not allowed; setting Handled keeps that
        ' character out of the box.
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(txtValor.Text) = "" Then
                txtValor.Text = "0,00"
            ElseIf Trim(txtValor.Text) <> "" Then
                Dim Valor As Double
                If Double.TryParse(txtValor.Text, Valor) Then txtValor.Text = Format(Valor, "#,##0.00")
            End If
            ' Sending Tab moves focus to the next control in tab order, so Enter behaves like Tab.
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DateVencimento_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub cbTipoDoc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Same filter-and-format steps as txtValor_KeyPress, applied to the discount amount.
    ''' </summary>
    Private Sub txtDesconto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(txtDesconto.Text) = "" Then
                txtDesconto.Text = "0,00"
            ElseIf Trim(txtDesconto.Text) <> "" Then
                Dim Valor As Double
                If Double.TryParse(txtDesconto.Text, Valor) Then txtDesconto.Text = Format(Valor, "#,##0.00")
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub DateValidadeDesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Same filter-and-format steps, applied to the surcharge amount.
    ''' </summary>
    Private Sub txtAcrescimo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(txtAcrescimo.Text) = "" Then
                txtAcrescimo.Text = "0,00"
            ElseIf Trim(txtAcrescimo.Text) <> "" Then
                Dim Valor As Double
                If Double.TryParse(txtAcrescimo.Text, Valor) Then txtAcrescimo.Text = Format(Valor, "#,##0.00")
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' The bank, branch, bank-number and account boxes only filter keys; unlike the amount boxes
    ''' they are not reformatted on Enter.
    ''' </summary>
    Private Sub txtNumBanco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBanco_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtAgencia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Commission boxes get the same "0,00" default and "#,##0.00" formatting as the amount fields.
    ''' </summary>
    Private Sub txtVendedorComiss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(txtVendedorComiss.Text) = "" Then
                txtVendedorComiss.Text = "0,00"
            ElseIf Trim(txtVendedorComiss.Text) <> "" Then
                Dim Valor As Double
                If Double.TryParse(txtVendedorComiss.Text, Valor) Then txtVendedorComiss.Text = Format(Valor, "#,##0.00")
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtRepresComiss_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resultado As Short
        Resultado = Asc(e.KeyChar)
        Resultado = SoNumeros(Resultado)
        If Resultado = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            If Trim(txtRepresComiss.Text) = "" Then
                txtRepresComiss.Text = "0,00"
            ElseIf Trim(txtRepresComiss.Text) <> "" Then
                Dim Valor As Double
                If Double.TryParse(txtRepresComiss.Text, Valor) Then txtRepresComiss.Text = Format(Valor, "#,##0.00")
            End If
            SendKeys.Send("{TAB}")
        End If
    End Sub


    Private Sub txtVendedor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtRepresentante_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Shows the name for the code in CarregaVendedor. It runs on the shared Conexao without
    ''' opening it, so that connection must already be open. If no row matches, the text box keeps
    ''' its current text.
    ''' </summary>
    Private Sub VerificaDescricaoVendedor()



        If Trim(CarregaVendedor) = "" Then

            txtVendedor.Text = ""

            Exit Sub

        End If

        ' OleDb parameters are positional, so the "?" name passed to AddWithValue only fixes
        ' order, not binding.
        MySql2 = "select Nome from Vendedores where Código = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao)
        cmd2.Parameters.AddWithValue("?", CarregaVendedor)

        Try
            MyDR2 = cmd2.ExecuteReader()
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Nome")) Then
                    txtVendedor.Text = ""
                Else
                    txtVendedor.Text = MyDR2("Nome")
                End If

            End If

        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            ' MyDR2 is a shared field. If ExecuteReader throws, this closes whatever reader an
            ' earlier lookup left in it.
            If MyDR2 IsNot Nothing Then MyDR2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' The reverse of VerificaDescricaoVendedor: finds the code for the exact trimmed name. If
    ''' several rows share the name, the first row read wins. The code is cleared first, so no
    ''' match, a null code or an error all leave "".
    ''' </summary>
    Private Sub GravaVendedor()
        CarregaVendedor = ""
        Conexao2 = New OleDbConnection(ConnectionString)
        MySql2 = "select Código from Vendedores where Nome = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao2)
        cmd2.Parameters.AddWithValue("?", Trim(txtVendedor.Text))

        Try
            cmd2.Connection.Open()
            ' CloseConnection closes Conexao2 when the reader is closed. The Finally block also
            ' closes it if an exception occurs while it is still open.
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Código")) Then
                    CarregaVendedor = ""

                Else
                    CarregaVendedor = MyDR2("Código")

                End If

            End If
        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If Conexao2.State = ConnectionState.Open Then Conexao2.Close()


        End Try

    End Sub

    ''' <summary>
    ''' Representatives are looked up in the same Vendedores table as salespeople, with the same
    ''' open-connection requirement on Conexao.
    ''' </summary>
    Private Sub VerificaDescricaoRepresentante()

        If Trim(CarregaRepresentante) = "" Then
            txtRepresentante.Text = ""
            Exit Sub
        End If

        MySql2 = "select Nome from Vendedores where Código = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao)
        cmd2.Parameters.AddWithValue("?", CarregaRepresentante)

        Try
            MyDR2 = cmd2.ExecuteReader()
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Nome")) Then
                    txtRepresentante.Text = ""
                Else
                    txtRepresentante.Text = MyDR2("Nome")
                End If

            End If

        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If MyDR2 IsNot Nothing Then MyDR2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors GravaVendedor for the representative name box, leaving CarregaRepresentante as ""
    ''' when nothing is found.
    ''' </summary>
    Private Sub GravaRepresentante()
        CarregaRepresentante = ""
        Conexao2 = New OleDbConnection(ConnectionString)
        MySql2 = "select Código from Vendedores where Nome = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao2)
        cmd2.Parameters.AddWithValue("?", Trim(txtRepresentante.Text))

        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Código")) Then
                    CarregaRepresentante = ""

                Else
                    CarregaRepresentante = MyDR2("Código")

                End If

            End If
        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If Conexao2.State = ConnectionState.Open Then Conexao2.Close()


        End Try

    End Sub


    ''' <summary>
    ''' Unlike the salesperson lookups, a code with no matching cost center is shown as the code
    ''' itself rather than leaving the box unchanged.
    ''' </summary>
    Private Sub VerificaDescricaoCCusto()

        If Trim(CarregaCCusto) = "" Then
            txtCCusto.Text = ""
            Exit Sub
        End If

        MySql2 = "select Descrição from [Centro de Custo] where Código = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao)
        cmd2.Parameters.AddWithValue("?", CarregaCCusto)

        Try
            MyDR2 = cmd2.ExecuteReader()
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Descrição")) Then
                    txtCCusto.Text = ""
                Else
                    txtCCusto.Text = MyDR2("Descrição")
                End If

            Else
                txtCCusto.Text = CarregaCCusto
            End If


        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If MyDR2 IsNot Nothing Then MyDR2.Close()
        End Try

    End Sub

    ''' <summary>
    ''' No match or a null code yields " ", but a read error leaves the "" set here, which
    ''' VerificarCampos later turns into " ".
    ''' </summary>
    Private Sub GravaCCusto()
        CarregaCCusto = ""
        Conexao2 = New OleDbConnection(ConnectionString)
        MySql2 = "select Código from [Centro de Custo] where Descrição = ?"


        cmd2 = New OleDbCommand(MySql2, Conexao2)
        cmd2.Parameters.AddWithValue("?", Trim(txtCCusto.Text))

        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then

                If IsDBNull(MyDR2("Código")) Then
                    CarregaCCusto = " "

                Else
                    CarregaCCusto = MyDR2("Código")

                End If

            Else
                CarregaCCusto = " "
            End If
        Catch ex As Exception

            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        Finally
            If Conexao2.State = ConnectionState.Open Then Conexao2.Close()


        End Try

    End Sub


    Private Sub txtCCusto_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtContabil_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim Resposta As Short
        Resposta = Asc(e.KeyChar)
        Resposta = SoNumeros(Resposta)

        If Resposta = 0 Then
            e.Handled = True
        End If

        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Focuses the code box and sets Tela to "RecebimentosExplorar" before opening the client
    ''' browser. Show is modeless, so this method returns at once.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btExplorarClientes.Click

        txtCodigo.Focus()
        Tela = "RecebimentosExplorar"

        ExplorarClientes.Show()

    End Sub

    ''' <summary>
    ''' Enter sends End instead of Tab, so focus stays in the notes box.
    ''' </summary>
    Private Sub txtOBS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOBS.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            SendKeys.Send("{END}")
        End If
    End Sub

    ''' <summary>
    ''' Allows digits, ".", "/", "-", ",", Backspace (8), Enter (13) and space (32); any other key
    ''' returns 0. For example, "a" (97) gives 0, while "5" (53) gives 53.
    ''' </summary>
    Public Function SoNumeros(ByVal Keyascii As Short) As Short
        ' InStr is 1-based and returns 0 when the character is absent, so 0 here means the key is
        ' not in the allowed set.
        If InStr("1234567890./-,", Chr(Keyascii)) = 0 Then
            SoNumeros = 0
        Else
            SoNumeros = Keyascii
        End If

        ' Control keys are not in the string above, so this case list overrides the 0 result.
        ' Backspace (8) first gets 0, then is restored to 8.
        Select Case Keyascii
            Case 8
                SoNumeros = Keyascii
            Case 13
                SoNumeros = Keyascii
            Case 32
                SoNumeros = Keyascii
        End Select
    End Function
End Class
