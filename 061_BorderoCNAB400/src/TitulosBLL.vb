''' <summary>
''' The open titles of TitulosDAO and the totals of the Valor column of the grid that shows them.
''' </summary>
Public Class TitulosBLL

    Public Function getTitulos(ByVal paramData As String, ByVal dataInicial As Date, ByVal dataFinal As Date) As DataTable
        Return TitulosDAO.getInstance.getTitulos(paramData, dataInicial, dataFinal)
    End Function

    ''' <summary>Sum of Valor over every row (the Access query gives it as text, "1.234,50").</summary>
    Public Function calculaValorTotal(ByVal grid As DataGridView) As Decimal
        Dim total As Decimal = 0
        For Each linha As DataGridViewRow In grid.Rows
            total += CDec(linha.Cells("Valor").Value)
        Next
        Return total
    End Function

    ''' <summary>Sum of Valor over the selected rows.</summary>
    Public Function calculaSubValorTotal(ByVal grid As DataGridView) As Decimal
        Dim total As Decimal = 0
        For Each linha As DataGridViewRow In grid.Rows
            If linha.Selected Then total += CDec(linha.Cells("Valor").Value)
        Next
        Return total
    End Function
End Class
