''' <summary>
''' Loads the company record for the reports (Model.carregaBancosControll).
''' </summary>
Public Class carregaBancosControl
    Public Function CarregaDBEmpresa()
        Return New empresaDAO().Select_Empresa()
    End Function
End Class
