Partial Public Class Cheque
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Cheque))
        Me.TxtBanco8 = New System.Windows.Forms.TextBox()
        Me.Lbl1 = New System.Windows.Forms.Label()
        Me.Lbl2 = New System.Windows.Forms.Label()
        Me.Lbl3 = New System.Windows.Forms.Label()
        Me.Lbl4 = New System.Windows.Forms.Label()
        Me.Lbl5 = New System.Windows.Forms.Label()
        Me.Lbl6 = New System.Windows.Forms.Label()
        Me.Lbl7 = New System.Windows.Forms.Label()
        Me.Lbl8 = New System.Windows.Forms.Label()
        Me.Lbl9 = New System.Windows.Forms.Label()
        Me.Lbl10 = New System.Windows.Forms.Label()
        Me.Lbl11 = New System.Windows.Forms.Label()
        Me.Lbl12 = New System.Windows.Forms.Label()
        Me.Lbl13 = New System.Windows.Forms.Label()
        Me.Lbl14 = New System.Windows.Forms.Label()
        Me.Lbl15 = New System.Windows.Forms.Label()
        Me.TxtBanco7 = New System.Windows.Forms.TextBox()
        Me.TxtBanco6 = New System.Windows.Forms.TextBox()
        Me.TxtBanco5 = New System.Windows.Forms.TextBox()
        Me.TxtBanco1 = New System.Windows.Forms.TextBox()
        Me.TxtBanco2 = New System.Windows.Forms.TextBox()
        Me.TxtBanco3 = New System.Windows.Forms.TextBox()
        Me.TxtBanco4 = New System.Windows.Forms.TextBox()
        Me.TxtBanco12 = New System.Windows.Forms.TextBox()
        Me.TxtBanco11 = New System.Windows.Forms.TextBox()
        Me.TxtBanco10 = New System.Windows.Forms.TextBox()
        Me.TxtBanco9 = New System.Windows.Forms.TextBox()
        Me.TxtBanco15 = New System.Windows.Forms.TextBox()
        Me.TxtBanco14 = New System.Windows.Forms.TextBox()
        Me.TxtBanco13 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh8 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh7 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh12 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh1 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh15 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh11 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh6 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh14 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh10 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh13 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh2 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh5 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh9 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh3 = New System.Windows.Forms.TextBox()
        Me.TxtNumCh4 = New System.Windows.Forms.TextBox()
        Me.TxtAgência8 = New System.Windows.Forms.TextBox()
        Me.TxtAgência7 = New System.Windows.Forms.TextBox()
        Me.TxtAgência12 = New System.Windows.Forms.TextBox()
        Me.TxtAgência1 = New System.Windows.Forms.TextBox()
        Me.TxtAgência15 = New System.Windows.Forms.TextBox()
        Me.TxtAgência11 = New System.Windows.Forms.TextBox()
        Me.TxtAgência6 = New System.Windows.Forms.TextBox()
        Me.TxtAgência14 = New System.Windows.Forms.TextBox()
        Me.TxtAgência10 = New System.Windows.Forms.TextBox()
        Me.TxtAgência13 = New System.Windows.Forms.TextBox()
        Me.TxtAgência2 = New System.Windows.Forms.TextBox()
        Me.TxtAgência5 = New System.Windows.Forms.TextBox()
        Me.TxtAgência9 = New System.Windows.Forms.TextBox()
        Me.TxtAgência3 = New System.Windows.Forms.TextBox()
        Me.TxtAgência4 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente8 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente7 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente12 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente1 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente15 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente11 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente6 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente14 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente10 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente13 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente2 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente5 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente9 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente3 = New System.Windows.Forms.TextBox()
        Me.TxtCCorrente4 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh8 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh7 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh12 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh1 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh15 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh11 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh6 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh14 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh10 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh13 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh2 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh5 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh9 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh3 = New System.Windows.Forms.TextBox()
        Me.TxtDataCh4 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TxtValorCh8 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh7 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh12 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh1 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh15 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh11 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh6 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh14 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh10 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh13 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh2 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh5 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh9 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh3 = New System.Windows.Forms.TextBox()
        Me.TxtValorCh4 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TxtChObs8 = New System.Windows.Forms.TextBox()
        Me.TxtChObs7 = New System.Windows.Forms.TextBox()
        Me.TxtChObs12 = New System.Windows.Forms.TextBox()
        Me.TxtChObs1 = New System.Windows.Forms.TextBox()
        Me.TxtChObs15 = New System.Windows.Forms.TextBox()
        Me.TxtChObs11 = New System.Windows.Forms.TextBox()
        Me.TxtChObs6 = New System.Windows.Forms.TextBox()
        Me.TxtChObs14 = New System.Windows.Forms.TextBox()
        Me.TxtChObs10 = New System.Windows.Forms.TextBox()
        Me.TxtChObs13 = New System.Windows.Forms.TextBox()
        Me.TxtChObs2 = New System.Windows.Forms.TextBox()
        Me.TxtChObs5 = New System.Windows.Forms.TextBox()
        Me.TxtChObs9 = New System.Windows.Forms.TextBox()
        Me.TxtChObs3 = New System.Windows.Forms.TextBox()
        Me.TxtChObs4 = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TxtTotalCh = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.TxtChValor = New System.Windows.Forms.TextBox()
        Me.CmbCondições = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.BtnChConfirma = New System.Windows.Forms.Button()
        Me.BtnChSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'TxtBanco8
        '
        Me.TxtBanco8.Location = New System.Drawing.Point(30, 262)
        Me.TxtBanco8.Name = "TxtBanco8"
        Me.TxtBanco8.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco8.TabIndex = 36
        '
        'Lbl1
        '
        Me.Lbl1.AutoSize = True
        Me.Lbl1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl1.Location = New System.Drawing.Point(11, 87)
        Me.Lbl1.Name = "Lbl1"
        Me.Lbl1.Size = New System.Drawing.Size(13, 13)
        Me.Lbl1.TabIndex = 1
        Me.Lbl1.Text = "1"
        '
        'Lbl2
        '
        Me.Lbl2.AutoSize = True
        Me.Lbl2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl2.Location = New System.Drawing.Point(11, 113)
        Me.Lbl2.Name = "Lbl2"
        Me.Lbl2.Size = New System.Drawing.Size(13, 13)
        Me.Lbl2.TabIndex = 1
        Me.Lbl2.Text = "2"
        '
        'Lbl3
        '
        Me.Lbl3.AutoSize = True
        Me.Lbl3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl3.Location = New System.Drawing.Point(11, 139)
        Me.Lbl3.Name = "Lbl3"
        Me.Lbl3.Size = New System.Drawing.Size(13, 13)
        Me.Lbl3.TabIndex = 1
        Me.Lbl3.Text = "3"
        '
        'Lbl4
        '
        Me.Lbl4.AutoSize = True
        Me.Lbl4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl4.Location = New System.Drawing.Point(11, 165)
        Me.Lbl4.Name = "Lbl4"
        Me.Lbl4.Size = New System.Drawing.Size(13, 13)
        Me.Lbl4.TabIndex = 1
        Me.Lbl4.Text = "4"
        '
        'Lbl5
        '
        Me.Lbl5.AutoSize = True
        Me.Lbl5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl5.Location = New System.Drawing.Point(11, 191)
        Me.Lbl5.Name = "Lbl5"
        Me.Lbl5.Size = New System.Drawing.Size(13, 13)
        Me.Lbl5.TabIndex = 1
        Me.Lbl5.Text = "5"
        '
        'Lbl6
        '
        Me.Lbl6.AutoSize = True
        Me.Lbl6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl6.Location = New System.Drawing.Point(11, 217)
        Me.Lbl6.Name = "Lbl6"
        Me.Lbl6.Size = New System.Drawing.Size(13, 13)
        Me.Lbl6.TabIndex = 1
        Me.Lbl6.Text = "6"
        '
        'Lbl7
        '
        Me.Lbl7.AutoSize = True
        Me.Lbl7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl7.Location = New System.Drawing.Point(11, 243)
        Me.Lbl7.Name = "Lbl7"
        Me.Lbl7.Size = New System.Drawing.Size(13, 13)
        Me.Lbl7.TabIndex = 1
        Me.Lbl7.Text = "7"
        '
        'Lbl8
        '
        Me.Lbl8.AutoSize = True
        Me.Lbl8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl8.Location = New System.Drawing.Point(11, 269)
        Me.Lbl8.Name = "Lbl8"
        Me.Lbl8.Size = New System.Drawing.Size(13, 13)
        Me.Lbl8.TabIndex = 1
        Me.Lbl8.Text = "8"
        '
        'Lbl9
        '
        Me.Lbl9.AutoSize = True
        Me.Lbl9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl9.Location = New System.Drawing.Point(11, 295)
        Me.Lbl9.Name = "Lbl9"
        Me.Lbl9.Size = New System.Drawing.Size(13, 13)
        Me.Lbl9.TabIndex = 1
        Me.Lbl9.Text = "9"
        '
        'Lbl10
        '
        Me.Lbl10.AutoSize = True
        Me.Lbl10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl10.Location = New System.Drawing.Point(5, 321)
        Me.Lbl10.Name = "Lbl10"
        Me.Lbl10.Size = New System.Drawing.Size(19, 13)
        Me.Lbl10.TabIndex = 1
        Me.Lbl10.Text = "10"
        '
        'Lbl11
        '
        Me.Lbl11.AutoSize = True
        Me.Lbl11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl11.Location = New System.Drawing.Point(5, 347)
        Me.Lbl11.Name = "Lbl11"
        Me.Lbl11.Size = New System.Drawing.Size(19, 13)
        Me.Lbl11.TabIndex = 1
        Me.Lbl11.Text = "11"
        '
        'Lbl12
        '
        Me.Lbl12.AutoSize = True
        Me.Lbl12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl12.Location = New System.Drawing.Point(5, 373)
        Me.Lbl12.Name = "Lbl12"
        Me.Lbl12.Size = New System.Drawing.Size(19, 13)
        Me.Lbl12.TabIndex = 1
        Me.Lbl12.Text = "12"
        '
        'Lbl13
        '
        Me.Lbl13.AutoSize = True
        Me.Lbl13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl13.Location = New System.Drawing.Point(5, 399)
        Me.Lbl13.Name = "Lbl13"
        Me.Lbl13.Size = New System.Drawing.Size(19, 13)
        Me.Lbl13.TabIndex = 1
        Me.Lbl13.Text = "13"
        '
        'Lbl14
        '
        Me.Lbl14.AutoSize = True
        Me.Lbl14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl14.Location = New System.Drawing.Point(5, 425)
        Me.Lbl14.Name = "Lbl14"
        Me.Lbl14.Size = New System.Drawing.Size(19, 13)
        Me.Lbl14.TabIndex = 1
        Me.Lbl14.Text = "14"
        '
        'Lbl15
        '
        Me.Lbl15.AutoSize = True
        Me.Lbl15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lbl15.Location = New System.Drawing.Point(5, 451)
        Me.Lbl15.Name = "Lbl15"
        Me.Lbl15.Size = New System.Drawing.Size(19, 13)
        Me.Lbl15.TabIndex = 1
        Me.Lbl15.Text = "15"
        '
        'TxtBanco7
        '
        Me.TxtBanco7.Location = New System.Drawing.Point(30, 236)
        Me.TxtBanco7.Name = "TxtBanco7"
        Me.TxtBanco7.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco7.TabIndex = 31
        '
        'TxtBanco6
        '
        Me.TxtBanco6.Location = New System.Drawing.Point(30, 210)
        Me.TxtBanco6.Name = "TxtBanco6"
        Me.TxtBanco6.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco6.TabIndex = 26
        '
        'TxtBanco5
        '
        Me.TxtBanco5.Location = New System.Drawing.Point(30, 184)
        Me.TxtBanco5.Name = "TxtBanco5"
        Me.TxtBanco5.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco5.TabIndex = 21
        '
        'TxtBanco1
        '
        Me.TxtBanco1.Location = New System.Drawing.Point(30, 80)
        Me.TxtBanco1.Name = "TxtBanco1"
        Me.TxtBanco1.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco1.TabIndex = 1
        '
        'TxtBanco2
        '
        Me.TxtBanco2.Location = New System.Drawing.Point(30, 106)
        Me.TxtBanco2.Name = "TxtBanco2"
        Me.TxtBanco2.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco2.TabIndex = 6
        '
        'TxtBanco3
        '
        Me.TxtBanco3.Location = New System.Drawing.Point(30, 132)
        Me.TxtBanco3.Name = "TxtBanco3"
        Me.TxtBanco3.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco3.TabIndex = 11
        '
        'TxtBanco4
        '
        Me.TxtBanco4.Location = New System.Drawing.Point(30, 158)
        Me.TxtBanco4.Name = "TxtBanco4"
        Me.TxtBanco4.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco4.TabIndex = 16
        '
        'TxtBanco12
        '
        Me.TxtBanco12.Location = New System.Drawing.Point(30, 366)
        Me.TxtBanco12.Name = "TxtBanco12"
        Me.TxtBanco12.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco12.TabIndex = 56
        '
        'TxtBanco11
        '
        Me.TxtBanco11.Location = New System.Drawing.Point(30, 340)
        Me.TxtBanco11.Name = "TxtBanco11"
        Me.TxtBanco11.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco11.TabIndex = 51
        '
        'TxtBanco10
        '
        Me.TxtBanco10.Location = New System.Drawing.Point(30, 314)
        Me.TxtBanco10.Name = "TxtBanco10"
        Me.TxtBanco10.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco10.TabIndex = 46
        '
        'TxtBanco9
        '
        Me.TxtBanco9.Location = New System.Drawing.Point(30, 288)
        Me.TxtBanco9.Name = "TxtBanco9"
        Me.TxtBanco9.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco9.TabIndex = 41
        '
        'TxtBanco15
        '
        Me.TxtBanco15.Location = New System.Drawing.Point(30, 444)
        Me.TxtBanco15.Name = "TxtBanco15"
        Me.TxtBanco15.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco15.TabIndex = 71
        '
        'TxtBanco14
        '
        Me.TxtBanco14.Location = New System.Drawing.Point(30, 418)
        Me.TxtBanco14.Name = "TxtBanco14"
        Me.TxtBanco14.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco14.TabIndex = 66
        '
        'TxtBanco13
        '
        Me.TxtBanco13.Location = New System.Drawing.Point(30, 392)
        Me.TxtBanco13.Name = "TxtBanco13"
        Me.TxtBanco13.Size = New System.Drawing.Size(58, 20)
        Me.TxtBanco13.TabIndex = 61
        '
        'TxtNumCh8
        '
        Me.TxtNumCh8.Location = New System.Drawing.Point(95, 262)
        Me.TxtNumCh8.Name = "TxtNumCh8"
        Me.TxtNumCh8.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh8.TabIndex = 37
        '
        'TxtNumCh7
        '
        Me.TxtNumCh7.Location = New System.Drawing.Point(95, 237)
        Me.TxtNumCh7.Name = "TxtNumCh7"
        Me.TxtNumCh7.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh7.TabIndex = 32
        '
        'TxtNumCh12
        '
        Me.TxtNumCh12.Location = New System.Drawing.Point(95, 366)
        Me.TxtNumCh12.Name = "TxtNumCh12"
        Me.TxtNumCh12.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh12.TabIndex = 57
        '
        'TxtNumCh1
        '
        Me.TxtNumCh1.Location = New System.Drawing.Point(95, 80)
        Me.TxtNumCh1.Name = "TxtNumCh1"
        Me.TxtNumCh1.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh1.TabIndex = 2
        '
        'TxtNumCh15
        '
        Me.TxtNumCh15.Location = New System.Drawing.Point(95, 444)
        Me.TxtNumCh15.Name = "TxtNumCh15"
        Me.TxtNumCh15.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh15.TabIndex = 72
        '
        'TxtNumCh11
        '
        Me.TxtNumCh11.Location = New System.Drawing.Point(95, 340)
        Me.TxtNumCh11.Name = "TxtNumCh11"
        Me.TxtNumCh11.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh11.TabIndex = 52
        '
        'TxtNumCh6
        '
        Me.TxtNumCh6.Location = New System.Drawing.Point(95, 210)
        Me.TxtNumCh6.Name = "TxtNumCh6"
        Me.TxtNumCh6.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh6.TabIndex = 27
        '
        'TxtNumCh14
        '
        Me.TxtNumCh14.Location = New System.Drawing.Point(95, 418)
        Me.TxtNumCh14.Name = "TxtNumCh14"
        Me.TxtNumCh14.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh14.TabIndex = 67
        '
        'TxtNumCh10
        '
        Me.TxtNumCh10.Location = New System.Drawing.Point(95, 314)
        Me.TxtNumCh10.Name = "TxtNumCh10"
        Me.TxtNumCh10.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh10.TabIndex = 47
        '
        'TxtNumCh13
        '
        Me.TxtNumCh13.Location = New System.Drawing.Point(95, 392)
        Me.TxtNumCh13.Name = "TxtNumCh13"
        Me.TxtNumCh13.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh13.TabIndex = 62
        '
        'TxtNumCh2
        '
        Me.TxtNumCh2.Location = New System.Drawing.Point(95, 106)
        Me.TxtNumCh2.Name = "TxtNumCh2"
        Me.TxtNumCh2.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh2.TabIndex = 7
        '
        'TxtNumCh5
        '
        Me.TxtNumCh5.Location = New System.Drawing.Point(95, 184)
        Me.TxtNumCh5.Name = "TxtNumCh5"
        Me.TxtNumCh5.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh5.TabIndex = 22
        '
        'TxtNumCh9
        '
        Me.TxtNumCh9.Location = New System.Drawing.Point(95, 288)
        Me.TxtNumCh9.Name = "TxtNumCh9"
        Me.TxtNumCh9.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh9.TabIndex = 42
        '
        'TxtNumCh3
        '
        Me.TxtNumCh3.Location = New System.Drawing.Point(95, 132)
        Me.TxtNumCh3.Name = "TxtNumCh3"
        Me.TxtNumCh3.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh3.TabIndex = 12
        '
        'TxtNumCh4
        '
        Me.TxtNumCh4.Location = New System.Drawing.Point(95, 158)
        Me.TxtNumCh4.Name = "TxtNumCh4"
        Me.TxtNumCh4.Size = New System.Drawing.Size(88, 20)
        Me.TxtNumCh4.TabIndex = 17
        '
        'TxtAgência8
        '
        Me.TxtAgência8.Location = New System.Drawing.Point(190, 262)
        Me.TxtAgência8.Name = "TxtAgência8"
        Me.TxtAgência8.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência8.TabIndex = 38
        '
        'TxtAgência7
        '
        Me.TxtAgência7.Location = New System.Drawing.Point(190, 236)
        Me.TxtAgência7.Name = "TxtAgência7"
        Me.TxtAgência7.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência7.TabIndex = 33
        '
        'TxtAgência12
        '
        Me.TxtAgência12.Location = New System.Drawing.Point(190, 366)
        Me.TxtAgência12.Name = "TxtAgência12"
        Me.TxtAgência12.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência12.TabIndex = 58
        '
        'TxtAgência1
        '
        Me.TxtAgência1.Location = New System.Drawing.Point(190, 80)
        Me.TxtAgência1.Name = "TxtAgência1"
        Me.TxtAgência1.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência1.TabIndex = 3
        '
        'TxtAgência15
        '
        Me.TxtAgência15.Location = New System.Drawing.Point(190, 444)
        Me.TxtAgência15.Name = "TxtAgência15"
        Me.TxtAgência15.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência15.TabIndex = 73
        '
        'TxtAgência11
        '
        Me.TxtAgência11.Location = New System.Drawing.Point(190, 340)
        Me.TxtAgência11.Name = "TxtAgência11"
        Me.TxtAgência11.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência11.TabIndex = 53
        '
        'TxtAgência6
        '
        Me.TxtAgência6.Location = New System.Drawing.Point(190, 210)
        Me.TxtAgência6.Name = "TxtAgência6"
        Me.TxtAgência6.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência6.TabIndex = 28
        '
        'TxtAgência14
        '
        Me.TxtAgência14.Location = New System.Drawing.Point(190, 418)
        Me.TxtAgência14.Name = "TxtAgência14"
        Me.TxtAgência14.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência14.TabIndex = 68
        '
        'TxtAgência10
        '
        Me.TxtAgência10.Location = New System.Drawing.Point(190, 314)
        Me.TxtAgência10.Name = "TxtAgência10"
        Me.TxtAgência10.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência10.TabIndex = 48
        '
        'TxtAgência13
        '
        Me.TxtAgência13.Location = New System.Drawing.Point(190, 392)
        Me.TxtAgência13.Name = "TxtAgência13"
        Me.TxtAgência13.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência13.TabIndex = 63
        '
        'TxtAgência2
        '
        Me.TxtAgência2.Location = New System.Drawing.Point(190, 106)
        Me.TxtAgência2.Name = "TxtAgência2"
        Me.TxtAgência2.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência2.TabIndex = 8
        '
        'TxtAgência5
        '
        Me.TxtAgência5.Location = New System.Drawing.Point(190, 184)
        Me.TxtAgência5.Name = "TxtAgência5"
        Me.TxtAgência5.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência5.TabIndex = 23
        '
        'TxtAgência9
        '
        Me.TxtAgência9.Location = New System.Drawing.Point(190, 288)
        Me.TxtAgência9.Name = "TxtAgência9"
        Me.TxtAgência9.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência9.TabIndex = 43
        '
        'TxtAgência3
        '
        Me.TxtAgência3.Location = New System.Drawing.Point(190, 132)
        Me.TxtAgência3.Name = "TxtAgência3"
        Me.TxtAgência3.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência3.TabIndex = 13
        '
        'TxtAgência4
        '
        Me.TxtAgência4.Location = New System.Drawing.Point(190, 158)
        Me.TxtAgência4.Name = "TxtAgência4"
        Me.TxtAgência4.Size = New System.Drawing.Size(67, 20)
        Me.TxtAgência4.TabIndex = 18
        '
        'TxtCCorrente8
        '
        Me.TxtCCorrente8.Location = New System.Drawing.Point(264, 262)
        Me.TxtCCorrente8.Name = "TxtCCorrente8"
        Me.TxtCCorrente8.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente8.TabIndex = 39
        '
        'TxtCCorrente7
        '
        Me.TxtCCorrente7.Location = New System.Drawing.Point(264, 236)
        Me.TxtCCorrente7.Name = "TxtCCorrente7"
        Me.TxtCCorrente7.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente7.TabIndex = 34
        '
        'TxtCCorrente12
        '
        Me.TxtCCorrente12.Location = New System.Drawing.Point(264, 366)
        Me.TxtCCorrente12.Name = "TxtCCorrente12"
        Me.TxtCCorrente12.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente12.TabIndex = 59
        '
        'TxtCCorrente1
        '
        Me.TxtCCorrente1.Location = New System.Drawing.Point(264, 80)
        Me.TxtCCorrente1.Name = "TxtCCorrente1"
        Me.TxtCCorrente1.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente1.TabIndex = 4
        '
        'TxtCCorrente15
        '
        Me.TxtCCorrente15.Location = New System.Drawing.Point(264, 444)
        Me.TxtCCorrente15.Name = "TxtCCorrente15"
        Me.TxtCCorrente15.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente15.TabIndex = 74
        '
        'TxtCCorrente11
        '
        Me.TxtCCorrente11.Location = New System.Drawing.Point(264, 340)
        Me.TxtCCorrente11.Name = "TxtCCorrente11"
        Me.TxtCCorrente11.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente11.TabIndex = 54
        '
        'TxtCCorrente6
        '
        Me.TxtCCorrente6.Location = New System.Drawing.Point(264, 210)
        Me.TxtCCorrente6.Name = "TxtCCorrente6"
        Me.TxtCCorrente6.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente6.TabIndex = 29
        '
        'TxtCCorrente14
        '
        Me.TxtCCorrente14.Location = New System.Drawing.Point(264, 418)
        Me.TxtCCorrente14.Name = "TxtCCorrente14"
        Me.TxtCCorrente14.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente14.TabIndex = 69
        '
        'TxtCCorrente10
        '
        Me.TxtCCorrente10.Location = New System.Drawing.Point(264, 314)
        Me.TxtCCorrente10.Name = "TxtCCorrente10"
        Me.TxtCCorrente10.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente10.TabIndex = 49
        '
        'TxtCCorrente13
        '
        Me.TxtCCorrente13.Location = New System.Drawing.Point(264, 392)
        Me.TxtCCorrente13.Name = "TxtCCorrente13"
        Me.TxtCCorrente13.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente13.TabIndex = 64
        '
        'TxtCCorrente2
        '
        Me.TxtCCorrente2.Location = New System.Drawing.Point(264, 106)
        Me.TxtCCorrente2.Name = "TxtCCorrente2"
        Me.TxtCCorrente2.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente2.TabIndex = 9
        '
        'TxtCCorrente5
        '
        Me.TxtCCorrente5.Location = New System.Drawing.Point(264, 184)
        Me.TxtCCorrente5.Name = "TxtCCorrente5"
        Me.TxtCCorrente5.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente5.TabIndex = 24
        '
        'TxtCCorrente9
        '
        Me.TxtCCorrente9.Location = New System.Drawing.Point(264, 288)
        Me.TxtCCorrente9.Name = "TxtCCorrente9"
        Me.TxtCCorrente9.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente9.TabIndex = 44
        '
        'TxtCCorrente3
        '
        Me.TxtCCorrente3.Location = New System.Drawing.Point(264, 132)
        Me.TxtCCorrente3.Name = "TxtCCorrente3"
        Me.TxtCCorrente3.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente3.TabIndex = 14
        '
        'TxtCCorrente4
        '
        Me.TxtCCorrente4.Location = New System.Drawing.Point(264, 158)
        Me.TxtCCorrente4.Name = "TxtCCorrente4"
        Me.TxtCCorrente4.Size = New System.Drawing.Size(85, 20)
        Me.TxtCCorrente4.TabIndex = 19
        '
        'TxtDataCh8
        '
        Me.TxtDataCh8.Location = New System.Drawing.Point(356, 262)
        Me.TxtDataCh8.Name = "TxtDataCh8"
        Me.TxtDataCh8.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh8.TabIndex = 33333
        '
        'TxtDataCh7
        '
        Me.TxtDataCh7.Location = New System.Drawing.Point(356, 236)
        Me.TxtDataCh7.Name = "TxtDataCh7"
        Me.TxtDataCh7.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh7.TabIndex = 3333
        '
        'TxtDataCh12
        '
        Me.TxtDataCh12.Location = New System.Drawing.Point(356, 366)
        Me.TxtDataCh12.Name = "TxtDataCh12"
        Me.TxtDataCh12.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh12.TabIndex = 3333
        '
        'TxtDataCh1
        '
        Me.TxtDataCh1.Location = New System.Drawing.Point(356, 80)
        Me.TxtDataCh1.Name = "TxtDataCh1"
        Me.TxtDataCh1.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh1.TabIndex = 333333
        '
        'TxtDataCh15
        '
        Me.TxtDataCh15.Location = New System.Drawing.Point(356, 444)
        Me.TxtDataCh15.Name = "TxtDataCh15"
        Me.TxtDataCh15.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh15.TabIndex = 3333
        '
        'TxtDataCh11
        '
        Me.TxtDataCh11.Location = New System.Drawing.Point(356, 340)
        Me.TxtDataCh11.Name = "TxtDataCh11"
        Me.TxtDataCh11.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh11.TabIndex = 3333
        '
        'TxtDataCh6
        '
        Me.TxtDataCh6.Location = New System.Drawing.Point(356, 210)
        Me.TxtDataCh6.Name = "TxtDataCh6"
        Me.TxtDataCh6.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh6.TabIndex = 33333
        '
        'TxtDataCh14
        '
        Me.TxtDataCh14.Location = New System.Drawing.Point(356, 418)
        Me.TxtDataCh14.Name = "TxtDataCh14"
        Me.TxtDataCh14.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh14.TabIndex = 3333
        '
        'TxtDataCh10
        '
        Me.TxtDataCh10.Location = New System.Drawing.Point(356, 314)
        Me.TxtDataCh10.Name = "TxtDataCh10"
        Me.TxtDataCh10.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh10.TabIndex = 33333
        '
        'TxtDataCh13
        '
        Me.TxtDataCh13.Location = New System.Drawing.Point(356, 392)
        Me.TxtDataCh13.Name = "TxtDataCh13"
        Me.TxtDataCh13.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh13.TabIndex = 3333
        '
        'TxtDataCh2
        '
        Me.TxtDataCh2.Location = New System.Drawing.Point(356, 106)
        Me.TxtDataCh2.Name = "TxtDataCh2"
        Me.TxtDataCh2.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh2.TabIndex = 33333
        '
        'TxtDataCh5
        '
        Me.TxtDataCh5.Location = New System.Drawing.Point(356, 184)
        Me.TxtDataCh5.Name = "TxtDataCh5"
        Me.TxtDataCh5.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh5.TabIndex = 333333
        '
        'TxtDataCh9
        '
        Me.TxtDataCh9.Location = New System.Drawing.Point(356, 288)
        Me.TxtDataCh9.Name = "TxtDataCh9"
        Me.TxtDataCh9.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh9.TabIndex = 3333
        '
        'TxtDataCh3
        '
        Me.TxtDataCh3.Location = New System.Drawing.Point(356, 132)
        Me.TxtDataCh3.Name = "TxtDataCh3"
        Me.TxtDataCh3.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh3.TabIndex = 3333
        '
        'TxtDataCh4
        '
        Me.TxtDataCh4.Location = New System.Drawing.Point(356, 158)
        Me.TxtDataCh4.Name = "TxtDataCh4"
        Me.TxtDataCh4.Size = New System.Drawing.Size(100, 20)
        Me.TxtDataCh4.TabIndex = 33333
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Blue
        Me.Label14.Location = New System.Drawing.Point(30, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(38, 13)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Banco"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Blue
        Me.Label16.Location = New System.Drawing.Point(95, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "N° Cheque"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(190, 64)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(46, 13)
        Me.Label18.TabIndex = 1
        Me.Label18.Text = "Agência"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Blue
        Me.Label19.Location = New System.Drawing.Point(264, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(78, 13)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "Conta Corrente"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(356, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(70, 13)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "Data Cheque"
        '
        'TxtValorCh8
        '
        Me.TxtValorCh8.Location = New System.Drawing.Point(463, 262)
        Me.TxtValorCh8.Name = "TxtValorCh8"
        Me.TxtValorCh8.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh8.TabIndex = 33333
        '
        'TxtValorCh7
        '
        Me.TxtValorCh7.Location = New System.Drawing.Point(463, 236)
        Me.TxtValorCh7.Name = "TxtValorCh7"
        Me.TxtValorCh7.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh7.TabIndex = 33333
        '
        'TxtValorCh12
        '
        Me.TxtValorCh12.Location = New System.Drawing.Point(463, 366)
        Me.TxtValorCh12.Name = "TxtValorCh12"
        Me.TxtValorCh12.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh12.TabIndex = 3333
        '
        'TxtValorCh1
        '
        Me.TxtValorCh1.Location = New System.Drawing.Point(463, 80)
        Me.TxtValorCh1.Name = "TxtValorCh1"
        Me.TxtValorCh1.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh1.TabIndex = 33333
        '
        'TxtValorCh15
        '
        Me.TxtValorCh15.Location = New System.Drawing.Point(463, 444)
        Me.TxtValorCh15.Name = "TxtValorCh15"
        Me.TxtValorCh15.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh15.TabIndex = 3333
        '
        'TxtValorCh11
        '
        Me.TxtValorCh11.Location = New System.Drawing.Point(463, 340)
        Me.TxtValorCh11.Name = "TxtValorCh11"
        Me.TxtValorCh11.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh11.TabIndex = 33333
        '
        'TxtValorCh6
        '
        Me.TxtValorCh6.Location = New System.Drawing.Point(463, 210)
        Me.TxtValorCh6.Name = "TxtValorCh6"
        Me.TxtValorCh6.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh6.TabIndex = 33333
        '
        'TxtValorCh14
        '
        Me.TxtValorCh14.Location = New System.Drawing.Point(463, 418)
        Me.TxtValorCh14.Name = "TxtValorCh14"
        Me.TxtValorCh14.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh14.TabIndex = 33333
        '
        'TxtValorCh10
        '
        Me.TxtValorCh10.Location = New System.Drawing.Point(463, 314)
        Me.TxtValorCh10.Name = "TxtValorCh10"
        Me.TxtValorCh10.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh10.TabIndex = 33333
        '
        'TxtValorCh13
        '
        Me.TxtValorCh13.Location = New System.Drawing.Point(463, 392)
        Me.TxtValorCh13.Name = "TxtValorCh13"
        Me.TxtValorCh13.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh13.TabIndex = 33333
        '
        'TxtValorCh2
        '
        Me.TxtValorCh2.Location = New System.Drawing.Point(463, 106)
        Me.TxtValorCh2.Name = "TxtValorCh2"
        Me.TxtValorCh2.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh2.TabIndex = 333333
        '
        'TxtValorCh5
        '
        Me.TxtValorCh5.Location = New System.Drawing.Point(463, 184)
        Me.TxtValorCh5.Name = "TxtValorCh5"
        Me.TxtValorCh5.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh5.TabIndex = 3333
        '
        'TxtValorCh9
        '
        Me.TxtValorCh9.Location = New System.Drawing.Point(463, 288)
        Me.TxtValorCh9.Name = "TxtValorCh9"
        Me.TxtValorCh9.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh9.TabIndex = 33333
        '
        'TxtValorCh3
        '
        Me.TxtValorCh3.Location = New System.Drawing.Point(463, 132)
        Me.TxtValorCh3.Name = "TxtValorCh3"
        Me.TxtValorCh3.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh3.TabIndex = 33333
        '
        'TxtValorCh4
        '
        Me.TxtValorCh4.Location = New System.Drawing.Point(463, 158)
        Me.TxtValorCh4.Name = "TxtValorCh4"
        Me.TxtValorCh4.Size = New System.Drawing.Size(88, 20)
        Me.TxtValorCh4.TabIndex = 33333
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Blue
        Me.Label21.Location = New System.Drawing.Point(463, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 13)
        Me.Label21.TabIndex = 1
        Me.Label21.Text = "Valor R$"
        '
        'TxtChObs8
        '
        Me.TxtChObs8.Location = New System.Drawing.Point(558, 262)
        Me.TxtChObs8.Name = "TxtChObs8"
        Me.TxtChObs8.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs8.TabIndex = 40
        '
        'TxtChObs7
        '
        Me.TxtChObs7.Location = New System.Drawing.Point(558, 236)
        Me.TxtChObs7.Name = "TxtChObs7"
        Me.TxtChObs7.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs7.TabIndex = 35
        '
        'TxtChObs12
        '
        Me.TxtChObs12.Location = New System.Drawing.Point(558, 366)
        Me.TxtChObs12.Name = "TxtChObs12"
        Me.TxtChObs12.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs12.TabIndex = 60
        '
        'TxtChObs1
        '
        Me.TxtChObs1.Location = New System.Drawing.Point(558, 80)
        Me.TxtChObs1.Name = "TxtChObs1"
        Me.TxtChObs1.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs1.TabIndex = 5
        '
        'TxtChObs15
        '
        Me.TxtChObs15.Location = New System.Drawing.Point(558, 444)
        Me.TxtChObs15.Name = "TxtChObs15"
        Me.TxtChObs15.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs15.TabIndex = 75
        '
        'TxtChObs11
        '
        Me.TxtChObs11.Location = New System.Drawing.Point(558, 340)
        Me.TxtChObs11.Name = "TxtChObs11"
        Me.TxtChObs11.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs11.TabIndex = 55
        '
        'TxtChObs6
        '
        Me.TxtChObs6.Location = New System.Drawing.Point(558, 210)
        Me.TxtChObs6.Name = "TxtChObs6"
        Me.TxtChObs6.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs6.TabIndex = 30
        '
        'TxtChObs14
        '
        Me.TxtChObs14.Location = New System.Drawing.Point(558, 418)
        Me.TxtChObs14.Name = "TxtChObs14"
        Me.TxtChObs14.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs14.TabIndex = 70
        '
        'TxtChObs10
        '
        Me.TxtChObs10.Location = New System.Drawing.Point(558, 314)
        Me.TxtChObs10.Name = "TxtChObs10"
        Me.TxtChObs10.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs10.TabIndex = 50
        '
        'TxtChObs13
        '
        Me.TxtChObs13.Location = New System.Drawing.Point(558, 392)
        Me.TxtChObs13.Name = "TxtChObs13"
        Me.TxtChObs13.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs13.TabIndex = 65
        '
        'TxtChObs2
        '
        Me.TxtChObs2.Location = New System.Drawing.Point(558, 106)
        Me.TxtChObs2.Name = "TxtChObs2"
        Me.TxtChObs2.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs2.TabIndex = 10
        '
        'TxtChObs5
        '
        Me.TxtChObs5.Location = New System.Drawing.Point(558, 184)
        Me.TxtChObs5.Name = "TxtChObs5"
        Me.TxtChObs5.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs5.TabIndex = 25
        '
        'TxtChObs9
        '
        Me.TxtChObs9.Location = New System.Drawing.Point(558, 288)
        Me.TxtChObs9.Name = "TxtChObs9"
        Me.TxtChObs9.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs9.TabIndex = 45
        '
        'TxtChObs3
        '
        Me.TxtChObs3.Location = New System.Drawing.Point(558, 132)
        Me.TxtChObs3.Name = "TxtChObs3"
        Me.TxtChObs3.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs3.TabIndex = 15
        '
        'TxtChObs4
        '
        Me.TxtChObs4.Location = New System.Drawing.Point(558, 158)
        Me.TxtChObs4.Name = "TxtChObs4"
        Me.TxtChObs4.Size = New System.Drawing.Size(210, 20)
        Me.TxtChObs4.TabIndex = 20
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Blue
        Me.Label22.Location = New System.Drawing.Point(558, 64)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 13)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "Observação"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'TxtTotalCh
        '
        Me.TxtTotalCh.BackColor = System.Drawing.Color.Ivory
        Me.TxtTotalCh.Location = New System.Drawing.Point(680, 477)
        Me.TxtTotalCh.Name = "TxtTotalCh"
        Me.TxtTotalCh.Size = New System.Drawing.Size(88, 20)
        Me.TxtTotalCh.TabIndex = 3333333
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Blue
        Me.Label23.Location = New System.Drawing.Point(615, 480)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(59, 13)
        Me.Label23.TabIndex = 1
        Me.Label23.Text = "TOTAL R$"
        '
        'TxtChValor
        '
        Me.TxtChValor.BackColor = System.Drawing.Color.White
        Me.TxtChValor.Location = New System.Drawing.Point(330, 25)
        Me.TxtChValor.Name = "TxtChValor"
        Me.TxtChValor.Size = New System.Drawing.Size(88, 20)
        Me.TxtChValor.TabIndex = 333333333
        '
        'CmbCondições
        '
        Me.CmbCondições.FormattingEnabled = True
        Me.CmbCondições.Location = New System.Drawing.Point(30, 24)
        Me.CmbCondições.Name = "CmbCondições"
        Me.CmbCondições.Size = New System.Drawing.Size(294, 21)
        Me.CmbCondições.TabIndex = 0
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Blue
        Me.Label24.Location = New System.Drawing.Point(30, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(108, 13)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "Forma de Pagamento"
        '
        'BtnChConfirma
        '
        Me.BtnChConfirma.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnChConfirma.Image = My.Resources.Resources.Pixelmixer_Basic_Tick
        Me.BtnChConfirma.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnChConfirma.Location = New System.Drawing.Point(30, 477)
        Me.BtnChConfirma.Name = "BtnChConfirma"
        Me.BtnChConfirma.Size = New System.Drawing.Size(67, 52)
        Me.BtnChConfirma.TabIndex = 76
        Me.BtnChConfirma.Text = "Confirma"
        Me.BtnChConfirma.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnChConfirma.UseVisualStyleBackColor = True
        '
        'BtnChSair
        '
        Me.BtnChSair.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BtnChSair.Image = My.Resources.Resources.Actions_edit_delete_icon
        Me.BtnChSair.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnChSair.Location = New System.Drawing.Point(115, 477)
        Me.BtnChSair.Name = "BtnChSair"
        Me.BtnChSair.Size = New System.Drawing.Size(67, 52)
        Me.BtnChSair.TabIndex = 77
        Me.BtnChSair.Text = "Sair"
        Me.BtnChSair.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BtnChSair.UseVisualStyleBackColor = True
        '
        'Cheque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(792, 538)
        Me.Controls.Add(Me.BtnChSair)
        Me.Controls.Add(Me.BtnChConfirma)
        Me.Controls.Add(Me.CmbCondições)
        Me.Controls.Add(Me.Lbl12)
        Me.Controls.Add(Me.Lbl15)
        Me.Controls.Add(Me.Lbl9)
        Me.Controls.Add(Me.Lbl11)
        Me.Controls.Add(Me.Lbl6)
        Me.Controls.Add(Me.Lbl14)
        Me.Controls.Add(Me.Lbl8)
        Me.Controls.Add(Me.Lbl5)
        Me.Controls.Add(Me.Lbl10)
        Me.Controls.Add(Me.Lbl3)
        Me.Controls.Add(Me.Lbl13)
        Me.Controls.Add(Me.Lbl7)
        Me.Controls.Add(Me.Lbl4)
        Me.Controls.Add(Me.Lbl2)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Lbl1)
        Me.Controls.Add(Me.TxtChObs4)
        Me.Controls.Add(Me.TxtValorCh4)
        Me.Controls.Add(Me.TxtDataCh4)
        Me.Controls.Add(Me.TxtCCorrente4)
        Me.Controls.Add(Me.TxtAgência4)
        Me.Controls.Add(Me.TxtNumCh4)
        Me.Controls.Add(Me.TxtBanco4)
        Me.Controls.Add(Me.TxtChObs3)
        Me.Controls.Add(Me.TxtValorCh3)
        Me.Controls.Add(Me.TxtDataCh3)
        Me.Controls.Add(Me.TxtCCorrente3)
        Me.Controls.Add(Me.TxtAgência3)
        Me.Controls.Add(Me.TxtNumCh3)
        Me.Controls.Add(Me.TxtBanco3)
        Me.Controls.Add(Me.TxtChObs9)
        Me.Controls.Add(Me.TxtValorCh9)
        Me.Controls.Add(Me.TxtDataCh9)
        Me.Controls.Add(Me.TxtCCorrente9)
        Me.Controls.Add(Me.TxtAgência9)
        Me.Controls.Add(Me.TxtNumCh9)
        Me.Controls.Add(Me.TxtBanco9)
        Me.Controls.Add(Me.TxtChObs5)
        Me.Controls.Add(Me.TxtValorCh5)
        Me.Controls.Add(Me.TxtDataCh5)
        Me.Controls.Add(Me.TxtCCorrente5)
        Me.Controls.Add(Me.TxtAgência5)
        Me.Controls.Add(Me.TxtNumCh5)
        Me.Controls.Add(Me.TxtBanco5)
        Me.Controls.Add(Me.TxtChObs2)
        Me.Controls.Add(Me.TxtValorCh2)
        Me.Controls.Add(Me.TxtDataCh2)
        Me.Controls.Add(Me.TxtCCorrente2)
        Me.Controls.Add(Me.TxtAgência2)
        Me.Controls.Add(Me.TxtNumCh2)
        Me.Controls.Add(Me.TxtBanco2)
        Me.Controls.Add(Me.TxtChObs13)
        Me.Controls.Add(Me.TxtValorCh13)
        Me.Controls.Add(Me.TxtDataCh13)
        Me.Controls.Add(Me.TxtCCorrente13)
        Me.Controls.Add(Me.TxtAgência13)
        Me.Controls.Add(Me.TxtNumCh13)
        Me.Controls.Add(Me.TxtBanco13)
        Me.Controls.Add(Me.TxtChObs10)
        Me.Controls.Add(Me.TxtValorCh10)
        Me.Controls.Add(Me.TxtDataCh10)
        Me.Controls.Add(Me.TxtCCorrente10)
        Me.Controls.Add(Me.TxtAgência10)
        Me.Controls.Add(Me.TxtNumCh10)
        Me.Controls.Add(Me.TxtBanco10)
        Me.Controls.Add(Me.TxtChObs14)
        Me.Controls.Add(Me.TxtValorCh14)
        Me.Controls.Add(Me.TxtDataCh14)
        Me.Controls.Add(Me.TxtCCorrente14)
        Me.Controls.Add(Me.TxtAgência14)
        Me.Controls.Add(Me.TxtNumCh14)
        Me.Controls.Add(Me.TxtBanco14)
        Me.Controls.Add(Me.TxtChObs6)
        Me.Controls.Add(Me.TxtValorCh6)
        Me.Controls.Add(Me.TxtDataCh6)
        Me.Controls.Add(Me.TxtCCorrente6)
        Me.Controls.Add(Me.TxtAgência6)
        Me.Controls.Add(Me.TxtNumCh6)
        Me.Controls.Add(Me.TxtBanco6)
        Me.Controls.Add(Me.TxtChObs11)
        Me.Controls.Add(Me.TxtValorCh11)
        Me.Controls.Add(Me.TxtDataCh11)
        Me.Controls.Add(Me.TxtCCorrente11)
        Me.Controls.Add(Me.TxtAgência11)
        Me.Controls.Add(Me.TxtNumCh11)
        Me.Controls.Add(Me.TxtBanco11)
        Me.Controls.Add(Me.TxtChObs15)
        Me.Controls.Add(Me.TxtTotalCh)
        Me.Controls.Add(Me.TxtValorCh15)
        Me.Controls.Add(Me.TxtDataCh15)
        Me.Controls.Add(Me.TxtCCorrente15)
        Me.Controls.Add(Me.TxtAgência15)
        Me.Controls.Add(Me.TxtNumCh15)
        Me.Controls.Add(Me.TxtBanco15)
        Me.Controls.Add(Me.TxtChValor)
        Me.Controls.Add(Me.TxtChObs1)
        Me.Controls.Add(Me.TxtChObs12)
        Me.Controls.Add(Me.TxtValorCh1)
        Me.Controls.Add(Me.TxtValorCh12)
        Me.Controls.Add(Me.TxtDataCh1)
        Me.Controls.Add(Me.TxtDataCh12)
        Me.Controls.Add(Me.TxtCCorrente1)
        Me.Controls.Add(Me.TxtCCorrente12)
        Me.Controls.Add(Me.TxtChObs7)
        Me.Controls.Add(Me.TxtAgência1)
        Me.Controls.Add(Me.TxtValorCh7)
        Me.Controls.Add(Me.TxtAgência12)
        Me.Controls.Add(Me.TxtDataCh7)
        Me.Controls.Add(Me.TxtNumCh1)
        Me.Controls.Add(Me.TxtCCorrente7)
        Me.Controls.Add(Me.TxtChObs8)
        Me.Controls.Add(Me.TxtNumCh12)
        Me.Controls.Add(Me.TxtValorCh8)
        Me.Controls.Add(Me.TxtAgência7)
        Me.Controls.Add(Me.TxtDataCh8)
        Me.Controls.Add(Me.TxtBanco1)
        Me.Controls.Add(Me.TxtCCorrente8)
        Me.Controls.Add(Me.TxtNumCh7)
        Me.Controls.Add(Me.TxtAgência8)
        Me.Controls.Add(Me.TxtBanco12)
        Me.Controls.Add(Me.TxtNumCh8)
        Me.Controls.Add(Me.TxtBanco7)
        Me.Controls.Add(Me.TxtBanco8)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Cheque"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cheque"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
