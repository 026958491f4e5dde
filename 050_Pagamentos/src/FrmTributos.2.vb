Partial Public Class FrmTributos
    Inherits System.Windows.Forms.Form

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Close raises FormClosing, where a handler can cancel it; a form opened with ShowDialog
        ' is hidden rather than disposed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets ws_erro to "1" when the bill (document and supplier) or the tax code is missing.
    ''' </summary>
    Private Sub ValidarCampos()
        ws_erro = "0"
        If TxtNumDoc.Text.Trim = "" Or txtIdFornecedor.Text.Trim = "" Then
            MsgBox("Verificar Documento e Fornecedor do Pagamento.", MsgBoxStyle.Critical)
            ws_erro = "1"
        ElseIf ComboCodTributo.Text.Trim = "" Then
            MsgBox("Selecionar Código do Tributo.", MsgBoxStyle.Critical)
            ws_erro = "1"
        End If
    End Sub

    ''' <summary>
    ''' Empties every text box of the panels, so the next bill starts blank.
    ''' </summary>
    Private Sub LimparTela(Optional ByVal Controles As Control.ControlCollection = Nothing)
        For Each Controle As Control In If(Controles, Me.Controls)
            If TypeOf Controle Is TextBox Then Controle.Text = ""
            LimparTela(Controle.Controls)
        Next
    End Sub

    Private Sub ComboCodTributo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboCodTributo.SelectedIndexChanged
        ' Shows the panel of the tax chosen.
        VerificarComboCódigoReceita("")
    End Sub
End Class
