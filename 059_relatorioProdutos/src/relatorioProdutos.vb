Imports System.Windows.Forms

Public Class relatorioProdutos
    ''' <summary>
    ''' One instance serves every handler, so combo filling, checkbox handling and PDF generation
    ''' all go through the same object.
    ''' </summary>
    Dim prodControl As New produtosControl
    Private Sub cmdSair_Click(sender As Object, e As EventArgs) Handles cmdSair.Click
        Me.Close()
    End Sub

    Private Sub Produtos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Set before IniciaEmpresa and the company database load are called.
        ArquivoIni = App_Path() & "estoque.ini"
        IniciaEmpresa()

        Dim emp01 As New EmpresaModel
        emp01 = carregaBancosControll.CarregaDBEmpresa()

        IniciaEmp01(emp01)



        ' Each combo is emptied before it is filled, so it lists only query results; the last
        ' argument names the same column the query selects.
        cbxLinha.Items.Clear()
        prodControl.preencherCombos(cbxLinha, "SELECT linha_descricao FROM linha order by linha_descricao asc", "linha_descricao")

        cbxSetor.Items.Clear()
        prodControl.preencherCombos(cbxSetor, "SELECT setor_descricao FROM setor ORDER BY setor_descricao asc", "setor_descricao")

        cbxMarca.Items.Clear()
        prodControl.preencherCombos(cbxMarca, "SELECT marca FROM marca ORDER BY marca asc", "marca")
    End Sub

    Private Sub checkLinha_Click(sender As Object, e As EventArgs) Handles checkLinha.Click
        prodControl.verificaCheck(cbxLinha, checkLinha)
    End Sub
    Private Sub checkSetor_Click(sender As Object, e As EventArgs) Handles checkSetor.Click
        prodControl.verificaCheck(cbxSetor, checkSetor)
    End Sub

    Private Sub checkMarca_Click(sender As Object, e As EventArgs) Handles checkMarca.Click
        prodControl.verificaCheck(cbxMarca, checkMarca)

    End Sub

    Private Sub cmdConfirma_Click(sender As Object, e As EventArgs) Handles cmdConfirma.Click
        ' The wait cursor stays on for the report call and is set back to Default afterwards.
        Me.Cursor = Cursors.WaitCursor

        ' Any state other than rdbSimples checked, such as rdbCompleto, produces the complete
        ' report.
        If rdbSimples.Checked = True Then
            prodControl.ShowPdfProdutoSimples()
        Else
            prodControl.ShowPdfProduto()

        End If


        Me.Cursor = Cursors.Default


    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs)
        If checkDescricao.Checked = True Then
            txtDescricao.Enabled = True
            txtDescricao.Clear()
        Else
            txtDescricao.Enabled = False
            txtDescricao.Clear()
        End If

    End Sub

    Private Sub rdbSimples_CheckedChanged(sender As Object, e As EventArgs) Handles rdbSimples.CheckedChanged
        If rdbSimples.Checked = True Then
            checkLinha.Enabled = True
            checkSetor.Enabled = True
            checkMarca.Enabled = True
        Else
            checkLinha.Enabled = True
            checkSetor.Enabled = True
            checkMarca.Enabled = True
        End If

    End Sub


    Private Sub rdbCompleto_CheckedChanged(sender As Object, e As EventArgs) Handles rdbCompleto.CheckedChanged
        ' Unchecking the complete option disables all three filter checkboxes.
        If rdbCompleto.Checked = True Then
            checkLinha.Enabled = True
            checkSetor.Enabled = True
            checkMarca.Enabled = True
        Else
            checkLinha.Enabled = False
            checkSetor.Enabled = False
            checkMarca.Enabled = False
        End If
    End Sub

    Private Sub checkDescricao_CheckedChanged(sender As Object, e As EventArgs) Handles checkDescricao.CheckedChanged
        ' The text box is cleared in both branches, so toggling the checkbox always discards typed
        ' text.
        If checkDescricao.Checked = True Then
            txtDescricao.Enabled = True
            txtDescricao.Clear()

        Else
            txtDescricao.Enabled = False
            txtDescricao.Clear()
        End If
    End Sub
End Class
