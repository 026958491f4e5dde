<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcuraClientes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbClassificar As System.Windows.Forms.ComboBox
    Friend WithEvents txtProcuraCli As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.Container

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcuraClientes))
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmbClassificar = New System.Windows.Forms.ComboBox
        Me.txtProcuraCli = New System.Windows.Forms.TextBox
        Me.DataExplorarClientes = New System.Windows.Forms.DataGridView
        CType(Me.DataExplorarClientes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(15, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Classificar Por:"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(232, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Procurar Por:"
        '
        'CmbClassificar
        '
        Me.CmbClassificar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbClassificar.DropDownWidth = 200
        Me.CmbClassificar.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CmbClassificar.Location = New System.Drawing.Point(12, 18)
        Me.CmbClassificar.Name = "CmbClassificar"
        Me.CmbClassificar.Size = New System.Drawing.Size(202, 21)
        Me.CmbClassificar.TabIndex = 2
        '
        'txtProcuraCli
        '
        Me.txtProcuraCli.Location = New System.Drawing.Point(232, 19)
        Me.txtProcuraCli.Name = "txtProcuraCli"
        Me.txtProcuraCli.Size = New System.Drawing.Size(481, 20)
        Me.txtProcuraCli.TabIndex = 0
        '
        'DataExplorarClientes
        '
        Me.DataExplorarClientes.AllowUserToAddRows = False
        Me.DataExplorarClientes.AllowUserToDeleteRows = False
        Me.DataExplorarClientes.AllowUserToResizeColumns = False
        Me.DataExplorarClientes.AllowUserToResizeRows = False
        Me.DataExplorarClientes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataExplorarClientes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataExplorarClientes.Cursor = System.Windows.Forms.Cursors.Default
        Me.DataExplorarClientes.Location = New System.Drawing.Point(1, 57)
        Me.DataExplorarClientes.Name = "DataExplorarClientes"
        Me.DataExplorarClientes.ReadOnly = True
        Me.DataExplorarClientes.RowHeadersVisible = False
        Me.DataExplorarClientes.RowTemplate.Height = 30
        Me.DataExplorarClientes.Size = New System.Drawing.Size(1018, 538)
        Me.DataExplorarClientes.TabIndex = 8
        '
        'frmProcuraClientes
        '
        Me.AllowDrop = True
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Honeydew
        Me.ClientSize = New System.Drawing.Size(1020, 595)
        Me.Controls.Add(Me.DataExplorarClientes)
        Me.Controls.Add(Me.CmbClassificar)
        Me.Controls.Add(Me.txtProcuraCli)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProcuraClientes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Explorar Clientes"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.DataExplorarClientes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
  
    Friend WithEvents DataExplorarClientes As System.Windows.Forms.DataGridView
End Class
