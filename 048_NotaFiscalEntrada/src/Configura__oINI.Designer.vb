<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfiguraçãoINI
    Inherits System.Windows.Forms.Form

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

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.CheckAtualizarLançamento = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CheckAtualizarST = New System.Windows.Forms.CheckBox()
        Me.CheckAtualizarNCM = New System.Windows.Forms.CheckBox()
        Me.CheckVeriricarCSOSN = New System.Windows.Forms.CheckBox()
        Me.CheckAtualizaCodBarras = New System.Windows.Forms.CheckBox()
        Me.CheckFixarNCMProduto = New System.Windows.Forms.CheckBox()
        Me.txtCST = New System.Windows.Forms.TextBox()
        Me.CheckAgruparItens = New System.Windows.Forms.CheckBox()
        Me.txtMargemAvista = New System.Windows.Forms.TextBox()
        Me.txtMargemTabela = New System.Windows.Forms.TextBox()
        Me.txtMargemPromoção = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckRenomearXML = New System.Windows.Forms.CheckBox()
        Me.CheckSomarICMSCusto = New System.Windows.Forms.CheckBox()
        Me.CheckSomarIcmsSTCusto = New System.Windows.Forms.CheckBox()
        Me.CheckSomarIPICusto = New System.Windows.Forms.CheckBox()
        Me.CheckSomarPISCOFINSCusto = New System.Windows.Forms.CheckBox()
        Me.CheckSomarFreteCusto = New System.Windows.Forms.CheckBox()
        Me.CheckSomarDespesasCusto = New System.Windows.Forms.CheckBox()
        Me.CheckUltimoCusto = New System.Windows.Forms.CheckBox()
        Me.CheckCustoMedio = New System.Windows.Forms.CheckBox()
        Me.CheckCalcularMargemUltCusto = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TxtMargemPadrão = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'CheckAtualizarLançamento
        '
        Me.CheckAtualizarLançamento.AutoSize = True
        Me.CheckAtualizarLançamento.Location = New System.Drawing.Point(15, 12)
        Me.CheckAtualizarLançamento.Name = "CheckAtualizarLançamento"
        Me.CheckAtualizarLançamento.Size = New System.Drawing.Size(128, 17)
        Me.CheckAtualizarLançamento.TabIndex = 2
        Me.CheckAtualizarLançamento.Text = "Atualizar Lançamento"
        Me.CheckAtualizarLançamento.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.Sair__1_
        Me.Button2.Location = New System.Drawing.Point(541, 313)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 50)
        Me.Button2.TabIndex = 3
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.Confirma__1_
        Me.Button1.Location = New System.Drawing.Point(12, 313)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 50)
        Me.Button1.TabIndex = 0
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CheckAtualizarST
        '
        Me.CheckAtualizarST.AutoSize = True
        Me.CheckAtualizarST.Location = New System.Drawing.Point(15, 35)
        Me.CheckAtualizarST.Name = "CheckAtualizarST"
        Me.CheckAtualizarST.Size = New System.Drawing.Size(189, 17)
        Me.CheckAtualizarST.TabIndex = 4
        Me.CheckAtualizarST.Text = "Atualizar Sit Tributária em produtos"
        Me.CheckAtualizarST.UseVisualStyleBackColor = True
        '
        'CheckAtualizarNCM
        '
        Me.CheckAtualizarNCM.AutoSize = True
        Me.CheckAtualizarNCM.Location = New System.Drawing.Point(15, 58)
        Me.CheckAtualizarNCM.Name = "CheckAtualizarNCM"
        Me.CheckAtualizarNCM.Size = New System.Drawing.Size(154, 17)
        Me.CheckAtualizarNCM.TabIndex = 5
        Me.CheckAtualizarNCM.Text = "Atualizar NCM em produtos"
        Me.CheckAtualizarNCM.UseVisualStyleBackColor = True
        '
        'CheckVeriricarCSOSN
        '
        Me.CheckVeriricarCSOSN.AutoSize = True
        Me.CheckVeriricarCSOSN.Location = New System.Drawing.Point(15, 81)
        Me.CheckVeriricarCSOSN.Name = "CheckVeriricarCSOSN"
        Me.CheckVeriricarCSOSN.Size = New System.Drawing.Size(192, 17)
        Me.CheckVeriricarCSOSN.TabIndex = 6
        Me.CheckVeriricarCSOSN.Text = "Verificar conversão CSOSN  x CST"
        Me.CheckVeriricarCSOSN.UseVisualStyleBackColor = True
        '
        'CheckAtualizaCodBarras
        '
        Me.CheckAtualizaCodBarras.AutoSize = True
        Me.CheckAtualizaCodBarras.Location = New System.Drawing.Point(15, 104)
        Me.CheckAtualizaCodBarras.Name = "CheckAtualizaCodBarras"
        Me.CheckAtualizaCodBarras.Size = New System.Drawing.Size(202, 17)
        Me.CheckAtualizaCodBarras.TabIndex = 7
        Me.CheckAtualizaCodBarras.Text = "Atualizar código de barras no produto"
        Me.CheckAtualizaCodBarras.UseVisualStyleBackColor = True
        '
        'CheckFixarNCMProduto
        '
        Me.CheckFixarNCMProduto.AutoSize = True
        Me.CheckFixarNCMProduto.Location = New System.Drawing.Point(15, 127)
        Me.CheckFixarNCMProduto.Name = "CheckFixarNCMProduto"
        Me.CheckFixarNCMProduto.Size = New System.Drawing.Size(168, 17)
        Me.CheckFixarNCMProduto.TabIndex = 8
        Me.CheckFixarNCMProduto.Text = "Fixar CSOSN/CST no produto"
        Me.CheckFixarNCMProduto.UseVisualStyleBackColor = True
        '
        'txtCST
        '
        Me.txtCST.Location = New System.Drawing.Point(189, 124)
        Me.txtCST.Name = "txtCST"
        Me.txtCST.Size = New System.Drawing.Size(59, 20)
        Me.txtCST.TabIndex = 9
        '
        'CheckAgruparItens
        '
        Me.CheckAgruparItens.AutoSize = True
        Me.CheckAgruparItens.Location = New System.Drawing.Point(15, 150)
        Me.CheckAgruparItens.Name = "CheckAgruparItens"
        Me.CheckAgruparItens.Size = New System.Drawing.Size(159, 17)
        Me.CheckAgruparItens.TabIndex = 10
        Me.CheckAgruparItens.Text = "Agrupar itens mesmo código"
        Me.CheckAgruparItens.UseVisualStyleBackColor = True
        '
        'txtMargemAvista
        '
        Me.txtMargemAvista.Location = New System.Drawing.Point(225, 170)
        Me.txtMargemAvista.Name = "txtMargemAvista"
        Me.txtMargemAvista.Size = New System.Drawing.Size(59, 20)
        Me.txtMargemAvista.TabIndex = 12
        '
        'txtMargemTabela
        '
        Me.txtMargemTabela.Location = New System.Drawing.Point(225, 196)
        Me.txtMargemTabela.Name = "txtMargemTabela"
        Me.txtMargemTabela.Size = New System.Drawing.Size(59, 20)
        Me.txtMargemTabela.TabIndex = 14
        '
        'txtMargemPromoção
        '
        Me.txtMargemPromoção.Location = New System.Drawing.Point(225, 222)
        Me.txtMargemPromoção.Name = "txtMargemPromoção"
        Me.txtMargemPromoção.Size = New System.Drawing.Size(59, 20)
        Me.txtMargemPromoção.TabIndex = 16
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 177)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Margem A Vista para novos produtos %"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 203)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(192, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Margem Tabela para novos produtos %"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 229)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(207, 13)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Margem Promoção para novos produtos %"
        '
        'CheckRenomearXML
        '
        Me.CheckRenomearXML.AutoSize = True
        Me.CheckRenomearXML.Location = New System.Drawing.Point(15, 258)
        Me.CheckRenomearXML.Name = "CheckRenomearXML"
        Me.CheckRenomearXML.Size = New System.Drawing.Size(181, 17)
        Me.CheckRenomearXML.TabIndex = 20
        Me.CheckRenomearXML.Text = "Renomear XML após importação"
        Me.CheckRenomearXML.UseVisualStyleBackColor = True
        '
        'CheckSomarICMSCusto
        '
        Me.CheckSomarICMSCusto.AutoSize = True
        Me.CheckSomarICMSCusto.Location = New System.Drawing.Point(362, 32)
        Me.CheckSomarICMSCusto.Name = "CheckSomarICMSCusto"
        Me.CheckSomarICMSCusto.Size = New System.Drawing.Size(129, 17)
        Me.CheckSomarICMSCusto.TabIndex = 21
        Me.CheckSomarICMSCusto.Text = "Somar ICMS no custo"
        Me.CheckSomarICMSCusto.UseVisualStyleBackColor = True
        '
        'CheckSomarIcmsSTCusto
        '
        Me.CheckSomarIcmsSTCusto.AutoSize = True
        Me.CheckSomarIcmsSTCusto.Location = New System.Drawing.Point(362, 55)
        Me.CheckSomarIcmsSTCusto.Name = "CheckSomarIcmsSTCusto"
        Me.CheckSomarIcmsSTCusto.Size = New System.Drawing.Size(146, 17)
        Me.CheckSomarIcmsSTCusto.TabIndex = 22
        Me.CheckSomarIcmsSTCusto.Text = "Somar ICMS ST no custo"
        Me.CheckSomarIcmsSTCusto.UseVisualStyleBackColor = True
        '
        'CheckSomarIPICusto
        '
        Me.CheckSomarIPICusto.AutoSize = True
        Me.CheckSomarIPICusto.Location = New System.Drawing.Point(362, 78)
        Me.CheckSomarIPICusto.Name = "CheckSomarIPICusto"
        Me.CheckSomarIPICusto.Size = New System.Drawing.Size(116, 17)
        Me.CheckSomarIPICusto.TabIndex = 23
        Me.CheckSomarIPICusto.Text = "Somar IPI no custo"
        Me.CheckSomarIPICusto.UseVisualStyleBackColor = True
        '
        'CheckSomarPISCOFINSCusto
        '
        Me.CheckSomarPISCOFINSCusto.AutoSize = True
        Me.CheckSomarPISCOFINSCusto.Location = New System.Drawing.Point(362, 101)
        Me.CheckSomarPISCOFINSCusto.Name = "CheckSomarPISCOFINSCusto"
        Me.CheckSomarPISCOFINSCusto.Size = New System.Drawing.Size(160, 17)
        Me.CheckSomarPISCOFINSCusto.TabIndex = 24
        Me.CheckSomarPISCOFINSCusto.Text = "Subtrair PIS/Cofins no custo"
        Me.CheckSomarPISCOFINSCusto.UseVisualStyleBackColor = True
        '
        'CheckSomarFreteCusto
        '
        Me.CheckSomarFreteCusto.AutoSize = True
        Me.CheckSomarFreteCusto.Location = New System.Drawing.Point(362, 124)
        Me.CheckSomarFreteCusto.Name = "CheckSomarFreteCusto"
        Me.CheckSomarFreteCusto.Size = New System.Drawing.Size(127, 17)
        Me.CheckSomarFreteCusto.TabIndex = 25
        Me.CheckSomarFreteCusto.Text = "Somar Frete no custo"
        Me.CheckSomarFreteCusto.UseVisualStyleBackColor = True
        '
        'CheckSomarDespesasCusto
        '
        Me.CheckSomarDespesasCusto.AutoSize = True
        Me.CheckSomarDespesasCusto.Location = New System.Drawing.Point(362, 147)
        Me.CheckSomarDespesasCusto.Name = "CheckSomarDespesasCusto"
        Me.CheckSomarDespesasCusto.Size = New System.Drawing.Size(151, 17)
        Me.CheckSomarDespesasCusto.TabIndex = 26
        Me.CheckSomarDespesasCusto.Text = "Somar Despesas no Custo"
        Me.CheckSomarDespesasCusto.UseVisualStyleBackColor = True
        '
        'CheckUltimoCusto
        '
        Me.CheckUltimoCusto.AutoSize = True
        Me.CheckUltimoCusto.Location = New System.Drawing.Point(362, 170)
        Me.CheckUltimoCusto.Name = "CheckUltimoCusto"
        Me.CheckUltimoCusto.Size = New System.Drawing.Size(126, 17)
        Me.CheckUltimoCusto.TabIndex = 27
        Me.CheckUltimoCusto.Text = "Atualizar último Custo"
        Me.CheckUltimoCusto.UseVisualStyleBackColor = True
        '
        'CheckCustoMedio
        '
        Me.CheckCustoMedio.AutoSize = True
        Me.CheckCustoMedio.Location = New System.Drawing.Point(362, 9)
        Me.CheckCustoMedio.Name = "CheckCustoMedio"
        Me.CheckCustoMedio.Size = New System.Drawing.Size(126, 17)
        Me.CheckCustoMedio.TabIndex = 28
        Me.CheckCustoMedio.Text = "Calcular Custo Médio"
        Me.CheckCustoMedio.UseVisualStyleBackColor = True
        '
        'CheckCalcularMargemUltCusto
        '
        Me.CheckCalcularMargemUltCusto.AutoSize = True
        Me.CheckCalcularMargemUltCusto.Location = New System.Drawing.Point(362, 193)
        Me.CheckCalcularMargemUltCusto.Name = "CheckCalcularMargemUltCusto"
        Me.CheckCalcularMargemUltCusto.Size = New System.Drawing.Size(183, 17)
        Me.CheckCalcularMargemUltCusto.TabIndex = 29
        Me.CheckCalcularMargemUltCusto.Text = "Calcula margem com ultimo custo"
        Me.CheckCalcularMargemUltCusto.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(359, 213)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(167, 13)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "Margem padrão para conferência "
        '
        'TxtMargemPadrão
        '
        Me.TxtMargemPadrão.Location = New System.Drawing.Point(532, 210)
        Me.TxtMargemPadrão.Name = "TxtMargemPadrão"
        Me.TxtMargemPadrão.Size = New System.Drawing.Size(59, 20)
        Me.TxtMargemPadrão.TabIndex = 30
        '
        'ConfiguraçãoINI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(628, 375)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtMargemPadrão)
        Me.Controls.Add(Me.CheckCalcularMargemUltCusto)
        Me.Controls.Add(Me.CheckCustoMedio)
        Me.Controls.Add(Me.CheckUltimoCusto)
        Me.Controls.Add(Me.CheckSomarDespesasCusto)
        Me.Controls.Add(Me.CheckSomarFreteCusto)
        Me.Controls.Add(Me.CheckSomarPISCOFINSCusto)
        Me.Controls.Add(Me.CheckSomarIPICusto)
        Me.Controls.Add(Me.CheckSomarIcmsSTCusto)
        Me.Controls.Add(Me.CheckSomarICMSCusto)
        Me.Controls.Add(Me.CheckRenomearXML)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMargemPromoção)
        Me.Controls.Add(Me.txtMargemTabela)
        Me.Controls.Add(Me.txtMargemAvista)
        Me.Controls.Add(Me.CheckAgruparItens)
        Me.Controls.Add(Me.txtCST)
        Me.Controls.Add(Me.CheckFixarNCMProduto)
        Me.Controls.Add(Me.CheckAtualizaCodBarras)
        Me.Controls.Add(Me.CheckVeriricarCSOSN)
        Me.Controls.Add(Me.CheckAtualizarNCM)
        Me.Controls.Add(Me.CheckAtualizarST)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckAtualizarLançamento)
        Me.Controls.Add(Me.Button1)
        Me.Name = "ConfiguraçãoINI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ConfiguraçãoINI"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckAtualizarLançamento As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents CheckAtualizarST As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAtualizarNCM As System.Windows.Forms.CheckBox
    Friend WithEvents CheckVeriricarCSOSN As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAtualizaCodBarras As System.Windows.Forms.CheckBox
    Friend WithEvents CheckFixarNCMProduto As System.Windows.Forms.CheckBox
    Friend WithEvents txtCST As System.Windows.Forms.TextBox
    Friend WithEvents CheckAgruparItens As System.Windows.Forms.CheckBox
    Friend WithEvents txtMargemAvista As System.Windows.Forms.TextBox
    Friend WithEvents txtMargemTabela As System.Windows.Forms.TextBox
    Friend WithEvents txtMargemPromoção As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckRenomearXML As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarICMSCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarIcmsSTCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarIPICusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarPISCOFINSCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarFreteCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckSomarDespesasCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckUltimoCusto As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCustoMedio As System.Windows.Forms.CheckBox
    Friend WithEvents CheckCalcularMargemUltCusto As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtMargemPadrão As System.Windows.Forms.TextBox
End Class
