''' <summary>
''' Declares native P05.dll entry points for a scale port: AbrePorta opens it with baud rate, data
''' bits and parity, PegaPeso takes a byte array and location string, FechaPorta closes it.
''' ListaBytesParaString maps each byte to the character of the same code, so bytes 65 and 66 yield
''' "AB".
''' </summary>
Public Class Balanca

    Declare Function AbrePorta Lib "P05.dll" (
                            ByVal Porta As Integer,
                            ByVal BaudRate As Integer,
                            ByVal DataBits As Integer,
                            ByVal Paridade As Integer) As Integer

    Declare Function FechaPorta Lib "P05.dll" () As Integer

    Declare Function PegaPeso Lib "P05.dll" (
                            ByVal OpcaoEscrita As Integer,
                            ByVal DadosPeso As Byte(),
                            ByVal Local As String
                                            ) As Integer
    Public Shared Function ListaBytesParaString(ByVal lista() As Byte) As String

        Dim buffer(lista.Length - 1) As Char
        For i As Integer = 0 To lista.Length - 1
            buffer(i) = Convert.ToChar(lista(i))
        Next
        Return New String(buffer)

    End Function

End Class
