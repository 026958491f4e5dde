' Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 compatibility library, not to be had):
' Format with VB6's reading of the style, handed to Microsoft.VisualBasic.Strings.Format.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support
        ''' <summary>VB6's Format: as VB's, but "hh" is the hour of 00 to 23 unless the style has AM/PM.</summary>
        Public Function Format(Expression As Object, Optional Style As Object = "") As String
            Dim estilo As String = CStr(Style)
            If Not estilo.ToUpper().Contains("AM/PM") AndAlso Not estilo.ToUpper().Contains("A/P") AndAlso Not estilo.ToUpper().Contains("AMPM") Then
                estilo = estilo.Replace("hh", "HH")
            End If
            Return Strings.Format(Expression, estilo)
        End Function
    End Module

End Namespace
