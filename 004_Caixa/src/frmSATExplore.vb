' Lists the issued coupons from PedidosSAT and acts on the row selected in the grid. Cancelling
' passes that row's CPF, order number and access key to classGeraCancelamentoSAT. E-mailing builds
' the path of the authorised XML from the key and the coupon's month. It then sends a
' SAT.GerarPDFExtratoVenda request through Caixa.PathEntNfe and waits for a reply file at
' Caixa.PathSaiNfe. LerLogACBR.log reads that reply into ws_ok and Xmotivo, and EnvioEmail opens
' only when ws_ok is true.
Imports System.Data.OleDb
Imports System.IO

''' <summary>
''' The CF-e issued (PedidosSAT of SAT.mdb): cancel the chosen one on the SAT device, or send it by e-mail.
''' </summary>
Public Class frmSATExplore
    ''' <summary>
    ''' Set by cmdEmail_Click. For key K issued in month 3 of year Y, the path is PastaSistema &amp;
    ''' "SAT\Autorizadas\03-Y\ADK.xml", and nomearquivoPdf is the same path ending in .pdf.
    ''' </summary>
    Public Shared nomearquivosat As String
    Public Shared nomearquivoPdf As String

    Private Sub frmSATExplore_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        rtxtRetorno.Text = ""
        Dim tabela As New DataTable
        Try
            ConexaoSAT = New OleDbConnection(ConnectionStringSAT)
            ' Ordered by contador and then Pedido, both descending. If the read fails, the empty
            ' table is still bound below, so the grid shows no columns.
            da = New OleDbDataAdapter("select Pedido, Data, Hora, Flag, nCFe, Valor, CPF, Motivo, Chave from PedidosSAT order by contador desc, Pedido desc", ConexaoSAT)
            da.Fill(tabela)
        Catch ex As Exception
            MsgBox("Erro lendo cupons SAT. " & ex.Message, MsgBoxStyle.Critical)
        End Try
        dgvCupons.DataSource = tabela
    End Sub

    Private Sub cmdCancelarCupom_Click(sender As Object, e As EventArgs) Handles cmdCancelarCupom.Click
        ' Both actions need a selected row. Without one, the click does nothing.
        If dgvCupons.CurrentRow Is Nothing Then Exit Sub
        If MsgBox("Cancelar o cupom do pedido " & dgvCupons.CurrentRow.Cells("Pedido").Value & "?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub
        Dim Cancelamento As New classGeraCancelamentoSAT
        ' A DBNull CPF cell gives an empty string through ToString. Trim removes any padding
        ' stored with the value.
        Cancelamento.CpfCnpjCFeCan = dgvCupons.CurrentRow.Cells("CPF").Value.ToString.Trim
        Cancelamento.GeraCancelamentoSAT(dgvCupons.CurrentRow.Cells("Pedido").Value.ToString, dgvCupons.CurrentRow.Cells("Chave").Value.ToString.Trim)
    End Sub

    Private Sub cmdEmail_Click(sender As Object, e As EventArgs) Handles cmdEmail.Click
        If dgvCupons.CurrentRow Is Nothing Then Exit Sub
        Dim chave As String = dgvCupons.CurrentRow.Cells("Chave").Value.ToString.Trim
        ' Format pads the month to two digits, so month 3 becomes "03" in the folder name.
        Dim data As Date = dgvCupons.CurrentRow.Cells("Data").Value
        nomearquivosat = PastaSistema & "SAT\Autorizadas\" & Format(data.Month, "#00") & "-" & data.Year & "\AD" & chave & ".xml"
        nomearquivoPdf = Path.ChangeExtension(nomearquivosat, ".pdf")
        ' The extract's PDF comes from ACBrMonitor, as the coupon did (Caixa.ImprimirSATACBR).
        LimparLog.logEvento(Caixa.PathSaiNfe)
        MeuLog.log("SAT.GerarPDFExtratoVenda(" & nomearquivosat & "," & nomearquivoPdf & ")", Caixa.PathEntNfe)
        Dim espera As Integer = 0
        ' Polls once a second. At 30, 60, 90 seconds and so on it asks whether to keep waiting,
        ' and No leaves without e-mailing. The form does not respond while it sleeps.
        Do While Dir(Caixa.PathSaiNfe) = ""
            Threading.Thread.Sleep(1000)
            espera += 1
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Exit Sub
            End If
        Loop
        LerLogACBR.log(chave, Caixa.PathSaiNfe)
        ' ws_ok and Xmotivo are checked right after this reply is read, so they describe this
        ' request.
        If ws_ok = False Then
            MsgBox(Xmotivo, MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' The coupon number nCFe and the current user prefill the e-mail form, which is shown
        ' modally.
        EnvioEmail.TxtNúmeroOrçamento.Text = dgvCupons.CurrentRow.Cells("nCFe").Value.ToString.Trim
        EnvioEmail.TxtContato.Text = NomeDoUsuário
        EnvioEmail.ShowDialog()
    End Sub

    Private Sub cmdSair_Click(sender As Object, e As EventArgs) Handles cmdSair.Click
        Me.Close()
    End Sub

End Class
