''' <summary>
''' Lets the user view and change application settings kept in an INI file: which taxes and freight
''' go into product cost, how cost is updated, the default margins and several incoming-invoice
''' options. On load, each key is read with Fu_le_Meuini into a check box or text box. Button1
''' writes every control back with EscreveIni, as "S"/"N" for flags or as trimmed text, and then
''' closes the form. Button2 closes without writing anything. The CST text box is shown only while
''' CheckFixarNCMProduto is ticked, and it must be filled before Button1 will finish saving.
''' </summary>
Public Class ConfiguraçãoINI

    ''' <summary>
    ''' Writes the controls in a fixed order. Each flag gets an explicit "S" or "N", so unticking a
    ''' box overwrites an earlier "S" rather than leaving it in the file. Every write happens as
    ''' soon as its line runs, so the file reflects each setting even if a later step stops the
    ''' save.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CheckCalcularMargemUltCusto.Checked = True Then
            EscreveIni("Produtos", "CalcularMargemUltimoCusto ", "S")
        Else
            EscreveIni("Produtos", "CalcularMargemUltimoCusto ", "N")
        End If
        If CheckSomarPISCOFINSCusto.Checked = True Then
            EscreveIni("Produtos", "SubtrairPisCofinsDoCusto ", "S")
        Else
            EscreveIni("Produtos", "SubtrairPisCofinsDoCusto ", "N")
        End If

        If CheckSomarFreteCusto.Checked = True Then
            EscreveIni("Produtos", "SomarFreteCusto ", "S")
        Else
            EscreveIni("Produtos", "SomarFreteCusto ", "N")
        End If

        If CheckSomarICMSCusto.Checked = True Then
            EscreveIni("Produtos", "SomarIcmsCusto ", "S")
        Else
            EscreveIni("Produtos", "SomarIcmsCusto ", "N")
        End If

        If CheckSomarIcmsSTCusto.Checked = True Then
            EscreveIni("Produtos", "SomarIcmsSTCusto ", "S")
        Else
            EscreveIni("Produtos", "SomarIcmsSTCusto ", "N")
        End If

        If CheckSomarIPICusto.Checked = True Then
            EscreveIni("Produtos", "SomarIPiCusto ", "S")
        Else
            EscreveIni("Produtos", "SomarIPiCusto ", "N")
        End If
        If CheckUltimoCusto.Checked = True Then
            EscreveIni("Produtos", "AtualizarCusto", "S")
        Else
            EscreveIni("Produtos", "AtualizarCusto", "N")
        End If
        If CheckCustoMedio.Checked = True Then
            EscreveIni("Produtos", "CustoMedio", "S")
        Else
            EscreveIni("Produtos", "CustoMedio", "N")
        End If
        If CheckRenomearXML.Checked = True Then
            EscreveIni("notafiscalEntrada", "RenomearXML", "S")
        Else
            EscreveIni("notafiscalEntrada", "RenomearXML", "N")
        End If
        ' Margins are stored exactly as typed, only trimmed, with no numeric check. An empty box
        ' writes an empty value, and Load puts that value straight back into the same box.
        EscreveIni("NotaFiscalEntrada", "MargemPadrao", TxtMargemPadrão.Text.Trim)
        EscreveIni("NotaFiscalEntrada", "MargemAVista", txtMargemAvista.Text.Trim)
        EscreveIni("NotaFiscalEntrada", "MargemTabela", txtMargemTabela.Text.Trim)
        EscreveIni("NotaFiscalEntrada", "MargemPromocao", txtMargemPromoção.Text.Trim)
        If CheckAgruparItens.Checked = True Then
            EscreveIni("notafiscalEntrada", "agruparitens", "S")
        Else
            EscreveIni("notafiscalEntrada", "agruparitens", "N")
        End If

        ' If the box is ticked but txtCST is blank, the sub exits after FixarCSTProduto has
        ' already been written as "S". The settings above are already saved at that point, the
        ' ones below are not, and the form stays open for the user to fill the CST.
        If CheckFixarNCMProduto.Checked = True Then
            EscreveIni("notafiscalEntrada", "FixarCSTProduto", "S")
            If txtCST.Text.Trim = "" Then
                MsgBox("Infomar o conteudo do CST/CSOSN", MsgBoxStyle.Information)
                txtCST.Focus()
                Exit Sub
            Else
                EscreveIni("notafiscalEntrada", "FixarCSTProdutoDescricao", txtCST.Text.Trim)
            End If

        Else
            ' Clearing the description when the flag is off means that a later tick starts from an
            ' empty value. Load also reads the description only when the flag is "S".
            EscreveIni("notafiscalEntrada", "FixarCSTProduto", "N")
            EscreveIni("notafiscalEntrada", "FixarCSTProdutoDescricao", "")
        End If
        If CheckAtualizarLançamento.Checked = True Then
            EscreveIni("notafiscalEntrada", "atualizarlancamento", "S")
        Else
            EscreveIni("notafiscalEntrada", "atualizarlancamento", "N")
        End If
        If CheckAtualizaCodBarras.Checked = True Then
            EscreveIni("notafiscalEntrada", "AtualizarCodBarras", "S")
        Else
            EscreveIni("notafiscalEntrada", "AtualizarCodBarras", "N")
        End If
        If CheckAtualizarST.Checked = True Then
            EscreveIni("notafiscal", "AtualizarStNaEntrada", "S")
        Else
            EscreveIni("notafiscal", "AtualizarStNaEntrada", "N")
        End If
        If CheckAtualizarNCM.Checked = True Then
            EscreveIni("produtos", "AtualizarNCMNaEntradaNotas", "S")
        Else
            EscreveIni("produtos", "AtualizarNCMNaEntradaNotas", "N")

        End If


        If CheckVeriricarCSOSN.Checked = True Then
            EscreveIni("notafiscal", "VerificarconversaoCSOSN", "S")
        Else
            EscreveIni("notafiscal", "VerificarconversaoCSOSN", "N")

        End If
        ' Reached only when the CST check above did not exit, so the form closes only after all
        ' keys have been written.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each flag counts as set when its stored value, trimmed and upper-cased, equals "S". For
    ''' example, "s" or " S " ticks the box, while a missing, empty or any other value leaves it
    ''' unticked.
    ''' </summary>
    Private Sub ConfiguraçãoINI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Fu_le_Meuini("Produtos", "CalcularMargemUltimoCusto", 3).Trim.ToUpper = "S" Then
            CheckCalcularMargemUltCusto.Checked = True
        Else
            CheckCalcularMargemUltCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "SubtrairPisCofinsDoCusto", 3).Trim.ToUpper = "S" Then
            CheckSomarPISCOFINSCusto.Checked = True
        Else
            CheckSomarPISCOFINSCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "SomarFreteCusto", 3).Trim.ToUpper = "S" Then
            CheckSomarFreteCusto.Checked = True
        Else
            CheckSomarFreteCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "SomarIcmsCusto", 3).Trim.ToUpper = "S" Then
            CheckSomarICMSCusto.Checked = True
        Else
            CheckSomarICMSCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "SomarIcmsSTCusto", 3).Trim.ToUpper = "S" Then
            CheckSomarIcmsSTCusto.Checked = True
        Else
            CheckSomarIcmsSTCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "SomarIPiCusto", 3).Trim.ToUpper = "S" Then
            CheckSomarIPICusto.Checked = True
        Else
            CheckSomarIPICusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "AtualizarCusto", 3).Trim.ToUpper = "S" Then
            CheckUltimoCusto.Checked = True
        Else
            CheckUltimoCusto.Checked = False

        End If
        If Fu_le_Meuini("Produtos", "CustoMedio", 3).Trim.ToUpper = "S" Then
            CheckCustoMedio.Checked = True
        Else
            CheckCustoMedio.Checked = False

        End If
        If Fu_le_Meuini("NotaFiscalEntrada", "RenomearXML", 3).Trim.ToUpper = "S" Then
            CheckRenomearXML.Checked = True
        Else
            CheckRenomearXML.Checked = False

        End If
        ' Margins are copied back as plain text, trimmed, with no conversion, so whatever Button1
        ' stored appears unchanged.
        TxtMargemPadrão.Text = Fu_le_Meuini("NotaFiscalEntrada", "MargemPadrao", 10).Trim
        txtMargemAvista.Text = Fu_le_Meuini("NotaFiscalEntrada", "MargemAvista", 10).Trim
        txtMargemTabela.Text = Fu_le_Meuini("NotaFiscalEntrada", "MargemTabela", 10).Trim
        txtMargemPromoção.Text = Fu_le_Meuini("NotaFiscalEntrada", "MargemPromocao", 10).Trim

        If Fu_le_Meuini("notafiscalEntrada", "agruparitens", 3).Trim.ToUpper = "S" Then
            CheckAgruparItens.Checked = True
        Else
            CheckAgruparItens.Checked = False
        End If

        ' Setting Checked here can raise CheckedChanged, which also shows and focuses txtCST. The
        ' explicit Visible assignments keep the box in the right state even when Checked already
        ' had the loaded value and no event fires.
        If Fu_le_Meuini("notafiscalEntrada", "FixarCSTProduto", 3).Trim.ToUpper = "S" Then
            CheckFixarNCMProduto.Checked = True
            txtCST.Visible = True
            ' The description is read only in this branch. When the flag is not "S", txtCST stays
            ' hidden and its text is not loaded from the file.
            txtCST.Text = Fu_le_Meuini("notafiscalEntrada", "FixarCSTProdutoDescricao", txtCST.MaxLength).Trim
        Else
            CheckFixarNCMProduto.Checked = False
            txtCST.Visible = False
        End If
        If Fu_le_Meuini("notafiscalEntrada", "atualizarlancamento", 3).Trim.ToUpper = "S" Then
            CheckAtualizarLançamento.Checked = True
        Else
            CheckAtualizarLançamento.Checked = False
        End If
        If Fu_le_Meuini("notafiscalEntrada", "atualizarCodBarras", 3).Trim.ToUpper = "S" Then
            CheckAtualizaCodBarras.Checked = True
        Else
            CheckAtualizaCodBarras.Checked = False
        End If
        If Fu_le_Meuini("notafiscal", "AtualizarStNaEntrada", 3).Trim.ToUpper = "S" Then
            CheckAtualizarST.Checked = True
        Else
            CheckAtualizarST.Checked = False
        End If
        If Fu_le_Meuini("produtos", "AtualizarNCMNaEntradaNotas", 3).Trim.ToUpper = "S" Then
            CheckAtualizarNCM.Checked = True
        Else
            CheckAtualizarNCM.Checked = False
        End If
        If Fu_le_Meuini("notafiscal", "VerificarConversaoCSOSN", 3).Trim.ToUpper = "S" Then
            CheckVeriricarCSOSN.Checked = True
        Else
            CheckVeriricarCSOSN.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Closes without calling EscreveIni, so any changes made on the form are discarded and the INI
    ''' keeps its previous values.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps txtCST visible only while fixing the CST is selected, and moves focus to it so the
    ''' user can type the value Button1 requires. Hiding the box does not clear its text, but
    ''' Button1 writes an empty description whenever this box is unticked.
    ''' </summary>
    Private Sub CheckFixarNCMProduto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckFixarNCMProduto.CheckedChanged
        If CheckFixarNCMProduto.Checked = True Then
            txtCST.Visible = True
            txtCST.Focus()
        Else
            txtCST.Visible = False
        End If
    End Sub


End Class
