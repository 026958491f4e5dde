Imports System.Runtime.InteropServices
Public Class classFuncoesSAT_Elgin
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ConsultarSAT", CallingConvention:=CallingConvention.StdCall)>
    Public Shared Function ConsultarSAT(numeroSessao As Integer) As IntPtr
    End Function

    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="AtivarSAT")>
    Public Shared Function AtivarSAT(numeroSessao As Integer, subComando As Integer, codigoDeAtivacao As String, CNPJ As String, cUF As Integer) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="BloquearSAT")>
    Public Shared Function BloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="DesbloquearSAT")>
    Public Shared Function DesbloquearSAT(numeroSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="CodigoErro")>
    Public Shared Function CodigoErro() As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ConsultarNumeroSessao")>
    Public Shared Function ConsultarNumeroSessao(numeroSessao As Integer, codigoDeAtivacao As String, cNumeroDeSessao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="TesteFimAFim")>
    Public Shared Function TesteFimAFim(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="EnviarDadosVenda")>
    Public Shared Function EnviarDadosVenda(numeroSessao As Integer, codigoDeAtivacao As String, dadosVenda As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ConsultarStatusOperacional")>
    Public Shared Function ConsultarStatusOperacional(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="AssociarAssinatura")>
    Public Shared Function AssociarAssinatura(numeroSessao As Integer, codigoDeAtivacao As String, CNPJvalue As String, assinaturaCNPJs As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ExtrairLogs")>
    Public Shared Function ExtrairLogs(numeroSessao As Integer, codigoDeAtivacao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ComunicarCertificadoICPBRASIL")>
    Public Shared Function ComunicarCertificadoICPBRASIL(numeroSessao As Integer, codigoDeAtivacao As String, Certificado As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="CancelarUltimaVenda")>
    Public Shared Function CancelarUltimaVenda(numeroSessao As Integer, codigoDeAtivacao As String, chave As String, dadosCancelamento As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="ConfigurarInterfaceDeRede")>
    Public Shared Function ConfigurarInterfaceDeRede(numeroSessao As Integer, codigoDeAtivacao As String, DadosConfiguracao As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="TrocarCodigoDeAtivacao")>
    Public Shared Function TrocarCodigoDeAtivacao(nSessao As Integer, CodigoAtivacao As String, opcao As Integer, novoCodigo As String, confNovoCodigo As String) As IntPtr
    End Function
    <DllImport("C:\Program Files (x86)\ELGIN\SW Ativação Linker\dllsat.dll", EntryPoint:="AtualizarSoftwareSAT")>
    Public Shared Function AtualizarSoftwareSAT(nSessao As Integer, CodigoAtivacao As String) As IntPtr
    End Function
End Class
