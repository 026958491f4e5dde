''' <summary>
''' Form whose load event and refresh menu item both call AtualizarGrid, which returns at once when
''' the product catalogue's code box is blank; its new-transfer menu item launches galpao.ex from
''' the application folder.
''' </summary>
Public Class FrmTransferenciaGalpão

    Private Sub FrmTransferenciaGalpão_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        AtualizarGrid()
    End Sub

    Private Sub AtualizarGrid()
        ' Trim makes a code of only spaces count as blank.
        If Trim(CatalogoProdutos.txtCodigo.Text) = "" Then Exit Sub
        Dim dr_row As DataGridViewRow
        Dim func As Boolean
    End Sub

    Private Sub NovaTransferênciaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NovaTransferênciaToolStripMenuItem.Click
        ' Checking existence first turns a missing program into an informational message instead
        ' of a Shell exception.
        If System.IO.File.Exists(App_Path() & "\galpao.ex") Then
            Shell(App_Path() & "\galpao.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Arquivo Galpão.ex não encontrado.", vbInformation)
        End If
    End Sub

    Private Sub AtualizarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AtualizarToolStripMenuItem.Click
        AtualizarGrid()
    End Sub
End Class
