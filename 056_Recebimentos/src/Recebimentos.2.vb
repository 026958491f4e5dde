' Handles part of the receipts form: closing the application, opening the financial record screen
' behind an optional master-password check, and looking up a customer when Enter is pressed in the
' code field. The lookup fills the customer name and e-mail from the Clientes table, then moves
' focus to the document number or the document type.
Imports System.Data.OleDb
Imports System.text
Imports Recebimentos.Model
Imports iTextSharp.text.pdf
Imports System.Web.HttpUtility
Imports iTextSharp.text

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    Private Sub Sair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sair.Click
        ' Dispose followed by End ends the whole application, not just this form.
        Me.Dispose()
        End

    End Sub

    Private Sub FichaRecebimentos_Click(sender As Object, e As EventArgs) Handles FichaRecebimentos.Click
        ' When the setting reads "N" (spaces and case ignored), the master password dialog must
        ' leave SenhaDesconto True before the financial record screen opens.
        If Fu_le_Meuini("recebimentos", "explorarRecebimentos", 3).Trim.ToUpper = "N" Then
            FrmSenhaMaster.ShowDialog()
            If SenhaDesconto = False Then
                MsgBox("Opção Não Permitida.")
                FrmSenhaMaster.Close()
                Exit Sub
            End If
        End If
        txtNumDoc.Enabled = True
        txtNumDoc.Focus()
        FichaFinanceira.Show()
    End Sub

    Private Sub txtCodigo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodigo.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)
        KeyAscii = CShort(SoNumeros(KeyAscii))
        ' A zero returned by SoNumeros drops the keystroke; Enter is tested separately below.
        If KeyAscii = 0 Then e.Handled = True
        If e.KeyChar = Convert.ToChar(13) Then
            LocalizaCliente(Val(txtCodigo.Text))
            ' Documents are searched only when the document number is blank, so the blank text is
            ' what gets passed.
            If Trim(txtNumDoc.Text) = "" Then
                LocalizaDocumentos(txtNumDoc.Text)
            End If
        End If
    End Sub

    Function LocalizaCliente(ByVal CodigoForn As Integer) As Integer
        Dim NomeCliente As String

        If Trim(txtCodigo.Text) = "" Then
            MsgBox("Preencha o Campo Código.", MsgBoxStyle.Information, "Garmevio")
            Exit Function
        End If

        Dim Conexao As New OleDbConnection(ConnectionString)

        ' The query uses the parameter rather than the text box; Val gives 0 for non-numeric text.
        MySql = "select RazaoSocial,email,emailnfe from Clientes where CodigoCliente = " & CodigoForn & ";"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader in Finally
            ' also releases the connection.
            MyDrCliente = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDrCliente.Read Then
                If IsDBNull(MyDrCliente!RazaoSocial) Then
                    txtCliente.Text = ""
                Else
                    txtCliente.Text = CStr(MyDrCliente!RazaoSocial)
                End If
                ' emailnfe wins over email; with emailnfe null and email set, email is shown.
                If Not IsDBNull(MyDrCliente!emailnfe) Then
                    txtemail.Text = CStr(MyDrCliente!emailnfe)
                ElseIf Not IsDBNull(MyDrCliente!email) Then
                    txtemail.Text = CStr(MyDrCliente!email)
                Else
                    txtemail.Text = ""
                End If

                If Trim(txtNumDoc.Text) = "" Then
                    txtNumDoc.Focus()
                Else
                    cbTipoDoc.Focus()
                End If
            Else
                MsgBox("Cliente Não Localizado no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")
            End If

        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Clientes: " + Err.Description, vbCritical, "Garmevio")
        Finally
            ' The reader is checked for Nothing because opening the connection can fail before
            ' ExecuteReader runs.
            If MyDrCliente IsNot Nothing Then MyDrCliente.Close()
            Conexao.Close()
        End Try
    End Function

End Class
