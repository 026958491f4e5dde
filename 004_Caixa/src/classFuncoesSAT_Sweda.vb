' Declares the same native entry points, with identical names and signatures, as shared methods
' bound to a different library file at a fixed System32 path, so callers can switch between the
' two classes without changing any arguments. The class holds no state: each method forwards its
' arguments straight to the library and returns its raw IntPtr result to be read through Marshal.
' Because the path is absolute, on 64-bit Windows a 32-bit process has it redirected by WOW64 to
' SysWOW64, so the library's bitness must match the process.
Imports System.Runtime.InteropServices
Public Class classFuncoesSAT_Sweda

    ''' <summary>
    ''' StdCall is stated here alone. The rest rely on the Winapi default, which resolves to StdCall
    ''' on Windows.
    ''' </summary>
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ConsultarSAT", CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function ConsultarSAT(numeroSessao As Integer) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="AtivarSAT")>
    Public Shared Function AtivarSAT(numeroSessao As Integer, subComando As Integer, codigoDeAtivacao As String, CNPJ As String, cUF As Integer) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="BloquearSAT")>
    Public Shared Function BloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="DesbloquearSAT")>
    Public Shared Function DesbloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    ''' <summary>
    ''' With no parameters, its result can only reflect state the library keeps between calls.
    ''' </summary>
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="CodigoErro")>
    Public Shared Function CodigoErro() As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ConsultarNumeroSessao")>
    Public Shared Function ConsultarNumeroSessao(numeroSessao As Integer, codigoDeAtivacao As String, cNumeroDeSessao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="TesteFimAFim")>
    Public Shared Function TesteFimAFim(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    ''' <summary>
    ''' The sale data travels as one ANSI string that this class never inspects, so any formatting
    ''' or validation must happen before the call.
    ''' </summary>
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="EnviarDadosVenda")>
    Public Shared Function EnviarDadosVenda(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ConsultarStatusOperacional")>
    Public Shared Function ConsultarStatusOperacional(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="AssociarAssinatura")>
    Public Shared Function AssociarAssinatura(numeroSessao As Integer, codigoDeAtivacao As String, CNPJvalue As String, assinaturaCNPJs As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ExtrairLogs")>
    Public Shared Function ExtrairLogs(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ComunicarCertificadoICPBRASIL")>
    Public Shared Function ComunicarCertificadoICPBRASIL(numeroSessao As Integer, codigoDeAtivacao As String, Certificado As String) As IntPtr
    End Function
    ''' <summary>
    ''' chave and dadosCancelamento are both plain strings passed in, and nothing in this class
    ''' links them to an earlier EnviarDadosVenda call.
    ''' </summary>
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="CancelarUltimaVenda")>
    Public Shared Function CancelarUltimaVenda(numeroSessao As Integer, codigoDeAtivacao As String, chave As String, dadosCancelamento As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="ConfigurarInterfaceDeRede")>
    Public Shared Function ConfigurarInterfaceDeRede(numeroSessao As Integer, codigoDeAtivacao As String, DadosConfiguracao As String) As IntPtr
    End Function
    ''' <summary>
    ''' The replacement code appears in two arguments next to opcao. No comparison happens here, so
    ''' whatever the caller passes reaches the library as is.
    ''' </summary>
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="TrocarCodigoDeAtivacao")>
    Public Shared Function TrocarCodigoDeAtivacao(nSessao As Integer, CodigoAtivacao As String, opcao As Integer, novoCodigo As String, confNovoCodigo As String) As IntPtr
    End Function
    <DllImport("C:\Windows\System32\SATDLL.dll", EntryPoint:="AtualizarSoftwareSAT")>
    Public Shared Function AtualizarSoftwareSAT(nSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
End Class
