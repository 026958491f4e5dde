' Exposes the shared MySettings.Default instance as My.Settings; HideModuleName lets callers write
' My.Settings without naming this module.
Namespace My

    ''' <summary>My.Settings: the default instance of MySettings.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.NotaFiscalServico.My.MySettings
            Get
                Return Global.NotaFiscalServico.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
