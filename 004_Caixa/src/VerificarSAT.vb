''' <summary>Shown while the SAT device is checked through ACBrMonitor at start.</summary>
Public Class VerificarSAT
End Class
