' Declares entry points of the native dllsat.dll, loaded from a fixed System32 path, so the rest
' of the program can call the SAT functions as shared methods of this class. Each function returns
' an IntPtr that points to a result string built by the library, and callers must marshal it to
' text themselves. Every function except CodigoErro takes the session number as its first
' argument. Strings are passed with the default ANSI marshaling of DllImport.
Imports System.Runtime.InteropServices

Public Class classFuncoesSAT_DSAT

    ''' <summary>
    ''' With an absolute path, the library is found without the DLL search order; a missing file
    ''' raises DllNotFoundException only at the first call, not when the class loads.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarSAT")>
    Public Shared Function ConsultarSAT(ByVal numeroSessao As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' subComando and cUF are passed as 32-bit integers, while the activation code and CNPJ are
    ''' passed as ANSI strings.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AtivarSAT")>
    Public Shared Function AtivarSAT(ByVal numeroSessao As Integer, ByVal subComando As Integer, ByVal codigoDeAtivacao As String, ByVal CNPJ As String, ByVal cUF As Integer) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="BloquearSAT")>
    Public Shared Function BloquearSAT(ByVal numeroSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="DesbloquearSAT")>
    Public Shared Function DesbloquearSAT(ByVal numeroSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function

    ''' <summary>
    ''' This is the only declaration with no arguments, so it cannot be tied to a particular session
    ''' number.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="CodigoErro")>
    Public Shared Function CodigoErro() As IntPtr
    End Function

    ''' <summary>
    ''' ConsultarNumeroSessao takes two strings after the session number: the activation code and,
    ''' as text, the session number being queried.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarNumeroSessao")>
    Public Shared Function ConsultarNumeroSessao(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal cNumeroDeSessao As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="TesteFimAFim")>
    Public Shared Function TesteFimAFim(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal dadosVenda As String) As IntPtr
    End Function

    ''' <summary>
    ''' TesteFimAFim and EnviarDadosVenda have identical signatures, so passing arguments to the
    ''' wrong one compiles without error.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="EnviarDadosVenda")>
    Public Shared Function EnviarDadosVenda(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal dadosVenda As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarStatusOperacional")>
    Public Shared Function ConsultarStatusOperacional(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AssociarAssinatura")>
    Public Shared Function AssociarAssinatura(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal CNPJvalue As String, ByVal assinaturaCNPJs As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ExtrairLogs")>
    Public Shared Function ExtrairLogs(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ComunicarCertificadoICPBRASIL")>
    Public Shared Function ComunicarCertificadoICPBRASIL(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal Certificado As String) As IntPtr
    End Function

    ''' <summary>
    ''' This is the only declaration here that takes four arguments with the session number; chave
    ''' and dadosCancelamento follow the activation code.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="CancelarUltimaVenda")>
    Public Shared Function CancelarUltimaVenda(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal chave As String, ByVal dadosCancelamento As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConfigurarInterfaceDeRede")>
    Public Shared Function ConfigurarInterfaceDeRede(ByVal numeroSessao As Integer, ByVal codigoDeAtivacao As String, ByVal DadosConfiguracao As String) As IntPtr
    End Function

    ''' <summary>
    ''' The option is passed as an integer, and the new code and its confirmation are two separate
    ''' strings.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="TrocarCodigoDeAtivacao")>
    Public Shared Function TrocarCodigoDeAtivacao(ByVal nSessao As Integer, ByVal CodigoAtivacao As String, ByVal opcao As Integer, ByVal novoCodigo As String, ByVal confNovoCodigo As String) As IntPtr
    End Function

    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AtualizarSoftwareSAT")>
    Public Shared Function AtualizarSoftwareSAT(ByVal nSessao As Integer, ByVal CodigoAtivacao As String) As IntPtr
    End Function

End Class
