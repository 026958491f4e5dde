' Hides cheque-entry rows on the Cheque form so that only a leading group of rows stays on screen.
' Each row's controls share a numeric suffix from 1 to 15, and each method sets Visible to False
' on every control in a contiguous range of rows that ends at row 15. InibirCombobox hides the
' whole grid, while each public InibirPrazo method starts its range at a different row and leaves
' the rows before that row alone. No method shows a row or touches Text, so after several calls
' the rows still on screen are those that were visible before and lie outside the union of the
' ranges called.
Imports BllNFe
Imports Reports

Partial Public Class Cheque
    Inherits System.Windows.Forms.Form

#Region "Inibir campos cheque"

    ''' <summary>
    ''' Hides all fifteen cheque rows and leaves none on screen. Each row is eight controls (bank,
    ''' number, branch, account, date, amount, note and the row label), so this is 15 × 8 = 120
    ''' assignments.
    ''' </summary>
    Private Sub InibirCombobox()
        ' A row's eight controls are always hidden together, so a label is never left beside empty
        ' space. A control added to a row has to be added here and in every InibirPrazo method
        ' whose range covers that row.
        TxtBanco1.Visible = False
        TxtNumCh1.Visible = False
        TxtAgência1.Visible = False
        TxtCCorrente1.Visible = False
        TxtDataCh1.Visible = False
        ' Hiding does not clear Text. An amount already typed into a row stays in the control and
        ' is still returned by its Text property after the row disappears.
        TxtValorCh1.Visible = False
        TxtChObs1.Visible = False
        ' The label belongs to the row as well. Hiding only the text boxes would leave a label
        ' with nothing beside it.
        Lbl1.Visible = False

        ' A control that is already hidden is unaffected when Visible is set to False again.
        ' Calling this method before or after any InibirPrazo method therefore does no harm.
        TxtBanco2.Visible = False
        TxtNumCh2.Visible = False
        TxtAgência2.Visible = False
        TxtCCorrente2.Visible = False
        TxtDataCh2.Visible = False
        TxtValorCh2.Visible = False
        TxtChObs2.Visible = False
        Lbl2.Visible = False

        ' Row 3 starts here. Every control in a block carries the same numeric suffix, and that
        ' suffix is the row number. A block that mixed suffixes would hide part of one row and
        ' part of another.
        TxtBanco3.Visible = False
        TxtNumCh3.Visible = False
        TxtAgência3.Visible = False
        TxtCCorrente3.Visible = False
        TxtDataCh3.Visible = False
        TxtValorCh3.Visible = False
        TxtChObs3.Visible = False
        Lbl3.Visible = False

        ' After this block four rows are hidden, 32 controls so far, with eleven blocks still to
        ' come.
        TxtBanco4.Visible = False
        TxtNumCh4.Visible = False
        TxtAgência4.Visible = False
        TxtCCorrente4.Visible = False
        TxtDataCh4.Visible = False
        TxtValorCh4.Visible = False
        TxtChObs4.Visible = False
        Lbl4.Visible = False

        ' Every assignment here is unconditional and nothing is read, so the order of the blocks
        ' has no effect on the final state. The rows could be hidden in any sequence and the
        ' method would end the same way.
        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        ' Setting Visible to False raises VisibleChanged only on a control whose own Visible
        ' setting actually changes. A handler on these boxes therefore runs once for a row that
        ' was shown and not at all for a row that was already hidden.
        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        ' Hidden boxes are not disposed. They keep their event handlers and their contents, and
        ' code can still write to their Text while they are off screen.
        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        ' If the focused text box belongs to a row being hidden, WinForms moves focus to another
        ' control. After this method returns, focus may be on a different control than before the
        ' call.
        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        ' Nothing here rolls back. If an assignment throws, the rows earlier in the method stay
        ' hidden and the rest keep their previous visibility.
        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        ' Once row 10 is done, ten rows (80 controls) are hidden and five remain.
        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        ' The Visible getter on a child control also returns False while the form itself is not
        ' shown. Reading Visible therefore cannot tell a row hidden here apart from a row on a
        ' form that is not yet displayed.
        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        ' As with any control access in WinForms, these assignments belong on the thread that owns
        ' the form. This method is not meant to be called from another thread.
        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        ' Thirteen blocks in, 104 controls are hidden, and the last two rows complete the grid.
        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        ' No method in this region hides row 14 or row 15 on its own. A caller cannot hide just
        ' the trailing rows without also hiding every row from the start of some method's range.
        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' After this final block every row is hidden, whatever state each control had on entry.
        ' Running the method a second time changes nothing.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub


    ''' <summary>
    ''' Leaves row 1 as it is and hides rows 2 through 15, which is 14 rows × 8 = 112 controls.
    ''' Nothing here sets Visible to True, so row 1 is shown only if it was already visible. After
    ''' InibirCombobox it stays hidden.
    ''' </summary>
    Public Sub InibirPrazo1()
        ' This method starts at row 2 and never touches row 1.
        TxtBanco2.Visible = False
        TxtNumCh2.Visible = False
        TxtAgência2.Visible = False
        TxtCCorrente2.Visible = False
        ' Hidden controls cannot take focus and are skipped by the Tab key. From here on the
        ' operator can only type into the rows that are still visible.
        TxtDataCh2.Visible = False
        TxtValorCh2.Visible = False
        TxtChObs2.Visible = False
        Lbl2.Visible = False

        ' Row 3. A row 3 that InibirPrazo4 left visible disappears here, because this method's
        ' range reaches it.
        TxtBanco3.Visible = False
        TxtNumCh3.Visible = False
        TxtAgência3.Visible = False
        TxtCCorrente3.Visible = False
        TxtDataCh3.Visible = False
        TxtValorCh3.Visible = False
        TxtChObs3.Visible = False
        Lbl3.Visible = False

        ' With rows 2 to 4 done, 24 controls have been set, leaving eleven rows still to go.
        TxtBanco4.Visible = False
        TxtNumCh4.Visible = False
        TxtAgência4.Visible = False
        TxtCCorrente4.Visible = False
        TxtDataCh4.Visible = False
        TxtValorCh4.Visible = False
        TxtChObs4.Visible = False
        Lbl4.Visible = False

        ' If all fifteen rows were visible on entry, the operator sees exactly one row after this
        ' method returns. If row 1 was already hidden, the operator sees none.
        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        ' Calling this method twice is the same as calling it once, because each assignment writes
        ' the same constant.
        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        ' The result of several calls is the union of their ranges. InibirPrazo6 followed by this
        ' method hides rows 2 to 15, because rows 6 to 15 lie inside rows 2 to 15.
        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        ' Each block lists its controls in the same order, from TxtBanco through Lbl. Keeping that
        ' order makes a missed control easy to spot when comparing one block against the others.
        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        ' Row 9. The controls are reached by field name rather than through a collection, so each
        ' line is tied to one fixed row when the code is compiled.
        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        ' Once this block finishes, nine of the fourteen rows in this method's range are hidden.
        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        ' Row 11. A row added beyond 15 would not be hidden by this method, or by any other in the
        ' region, until a block for it is added to each method.
        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Row 15 closes the range. After it, rows 2 to 15 are hidden and row 1 is exactly as the
        ' caller left it.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Hides rows 2 through 15 and leaves row 1 as it is, which is 14 rows × 8 = 112 controls. Its
    ''' range is the same as InibirPrazo1's, so calling either one, or both in any order, ends in
    ''' the same state.
    ''' </summary>
    Public Sub InibirPrazo2()
        TxtBanco2.Visible = False
        TxtNumCh2.Visible = False
        TxtAgência2.Visible = False
        TxtCCorrente2.Visible = False
        TxtDataCh2.Visible = False
        TxtValorCh2.Visible = False
        TxtChObs2.Visible = False
        Lbl2.Visible = False

        TxtBanco3.Visible = False
        TxtNumCh3.Visible = False
        TxtAgência3.Visible = False
        TxtCCorrente3.Visible = False
        TxtDataCh3.Visible = False
        TxtValorCh3.Visible = False
        TxtChObs3.Visible = False
        Lbl3.Visible = False

        TxtBanco4.Visible = False
        TxtNumCh4.Visible = False
        TxtAgência4.Visible = False
        TxtCCorrente4.Visible = False
        TxtDataCh4.Visible = False
        TxtValorCh4.Visible = False
        TxtChObs4.Visible = False
        Lbl4.Visible = False

        ' Rows 2 to 5 are hidden once this block runs, 32 controls set.
        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        ' Row 9. As in InibirPrazo1, no row in this method's range is left visible, whatever its
        ' state on entry.
        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Last block. With row 15 hidden, only row 1 can still be visible.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves rows 1 and 2 as they are and hides rows 3 through 15, which is 13 rows × 8 = 104
    ''' controls. Like every method in this region, it only hides rows. Calling InibirPrazo3 and
    ''' then InibirPrazo5 leaves rows 3 and 4 hidden, because InibirPrazo5 shows nothing.
    ''' </summary>
    Public Sub InibirPrazo3()
        ' The range starts at row 3, so the first two cheque rows keep whatever visibility they
        ' had before the call.
        TxtBanco3.Visible = False
        TxtNumCh3.Visible = False
        TxtAgência3.Visible = False
        TxtCCorrente3.Visible = False
        TxtDataCh3.Visible = False
        TxtValorCh3.Visible = False
        TxtChObs3.Visible = False
        Lbl3.Visible = False

        ' Row 4. If every row was visible on entry, two rows remain after this method: rows 1 and
        ' 2.
        TxtBanco4.Visible = False
        TxtNumCh4.Visible = False
        TxtAgência4.Visible = False
        TxtCCorrente4.Visible = False
        TxtDataCh4.Visible = False
        TxtValorCh4.Visible = False
        TxtChObs4.Visible = False
        Lbl4.Visible = False

        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        ' Rows 3 to 9 are hidden at this point, which is 7 rows and 56 controls.
        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        ' Row 12. From InibirPrazo3 onward, the suffix N of InibirPrazoN is the first row hidden.
        ' This method therefore leaves N − 1 = 2 rows untouched.
        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves rows 1 to 3 as they are and hides rows 4 through 15, which is 12 rows × 8 = 96
    ''' controls. Any row from 4 up that a previous call left visible disappears, but its typed
    ''' values stay in the controls.
    ''' </summary>
    Public Sub InibirPrazo4()

        ' The range starts at row 4. Rows 1 to 3 are not referenced anywhere in this method.
        TxtBanco4.Visible = False
        TxtNumCh4.Visible = False
        TxtAgência4.Visible = False
        TxtCCorrente4.Visible = False
        TxtDataCh4.Visible = False
        TxtValorCh4.Visible = False
        TxtChObs4.Visible = False
        Lbl4.Visible = False

        ' On a form with all rows visible, this call leaves 3 rows. A following InibirPrazo6
        ' changes nothing, because rows 6 to 15 are already hidden.
        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        ' Row 10. Calling InibirPrazo3 after this method would also hide row 3, leaving rows 1 and
        ' 2.
        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Row 15. For InibirPrazoN with N from 3 to 7, the count of controls set is (16 − N) × 8.
        ' Here that is (16 − 4) × 8 = 96.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves rows 1 to 4 as they are and hides rows 5 through 15, which is 11 rows × 8 = 88
    ''' controls. If rows 1 to 4 were hidden earlier, they stay hidden after this call.
    ''' </summary>
    Public Sub InibirPrazo5()
        ' The range starts at row 5, which keeps four cheque rows out of this method's reach.
        TxtBanco5.Visible = False
        TxtNumCh5.Visible = False
        TxtAgência5.Visible = False
        TxtCCorrente5.Visible = False
        TxtDataCh5.Visible = False
        TxtValorCh5.Visible = False
        TxtChObs5.Visible = False
        Lbl5.Visible = False

        ' Row 6. If every row was visible on entry, four rows stay on screen after this method.
        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        ' At row 11, rows 5 to 11 (seven rows) are hidden, and four blocks remain.
        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Final block. InibirPrazo6 and InibirPrazo7 each hide a subset of this range, so calling
        ' either of them after this method has no visible effect.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves rows 1 to 5 as they are and hides rows 6 through 15, which is 10 rows × 8 = 80
    ''' controls.
    ''' </summary>
    Public Sub InibirPrazo6()

        ' The range starts at row 6. Rows 1 to 5 are not referenced, so their state comes entirely
        ' from earlier calls.
        TxtBanco6.Visible = False
        TxtNumCh6.Visible = False
        TxtAgência6.Visible = False
        TxtCCorrente6.Visible = False
        TxtDataCh6.Visible = False
        TxtValorCh6.Visible = False
        TxtChObs6.Visible = False
        Lbl6.Visible = False

        ' Row 7. If all rows were visible on entry, five rows remain. Calling InibirPrazo7
        ' afterwards leaves that unchanged.
        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        ' Row 12 is the seventh of the ten blocks in this method.
        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Row 15 ends the range. This method and InibirPrazo7 differ only by row 6, which this
        ' method hides and InibirPrazo7 leaves alone.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

    ''' <summary>
    ''' Leaves rows 1 to 6 as they are and hides rows 7 through 15, which is 9 rows × 8 = 72
    ''' controls. This is the smallest range hidden by any method in this region. Rows 8 to 15 are
    ''' hidden by every InibirPrazo method shown.
    ''' </summary>
    Public Sub InibirPrazo7()
        ' The range starts at row 7. Whatever was typed in rows 7 to 15 remains in those controls
        ' while they are hidden.
        TxtBanco7.Visible = False
        TxtNumCh7.Visible = False
        TxtAgência7.Visible = False
        TxtCCorrente7.Visible = False
        TxtDataCh7.Visible = False
        TxtValorCh7.Visible = False
        TxtChObs7.Visible = False
        Lbl7.Visible = False

        ' Row 8. If all rows were visible on entry, six rows remain after this call, the most that
        ' any method in the region leaves.
        TxtBanco8.Visible = False
        TxtNumCh8.Visible = False
        TxtAgência8.Visible = False
        TxtCCorrente8.Visible = False
        TxtDataCh8.Visible = False
        TxtValorCh8.Visible = False
        TxtChObs8.Visible = False
        Lbl8.Visible = False

        TxtBanco9.Visible = False
        TxtNumCh9.Visible = False
        TxtAgência9.Visible = False
        TxtCCorrente9.Visible = False
        TxtDataCh9.Visible = False
        TxtValorCh9.Visible = False
        TxtChObs9.Visible = False
        Lbl9.Visible = False

        TxtBanco10.Visible = False
        TxtNumCh10.Visible = False
        TxtAgência10.Visible = False
        TxtCCorrente10.Visible = False
        TxtDataCh10.Visible = False
        TxtValorCh10.Visible = False
        TxtChObs10.Visible = False
        Lbl10.Visible = False

        ' Row 11 is the fifth row this method hides, and four more blocks follow.
        TxtBanco11.Visible = False
        TxtNumCh11.Visible = False
        TxtAgência11.Visible = False
        TxtCCorrente11.Visible = False
        TxtDataCh11.Visible = False
        TxtValorCh11.Visible = False
        TxtChObs11.Visible = False
        Lbl11.Visible = False

        TxtBanco12.Visible = False
        TxtNumCh12.Visible = False
        TxtAgência12.Visible = False
        TxtCCorrente12.Visible = False
        TxtDataCh12.Visible = False
        TxtValorCh12.Visible = False
        TxtChObs12.Visible = False
        Lbl12.Visible = False

        TxtBanco13.Visible = False
        TxtNumCh13.Visible = False
        TxtAgência13.Visible = False
        TxtCCorrente13.Visible = False
        TxtDataCh13.Visible = False
        TxtValorCh13.Visible = False
        TxtChObs13.Visible = False
        Lbl13.Visible = False

        ' Row 14. Calling any other InibirPrazo method after this one can only hide more rows,
        ' never fewer, because every range here includes rows 7 to 15.
        TxtBanco14.Visible = False
        TxtNumCh14.Visible = False
        TxtAgência14.Visible = False
        TxtCCorrente14.Visible = False
        TxtDataCh14.Visible = False
        TxtValorCh14.Visible = False
        TxtChObs14.Visible = False
        Lbl14.Visible = False

        ' Row 15 is the last row. Every method in this region ends with this block, so all of them
        ' hide row 15.
        TxtBanco15.Visible = False
        TxtNumCh15.Visible = False
        TxtAgência15.Visible = False
        TxtCCorrente15.Visible = False
        TxtDataCh15.Visible = False
        TxtValorCh15.Visible = False
        TxtChObs15.Visible = False
        Lbl15.Visible = False
    End Sub

#End Region

End Class
