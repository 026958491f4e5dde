' Fills the receipt form from a typed boleto barcode line and offers a small text-file logger. The
' barcode routine checks the length and takes the bank code from the first three characters. It
' then cuts bank-specific slices into the bank-number field (and, for one bank, the amount),
' derives the due date and sets the document type to BOLETO. The logger appends one line per call.
Imports System.ComponentModel
Imports Reports
Imports iTextSharp.text.pdf
Imports iTextSharp.text.xml
Imports System.IO.Directory
Imports MimeTypesMap
Imports GerarBoleto
Imports GerarBoletoApi
Imports System.IO
Imports System.Drawing
Imports ImagePDF

Partial Public Class Recebimentos
    Inherits System.Windows.Forms.Form

    Public Class MeuLog
        Private Const Defaultlogfile As String = "c:\log\log.dat"
        ''' <summary>
        ''' Appends msg as one line to nomearquivo. A missing file is created when its folder exists
        ''' or the path has no folder part; otherwise the line goes to Defaultlogfile. The writer is
        ''' flushed and closed on every call.
        ''' </summary>
        Public Shared Sub log(msg As String, nomearquivo As String)
            Dim sw As StreamWriter
            If System.IO.File.Exists(nomearquivo) Then
                sw = System.IO.File.AppendText(nomearquivo)
            Else
                If String.IsNullOrEmpty(System.IO.Path.GetDirectoryName(nomearquivo)) OrElse System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(nomearquivo)) Then
                    sw = System.IO.File.CreateText(nomearquivo)
                Else
                    sw = System.IO.File.AppendText(Defaultlogfile)
                End If
            End If
            sw.WriteLine(msg)
            sw.Flush()
            sw.Close()
        End Sub
    End Class

    Private Sub VerificarCódigoBarrasBoleto()
        ' Lines shorter than 47 characters are rejected before any slicing, so the fixed positions
        ' used below, which reach at most 47, exist in the text.
        If txtCodBarras.Text.Trim.Length < 47 Then
            MsgBox("Código de Barras Inválido.", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        Dim NumDoc As String = ""
        '237 Bradesco
        '033 Santander
        '341 Itaú
        '077 Inter

        txtBanco.Text = Mid(txtCodBarras.Text, 1, 3)
        ' Mid positions are 1-based. Any other bank code leaves txtNumBanco unchanged.
        Select Case txtBanco.Text.Trim
            Case "237"
                txtNumBanco.Text = Mid(txtCodBarras.Text, 14, 7) + Mid(txtCodBarras.Text, 22, 2) 'BRADESCO
            Case "033"
                txtNumBanco.Text = Mid(txtCodBarras.Text, 14, 7) + Mid(txtCodBarras.Text, 22, 6) 'SANTANDER
            Case "341"
                txtNumBanco.Text = Mid(txtCodBarras.Text, 8, 2) + Mid(txtCodBarras.Text, 11, 7) 'ITAU
            Case "077"
                ' Positions 38-47 hold the amount in cents, so 0000012345 gives 123.45, shown with
                ' two decimals.
                txtValor.Text = FormatNumber(CDbl(Mid(txtCodBarras.Text, 38, 10)) / 100, 2) 'INTER
                txtNumBanco.Text = Mid(txtCodBarras.Text, 20, 1) + Mid(txtCodBarras.Text, 22, 10) 'INTER

        End Select

        If txtNumDoc.Text.Trim = "" Then txtNumDoc.Text = NumDoc
        ' Positions 34-37 hold the due-date factor, a count of days added to the base date, which
        ' since 22/02/2025 (factor 1000) is 29/05/2022. Any non-digit there makes CDbl throw.
        DateVencimento.Text = CStr(DateAdd(DateInterval.Day, CDbl(Mid(txtCodBarras.Text, 34, 4)), New Date(2022, 5, 29)))

        cbTipoDoc.Text = "BOLETO"

    End Sub

#Region " Windows Form Designer generated code "
#End Region

    Private Sub txtNumDoc_LostFocus(sender As Object, e As EventArgs) Handles txtNumDoc.LostFocus

    End Sub

    Private Sub txtNumDoc_MouseWheel(sender As Object, e As MouseEventArgs) Handles txtNumDoc.MouseWheel

    End Sub

End Class
