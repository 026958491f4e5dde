' Reads all item rows of one invoice from the ItensNota table, ordered by lançamento, and turns
' each row into a ModelNFe.ItensNota. The constructor builds a BancoDeDados from the system folder
' it is given. ConsultarItensNota builds the SQL text, runs it through that object's Consultar and
' passes the DataTable to DalToModel. DalToModel copies each row column by column and puts fixed
' defaults in place of null or blank values. A Nothing table from the query becomes a Nothing
' result, not an empty list.
Imports System.Data.SqlClient
Imports ModelNFe
Public Class ItensNota

    ''' <summary>
    ''' It has no declared type, so calls such as Consultar are bound at run time. It holds the
    ''' database object created once in the constructor and reused by every query on this instance.
    ''' </summary>
    Private BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    ''' <summary>
    ''' The return type is not declared, so callers get an Object that holds either a List(Of
    ''' ModelNFe.ItensNota) or Nothing.
    ''' </summary>
    Public Function ConsultarItensNota(NúmeroDaNota As String)
        Dim Sql As String
        ' The invoice number is trimmed and each single quote is doubled, so " 12'3 " is sent as
        ' '12''3' and stays inside the SQL literal. The order by clause sets the order of the
        ' returned list.
        Sql = " select * from ItensNota where númerodanota='" & Replace(Trim(NúmeroDaNota), "'", "''") & "' order by lançamento "
        Dim Lista As List(Of ModelNFe.ItensNota) = DalToModel(BancoDeDados.Consultar(Sql))
        Return Lista
    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As List(Of ModelNFe.ItensNota)
        ' A Nothing table is passed straight back as Nothing, so callers must check for it before
        ' using the list.
        If tabela Is Nothing Then
            Return Nothing
        End If
        Dim ListaItens As New List(Of ModelNFe.ItensNota)
        ' A table with no rows skips the loop and returns an empty list.
        For x = 0 To tabela.Rows.Count - 1

            Dim Registro As New ModelNFe.ItensNota
            Dim drow As DataRow = tabela.Rows(x)
            ' Most text-like columns below follow this pattern. A DBNull value leaves the model
            ' property at its own default. A blank or all-space value gets a fixed placeholder, so
            ' "   " becomes "00000000" here. Any other value is copied as stored, without
            ' trimming.
            If Not IsDBNull(drow("númerodanota")) Then
                If Trim(drow("númerodanota")) <> "" Then
                    Registro.NúmeroDaNota = drow("númerodanota")
                Else
                    Registro.NúmeroDaNota = "00000000"
                End If
            End If
            If Not IsDBNull(drow("código")) Then
                If Trim(drow("código")) <> "" Then
                    Registro.Código = drow("código")
                Else
                    Registro.Código = "00000"
                End If

            End If
            If Not IsDBNull(drow("lançamento")) Then
                If Trim(drow("lançamento")) <> "" Then
                    Registro.lançamento = drow("lançamento")
                Else
                    Registro.lançamento = ""
                End If
            End If
            If Not IsDBNull(drow("descrição")) Then
                If Trim(drow("descrição")) <> "" Then
                    ' Only the descriptive text columns (descrição, Un, Classificação) are trimmed
                    ' before assignment. Numeric columns are copied unchanged.
                    Registro.Descrição = Trim(drow("descrição"))
                Else
                    Registro.Descrição = ""
                End If
            End If
            If Not IsDBNull(drow("Qtde")) Then
                If Trim(drow("Qtde")) <> "" Then
                    Registro.Qtde = drow("Qtde")
                Else
                    ' Numeric placeholders are the string "0", which VB converts to the property's
                    ' type when it assigns the value.
                    Registro.Qtde = "0"
                End If
            End If
            If Not IsDBNull(drow("Un")) Then
                If Trim(drow("Un")) <> "" Then
                    Registro.Un = Trim(drow("Un"))
                Else
                    Registro.Un = ""
                End If
            End If
            If Not IsDBNull(drow("Unitário")) Then
                If Trim(drow("Unitário")) <> "" Then
                    Registro.Unitário = drow("Unitário")
                Else
                    Registro.Unitário = "0"
                End If
            End If
            If Not IsDBNull(drow("Total")) Then
                If Trim(drow("Total")) <> "" Then
                    Registro.Total = drow("Total")
                Else
                    Registro.Total = "0"
                End If
            End If
            If Not IsDBNull(drow("PercIcms")) Then
                If Trim(drow("PercIcms")) <> "" Then
                    Registro.PercIcms = drow("PercIcms")
                Else
                    Registro.PercIcms = "0"
                End If
            End If
            If Not IsDBNull(drow("PerIpi")) Then
                If Trim(drow("PerIpi")) <> "" Then
                    Registro.PerIpi = drow("PerIpi")
                Else
                    Registro.PerIpi = "0"
                End If
            End If
            If Not IsDBNull(drow("Classificação")) Then
                If Trim(drow("Classificação")) <> "" Then
                    Registro.Classificação = Trim(drow("Classificação"))
                Else
                    Registro.Classificação = ""
                End If
            End If
            If Not IsDBNull(drow("BaseIcms")) Then
                If Trim(drow("BaseIcms")) <> "" Then
                    Registro.BaseIcms = drow("BaseIcms")
                Else
                    Registro.BaseIcms = "0"
                End If
            End If
            If Not IsDBNull(drow("BaseIpi")) Then
                If Trim(drow("BaseIpi")) <> "" Then
                    Registro.BaseIpi = drow("BaseIpi")
                Else
                    Registro.BaseIpi = "0"
                End If
            End If
            If Not IsDBNull(drow("ValIcms")) Then
                If Trim(drow("ValIcms")) <> "" Then
                    Registro.ValIcms = drow("ValIcms")
                Else
                    Registro.ValIcms = "0"
                End If
            End If
            If Not IsDBNull(drow("ValIpi")) Then
                If Trim(drow("ValIpi")) <> "" Then
                    Registro.ValIpi = drow("ValIpi")
                Else
                    Registro.ValIpi = "0"
                End If
            End If
            If Not IsDBNull(drow("flag")) Then
                If Trim(drow("flag")) <> "" Then
                    Registro.flag = drow("flag")
                Else
                    Registro.flag = ""
                End If
            End If
            If Not IsDBNull(drow("NumPedido")) Then
                If Trim(drow("NumPedido")) <> "" Then
                    Registro.NumPedido = drow("NumPedido")
                Else
                    Registro.NumPedido = ""
                End If
            End If
            If Not IsDBNull(drow("PercIcmsSubst")) Then
                If Trim(drow("PercIcmsSubst")) <> "" Then
                    ' Of all the columns, only PercIcmsSubst passes through Util.TrocaPontoVirgula
                    ' before it is stored. The other percentage columns are assigned directly.
                    Registro.PercIcmsSubst = Util.TrocaPontoVirgula(drow("PercIcmsSubst"))
                Else
                    Registro.PercIcmsSubst = "0"
                End If
            End If

            If Not IsDBNull(drow("PercRedIcmsSubst")) Then
                If Trim(drow("PercRedIcmsSubst")) <> "" Then
                    Registro.PercRedIcmsSubst = drow("PercRedIcmsSubst")
                Else
                    Registro.PercRedIcmsSubst = "0"
                End If
            End If
            If Not IsDBNull(drow("BaseIcmsSubst")) Then
                If Trim(drow("BaseIcmsSubst")) <> "" Then
                    Registro.BaseIcmsSubst = drow("BaseIcmsSubst")
                Else
                    Registro.BaseIcmsSubst = "0"
                End If
            End If
            ' From here on, only DBNull is tested and there is no blank-string branch. A null
            ' gives the default shown, and any other value, blank text included, is assigned as it
            ' is.
            If IsDBNull(drow("MargemIcmsSubst")) Then
                Registro.MargemIcmsSubst = 0

            Else
                Registro.MargemIcmsSubst = drow("MargemIcmsSubst")


            End If
            If IsDBNull(drow("PercRedBaseIcms")) Then
                Registro.PercRedBaseIcms = 0

            Else
                Registro.PercRedBaseIcms = drow("PercRedBaseIcms")


            End If
            If IsDBNull(drow("ValIcmsSubst")) Then
                Registro.ValIcmsSubst = 0

            Else
                Registro.ValIcmsSubst = drow("ValIcmsSubst")


            End If

            ' ValCofins also follows the ValPis test, so both get zero together. Otherwise a null
            ' ValCofins alone becomes zero.
            If IsDBNull(drow("ValPis")) Then
                Registro.ValPis = 0
                Registro.ValCofins = 0
            Else
                Registro.ValPis = drow("ValPis")
                Registro.ValCofins = If(IsDBNull(drow("ValCofins")), 0, drow("ValCofins"))
            End If
            If IsDBNull(drow("IcmsSubstTrib")) Then
                Registro.IcmsSubstTrib = 0

            Else
                Registro.IcmsSubstTrib = drow("IcmsSubstTrib")

            End If
            If IsDBNull(drow("pCredSN")) Then
                Registro.pCredSN = 0

            Else
                Registro.pCredSN = drow("pCredSN")

            End If
            If IsDBNull(drow("vCredICMSSN")) Then
                Registro.vCredICMSSN = 0

            Else
                Registro.vCredICMSSN = drow("vCredICMSSN")

            End If
            If IsDBNull(drow("seq")) Then
                ' seq defaults to the string "0", while cfop defaults to the number 0 and is
                ' trimmed when it is present.
                Registro.seq = "0"

            Else
                Registro.seq = drow("seq")

            End If
            If IsDBNull(drow("cfop")) Then
                Registro.cfop = 0

            Else
                Registro.cfop = Trim(drow("cfop"))

            End If
            If IsDBNull(drow("ValorIcmsSubst")) Then
                Registro.ValorIcmsSubst = 0

            Else
                Registro.ValorIcmsSubst = drow("ValorIcmsSubst")

            End If
            If IsDBNull(drow("desconto")) Then
                Registro.desconto = 0

            Else
                Registro.desconto = drow("desconto")

            End If
            If IsDBNull(drow("syneza")) Then
                ' syneza and SitTrib default to a single space when they are null. A stored
                ' all-space value is trimmed to an empty string, so the two cases give different
                ' results.
                Registro.syneza = " "

            Else
                Registro.syneza = Trim(drow("syneza"))

            End If
            If IsDBNull(drow("SitTrib")) Then
                Registro.SitTrib = " "

            Else
                Registro.SitTrib = Trim(drow("SitTrib"))

            End If
            If IsDBNull(drow("rateioFrete")) Then
                Registro.rateioFrete = 0

            Else
                Registro.rateioFrete = drow("rateioFrete")

            End If
            If IsDBNull(drow("Imposto")) Then
                Registro.Imposto = 0

            Else
                ' Lowercase "imposto" reaches the same column as the "Imposto" test above, because
                ' DataRow lookup by name falls back to a case-insensitive match.
                Registro.Imposto = drow("imposto")

            End If
            If IsDBNull(drow("pedidoCompra")) Then
                Registro.PedidoCompra = 0

            Else
                Registro.PedidoCompra = drow("pedidoCompra")

            End If
            If IsDBNull(drow("ItemPedido")) Then
                Registro.ItemPedido = 0

            Else
                Registro.ItemPedido = drow("ItemPedido")

            End If
            If IsDBNull(drow("CSTPis")) Then
                ' A null CST for PIS or COFINS becomes 99. Otherwise the trimmed text is assigned.
                Registro.CstPis = 99

            Else
                Registro.CstPis = Trim(drow("CSTPis"))

            End If
            If IsDBNull(drow("CSTCofins")) Then
                Registro.CstCofins = 99

            Else
                Registro.CstCofins = Trim(drow("CSTCofins"))

            End If

            ' One model is added per row, in the row order from the query.
            ListaItens.Add(Registro)

        Next
        Return ListaItens
    End Function
End Class
