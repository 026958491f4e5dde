' Reads receivable titles from the Recebimento table for one client and maps every returned row
' into a list of ModelNFe.Recebimento. One lookup matches a single title number through the
' database object's ConsultarRecebimento. The other selects a due-date range through Consultar.
' Both results go through the same DalToModel, so each call must yield a DataTable. The
' constructor creates the database object, and both lookups share it.
Imports ModelNFe
Imports Sistema.Db

Public Class Recebimento
    ''' <summary>
    ''' Held as Object, so ConsultarRecebimento and Consultar are resolved only at run time.
    ''' </summary>
    Dim BancoDeDados As Object
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)

    End Sub
    Public Function ConsultarTituloPorNúmero(ByVal CódigoDoCliente As Integer, ByVal NúmeroDoTítulo As String)
        Dim Sql As String
        ' The client code is an Integer, so it is concatenated as digits; the title number has its
        ' single quotes doubled. A fixed #...# literal also bounds emissao, so titles emitted
        ' before it are never returned.
        Sql = "select * from Recebimento where emissao >= #01/01/2009# and idcliente=" & CódigoDoCliente & " and numorigem= '" & Replace(NúmeroDoTítulo, "'", "''") & "'"
        ' The result is a list, possibly empty, rather than a single object, even though one title
        ' number is matched.
        Dim Prod As Object = DalToModel(BancoDeDados.ConsultarRecebimento(Sql))
        Return Prod
    End Function

    ''' <summary>
    ''' Both period bounds are inclusive. The dates are inserted into the SQL as month-first
    ''' invariant-culture literals.
    ''' </summary>
    Public Function ConsultarTitulosEmAberto(ByVal CódigoDoCliente As Integer, ByVal PeríodoInicial As Date, ByVal PeríodoFinal As Date)
        Dim Sql As String
        ' Selection is by client and due date only; no payment column is tested. Both bounds keep
        ' their time of day, so a PeríodoFinal at midnight leaves out titles due later that same
        ' day.
        Sql = "select * from Recebimento where idcliente=" & CódigoDoCliente & " and vencimento >=#" & PeríodoInicial.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "# and vencimento <=#" & PeríodoFinal.ToString("MM/dd/yyyy HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "#"
        Dim Prod As Object = DalToModel(BancoDeDados.Consultar(Sql))
        Return Prod
    End Function

    ''' <summary>
    ''' Builds one model per row in table order and returns the list; a table with no rows gives an
    ''' empty list. DataRow column lookup ignores case when names are unique, so "Acrescimo" and
    ''' "acrescimo" reach the same column.
    ''' </summary>
    Private Function DalToModel(ByRef tabela As DataTable)
        Dim ListaDeRecebimentos As New List(Of ModelNFe.Recebimento)
        For Item As Integer = 0 To tabela.Rows.Count - 1
            Dim Rec As New ModelNFe.Recebimento

            If tabela Is Nothing Then Return Nothing
            With tabela.Rows(Item)

                Dim dal = tabela.Rows(Item)
                If IsDBNull(dal("Acrescimo")) Then
                    Rec.Acrescimo = 0
                Else
                    Rec.Acrescimo = dal("acrescimo")
                End If


                ' Agencia falls back to 0 both when it is null and when it holds only blanks.
                If IsDBNull(dal("Agencia")) Then
                    Rec.Agencia = 0
                Else
                    If Trim(dal("Agencia")) = "" Then
                        Rec.Agencia = 0
                    Else
                        Rec.Agencia = dal("agencia")
                    End If

                End If

                If IsDBNull(dal("banco")) Then
                    Rec.banco = 0
                Else
                    Rec.banco = dal("banco")
                End If
                If IsDBNull(dal("codrepres")) Then
                    Rec.CodRepres = 0
                Else
                    Rec.CodRepres = dal("codrepres")
                End If

                If IsDBNull(dal("Comissrepres")) Then
                    Rec.comissRepres = 0
                Else
                    Rec.comissRepres = dal("comissrepres")
                End If
                If IsDBNull(dal("comissvend")) Then
                    Rec.comissVend = 0
                Else
                    Rec.comissVend = dal("comissvend")
                End If


                If IsDBNull(dal("Conta")) Then
                    Rec.conta = 0
                Else
                    Rec.conta = dal("conta")
                End If


                If IsDBNull(dal("Contábil")) Then
                    Rec.Contábil = 0
                Else
                    Rec.Contábil = dal("contábil")
                End If
                If IsDBNull(dal("Desconto")) Then
                    Rec.Desconto = 0
                Else
                    Rec.Desconto = dal("desconto")
                End If

                ' emissao, idcliente, numerotitulo, numorigem, valor and vendedor are copied
                ' without a DBNull test, so the row must hold values for them that the model
                ' accepts.
                Rec.Emissao = dal("emissao")

                If IsDBNull(dal("flag")) Then
                    Rec.flag = 0
                Else
                    Rec.flag = dal("flag")
                End If

                Rec.IdCliente = dal("idcliente")

                If IsDBNull(dal("numbanco")) Then
                    Rec.NumBanco = 0
                Else
                    Rec.NumBanco = dal("numbanco")
                End If
                Rec.NumeroTitulo = dal("numerotitulo")
                Rec.NumOrigem = dal("numorigem")

                ' A null Obs or Pagamento becomes an empty string, a null Vencimento becomes
                ' Date.MinValue, and every other tested column becomes 0.
                If IsDBNull(dal("Obs")) Then
                    Rec.Obs = ""
                Else
                    Rec.Obs = dal("obs")
                End If

                If IsDBNull(dal("Pagamento")) Then
                    Rec.Pagamento = ""
                Else
                    Rec.Pagamento = dal("pagamento")
                End If

                If IsDBNull(dal("Tipo")) Then
                    Rec.Tipo = 0
                Else
                    Rec.Tipo = dal("tipo")
                End If


                If IsDBNull(dal("ValidadeDesconto")) Then
                    Rec.ValidadeDesconto = 0
                Else
                    Rec.ValidadeDesconto = dal("validadedesconto")
                End If

                Rec.Valor = dal("valor")

                If IsDBNull(dal("valorpago")) Then
                    Rec.ValorPago = 0
                Else
                    Rec.ValorPago = dal("valorpago")
                End If

                If IsDBNull(dal("Vencimento")) Then
                    Rec.Vencimento = Date.MinValue
                Else
                    Rec.Vencimento = dal("vencimento")


                End If

                Rec.vendedor = dal("vendedor")

                ListaDeRecebimentos.Add(Rec)
            End With
        Next


        Return ListaDeRecebimentos

    End Function
End Class
