' Lists a note's items ordered by lançamento, mapping column código to CodigoProduto; no items
' give Nothing.
Namespace BLL
Public Class ItensNota
    Function ConsultarItensNota(ByVal NúmeroDaNota As String) As List(Of Model.ItensNota)
        Return Ler(Of Model.ItensNota)(ConnectionString, "select * from ItensNota where númerodanota = ? order by lançamento", "código=CodigoProduto", NúmeroDaNota)
    End Function
End Class
End Namespace
