<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Cheque
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtBanco8 As System.Windows.Forms.TextBox
    Friend WithEvents Lbl1 As System.Windows.Forms.Label
    Friend WithEvents Lbl2 As System.Windows.Forms.Label
    Friend WithEvents Lbl3 As System.Windows.Forms.Label
    Friend WithEvents Lbl4 As System.Windows.Forms.Label
    Friend WithEvents Lbl5 As System.Windows.Forms.Label
    Friend WithEvents Lbl6 As System.Windows.Forms.Label
    Friend WithEvents Lbl7 As System.Windows.Forms.Label
    Friend WithEvents Lbl8 As System.Windows.Forms.Label
    Friend WithEvents Lbl9 As System.Windows.Forms.Label
    Friend WithEvents Lbl10 As System.Windows.Forms.Label
    Friend WithEvents Lbl11 As System.Windows.Forms.Label
    Friend WithEvents Lbl12 As System.Windows.Forms.Label
    Friend WithEvents Lbl13 As System.Windows.Forms.Label
    Friend WithEvents Lbl14 As System.Windows.Forms.Label
    Friend WithEvents Lbl15 As System.Windows.Forms.Label
    Friend WithEvents TxtBanco7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtBanco13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtNumCh4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtAgência4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtCCorrente4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtDataCh4 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TxtValorCh8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtValorCh4 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TxtChObs8 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs7 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs12 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs15 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs11 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs6 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs14 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs10 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs13 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs5 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs9 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtChObs4 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TxtTotalCh As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TxtChValor As System.Windows.Forms.TextBox
    Friend WithEvents CmbCondições As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents BtnChConfirma As System.Windows.Forms.Button
    Friend WithEvents BtnChSair As System.Windows.Forms.Button
End Class
