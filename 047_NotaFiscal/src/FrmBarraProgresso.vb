''' <summary>Progress window shown while the OFF-line notes are brought up to date.</summary>
Public Class FrmBarraProgresso
End Class
