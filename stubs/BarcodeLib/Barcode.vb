' Stand-in for BarcodeLib (not served by NuGet): the Barcode class, TYPE and SaveTypes as the parts call them.
' ZXing.Net draws the bars; Encode returns the image and keeps it for SaveImage, as BarcodeLib does.
Imports System.Drawing.Imaging
Imports ZXing
Imports ZXing.OneD
Imports ZXing.Rendering

Namespace BarcodeLib

    Public Enum TYPE
        UNSPECIFIED
        CODE39
        CODE128
        CODE128B
        CODE128C
        EAN13
    End Enum

    Public Enum SaveTypes
        JPG
    End Enum

    Public Class Barcode
        Public Property RawData As String = ""
        Public Property EncodedType As TYPE = TYPE.UNSPECIFIED
        Public Property EncodedImage As Image

        Public Sub New()
        End Sub

        Public Sub New(data As String, iType As TYPE)
            RawData = data
            EncodedType = iType
        End Sub

        Public Function Encode(iType As TYPE, StringToEncode As String, Width As Integer, Height As Integer) As Image
            Return Encode(iType, StringToEncode, Color.Black, Color.White, Width, Height)
        End Function

        Public Function Encode(iType As TYPE, StringToEncode As String, ForeColor As Color, BackColor As Color) As Image
            Return Encode(iType, StringToEncode, ForeColor, BackColor, 300, 150)
        End Function

        Public Function Encode(iType As TYPE, StringToEncode As String, ForeColor As Color, BackColor As Color, Width As Integer, Height As Integer) As Image
            RawData = StringToEncode
            EncodedType = iType
            Dim opções As New Code128EncodingOptions With {.Width = Width, .Height = Height, .Margin = 0, .PureBarcode = True}
            Dim dados As String = StringToEncode
            Dim formato As BarcodeFormat
            Select Case iType
                Case TYPE.CODE39
                    ' BarcodeLib adds the start/stop characters itself and drops any '*' in the data.
                    formato = BarcodeFormat.CODE_39
                    dados = dados.Replace("*", "")
                Case TYPE.CODE128
                    formato = BarcodeFormat.CODE_128
                Case TYPE.CODE128B
                    formato = BarcodeFormat.CODE_128
                    opções.ForceCodeset = Code128EncodingOptions.Codesets.B
                Case TYPE.CODE128C
                    formato = BarcodeFormat.CODE_128
                    opções.ForceCodeset = Code128EncodingOptions.Codesets.C
                Case TYPE.EAN13
                    formato = BarcodeFormat.EAN_13
                Case Else
                    Throw New Exception("EENCODE-1: Unsupported encoder type.")
            End Select
            Dim escritor As New BarcodeWriter With {.Format = formato, .Options = opções,
                .Renderer = New BitmapRenderer With {.Foreground = ForeColor, .Background = BackColor}}
            EncodedImage = escritor.Write(dados)
            Return EncodedImage
        End Function

        Public Sub SaveImage(Filename As String, FileType As SaveTypes)
            ' Through a stream, so that the program's backslash path is mapped like its other files (MONO_IOMAP).
            Using arquivo As New IO.FileStream(Filename, IO.FileMode.Create)
                EncodedImage.Save(arquivo, ImageFormat.Jpeg)
            End Using
        End Sub
    End Class

End Namespace
