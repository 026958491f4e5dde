' Exposes the entry points of a native library at a fixed System32 path as shared .NET methods.
' The class keeps no state, so each call goes straight to the library. Every function returns an
' IntPtr rather than a managed value, and callers must read what it points to through Marshal
' themselves. String arguments use the default ANSI marshaling and are passed in only, never
' written back. Each entry point is bound on its first call, so a missing file or export appears
' then as DllNotFoundException or EntryPointNotFoundException, not when the class is loaded.
Imports System.Runtime.InteropServices

Public Class ClassFuncoesSAT_Dimep

    ''' <summary>
    ''' Only this declaration names StdCall. The others take the default Winapi convention, which on
    ''' Windows is also StdCall, so every call is made the same way.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarSAT", CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function ConsultarSAT(numeroSessao As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' subComando and cUF go as plain 32-bit integers, while the activation code and CNPJ go as
    ''' ANSI strings.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AtivarSAT")>
    Public Shared Function AtivarSAT(numeroSessao As Integer, subComando As Integer, codigoDeAtivacao As String, CNPJ As String, cUF As Integer) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="BloquearSAT")>
    Public Shared Function BloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="DesbloquearSAT")>
    Public Shared Function DesbloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    ''' <summary>
    ''' Takes no session or activation code, so whatever it reports comes from state held inside the
    ''' library, not from anything passed here.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="CodigoErro")>
    Public Shared Function CodigoErro() As IntPtr
    End Function
    ''' <summary>
    ''' The session number to look up is passed as a string, while numeroSessao, the number of this
    ''' call itself, is an integer.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarNumeroSessao")>
    Public Shared Function ConsultarNumeroSessao(numeroSessao As Integer, codigoDeAtivacao As String, cNumeroDeSessao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="TesteFimAFim")>
    Public Shared Function TesteFimAFim(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    ''' <summary>
    ''' dadosVenda is handed over as a single ANSI string. Nothing here builds or checks it, so its
    ''' format is entirely up to the caller.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="EnviarDadosVenda")>
    Public Shared Function EnviarDadosVenda(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConsultarStatusOperacional")>
    Public Shared Function ConsultarStatusOperacional(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AssociarAssinatura")>
    Public Shared Function AssociarAssinatura(numeroSessao As Integer, codigoDeAtivacao As String, CNPJvalue As String, assinaturaCNPJs As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ExtrairLogs")>
    Public Shared Function ExtrairLogs(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ComunicarCertificadoICPBRASIL")>
    Public Shared Function ComunicarCertificadoICPBRASIL(numeroSessao As Integer, codigoDeAtivacao As String, Certificado As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="CancelarUltimaVenda")>
    Public Shared Function CancelarUltimaVenda(numeroSessao As Integer, codigoDeAtivacao As String, chave As String, dadosCancelamento As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="ConfigurarInterfaceDeRede")>
    Public Shared Function ConfigurarInterfaceDeRede(numeroSessao As Integer, codigoDeAtivacao As String, DadosConfiguracao As String) As IntPtr
    End Function
    ''' <summary>
    ''' The new code is passed twice, as novoCodigo and confNovoCodigo, beside an integer opcao, and
    ''' all three reach the library unchanged.
    ''' </summary>
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="TrocarCodigoDeAtivacao")>
    Public Shared Function TrocarCodigoDeAtivacao(nSessao As Integer, CodigoAtivacao As String, opcao As Integer, novoCodigo As String, confNovoCodigo As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\dllsat.dll", EntryPoint:="AtualizarSoftwareSAT")>
    Public Shared Function AtualizarSoftwareSAT(nSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function


End Class
