' Loads every row in faturaref for a note number and returns their keys as a list of
' ModelNFe.FaturaRef, one item per row, in the order the table returns them.
Imports ModelNFe
Public Class FaturaRef
    Dim BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function Consultar(ByVal NúmeroDaNota As String) As List(Of ModelNFe.FaturaRef)
        Dim Sql As String = "select * from faturaref where número= '" & Replace(Trim(NúmeroDaNota), "'", "''") & "'"
        Dim ListaFaturaRef = DaoToModel(BancoDeDados.Consultar(Sql))
        Return ListaFaturaRef
    End Function
    ''' <summary>
    ''' Returns Nothing when no table came back, but an empty list when the table has no rows, so
    ''' callers must handle both cases.
    ''' </summary>
    Private Function DaoToModel(ByRef tabela As DataTable) As List(Of ModelNFe.FaturaRef)
        Dim listaFatRef As New List(Of ModelNFe.FaturaRef)
        Dim Fatura As ModelNFe.FaturaRef
        If tabela Is Nothing Then
            Return Nothing
        End If
        If tabela.Rows.Count > 0 Then
            Dim dr As DataRow
            For i = 0 To tabela.Rows.Count - 1
                dr = tabela.Rows(i)
                Fatura = New ModelNFe.FaturaRef
                ' A null chave becomes an empty refNFe rather than being skipped, so the list
                ' length always equals the row count.
                If IsDBNull(dr("chave")) = True Then
                    Fatura.refNFe = ""
                Else
                    Fatura.refNFe = dr("chave")
                End If
                listaFatRef.Add(Fatura)
            Next
        End If
        Return listaFatRef
    End Function
End Class
