' Stand-in for MessagingToolkit.QRCode's QRCodeEncoder (not served by NuGet): Encode(text) gives the QR code as a
' bitmap, 4 pixels a module, error correction M, the smallest version that holds the text. ZXing.Net encodes it.
Imports ZXing
Imports ZXing.QrCode
Imports ZXing.QrCode.Internal

Namespace MessagingToolkit.QRCode.Codec

    Public Class QRCodeEncoder
        Private Const Escala As Integer = 4

        Public Function Encode(content As String) As Bitmap
            Dim dicas As New Dictionary(Of EncodeHintType, Object) From {
                {EncodeHintType.ERROR_CORRECTION, ErrorCorrectionLevel.M}, {EncodeHintType.MARGIN, 0}, {EncodeHintType.CHARACTER_SET, "UTF-8"}}
            Dim matriz = New QRCodeWriter().encode(content, BarcodeFormat.QR_CODE, 0, 0, dicas)
            Dim imagem As New Bitmap(matriz.Width * Escala, matriz.Height * Escala)
            Using g As Graphics = Graphics.FromImage(imagem), fundo As New SolidBrush(Color.White), frente As New SolidBrush(Color.Black)
                g.FillRectangle(fundo, 0, 0, imagem.Width, imagem.Height)
                For y As Integer = 0 To matriz.Height - 1
                    For x As Integer = 0 To matriz.Width - 1
                        If matriz(x, y) Then g.FillRectangle(frente, x * Escala, y * Escala, Escala, Escala)
                    Next
                Next
            End Using
            Return imagem
        End Function
    End Class

End Namespace
