' Looks up a product in the produtos table by code or by description and maps the first matching
' row to a ModelNFe.Produtos. Each lookup quotes its argument into SQL, calls the late-bound
' database object's Consultar, and passes the DataTable to DalToModel. DalToModel returns Nothing
' when there is no table or no row. The constructor must run first to create that object.
Imports ModelNFe
Imports Sistema

Public Class Produtos
    ''' <summary>
    ''' Held as Object, so Consultar is resolved only at run time.
    ''' </summary>
    Dim BancoDeDados As Object
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)

    End Sub

    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        Dim Sql As String
        ' The code is trimmed and each single quote is doubled before it is quoted, so " AB'1 "
        ' becomes estoque_codigo= 'AB''1'.
        Sql = "select * from produtos where estoque_codigo= '" & Replace(Trim(CódigoProduto), "'", "''") & "'"
        Dim Prod As ModelNFe.Produtos = DalToModel(BancoDeDados.Consultar(Sql))

        Return Prod

    End Function
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        Dim Sql As String
        ' Unlike the code lookup, the description is not trimmed, so surrounding spaces must match
        ' the stored text exactly. When several rows share a description, only the first returned
        ' is used.
        Sql = "select * from produtos where estoque_descrição= '" & Replace(DescriçãoDoProduto, "'", "''") & "'"
        Dim PROD As ModelNFe.Produtos = DalToModel(BancoDeDados.Consultar(Sql))

        Return PROD

    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Produtos
        Dim Prod As New ModelNFe.Produtos

        ' A Nothing or empty table returns Nothing.
        If tabela Is Nothing OrElse tabela.Rows.Count = 0 Then Return Nothing
        With tabela.Rows(0)
            Dim dal = tabela.Rows(0)
            Prod.estoque_codigo = dal("estoque_codigo")
            Prod.estoque_descrição = dal("estoque_descrição")
            ' Null text columns become an empty string, except estoque_DescrReduzida, NCM and
            ' cest, which become a single space. Null numeric columns become 0, and a null
            ' estoque_ultdata becomes Date.MinValue.
            If IsDBNull(dal("estoque_referência")) Then
                Prod.estoque_referência = ""

            Else
                Prod.estoque_referência = dal("estoque_referência")
            End If

            If IsDBNull(dal("estoque_codbarras")) Then
                Prod.estoque_CodBarras = ""
            Else
                Prod.estoque_CodBarras = Trim(dal("estoque_codbarras"))
            End If

            If IsDBNull(dal("estoque_descrição2")) Then
                Prod.estoque_descrição2 = ""
            Else
                Prod.estoque_descrição2 = Trim(dal("estoque_descrição2"))
            End If
            If IsDBNull(dal("estoque_descrReduzida")) Then
                Prod.estoque_DescrReduzida = " "
            Else
                Prod.estoque_DescrReduzida = dal("estoque_descrReduzida")
            End If
            If IsDBNull(dal("substmargem")) Then
                Prod.SubstMargem = 0
            Else
                ' A present margin is trimmed and then gets one trailing space appended.
                Prod.SubstMargem = Trim(dal("substmargem")) & " "
            End If
            If IsDBNull(dal("IcmsSubsttrib")) Then
                Prod.IcmsSubsTTrib = 0
            Else
                ' FormatNumber rounds to two decimals and returns text in the current culture's
                ' number format, so 12.3 becomes "12.30" under an en-US culture. IcmsBaseCalc is
                ' handled the same way.
                Prod.IcmsSubsTTrib = FormatNumber(dal("IcmsSubsttrib"), 2)
            End If
            If IsDBNull(dal("ncm")) Then
                Prod.NCM = " "
            Else
                Prod.NCM = Trim(dal("ncm"))
            End If

            If IsDBNull(dal("cest")) Then
                Prod.cest = " "
            Else
                Prod.cest = Trim(dal("cest"))
            End If

            If IsDBNull(dal("IcmsBaseCalc")) Then
                Prod.IcmsBaseCalc = 0
            Else
                Prod.IcmsBaseCalc = FormatNumber(dal("IcmsBaseCalc"), 2)
            End If
            ' sittributária, estoque_unidade, estoque_local, moeda and tipoproduto are copied
            ' without a DBNull test, so the row must hold values for them.
            Prod.SitTributária = dal("sittributária")
            ' Only a value equal to "1" sets True; any other non-null value, such as "0", sets
            ' False. comissionar follows the same rule.
            If dal("estoque_ativo") = "1" Then
                Prod.estoque_ativo = True

            Else

                Prod.estoque_ativo = False
            End If
            If dal("comissionar") = "1" Then
                Prod.comissionar = True


            Else
                Prod.comissionar = False

            End If
            Prod.estoque_unidade = dal("estoque_unidade")
            Prod.estoque_local = dal("estoque_local")
            Prod.Moeda = dal("moeda")
            Prod.TipoProduto = dal("tipoproduto")
            If IsDBNull(dal("estoque_ultdata")) Then
                Prod.estoque_ultdata = Date.MinValue
            Else
                Prod.estoque_ultdata = dal("estoque_ultdata")
            End If
            If IsDBNull(dal("tributo")) Then
                Prod.tributo = 0
            Else
                Prod.tributo = dal("tributo")
            End If
            If IsDBNull(dal("tributoST")) Then
                Prod.tributoST = 0
            Else
                Prod.tributoST = dal("tributoST")
            End If

            If IsDBNull(dal("descANP")) Then
                Prod.descANP = ""

            Else
                Prod.descANP = dal("descANP")
            End If

            ' The combustível column is the one that fills cProdANP.
            If IsDBNull(dal("combustível")) Then
                Prod.cProdANP = ""
            Else
                Prod.cProdANP = dal("combustível")
            End If

            Return prod
        End With


    End Function
End Class
