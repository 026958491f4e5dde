' Helpers for reading settings from an INI file through the Win32 profile API, and for turning a
' Brazilian-formatted number into one with a dot as decimal separator.
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Public Class Util

    ''' <summary>
    ''' VBByRefStr lets Windows write into the VB string passed as lpReturnedString. The call
    ''' returns the count of characters copied, without the terminating null.
    ''' </summary>
    <DllImport("Kernel32", _
              EntryPoint:="GetPrivateProfileString", _
              CharSet:=CharSet.Auto, SetLastError:=True)> _
            Public Shared Function GetPrivateProfileString( _
                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpAppName As String, _
                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpKeyName As String, _
                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpDefault As String, _
                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpReturnedString As String, _
                    ByVal nSize As Int32, _
                    <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpFileName As String _
                    ) As Integer

    End Function

    Public Shared Function TrocaPontoVirgula(texto As String)
        Dim RetStr As String
        RetStr = ""
        If texto = "0,00" Then
            TrocaPontoVirgula = "0.00"
            Exit Function
        End If
        TrocaPontoVirgula = ""
        ' Commas become dots and dots are dropped, so 1.234,56 turns into 1234.56. An empty string
        ' yields an empty result.
        For i As Integer = 1 To Len(texto)
            If Mid(texto, i, 1) = "," Then
                RetStr = RetStr & "."
            Else
                If Mid(texto, i, 1) = "." Then

                Else
                    RetStr = RetStr & Mid(texto, i, 1)
                End If

            End If
        Next
        TrocaPontoVirgula = RetStr
    End Function
    Public Shared Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        'Função que lê a chave do arquivo INI
        On Error GoTo TRATA_ERRO
        Dim retorno As String
        Dim STR_Ret As String
        Dim LON_Ret As Integer
        Dim LIN_Arq As String

        LIN_Arq = ""

        ' The buffer of VL_Size spaces bounds the value read from estoque.ini, so longer values
        ' come back truncated. A missing key yields the empty default.
        STR_Ret = Space(VL_Size)
        LON_Ret = Len(STR_Ret)
        retorno = GetPrivateProfileString(VL_Sec, VL_Key, LIN_Arq, STR_Ret, LON_Ret, AppDomain.CurrentDomain.BaseDirectory & "estoque.ini")
        Fu_le_Meuini = Left(STR_Ret, retorno)

        Exit Function

' Resume Next continues after the failing statement, so the empty result set here can still be
' overwritten by later lines.
TRATA_ERRO:
        Fu_le_Meuini = LIN_Arq

        Resume Next
    End Function


End Class
