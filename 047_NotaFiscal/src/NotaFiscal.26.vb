' Copies the values edited in the item fields back into the grid's selected row, then refreshes
' the note totals. The item's quantity, unit price and tax fields are read from the form's text
' boxes and combos, formatted, and written into that row's cells, by position for the older
' columns and by name for the rest. A failure during the copy is reported but not re-thrown. The
' totals are recalculated afterwards whether or not the copy succeeded.
Option Explicit On
Imports NotaFiscal.NotaFiscalEletronica
Imports NotaFiscal.NotaFiscalUTILS
Imports System.Data.SqlClient
Imports NotaFiscal.XML_NF

Partial Public Class NotaFiscal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works only on DataGridView1.CurrentRow, so a row must be selected first. With no current
    ''' row, the first cell write throws, the error box appears and only the totals refresh and tab
    ''' switch still run.
    ''' </summary>
    Private Sub AtualizarItem()
        ' Called before the Try, so any exception it raises leaves this method without updating
        ' the row or recalculating totals.
        Verificarvalores()
        Try
            ' Cells 1 to 21 are addressed by position, so reordering those grid columns would
            ' silently put values under the wrong headings. Cells 14 and 15 are not written here.
            DataGridView1.CurrentRow.Cells(1).Value = Trim(ItemCodPro.Text)
            DataGridView1.CurrentRow.Cells(2).Value = Trim(ItemDescrição.Text)
            DataGridView1.CurrentRow.Cells(3).Value = Trim(ItemUnTrib.Text)
            DataGridView1.CurrentRow.Cells(4).Value = Trim(ItemQteTrib.Text)
            DataGridView1.CurrentRow.Cells(5).Value = Trim(ItemVrTrib.Text)
            ' The line total is unit value times quantity, parsed with the current culture. For
            ' example, 2,5 × 4 gives "10" under a comma-decimal culture. Unlike the cells below,
            ' the result is rounded to two places but not given group separators. Empty or non-numeric text makes CDbl throw.
            DataGridView1.CurrentRow.Cells(6).Value = Trim(CStr(Math.Round(CDbl(ItemVrTrib.Text) * CDbl(ItemQteTrib.Text), 2)))
            ' FormatNumber with 2 digits parses the text with the current culture and writes a
            ' string with two decimals. Non-numeric text throws, and every cell after that point
            ' keeps its old value.
            DataGridView1.CurrentRow.Cells(7).Value = FormatNumber(TxtBaseIcms.Text, 2)
            DataGridView1.CurrentRow.Cells(8).Value = FormatNumber(TxtIcms.Text, 2)
            DataGridView1.CurrentRow.Cells(9).Value = FormatNumber(TxtValorIcms.Text, 2)
            DataGridView1.CurrentRow.Cells(10).Value = FormatNumber(TxtBaseIPI.Text, 2)
            DataGridView1.CurrentRow.Cells(11).Value = FormatNumber(TxtIPI.Text, 2)
            DataGridView1.CurrentRow.Cells(12).Value = FormatNumber(TxtValorIPI.Text, 2)
            ' Joins the first character of the origin combo with the first three characters of the
            ' CST combo. For example, "0 - ..." and "102 - ..." give "0102". Shorter texts simply
            ' yield fewer characters.
            DataGridView1.CurrentRow.Cells(13).Value = Mid(comboOrigem.Text, 1, 1) & Mid(ComboCST.Text, 1, 3)
            DataGridView1.CurrentRow.Cells(16).Value = FormatNumber(TxtBaseST.Text, 2)
            DataGridView1.CurrentRow.Cells(17).Value = FormatNumber(Trim(TxtPercST.Text), 2)
            DataGridView1.CurrentRow.Cells(18).Value = FormatNumber(TxtValorST.Text, 2)
            DataGridView1.CurrentRow.Cells(19).Value = FormatNumber(TxtMargemST.Text, 2)
            ' Without a digit count, FormatNumber uses the default number of decimals from the
            ' regional settings rather than a fixed two.
            DataGridView1.CurrentRow.Cells(20).Value = FormatNumber(PISValor.Text)
            DataGridView1.CurrentRow.Cells(21).Value = FormatNumber(CofinsValor.Text)
            ' Only the leading two characters of each situation combo are stored. For example, "01
            ' - ..." becomes "01".
            DataGridView1.CurrentRow.Cells("CStPis").Value = Mid(PisSitTrib.Text, 1, 2)
            DataGridView1.CurrentRow.Cells("cstCofins").Value = Mid(CofinsComboSitTrib.Text, 1, 2)
            DataGridView1.CurrentRow.Cells("CSTIPI").Value = Mid(IPISitTrib.Text, 1, 2)
            ' Dots are removed so that a grouped value such as "1.234,56" is stored as "1234,56".
            DataGridView1.CurrentRow.Cells("IBPT").Value = Trim(txtImpostoIBPT.Text).Replace(".", "")
            ' These two IPI values are stored as trimmed text without numeric formatting or
            ' validation.
            DataGridView1.CurrentRow.Cells("pIPIDevolvido").Value = Trim(TxtPercIPIDevolvido.Text)
            DataGridView1.CurrentRow.Cells("vIPIDevolvido").Value = Trim(TxtVrIPIDevolvido.Text)
            DataGridView1.CurrentRow.Cells("vBCFCPST").Value = FormatNumber(TxtBaseIcmsRetidoST.Text, 2)
            DataGridView1.CurrentRow.Cells("pFCPST").Value = FormatNumber(TxtPercIcmsRetidoST.Text, 2)
            DataGridView1.CurrentRow.Cells("vFCPST").Value = FormatNumber(TxtValorIcmsRetidoST.Text, 2)
            DataGridView1.CurrentRow.Cells("dificms").Value = FormatNumber(TextBox41.Text, 2)
            ' Formatting and then removing dots leaves two decimals without group separators. For
            ' example, 1234,5 becomes "1.234,50" and then "1234,50".
            DataGridView1.CurrentRow.Cells("vBCUFDest").Value = FormatNumber(TextBox34.Text, 2).Replace(".", "")
            DataGridView1.CurrentRow.Cells("vICMSUFDest").Value = FormatNumber(TextBox39.Text, 2)
            ' The IBS/CBS cells are written only when the ini setting read here, trimmed and
            ' upper-cased, is "S" and CalcularIBSCBS is true. VB's And evaluates both operands, so
            ' the setting is read even when the flag is false. When the block is skipped, these
            ' cells keep whatever they held before.
            If NotaFiscalEletronica.Fu_le_Meuini("Produtos", "ReformaTributaria", 3).Trim().ToUpper() = "S" And NotaFiscalEletronica.CalcularIBSCBS Then
                ' The classification and credit codes in this block are stored as trimmed text,
                ' while every rate and amount is formatted to two decimals.
                DataGridView1.CurrentRow.Cells("IBSCBS_vBC").Value = FormatNumber(txtIBSCBS_BaseCalc.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSCBS_CST").Value = txtIBSCBS_CST.Text.Trim()
                DataGridView1.CurrentRow.Cells("IBSCBS_cClassTrib").Value = txtIBSCBS_cClassTrib.Text.Trim()
                DataGridView1.CurrentRow.Cells("IBSUF_pIBSUF").Value = FormatNumber(txtibscbs_pIBSUF.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_vIBSUF").Value = FormatNumber(txtibscbs_vIBSUF.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_pDif").Value = FormatNumber(txtIBSUF_pDif.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_vDif").Value = FormatNumber(txtIBSUF_vDif.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_vDevTrib").Value = FormatNumber(txtIBSUF_vDevTrib.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_pRedAliq").Value = FormatNumber(txtIBSUF_pRedAliq.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSUF_pAliqEfet").Value = FormatNumber(txtIBSUF_pAliqEfet.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_pIBSMun").Value = FormatNumber(txtIBSMUN_pIBSMun.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_vIBSMun").Value = FormatNumber(txtIBSMUN_vIBSMun.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_pDif").Value = FormatNumber(txtIBSMUN_pDif.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_vDif").Value = FormatNumber(txtIBSMUN_vDif.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_vDevTrib").Value = FormatNumber(txtIBSMUN_vDevTrib.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_pRedAliq").Value = FormatNumber(txtIBSMUN_pRedAliq.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSMun_pAliqEfet").Value = FormatNumber(txtIBSMUN_pAliqEfet.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_pCBS").Value = FormatNumber(txtCBS_pCBS.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_vCBS").Value = FormatNumber(txtCBS_vCBS.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_pDif").Value = FormatNumber(txtCBS_pDIF.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_vDif").Value = FormatNumber(txtCBS_vDIF.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_vDevTrib").Value = FormatNumber(txtCBS_vDevTrib.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_pRedAliq").Value = FormatNumber(txtCBS_pRedAliq.Text, 2)
                DataGridView1.CurrentRow.Cells("CBS_pAliqEfet").Value = FormatNumber(txtCBS_pAliqEfet.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSCredPres_cCredPres").Value = txtIBS_cCredPres.Text.Trim()
                DataGridView1.CurrentRow.Cells("IBSCredPres_pCredPres").Value = FormatNumber(txtIBS_pCredPres.Text, 2)
                DataGridView1.CurrentRow.Cells("IBSCredPres_vCredPres").Value = FormatNumber(txtIBS_vCredPres.Text, 2)
                DataGridView1.CurrentRow.Cells("CBSCredPres_cCredPres").Value = txtCBS_cCredPres.Text.Trim()
                DataGridView1.CurrentRow.Cells("CBSCredPres_pCredPres").Value = FormatNumber(txtCBS_pCredPres.Text, 2)
                DataGridView1.CurrentRow.Cells("CBSCredPres_vCredPres").Value = FormatNumber(txtCBS_vCredPres.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_CSTRe").Value = txtTribRegular_CSTRe.Text.Trim()
                DataGridView1.CurrentRow.Cells("TribRegular_cClassTribReg").Value = txtTribRegular_cClassTribReg.Text.Trim()
                DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegIBSUF").Value = FormatNumber(txtTribRegular_pAliqEfetRegIBSUF.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_vTribRegIBSUF").Value = FormatNumber(txtTribRegular_vTribRegIBSUF.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegIBSMun").Value = FormatNumber(txtTribRegular_pAliqEfetRegIBSMun.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_vTribRegIBSMun").Value = FormatNumber(txtTribRegular_vTribRegIBSMun.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_pAliqEfetRegCBS").Value = FormatNumber(txtTribRegular_pAliqEfetRegCBS.Text, 2)
                DataGridView1.CurrentRow.Cells("TribRegular_vTribRegCBS").Value = FormatNumber(txtTribRegular_vTribRegCBS.Text, 2)
            End If
        Catch ex As Exception
            ' Err.Description holds the caught exception's message. The error is shown but not
            ' re-thrown, and cells written before the failure stay updated.
            MsgBox("Ocorreram Erros Durante Atualização do Item. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            ' Runs after success or failure alike, so the totals always reflect the row as it
            ' stands, even when it was only partly updated.
            Recalcula_Totais()
        End Try
        ' Returns to the first tab after the update. This is skipped only if Verificarvalores or
        ' Recalcula_Totais throws.
        TabControl2.SelectedIndex = 0
    End Sub
End Class
