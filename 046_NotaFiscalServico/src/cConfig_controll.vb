' Configuration controller that hands work to four helpers built in the constructor: finding a
' certificate by name, loading INI settings, filling the configuration form and saving INI
' settings. Each method is a one-line pass-through.
Imports System.Security.Cryptography.X509Certificates
Public Class cConfig_controll

    Private buscaCertificado As cBuscaCertificadoDigital
    Private carregaDadosIni As cCarregaDadosIniConfig
    Private preencheDadosFormConfig As cPreencheCamposFrmConfig
    Private gravaDadosIni As cGravaDadosIniConfig

    Public Sub New()
        buscaCertificado = New cBuscaCertificadoDigital()
        carregaDadosIni = New cCarregaDadosIniConfig()
        preencheDadosFormConfig = New cPreencheCamposFrmConfig()
        gravaDadosIni = New cGravaDadosIniConfig()
    End Sub

    ''' <summary>
    ''' Returns whatever the helper finds for that name, and nothing here checks for a missing
    ''' match.
    ''' </summary>
    Friend Function buscaCert(ByVal cert As String) As X509Certificate2
        Return buscaCertificado.Buscar_Certificado_Nome(cert)
    End Function

    Friend Sub carregaDadosIniConfig()
        carregaDadosIni.LoadIni()
    End Sub

    ''' <summary>
    ''' Nothing here links these calls, so the caller sets the order of loading, filling and saving.
    ''' </summary>
    Friend Sub preencheFormConfig()
        preencheDadosFormConfig.atualizaComponentesFormConfig()
    End Sub

    Friend Sub gravaDadosIniConfig()
        gravaDadosIni.GravaDadosIni()
    End Sub
End Class
