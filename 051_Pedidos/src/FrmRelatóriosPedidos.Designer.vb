<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRelatóriosPedidos
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtCodCli = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtProduto = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboVendedor = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboRegião = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboTransportadora = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboTipo = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ComboStatus = New System.Windows.Forms.ComboBox()
        Me.CheckPeríodo = New System.Windows.Forms.CheckBox()
        Me.PeríodoInicial = New System.Windows.Forms.DateTimePicker()
        Me.PeríodoFinal = New System.Windows.Forms.DateTimePicker()
        Me.Checkfaixa = New System.Windows.Forms.CheckBox()
        Me.TxtPedidoInicial = New System.Windows.Forms.TextBox()
        Me.TxtPedidoFinal = New System.Windows.Forms.TextBox()
        Me.BtnImprimir = New System.Windows.Forms.Button()
        Me.BtnSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Cliente"
        '
        'txtCodCli
        '
        Me.txtCodCli.Location = New System.Drawing.Point(110, 12)
        Me.txtCodCli.Name = "txtCodCli"
        Me.txtCodCli.Size = New System.Drawing.Size(80, 20)
        Me.txtCodCli.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Produto"
        '
        'TxtProduto
        '
        Me.TxtProduto.Location = New System.Drawing.Point(110, 38)
        Me.TxtProduto.Name = "TxtProduto"
        Me.TxtProduto.Size = New System.Drawing.Size(120, 20)
        Me.TxtProduto.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Vendedor"
        '
        'ComboVendedor
        '
        Me.ComboVendedor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboVendedor.Location = New System.Drawing.Point(110, 64)
        Me.ComboVendedor.Name = "ComboVendedor"
        Me.ComboVendedor.Size = New System.Drawing.Size(220, 21)
        Me.ComboVendedor.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Região"
        '
        'ComboRegião
        '
        Me.ComboRegião.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboRegião.Location = New System.Drawing.Point(110, 90)
        Me.ComboRegião.Name = "ComboRegião"
        Me.ComboRegião.Size = New System.Drawing.Size(220, 21)
        Me.ComboRegião.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 119)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Transportadora"
        '
        'ComboTransportadora
        '
        Me.ComboTransportadora.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTransportadora.Location = New System.Drawing.Point(110, 116)
        Me.ComboTransportadora.Name = "ComboTransportadora"
        Me.ComboTransportadora.Size = New System.Drawing.Size(220, 21)
        Me.ComboTransportadora.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Tipo"
        '
        'ComboTipo
        '
        Me.ComboTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboTipo.Location = New System.Drawing.Point(110, 142)
        Me.ComboTipo.Name = "ComboTipo"
        Me.ComboTipo.Size = New System.Drawing.Size(220, 21)
        Me.ComboTipo.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 171)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Status"
        '
        'ComboStatus
        '
        Me.ComboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboStatus.Location = New System.Drawing.Point(110, 168)
        Me.ComboStatus.Name = "ComboStatus"
        Me.ComboStatus.Size = New System.Drawing.Size(220, 21)
        Me.ComboStatus.TabIndex = 13
        '
        'CheckPeríodo
        '
        Me.CheckPeríodo.AutoSize = True
        Me.CheckPeríodo.Location = New System.Drawing.Point(12, 199)
        Me.CheckPeríodo.Name = "CheckPeríodo"
        Me.CheckPeríodo.Size = New System.Drawing.Size(90, 17)
        Me.CheckPeríodo.TabIndex = 14
        Me.CheckPeríodo.Text = "Período"
        '
        'PeríodoInicial
        '
        Me.PeríodoInicial.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.PeríodoInicial.Location = New System.Drawing.Point(110, 196)
        Me.PeríodoInicial.Name = "PeríodoInicial"
        Me.PeríodoInicial.Size = New System.Drawing.Size(100, 20)
        Me.PeríodoInicial.TabIndex = 15
        '
        'PeríodoFinal
        '
        Me.PeríodoFinal.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.PeríodoFinal.Location = New System.Drawing.Point(220, 196)
        Me.PeríodoFinal.Name = "PeríodoFinal"
        Me.PeríodoFinal.Size = New System.Drawing.Size(100, 20)
        Me.PeríodoFinal.TabIndex = 16
        '
        'Checkfaixa
        '
        Me.Checkfaixa.AutoSize = True
        Me.Checkfaixa.Location = New System.Drawing.Point(12, 225)
        Me.Checkfaixa.Name = "Checkfaixa"
        Me.Checkfaixa.Size = New System.Drawing.Size(90, 17)
        Me.Checkfaixa.TabIndex = 17
        Me.Checkfaixa.Text = "Pedidos"
        '
        'TxtPedidoInicial
        '
        Me.TxtPedidoInicial.Location = New System.Drawing.Point(110, 222)
        Me.TxtPedidoInicial.Name = "TxtPedidoInicial"
        Me.TxtPedidoInicial.Size = New System.Drawing.Size(100, 20)
        Me.TxtPedidoInicial.TabIndex = 18
        '
        'TxtPedidoFinal
        '
        Me.TxtPedidoFinal.Location = New System.Drawing.Point(220, 222)
        Me.TxtPedidoFinal.Name = "TxtPedidoFinal"
        Me.TxtPedidoFinal.Size = New System.Drawing.Size(100, 20)
        Me.TxtPedidoFinal.TabIndex = 19
        '
        'BtnImprimir
        '
        Me.BtnImprimir.Location = New System.Drawing.Point(174, 256)
        Me.BtnImprimir.Name = "BtnImprimir"
        Me.BtnImprimir.Size = New System.Drawing.Size(75, 28)
        Me.BtnImprimir.TabIndex = 20
        Me.BtnImprimir.Text = "&Imprimir"
        '
        'BtnSair
        '
        Me.BtnSair.Location = New System.Drawing.Point(255, 256)
        Me.BtnSair.Name = "BtnSair"
        Me.BtnSair.Size = New System.Drawing.Size(75, 28)
        Me.BtnSair.TabIndex = 21
        Me.BtnSair.Text = "&Sair"
        '
        'FrmRelatóriosPedidos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 296)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtCodCli)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtProduto)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ComboVendedor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboRegião)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.ComboTransportadora)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.ComboTipo)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ComboStatus)
        Me.Controls.Add(Me.CheckPeríodo)
        Me.Controls.Add(Me.PeríodoInicial)
        Me.Controls.Add(Me.PeríodoFinal)
        Me.Controls.Add(Me.Checkfaixa)
        Me.Controls.Add(Me.TxtPedidoInicial)
        Me.Controls.Add(Me.TxtPedidoFinal)
        Me.Controls.Add(Me.BtnImprimir)
        Me.Controls.Add(Me.BtnSair)
        Me.Name = "FrmRelatóriosPedidos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Relatório de Pedidos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCodCli As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtProduto As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboVendedor As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboRegião As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboTransportadora As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboTipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ComboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents CheckPeríodo As System.Windows.Forms.CheckBox
    Friend WithEvents PeríodoInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents PeríodoFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents Checkfaixa As System.Windows.Forms.CheckBox
    Friend WithEvents TxtPedidoInicial As System.Windows.Forms.TextBox
    Friend WithEvents TxtPedidoFinal As System.Windows.Forms.TextBox
    Friend WithEvents BtnImprimir As System.Windows.Forms.Button
    Friend WithEvents BtnSair As System.Windows.Forms.Button
End Class
