Namespace BLL
''' <summary>
''' The form only holds one; the part has no customer DAO.
''' </summary>
Public Class Clientes

End Class
End Namespace
