Namespace BLL
' Only created by the module; nothing here reads orders, states or counters.
Public Class Pedidos
End Class
Public Class Estados
End Class
Public Class Status
End Class
End Namespace
