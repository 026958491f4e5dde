' Reads settings from estoque.ini beside the executable through the Windows
' GetPrivateProfileString call. Fu_le_Meuini passes a buffer of VL_Size spaces and keeps as many
' characters as the call reports copying. A missing key returns "", since that is the default
' passed in. Any error also returns "".
Partial Module ClassFiscalModulo
    Public CodigoDoUsuario As String
    Public ArquivoIni As String = App_Path() & "estoque.ini"

    '***************************************
    ' Funçao Leitura de Arquivo INI.
    '***************************************
    Public Declare Auto Function GetPrivateProfileString Lib "Kernel32" _
   (ByVal lpAppName As String, _
    ByVal lpKeyName As String, _
    ByVal lpDefault As String, _
    ByVal lpReturnedString As String, _
    ByVal nSize As Integer, _
    ByVal lpFileName As String) As Integer

    Public Function Fu_le_Meuini(ByVal VL_Sec As String, ByVal VL_Key As String, ByVal VL_Size As Integer) As String
        On Error GoTo L0
        Dim VL_OutLoop As Integer
        Dim VL_Return As String
        VL_Return = Space(VL_Size)
        VL_OutLoop = GetPrivateProfileString(VL_Sec, VL_Key, "", VL_Return, Len(VL_Return), ArquivoIni)
        Fu_le_Meuini = Left(VL_Return, VL_OutLoop)
        Exit Function
L0:
        Fu_le_Meuini = ""
        Resume Next
    End Function

    Public Function App_Path() As String
        Return System.AppDomain.CurrentDomain.BaseDirectory
    End Function
End Module
