Option Strict On
Option Explicit On

Imports System
Namespace My.Resources

    '''<summary>
    '''  The part's images (btInserir's picture), from Resources.resx.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Public Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Fornecedores.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Public ReadOnly Property fill_down() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fill_down", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
