Imports System.Data.OleDb

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click

        MySql = " update clientes set cgccpf=?,rg_inscr=?,email=?"
        MySql &= " where codigocliente=?"

        ' Each update has its own Try, so a failure only shows a message. The later address
        ' updates still run, and the final message at the end still appears.
        Try
            Conexao = New OleDbConnection(ConnectionString)
            cmd = New OleDbCommand(MySql, Conexao)
            ' The CPF/CNPJ and e-mail are trimmed before saving, and the state registration is
            ' stored as typed.
            cmd.Parameters.AddWithValue("@cgccpf", Trim(DestinatárioNumDoc.Text))
            cmd.Parameters.AddWithValue("@rg_inscr", DestinatárioIE.Text)
            cmd.Parameters.AddWithValue("@email", Trim(DestinatárioEmail.Text))
            ' OLE DB binds "?" placeholders by position and ignores the parameter names, so the
            ' AddWithValue calls must stay in the same order as the placeholders in MySql.
            cmd.Parameters.AddWithValue("@codigocliente", CInt(codcli.Text))
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Atualizando CNPJ/CPF do Cliente. " & Err.Description)
        Finally
            If Conexao IsNot Nothing Then Conexao.Close()
        End Try

        If Trim(DestinatárioRua.Text) <> "" Then

            MySql = " update enderecos set rua=?,numero=?,complemento=?,"
            MySql &= "Bairro=?,Cidade=?,cep=?,estado=?,codmunicípio=?"
            ' The main address is the row with codigo = 1. It is only updated when a street is
            ' typed.
            MySql &= " where codcli=? and codigo=1"

            Try
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@rua", Trim(DestinatárioRua.Text))
                cmd.Parameters.AddWithValue("@numero", DestinatárioNúmero.Text)
                cmd.Parameters.AddWithValue("@complemento", Trim(DestinatárioComplemento.Text))
                ' A blank district is stored as " -- " instead of an empty string.
                cmd.Parameters.AddWithValue("@bairro", CStr(IIf(DestinatárioBairro.Text.Trim = "", " -- ", DestinatárioBairro.Text.Trim)))
                cmd.Parameters.AddWithValue("@cidade", CStr(DestinatárioCidade.Text))
                cmd.Parameters.AddWithValue("@cep", CStr(DestinatárioCep.Text))
                cmd.Parameters.AddWithValue("@estado", CStr(DestinatárioEstado.Text))
                cmd.Parameters.AddWithValue("@codmunicipio", CStr(DestinatárioIBGE.Text))
                ' CInt throws on an empty or non-numeric customer code, and the error is caught
                ' and shown by the Catch below.
                cmd.Parameters.AddWithValue("@codcli", CInt(codcli.Text))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Erro Atualizando Endereço do Cliente. " & Err.Description)
            Finally
                If Conexao IsNot Nothing Then Conexao.Close()
            End Try

        End If

        If Trim(DestinatárioRuaEntrega.Text) <> "" Then

            MySql = " update enderecos set rua=?,numero=?,complemento=?,"
            MySql &= "Bairro=?,Cidade=?,cep=?,estado=?,codmunicípio=?"
            ' The delivery address is found by its Descricao. It is only updated when a delivery
            ' street is typed.
            MySql &= " where codcli=? and Descricao='Entrega'"

            Try
                Conexao = New OleDbConnection(ConnectionString)
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@rua", Trim(DestinatárioRuaEntrega.Text))
                cmd.Parameters.AddWithValue("@numero", DestinatárioNúmeroEntrega.Text)
                cmd.Parameters.AddWithValue("@complemento", Trim(DestinatárioComplementoEntrega.Text))
                cmd.Parameters.AddWithValue("@bairro", CStr(IIf(DestinatárioBairroEntrega.Text.Trim = "", " -- ", DestinatárioBairroEntrega.Text.Trim)))
                cmd.Parameters.AddWithValue("@cidade", CStr(DestinatárioCidadeEntrega.Text))
                cmd.Parameters.AddWithValue("@cep", CStr(DestinatárioCepEntrega.Text))
                cmd.Parameters.AddWithValue("@estado", CStr(DestinatárioEstadoEntrega.Text))
                cmd.Parameters.AddWithValue("@codmunicipio", CStr(DestinatárioIBGEEntrega.Text))
                cmd.Parameters.AddWithValue("@codcli", CInt(codcli.Text))
                cmd.Connection.Open()
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("Erro Atualizando Endereço de Entrega do Cliente. " & Err.Description)
            Finally
                If Conexao IsNot Nothing Then Conexao.Close()
            End Try

        End If

        MsgBox("Registro Atualizado.", MsgBoxStyle.Information)

    End Sub

    Private Sub TxtCEST_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ItemCEST.KeyPress

        ' Enter moves focus to the next control, as Tab would.
        If e.KeyChar = Convert.ToChar(13) Then System.Windows.Forms.SendKeys.Send("{TAB}")

    End Sub

    Private Sub TxtCEST_TextChanged(sender As Object, e As EventArgs) Handles ItemCEST.TextChanged

    End Sub

    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click

        ' Clearing the payment condition sets the condition code to 0 before the installments are
        ' recalculated.
        ComboCondPagto.SelectedIndex = -1
        ws_condição = 0
        CalcularDuplicatas()

    End Sub

    Private Sub ComboCST_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCST.SelectedIndexChanged

        ' A regime starting with "1" uses the three-digit Simples Nacional codes. Any other regime
        ' uses the two-digit CST. A group not named in a case keeps its earlier enabled state and
        ' values, and an unmatched code changes nothing.
        If Mid(Regime.Text, 1, 1) = "1" Then

            'CRT - Simples Nacional ou Simples Nacional - Excesso de Sublimite de Receita Bruta ou Microempreendedor Individual - MEI.

            Select Case Mid(ComboCST.Text, 1, 3)
                Case "101"

                    'Tributada pelo Simples Nacional com permissão de crédito.
                    'Sem Icms (Lucro Presumido)
                    'Sem icms st
                    'Sem Ipi não contribuinte
                    'Aproveitamento Crédito de ICMS diz (É Com Aproveitamento).

                    BloquearIcms()
                    BloquearIcmsST()
                    BloquearIPI()
                    LiberarAproveitaIcms()

                Case "102", "103", "300", "400"

                    'Tributação Imune, não tributada, as duas com exigibilidade suspensa e com suspenção
                    'Sem Icms (Lucro Presumido)
                    'Sem icms st
                    'Sem Ipi - Não Contribuinte
                    'Aproveitamento Crédito de ICMS diz (É Sem Aproveitamento).

                    BloquearIcms()
                    BloquearIcmsST()
                    BloquearIPI()
                    BloquearAproveitaIcms()

                Case "201"

                    'Tributada pelo Simples Nacional com permissão de crédito e com exigibilidade de cobrança do ICMS por substituição tributária.
                    'Sem ipi não contribuinte
                    'Com icms st
                    'Aproveitamento Crédito de ICMS diz (É Com Aproveitamento).

                    LiberarIcmsST()
                    BloquearIPI()
                    LiberarAproveitaIcms()

                Case "202", "203"

                    'Tributação isenta pelo Simples Nacional com exigibilidade de cobrança do ICMS por substituição tributária.
                    'Com icms st
                    'Sem Ipi não contribuinte
                    'Aproveitamento Crédito de ICMS diz (É Sem Aproveitamento).

                    LiberarIcmsST()
                    BloquearIPI()
                    BloquearAproveitaIcms()

                    ' The ST fields stay enabled but are reset to 0 for these codes.
                    TxtBaseST.Text = 0
                    TxtValorST.Text = 0
                    TxtPercST.Text = 0
                    TxtMargemST.Text = 0

                Case "500"

                    'Sem Icms (Lucro Presumido)
                    'Com icms retido ST
                    'Sem Ipi não contribuinte
                    'Aproveitamento Crédito de ICMS diz (É Sem Aproveitamento).

                    BloquearIcms()
                    BloquearIPI()
                    BloquearAproveitaIcms()
                    LiberarIcmsRetido()

                Case "900"

                    'Outras.
                    'Aproveitamento Crédito de ICMS diz (É Com Aproveitamento).

                    LiberarIcms()
                    LiberarIcmsST()
                    LiberarAproveitaIcms()
                    LiberarIPI()

            End Select

        Else

            ' CRT - Regime normal. (v2.0)

            Select Case Mid(ComboCST.Text, 1, 2)
                Case "00"

                    'Tributação normalmente
                    'Com Icms (Lucro Presumido)
                    'Sem icms st

                    LiberarIcms()
                    BloquearIcmsST()
                    BloquearIcmsRetido()

                Case "10"

                    'ICMS Cobrado por substituição tributária (ST).
                    'Com Icms (Lucro Presumido)
                    'Com icms st

                    LiberarIcms()
                    LiberarIcmsST()

                Case "20"

                    'Isentas ou não tributadas e com redução da BCICMS

                    LiberarIcms()
                    ' LiberarIcms has just disabled the reduction field and set it to 0, so
                    ' LiberarIcmsRedução must run after it. Reversing the two calls would leave
                    ' the base reduction disabled and zeroed.
                    LiberarIcmsRedução()
                    BloquearIcmsST()
                    BloquearIcmsRetido()

                Case "30"

                    'Isentas ou não tributadas com cobrança por ST ou por Antecipação

                    BloquearIcms()
                    BloquearIcmsRetido()
                    LiberarIcmsST()

                Case "40", "41", "50"

                    ' Bloquear quase tudo (Isentas, Não Tributadas, Suspensão e Diferimento).

                    BloquearIcms()
                    BloquearIcmsST()
                    BloquearIcmsRetido()

                Case "60"

                    'Obriga a bloquear os campos !!!
                    'Sem icms st

                    BloquearIcms()
                    BloquearIcmsST()
                    LiberarIcmsRetido()

                Case "70", "90"

                    'Com Red BC ICMS Cobrado de IcmsST
                    'Ou Outros
                    LiberarIcms()
                    ' Same order as for CST 20: the reduction is enabled only after LiberarIcms
                    ' has reset it.
                    LiberarIcmsRedução()
                    LiberarIcmsST()
                    LiberarIPI()
                    BloquearIcmsRetido()

            End Select

        End If

    End Sub

    Private Sub LiberarIcms()

        TxtBaseIcms.Enabled = True
        TxtValorIcms.Enabled = True
        TxtIcms.Enabled = True

        ' The base is the taxable total plus freight, e.g. 100.00 + 10.00 = 110.00. At 18 %icms
        ' the value is 110.00 × 18 / 100 = 19.80.
        TxtBaseIcms.Text = CDbl(ItemVrTribTotal.Text) + CDbl(ItemFrete.Text)

        ' With no grid rows the rate is 0, so the ICMS value also becomes 0.
        If DataGridView1.Rows.Count = 0 Then

            TxtIcms.Text = 0

        Else

            TxtIcms.Text = DataGridView1.CurrentRow.Cells.Item("%icms").Value

        End If

        TxtValorIcms.Text = FormatNumber(CDbl(TxtBaseIcms.Text) * CDbl(TxtIcms.Text) / 100, 2)

        ' Full ICMS has no base reduction. Only LiberarIcmsRedução turns the reduction field back
        ' on.
        TxtRedBaseIcms.Enabled = False
        TxtRedBaseIcms.Text = 0

    End Sub

    ''' <summary>
    ''' Blocking ICMS also disables and zeroes the base reduction, so no reduction is left over from
    ''' an earlier CST.
    ''' </summary>
    Private Sub BloquearIcms()

        TxtBaseIcms.Enabled = False
        TxtValorIcms.Enabled = False
        TxtIcms.Enabled = False

        TxtBaseIcms.Text = 0
        TxtValorIcms.Text = 0
        TxtIcms.Text = 0

        TxtRedBaseIcms.Enabled = False
        TxtRedBaseIcms.Text = 0

    End Sub

    ''' <summary>
    ''' Enabling only unlocks the fields and keeps their current values. Each Bloquear routine also
    ''' resets its fields to 0.
    ''' </summary>
    Private Sub LiberarIcmsST()

        TxtBaseST.Enabled = True
        TxtValorST.Enabled = True
        TxtPercST.Enabled = True
        TxtMargemST.Enabled = True

    End Sub

    Private Sub BloquearIcmsST()

        TxtBaseST.Enabled = False
        TxtValorST.Enabled = False
        TxtPercST.Enabled = False
        TxtMargemST.Enabled = False

        TxtBaseST.Text = 0
        TxtValorST.Text = 0
        TxtPercST.Text = 0
        TxtMargemST.Text = 0

    End Sub

    Private Sub BloquearIPI()

        TxtIPI.Enabled = False
        TxtValorIPI.Enabled = False
        TxtBaseIPI.Enabled = False

        TxtIPI.Text = 0
        TxtValorIPI.Text = 0
        TxtBaseIPI.Text = 0

    End Sub

    Private Sub LiberarIPI()

        TxtIPI.Enabled = True
        TxtValorIPI.Enabled = True
        TxtBaseIPI.Enabled = True

    End Sub

    Private Sub LiberarAproveitaIcms()

        TxtAliqAprov.Enabled = True
        TxtValorAprov.Enabled = True

    End Sub

    Private Sub BloquearAproveitaIcms()

        TxtAliqAprov.Enabled = False
        TxtValorAprov.Enabled = False

        TxtAliqAprov.Text = 0
        TxtValorAprov.Text = 0

    End Sub

    Private Sub LiberarIcmsRedução()

        TxtRedBaseIcms.Enabled = True

        ' A reduction of 100 keeps the whole base, e.g. 110.00 × 100 / 100 = 110.00, until the
        ' user types another percentage.
        TxtRedBaseIcms.Text = 100
        TxtBaseIcms.Text = CDbl(ItemVrTribTotal.Text) + CDbl(ItemFrete.Text)

        If Trim(TxtRedBaseIcms.Text) = "" Then TxtRedBaseIcms.Text = "0"

        TxtBaseIcms.Text = FormatNumber(CDbl(TxtBaseIcms.Text) * CDbl(TxtRedBaseIcms.Text) / 100, 2)

        ' When the base is 0 or the grid is empty, the rate and value stay as the earlier
        ' LiberarIcms call left them.
        If CDbl(TxtBaseIcms.Text) > 0 AndAlso DataGridView1.RowCount > 0 Then

            TxtIcms.Text = DataGridView1.CurrentRow.Cells.Item("%icms").Value
            TxtValorIcms.Text = FormatNumber(CDbl(TxtBaseIcms.Text) * CDbl(TxtIcms.Text) / 100, 2)

        End If

    End Sub

    Private Sub LiberarIcmsRetido()

        TxtBaseIcmsRetidoST.Enabled = True
        TxtValorIcmsRetidoST.Enabled = True

    End Sub

    Private Sub BloquearIcmsRetido()

        TxtBaseIcmsRetidoST.Enabled = False
        TxtValorIcmsRetidoST.Enabled = False

        TxtBaseIcmsRetidoST.Text = 0
        TxtValorIcmsRetidoST.Text = 0

    End Sub

    Private Sub btnRecalcularItem_Click_1(sender As Object, e As EventArgs) Handles btnRecalcularItem.Click

        'Verificação devido a mudanças de taxas e outros elementos:
        'Não alterar o código abaixo:

        Verificarvalores()

        ' Totals are quantity × unit price rounded to 2 places, e.g. 3 × 12.50 = 37.50.
        ItemVrComlTotal.Text = FormatNumber(CDbl(ItemQteComl.Text) * CDbl(ItemVrComl.Text), 2)
        ItemVrTribTotal.Text = FormatNumber(CDbl(ItemQteTrib.Text) * CDbl(ItemVrTrib.Text), 2)

        ' Tax values are computed only when the value is still 0, so a value the user typed is
        ' kept. The bases themselves are not refreshed from the new totals.
        If CDbl(TxtBaseIcms.Text) > 0 And CDbl(TxtValorIcms.Text) = 0 Then
            TxtValorIcms.Text = FormatNumber(CDbl(TxtBaseIcms.Text) * CDbl(TxtIcms.Text) / 100, 2)
        End If

        If CDbl(TxtBaseST.Text) > 0 And CDbl(TxtValorST.Text) = 0 Then
            TxtValorST.Text = FormatNumber(CDbl(TxtBaseST.Text) * CDbl(TxtPercST.Text) / 100, 2)
        End If

    End Sub

    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click

    End Sub

    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        'Atualizar item após digitar novo CST.

        btnRecalcularItem.PerformClick() 'Recalcular o item na grade.
        ' The item is recalculated first, so AtualizarItem runs with the refreshed totals and tax
        ' values.
        AtualizarItem()

    End Sub

End Class
