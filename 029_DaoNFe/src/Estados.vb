' Fetches a state's record from the estados table, by abbreviation or by full name, and maps the
' first row into a ModelNFe.Estados object. Both lookups run through the default BancoDeDados
' connection and share DalToModel.
Imports System.Data.OleDb
Imports ModelNFe
Public Class Estados
    Private BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function ConsultarEstadoPorSigla(ByVal SiglaDoEStado As String)
        Dim sql As String
        ' Quotes are doubled so the value stays one SQL literal. The comparison is not trimmed, so
        ' 'SP' does not match ' SP'.
        sql = "select * from estados where sigla= '" & Replace(SiglaDoEStado, "'", "''") & "'"
        Dim Estados As ModelNFe.Estados = DalToModel(BancoDeDados.Consultar(sql))
        Return Estados
    End Function
    Public Function ConsultarEstadoPorDescrição(ByVal DescriçãoDoEstado As String)
        Dim sql As String
        sql = "select * from estados where estado= '" & Replace(DescriçãoDoEstado, "'", "''") & "'"
        Dim Estados As ModelNFe.Estados = DalToModel(BancoDeDados.Consultar(sql))
        Return Estados
    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Estados
        Dim ES As New ModelNFe.Estados
        ' A null table yields Nothing, but a table with no rows yields an unfilled Estados instead
        ' of Nothing, unlike the other mappers.
        If tabela Is Nothing Then
            Return Nothing
        End If
        If tabela.Rows.Count > 0 Then
            With tabela.Rows(0)
                ES.Sigla = .Item("sigla")
                ES.Estado = .Item("estado")
                ' Null numeric columns become 0D, a null atualização becomes Nothing, and null
                ' text columns become a single space.
                If IsDBNull(.Item("aliqinterna")) Then
                    ES.AliqInterna = 0D
                Else
                    ES.AliqInterna = .Item("aliqinterna")
                End If
                If IsDBNull(.Item("atualização")) Then
                    ES.atualização = Nothing
                Else
                    ES.atualização = .Item("atualização")
                End If

                If IsDBNull(.Item("icms")) Then
                    ES.Icms = 0D
                Else
                    ES.Icms = .Item("icms")
                End If
                If IsDBNull(.Item("sittributária")) Then
                    ES.SitTributária = " "
                Else
                    ES.SitTributária = .Item("sittributária")
                End If
                If IsDBNull(.Item("iest")) Then
                    ES.iest = " "
                Else
                    ES.iest = .Item("iest")
                End If
            End With
        End If


        Return ES
    End Function
End Class
