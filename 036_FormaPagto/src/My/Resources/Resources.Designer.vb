Option Strict On
Option Explicit On

Imports System
Namespace My.Resources

    '''<summary>
    '''  The part's images (the toolbar buttons' pictures), from Resources.resx.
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
                    resourceMan = New Global.System.Resources.ResourceManager("FormaPagto.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Public ReadOnly Property Actions_document_edit_icon() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Actions-document-edit-icon", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Excluir__2_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Excluir (2)", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Novo__1_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Novo (1)", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Public ReadOnly Property Sair__1_() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Sair (1)", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
