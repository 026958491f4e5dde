''' <summary>
''' CEP search opened by btCEP_Click, which no control joins: a blank window so the call compiles.
''' </summary>
Public Class ProcuraCEP
    Inherits System.Windows.Forms.Form
End Class
