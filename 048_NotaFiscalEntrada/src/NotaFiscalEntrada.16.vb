' Part of the NotaFiscalEntrada form: a helper that reorders date strings by the TipoDataSql
' setting, toolbar handlers that open other forms or call GerarPedidoDevolução, and the Dispose
' override that releases designer components.
Imports System
Imports Reports
Partial Public Class NotaFiscalEntrada
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes characters 1-2, 4-5 and 7-10, so it expects a ten-character date with separators; for
    ''' "103", "05/12/2024" becomes "2024/05/12", and any other setting gives "2024/12/05".
    ''' </summary>
    Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSql
            Case "103"
                Return Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)

            ' This branch and Case Else build the same string.
            Case "101"
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                Return Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
        End Select
    End Function

    Private Sub Imprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Relatórios.Click
        FrmMenu.Show()
    End Sub


    Private Sub GerarPedido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GerarPedido.Click
      
        GerarPedidoDevolução()

    End Sub

    Private Sub VerificarXmlFornecedor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VerificarXmlFornecedor.Click
        FrmNfeDistribuição.Show()
    End Sub

    Private Sub configurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles configurar.Click

        ' ShowDialog is modal, so this form waits until frmsenha closes, unlike the Show calls
        ' above.
        frmsenha.ShowDialog()

    End Sub


    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if disposing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
