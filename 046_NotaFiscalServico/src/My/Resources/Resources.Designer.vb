Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>The project's images (blank placeholders in Resources.resx).</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("NotaFiscalServico.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Lupa__1_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Lupa (1)", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
