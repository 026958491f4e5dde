<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CadClassFiscal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.lblIPI = New System.Windows.Forms.Label()
        Me.txtIPI = New System.Windows.Forms.TextBox()
        Me.lblIVA = New System.Windows.Forms.Label()
        Me.txtIVA = New System.Windows.Forms.TextBox()
        Me.lblAC = New System.Windows.Forms.Label()
        Me.txtAC = New System.Windows.Forms.TextBox()
        Me.lblAL = New System.Windows.Forms.Label()
        Me.txtAL = New System.Windows.Forms.TextBox()
        Me.lblAM = New System.Windows.Forms.Label()
        Me.txtAM = New System.Windows.Forms.TextBox()
        Me.lblAP = New System.Windows.Forms.Label()
        Me.txtAP = New System.Windows.Forms.TextBox()
        Me.lblBA = New System.Windows.Forms.Label()
        Me.txtBA = New System.Windows.Forms.TextBox()
        Me.lblCE = New System.Windows.Forms.Label()
        Me.txtCE = New System.Windows.Forms.TextBox()
        Me.lblDF = New System.Windows.Forms.Label()
        Me.txtDF = New System.Windows.Forms.TextBox()
        Me.lblES = New System.Windows.Forms.Label()
        Me.txtES = New System.Windows.Forms.TextBox()
        Me.lblGO = New System.Windows.Forms.Label()
        Me.txtGO = New System.Windows.Forms.TextBox()
        Me.lblMA = New System.Windows.Forms.Label()
        Me.txtMA = New System.Windows.Forms.TextBox()
        Me.lblMG = New System.Windows.Forms.Label()
        Me.txtMG = New System.Windows.Forms.TextBox()
        Me.lblMS = New System.Windows.Forms.Label()
        Me.txtMS = New System.Windows.Forms.TextBox()
        Me.lblMT = New System.Windows.Forms.Label()
        Me.txtMT = New System.Windows.Forms.TextBox()
        Me.lblPA = New System.Windows.Forms.Label()
        Me.txtPA = New System.Windows.Forms.TextBox()
        Me.lblPB = New System.Windows.Forms.Label()
        Me.txtPB = New System.Windows.Forms.TextBox()
        Me.lblPE = New System.Windows.Forms.Label()
        Me.txtPE = New System.Windows.Forms.TextBox()
        Me.lblPI = New System.Windows.Forms.Label()
        Me.txtPI = New System.Windows.Forms.TextBox()
        Me.lblPR = New System.Windows.Forms.Label()
        Me.txtPR = New System.Windows.Forms.TextBox()
        Me.lblRJ = New System.Windows.Forms.Label()
        Me.txtRJ = New System.Windows.Forms.TextBox()
        Me.lblRN = New System.Windows.Forms.Label()
        Me.txtRN = New System.Windows.Forms.TextBox()
        Me.lblRO = New System.Windows.Forms.Label()
        Me.txtRO = New System.Windows.Forms.TextBox()
        Me.lblRR = New System.Windows.Forms.Label()
        Me.txtRR = New System.Windows.Forms.TextBox()
        Me.lblRS = New System.Windows.Forms.Label()
        Me.txtRS = New System.Windows.Forms.TextBox()
        Me.lblSC = New System.Windows.Forms.Label()
        Me.txtSC = New System.Windows.Forms.TextBox()
        Me.lblSE = New System.Windows.Forms.Label()
        Me.txtSE = New System.Windows.Forms.TextBox()
        Me.lblSP = New System.Windows.Forms.Label()
        Me.txtSP = New System.Windows.Forms.TextBox()
        Me.lblTO = New System.Windows.Forms.Label()
        Me.txtTO = New System.Windows.Forms.TextBox()
        Me.btSalvar = New System.Windows.Forms.Button()
        Me.btAtualizar = New System.Windows.Forms.Button()
        Me.btSair = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.AutoSize = True
        Me.lblCodigo.Location = New System.Drawing.Point(10, 15)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(70, 12)
        Me.txtCodigo.MaxLength = 10
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(100, 20)
        Me.txtCodigo.TabIndex = 0
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.Location = New System.Drawing.Point(10, 41)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Text = "Descrição:"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(70, 38)
        Me.txtDesc.MaxLength = 100
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(420, 20)
        Me.txtDesc.TabIndex = 1
        '
        'lblIPI
        '
        Me.lblIPI.AutoSize = True
        Me.lblIPI.Location = New System.Drawing.Point(35, 67)
        Me.lblIPI.Name = "lblIPI"
        Me.lblIPI.Text = "IPI:"
        '
        'txtIPI
        '
        Me.txtIPI.Location = New System.Drawing.Point(70, 64)
        Me.txtIPI.Name = "txtIPI"
        Me.txtIPI.Size = New System.Drawing.Size(60, 20)
        Me.txtIPI.TabIndex = 2
        '
        'lblIVA
        '
        Me.lblIVA.AutoSize = True
        Me.lblIVA.Location = New System.Drawing.Point(155, 67)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Text = "IVA:"
        '
        'txtIVA
        '
        Me.txtIVA.Location = New System.Drawing.Point(190, 64)
        Me.txtIVA.Name = "txtIVA"
        Me.txtIVA.Size = New System.Drawing.Size(60, 20)
        Me.txtIVA.TabIndex = 3
        '
        'lblAC
        '
        Me.lblAC.AutoSize = True
        Me.lblAC.Location = New System.Drawing.Point(10, 103)
        Me.lblAC.Name = "lblAC"
        Me.lblAC.Text = "AC:"
        '
        'txtAC
        '
        Me.txtAC.Location = New System.Drawing.Point(40, 100)
        Me.txtAC.Name = "txtAC"
        Me.txtAC.Size = New System.Drawing.Size(45, 20)
        Me.txtAC.TabIndex = 4
        '
        'lblAL
        '
        Me.lblAL.AutoSize = True
        Me.lblAL.Location = New System.Drawing.Point(65, 103)
        Me.lblAL.Name = "lblAL"
        Me.lblAL.Text = "AL:"
        '
        'txtAL
        '
        Me.txtAL.Location = New System.Drawing.Point(95, 100)
        Me.txtAL.Name = "txtAL"
        Me.txtAL.Size = New System.Drawing.Size(45, 20)
        Me.txtAL.TabIndex = 5
        '
        'lblAM
        '
        Me.lblAM.AutoSize = True
        Me.lblAM.Location = New System.Drawing.Point(120, 103)
        Me.lblAM.Name = "lblAM"
        Me.lblAM.Text = "AM:"
        '
        'txtAM
        '
        Me.txtAM.Location = New System.Drawing.Point(150, 100)
        Me.txtAM.Name = "txtAM"
        Me.txtAM.Size = New System.Drawing.Size(45, 20)
        Me.txtAM.TabIndex = 6
        '
        'lblAP
        '
        Me.lblAP.AutoSize = True
        Me.lblAP.Location = New System.Drawing.Point(175, 103)
        Me.lblAP.Name = "lblAP"
        Me.lblAP.Text = "AP:"
        '
        'txtAP
        '
        Me.txtAP.Location = New System.Drawing.Point(205, 100)
        Me.txtAP.Name = "txtAP"
        Me.txtAP.Size = New System.Drawing.Size(45, 20)
        Me.txtAP.TabIndex = 7
        '
        'lblBA
        '
        Me.lblBA.AutoSize = True
        Me.lblBA.Location = New System.Drawing.Point(230, 103)
        Me.lblBA.Name = "lblBA"
        Me.lblBA.Text = "BA:"
        '
        'txtBA
        '
        Me.txtBA.Location = New System.Drawing.Point(260, 100)
        Me.txtBA.Name = "txtBA"
        Me.txtBA.Size = New System.Drawing.Size(45, 20)
        Me.txtBA.TabIndex = 8
        '
        'lblCE
        '
        Me.lblCE.AutoSize = True
        Me.lblCE.Location = New System.Drawing.Point(285, 103)
        Me.lblCE.Name = "lblCE"
        Me.lblCE.Text = "CE:"
        '
        'txtCE
        '
        Me.txtCE.Location = New System.Drawing.Point(315, 100)
        Me.txtCE.Name = "txtCE"
        Me.txtCE.Size = New System.Drawing.Size(45, 20)
        Me.txtCE.TabIndex = 9
        '
        'lblDF
        '
        Me.lblDF.AutoSize = True
        Me.lblDF.Location = New System.Drawing.Point(340, 103)
        Me.lblDF.Name = "lblDF"
        Me.lblDF.Text = "DF:"
        '
        'txtDF
        '
        Me.txtDF.Location = New System.Drawing.Point(370, 100)
        Me.txtDF.Name = "txtDF"
        Me.txtDF.Size = New System.Drawing.Size(45, 20)
        Me.txtDF.TabIndex = 10
        '
        'lblES
        '
        Me.lblES.AutoSize = True
        Me.lblES.Location = New System.Drawing.Point(395, 103)
        Me.lblES.Name = "lblES"
        Me.lblES.Text = "ES:"
        '
        'txtES
        '
        Me.txtES.Location = New System.Drawing.Point(425, 100)
        Me.txtES.Name = "txtES"
        Me.txtES.Size = New System.Drawing.Size(45, 20)
        Me.txtES.TabIndex = 11
        '
        'lblGO
        '
        Me.lblGO.AutoSize = True
        Me.lblGO.Location = New System.Drawing.Point(450, 103)
        Me.lblGO.Name = "lblGO"
        Me.lblGO.Text = "GO:"
        '
        'txtGO
        '
        Me.txtGO.Location = New System.Drawing.Point(480, 100)
        Me.txtGO.Name = "txtGO"
        Me.txtGO.Size = New System.Drawing.Size(45, 20)
        Me.txtGO.TabIndex = 12
        '
        'lblMA
        '
        Me.lblMA.AutoSize = True
        Me.lblMA.Location = New System.Drawing.Point(10, 129)
        Me.lblMA.Name = "lblMA"
        Me.lblMA.Text = "MA:"
        '
        'txtMA
        '
        Me.txtMA.Location = New System.Drawing.Point(40, 126)
        Me.txtMA.Name = "txtMA"
        Me.txtMA.Size = New System.Drawing.Size(45, 20)
        Me.txtMA.TabIndex = 13
        '
        'lblMG
        '
        Me.lblMG.AutoSize = True
        Me.lblMG.Location = New System.Drawing.Point(65, 129)
        Me.lblMG.Name = "lblMG"
        Me.lblMG.Text = "MG:"
        '
        'txtMG
        '
        Me.txtMG.Location = New System.Drawing.Point(95, 126)
        Me.txtMG.Name = "txtMG"
        Me.txtMG.Size = New System.Drawing.Size(45, 20)
        Me.txtMG.TabIndex = 14
        '
        'lblMS
        '
        Me.lblMS.AutoSize = True
        Me.lblMS.Location = New System.Drawing.Point(120, 129)
        Me.lblMS.Name = "lblMS"
        Me.lblMS.Text = "MS:"
        '
        'txtMS
        '
        Me.txtMS.Location = New System.Drawing.Point(150, 126)
        Me.txtMS.Name = "txtMS"
        Me.txtMS.Size = New System.Drawing.Size(45, 20)
        Me.txtMS.TabIndex = 15
        '
        'lblMT
        '
        Me.lblMT.AutoSize = True
        Me.lblMT.Location = New System.Drawing.Point(175, 129)
        Me.lblMT.Name = "lblMT"
        Me.lblMT.Text = "MT:"
        '
        'txtMT
        '
        Me.txtMT.Location = New System.Drawing.Point(205, 126)
        Me.txtMT.Name = "txtMT"
        Me.txtMT.Size = New System.Drawing.Size(45, 20)
        Me.txtMT.TabIndex = 16
        '
        'lblPA
        '
        Me.lblPA.AutoSize = True
        Me.lblPA.Location = New System.Drawing.Point(230, 129)
        Me.lblPA.Name = "lblPA"
        Me.lblPA.Text = "PA:"
        '
        'txtPA
        '
        Me.txtPA.Location = New System.Drawing.Point(260, 126)
        Me.txtPA.Name = "txtPA"
        Me.txtPA.Size = New System.Drawing.Size(45, 20)
        Me.txtPA.TabIndex = 17
        '
        'lblPB
        '
        Me.lblPB.AutoSize = True
        Me.lblPB.Location = New System.Drawing.Point(285, 129)
        Me.lblPB.Name = "lblPB"
        Me.lblPB.Text = "PB:"
        '
        'txtPB
        '
        Me.txtPB.Location = New System.Drawing.Point(315, 126)
        Me.txtPB.Name = "txtPB"
        Me.txtPB.Size = New System.Drawing.Size(45, 20)
        Me.txtPB.TabIndex = 18
        '
        'lblPE
        '
        Me.lblPE.AutoSize = True
        Me.lblPE.Location = New System.Drawing.Point(340, 129)
        Me.lblPE.Name = "lblPE"
        Me.lblPE.Text = "PE:"
        '
        'txtPE
        '
        Me.txtPE.Location = New System.Drawing.Point(370, 126)
        Me.txtPE.Name = "txtPE"
        Me.txtPE.Size = New System.Drawing.Size(45, 20)
        Me.txtPE.TabIndex = 19
        '
        'lblPI
        '
        Me.lblPI.AutoSize = True
        Me.lblPI.Location = New System.Drawing.Point(395, 129)
        Me.lblPI.Name = "lblPI"
        Me.lblPI.Text = "PI:"
        '
        'txtPI
        '
        Me.txtPI.Location = New System.Drawing.Point(425, 126)
        Me.txtPI.Name = "txtPI"
        Me.txtPI.Size = New System.Drawing.Size(45, 20)
        Me.txtPI.TabIndex = 20
        '
        'lblPR
        '
        Me.lblPR.AutoSize = True
        Me.lblPR.Location = New System.Drawing.Point(450, 129)
        Me.lblPR.Name = "lblPR"
        Me.lblPR.Text = "PR:"
        '
        'txtPR
        '
        Me.txtPR.Location = New System.Drawing.Point(480, 126)
        Me.txtPR.Name = "txtPR"
        Me.txtPR.Size = New System.Drawing.Size(45, 20)
        Me.txtPR.TabIndex = 21
        '
        'lblRJ
        '
        Me.lblRJ.AutoSize = True
        Me.lblRJ.Location = New System.Drawing.Point(10, 155)
        Me.lblRJ.Name = "lblRJ"
        Me.lblRJ.Text = "RJ:"
        '
        'txtRJ
        '
        Me.txtRJ.Location = New System.Drawing.Point(40, 152)
        Me.txtRJ.Name = "txtRJ"
        Me.txtRJ.Size = New System.Drawing.Size(45, 20)
        Me.txtRJ.TabIndex = 22
        '
        'lblRN
        '
        Me.lblRN.AutoSize = True
        Me.lblRN.Location = New System.Drawing.Point(65, 155)
        Me.lblRN.Name = "lblRN"
        Me.lblRN.Text = "RN:"
        '
        'txtRN
        '
        Me.txtRN.Location = New System.Drawing.Point(95, 152)
        Me.txtRN.Name = "txtRN"
        Me.txtRN.Size = New System.Drawing.Size(45, 20)
        Me.txtRN.TabIndex = 23
        '
        'lblRO
        '
        Me.lblRO.AutoSize = True
        Me.lblRO.Location = New System.Drawing.Point(120, 155)
        Me.lblRO.Name = "lblRO"
        Me.lblRO.Text = "RO:"
        '
        'txtRO
        '
        Me.txtRO.Location = New System.Drawing.Point(150, 152)
        Me.txtRO.Name = "txtRO"
        Me.txtRO.Size = New System.Drawing.Size(45, 20)
        Me.txtRO.TabIndex = 24
        '
        'lblRR
        '
        Me.lblRR.AutoSize = True
        Me.lblRR.Location = New System.Drawing.Point(175, 155)
        Me.lblRR.Name = "lblRR"
        Me.lblRR.Text = "RR:"
        '
        'txtRR
        '
        Me.txtRR.Location = New System.Drawing.Point(205, 152)
        Me.txtRR.Name = "txtRR"
        Me.txtRR.Size = New System.Drawing.Size(45, 20)
        Me.txtRR.TabIndex = 25
        '
        'lblRS
        '
        Me.lblRS.AutoSize = True
        Me.lblRS.Location = New System.Drawing.Point(230, 155)
        Me.lblRS.Name = "lblRS"
        Me.lblRS.Text = "RS:"
        '
        'txtRS
        '
        Me.txtRS.Location = New System.Drawing.Point(260, 152)
        Me.txtRS.Name = "txtRS"
        Me.txtRS.Size = New System.Drawing.Size(45, 20)
        Me.txtRS.TabIndex = 26
        '
        'lblSC
        '
        Me.lblSC.AutoSize = True
        Me.lblSC.Location = New System.Drawing.Point(285, 155)
        Me.lblSC.Name = "lblSC"
        Me.lblSC.Text = "SC:"
        '
        'txtSC
        '
        Me.txtSC.Location = New System.Drawing.Point(315, 152)
        Me.txtSC.Name = "txtSC"
        Me.txtSC.Size = New System.Drawing.Size(45, 20)
        Me.txtSC.TabIndex = 27
        '
        'lblSE
        '
        Me.lblSE.AutoSize = True
        Me.lblSE.Location = New System.Drawing.Point(340, 155)
        Me.lblSE.Name = "lblSE"
        Me.lblSE.Text = "SE:"
        '
        'txtSE
        '
        Me.txtSE.Location = New System.Drawing.Point(370, 152)
        Me.txtSE.Name = "txtSE"
        Me.txtSE.Size = New System.Drawing.Size(45, 20)
        Me.txtSE.TabIndex = 28
        '
        'lblSP
        '
        Me.lblSP.AutoSize = True
        Me.lblSP.Location = New System.Drawing.Point(395, 155)
        Me.lblSP.Name = "lblSP"
        Me.lblSP.Text = "SP:"
        '
        'txtSP
        '
        Me.txtSP.Location = New System.Drawing.Point(425, 152)
        Me.txtSP.Name = "txtSP"
        Me.txtSP.Size = New System.Drawing.Size(45, 20)
        Me.txtSP.TabIndex = 29
        '
        'lblTO
        '
        Me.lblTO.AutoSize = True
        Me.lblTO.Location = New System.Drawing.Point(450, 155)
        Me.lblTO.Name = "lblTO"
        Me.lblTO.Text = "TO:"
        '
        'txtTO
        '
        Me.txtTO.Location = New System.Drawing.Point(480, 152)
        Me.txtTO.Name = "txtTO"
        Me.txtTO.Size = New System.Drawing.Size(45, 20)
        Me.txtTO.TabIndex = 30
        '
        'btSalvar
        '
        Me.btSalvar.Location = New System.Drawing.Point(310, 180)
        Me.btSalvar.Name = "btSalvar"
        Me.btSalvar.Size = New System.Drawing.Size(85, 30)
        Me.btSalvar.TabIndex = 31
        Me.btSalvar.Text = "Salvar"
        '
        'btAtualizar
        '
        Me.btAtualizar.Location = New System.Drawing.Point(310, 180)
        Me.btAtualizar.Name = "btAtualizar"
        Me.btAtualizar.Size = New System.Drawing.Size(85, 30)
        Me.btAtualizar.TabIndex = 31
        Me.btAtualizar.Text = "Atualizar"
        '
        'btSair
        '
        Me.btSair.Location = New System.Drawing.Point(405, 180)
        Me.btSair.Name = "btSair"
        Me.btSair.Size = New System.Drawing.Size(85, 30)
        Me.btSair.TabIndex = 32
        Me.btSair.Text = "Sair"
        '
        'CadClassFiscal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(502, 222)
        Me.Controls.Add(Me.lblCodigo)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.lblIPI)
        Me.Controls.Add(Me.txtIPI)
        Me.Controls.Add(Me.lblIVA)
        Me.Controls.Add(Me.txtIVA)
        Me.Controls.Add(Me.lblAC)
        Me.Controls.Add(Me.txtAC)
        Me.Controls.Add(Me.lblAL)
        Me.Controls.Add(Me.txtAL)
        Me.Controls.Add(Me.lblAM)
        Me.Controls.Add(Me.txtAM)
        Me.Controls.Add(Me.lblAP)
        Me.Controls.Add(Me.txtAP)
        Me.Controls.Add(Me.lblBA)
        Me.Controls.Add(Me.txtBA)
        Me.Controls.Add(Me.lblCE)
        Me.Controls.Add(Me.txtCE)
        Me.Controls.Add(Me.lblDF)
        Me.Controls.Add(Me.txtDF)
        Me.Controls.Add(Me.lblES)
        Me.Controls.Add(Me.txtES)
        Me.Controls.Add(Me.lblGO)
        Me.Controls.Add(Me.txtGO)
        Me.Controls.Add(Me.lblMA)
        Me.Controls.Add(Me.txtMA)
        Me.Controls.Add(Me.lblMG)
        Me.Controls.Add(Me.txtMG)
        Me.Controls.Add(Me.lblMS)
        Me.Controls.Add(Me.txtMS)
        Me.Controls.Add(Me.lblMT)
        Me.Controls.Add(Me.txtMT)
        Me.Controls.Add(Me.lblPA)
        Me.Controls.Add(Me.txtPA)
        Me.Controls.Add(Me.lblPB)
        Me.Controls.Add(Me.txtPB)
        Me.Controls.Add(Me.lblPE)
        Me.Controls.Add(Me.txtPE)
        Me.Controls.Add(Me.lblPI)
        Me.Controls.Add(Me.txtPI)
        Me.Controls.Add(Me.lblPR)
        Me.Controls.Add(Me.txtPR)
        Me.Controls.Add(Me.lblRJ)
        Me.Controls.Add(Me.txtRJ)
        Me.Controls.Add(Me.lblRN)
        Me.Controls.Add(Me.txtRN)
        Me.Controls.Add(Me.lblRO)
        Me.Controls.Add(Me.txtRO)
        Me.Controls.Add(Me.lblRR)
        Me.Controls.Add(Me.txtRR)
        Me.Controls.Add(Me.lblRS)
        Me.Controls.Add(Me.txtRS)
        Me.Controls.Add(Me.lblSC)
        Me.Controls.Add(Me.txtSC)
        Me.Controls.Add(Me.lblSE)
        Me.Controls.Add(Me.txtSE)
        Me.Controls.Add(Me.lblSP)
        Me.Controls.Add(Me.txtSP)
        Me.Controls.Add(Me.lblTO)
        Me.Controls.Add(Me.txtTO)
        Me.Controls.Add(Me.btSalvar)
        Me.Controls.Add(Me.btAtualizar)
        Me.Controls.Add(Me.btSair)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CadClassFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cadastro/Alteração de Classificação Fiscal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblDesc As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents lblIPI As System.Windows.Forms.Label
    Friend WithEvents txtIPI As System.Windows.Forms.TextBox
    Friend WithEvents lblIVA As System.Windows.Forms.Label
    Friend WithEvents txtIVA As System.Windows.Forms.TextBox
    Friend WithEvents lblAC As System.Windows.Forms.Label
    Friend WithEvents txtAC As System.Windows.Forms.TextBox
    Friend WithEvents lblAL As System.Windows.Forms.Label
    Friend WithEvents txtAL As System.Windows.Forms.TextBox
    Friend WithEvents lblAM As System.Windows.Forms.Label
    Friend WithEvents txtAM As System.Windows.Forms.TextBox
    Friend WithEvents lblAP As System.Windows.Forms.Label
    Friend WithEvents txtAP As System.Windows.Forms.TextBox
    Friend WithEvents lblBA As System.Windows.Forms.Label
    Friend WithEvents txtBA As System.Windows.Forms.TextBox
    Friend WithEvents lblCE As System.Windows.Forms.Label
    Friend WithEvents txtCE As System.Windows.Forms.TextBox
    Friend WithEvents lblDF As System.Windows.Forms.Label
    Friend WithEvents txtDF As System.Windows.Forms.TextBox
    Friend WithEvents lblES As System.Windows.Forms.Label
    Friend WithEvents txtES As System.Windows.Forms.TextBox
    Friend WithEvents lblGO As System.Windows.Forms.Label
    Friend WithEvents txtGO As System.Windows.Forms.TextBox
    Friend WithEvents lblMA As System.Windows.Forms.Label
    Friend WithEvents txtMA As System.Windows.Forms.TextBox
    Friend WithEvents lblMG As System.Windows.Forms.Label
    Friend WithEvents txtMG As System.Windows.Forms.TextBox
    Friend WithEvents lblMS As System.Windows.Forms.Label
    Friend WithEvents txtMS As System.Windows.Forms.TextBox
    Friend WithEvents lblMT As System.Windows.Forms.Label
    Friend WithEvents txtMT As System.Windows.Forms.TextBox
    Friend WithEvents lblPA As System.Windows.Forms.Label
    Friend WithEvents txtPA As System.Windows.Forms.TextBox
    Friend WithEvents lblPB As System.Windows.Forms.Label
    Friend WithEvents txtPB As System.Windows.Forms.TextBox
    Friend WithEvents lblPE As System.Windows.Forms.Label
    Friend WithEvents txtPE As System.Windows.Forms.TextBox
    Friend WithEvents lblPI As System.Windows.Forms.Label
    Friend WithEvents txtPI As System.Windows.Forms.TextBox
    Friend WithEvents lblPR As System.Windows.Forms.Label
    Friend WithEvents txtPR As System.Windows.Forms.TextBox
    Friend WithEvents lblRJ As System.Windows.Forms.Label
    Friend WithEvents txtRJ As System.Windows.Forms.TextBox
    Friend WithEvents lblRN As System.Windows.Forms.Label
    Friend WithEvents txtRN As System.Windows.Forms.TextBox
    Friend WithEvents lblRO As System.Windows.Forms.Label
    Friend WithEvents txtRO As System.Windows.Forms.TextBox
    Friend WithEvents lblRR As System.Windows.Forms.Label
    Friend WithEvents txtRR As System.Windows.Forms.TextBox
    Friend WithEvents lblRS As System.Windows.Forms.Label
    Friend WithEvents txtRS As System.Windows.Forms.TextBox
    Friend WithEvents lblSC As System.Windows.Forms.Label
    Friend WithEvents txtSC As System.Windows.Forms.TextBox
    Friend WithEvents lblSE As System.Windows.Forms.Label
    Friend WithEvents txtSE As System.Windows.Forms.TextBox
    Friend WithEvents lblSP As System.Windows.Forms.Label
    Friend WithEvents txtSP As System.Windows.Forms.TextBox
    Friend WithEvents lblTO As System.Windows.Forms.Label
    Friend WithEvents txtTO As System.Windows.Forms.TextBox
    Friend WithEvents btSalvar As System.Windows.Forms.Button
    Friend WithEvents btAtualizar As System.Windows.Forms.Button
    Friend WithEvents btSair As System.Windows.Forms.Button
End Class
