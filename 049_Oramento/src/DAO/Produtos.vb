' Looks up one product row in the produtos table by code, description, barcode or reference and
' turns it into a Model.Produtos object. Each public lookup puts its SQL in the shared MySql
' variable and passes it with one value to Consultar. Consultar opens a new OleDb connection,
' binds the value to the ? placeholder and reads the first matching row. AtualizaCampos then
' copies that current row of the shared reader MyDRPro into the model, replacing DBNull columns
' with defaults. No match or an error yields Nothing.
Imports Orçamento.Model
Imports System.Data
Imports System.Data.OleDb

Namespace DAO
Public Class Produtos
    ''' <summary>
    ''' The code is trimmed before binding, so " 123 " is looked up as "123".
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(CódigoProduto As String)
        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(MySql, Trim(CódigoProduto))
    End Function
    Public Function ConsultarProdutoPorDescrição(DescriçãoDoProduto As String)
        MySql = "select * from produtos where estoque_descrição= ?"
        ' A Nothing description becomes an empty string so the parameter still gets a value; the
        ' text is matched exactly, without trimming.
        Return Consultar(MySql, If(DescriçãoDoProduto, ""))
    End Function
    Public Function ConsultarProdutoPorcodBarras(códigoBarras As String)
        MySql = "select * from produtos where estoque_codBarras= ?"
        Return Consultar(MySql, If(códigoBarras, ""))
    End Function
    Public Function ConsultarProdutoPorReferência(referência As String)
        MySql = "select * from produtos where estoque_referência= ?"
        Return Consultar(MySql, If(referência, ""))
    End Function

    ''' <summary>
    ''' OleDb binds parameters by position, so the "?" names have no effect and valores must supply
    ''' one value per placeholder in query order. Returns the mapped product for the first row, or
    ''' Nothing when no row matches.
    ''' </summary>
    Private Function Consultar(mysql As String, ParamArray valores() As Object)
        ' Conexao, cmd and MyDRPro are shared variables declared outside this class, so each call
        ' overwrites them and AtualizaCampos reads the reader set here.
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As Object In valores
            cmd.Parameters.AddWithValue("?", valor)
        Next
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader. The Finally block still runs
            ' after AtualizaCampos, because the Return value is computed before Finally executes.
            MyDRPro = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read moves to the first row, and AtualizaCampos must only run after it returns True
            ' because it reads the current row. Rows after the first are ignored.
            If MyDRPro.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' Any failure, including a missing column inside AtualizaCampos, shows the error text.
            ' The function then reaches its end without a Return, so the caller gets Nothing, as
            ' for a product that was not found.
            MsgBox("Erro: " + Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Model.Produtos is qualified because this DAO class has the same name. Each nullable column
    ''' gets a default on DBNull: " " for most text, 0 for numbers and codes, Date.MinValue for
    ''' dates, "UN" for the unit, and "" for combustível and DescANP.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim produto As New Model.Produtos

        ' Code and description are copied with no DBNull check, so the row is expected to hold
        ' both.
        produto.estoque_codigo = MyDRPro("estoque_codigo")
        produto.estoque_descrição = MyDRPro("estoque_descrição")
        If IsDBNull(MyDRPro("estoque_referência")) = True Then
            produto.estoque_referência = " "
        Else
            ' Non-null text is trimmed and then given one trailing space, so "  AB12 " becomes
            ' "AB12 ". Most columns below follow this pattern, so comparisons on these values must
            ' allow for the space.
            produto.estoque_referência = Trim(MyDRPro("estoque_referência")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_codbarras")) = True Then
            produto.estoque_CodBarras = " "
        Else
            produto.estoque_CodBarras = Trim(MyDRPro("estoque_codbarras")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_descrição2")) = True Then
            produto.estoque_descrição2 = " "
        Else
            produto.estoque_descrição2 = Trim(MyDRPro("estoque_descrição2")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_descrReduzida")) = True Then
            produto.estoque_DescrReduzida = " "
        Else
            ' Unlike the neighbouring text columns, the reduced description is copied without
            ' trimming or an added space.
            produto.estoque_DescrReduzida = MyDRPro("estoque_descrReduzida")
        End If

        If IsDBNull(MyDRPro("estoque_avista")) = True Then
            produto.estoque_avista = 0
        Else
            produto.estoque_avista = MyDRPro("estoque_avista")
        End If

        If IsDBNull(MyDRPro("estoque_tabela")) = True Then
            produto.estoque_tabela = 0
        Else
            produto.estoque_tabela = MyDRPro("estoque_tabela")
        End If

        If IsDBNull(MyDRPro("estoque_promocao")) = True Then
            produto.estoque_promocao = 0
        Else
            produto.estoque_promocao = MyDRPro("estoque_promocao")
        End If

        If IsDBNull(MyDRPro("estoque_desconto")) = True Then
            produto.estoque_desconto = 0
        Else
            produto.estoque_desconto = MyDRPro("estoque_desconto")
        End If

        If IsDBNull(MyDRPro("estoque_ultqte")) = True Then
            produto.estoque_ultqte = 0
        Else
            produto.estoque_ultqte = MyDRPro("estoque_ultqte")
        End If

        If IsDBNull(MyDRPro("estoque_cadastro")) = True Then
            ' A time-only date literal is midnight on 1 January of year 1, which is Date.MinValue,
            ' and it serves as the empty date.
            produto.estoque_Cadastro = #12:00:00 AM#
        Else
            produto.estoque_Cadastro = MyDRPro("estoque_cadastro")
        End If

        If IsDBNull(MyDRPro("estoque_icms")) = True Then
            produto.estoque_icms = 0
        Else
            produto.estoque_icms = MyDRPro("estoque_icms")
        End If

        If IsDBNull(MyDRPro("estoque_margem")) = True Then
            produto.estoque_margem = 0
        Else
            produto.estoque_margem = MyDRPro("estoque_margem")
        End If

        If IsDBNull(MyDRPro("estoque_margem2")) = True Then
            produto.estoque_margem2 = 0
        Else
            produto.estoque_margem2 = MyDRPro("estoque_margem2")
        End If

        If IsDBNull(MyDRPro("estoque_margem3")) = True Then
            produto.estoque_margem3 = 0
        Else
            produto.estoque_margem3 = MyDRPro("estoque_margem3")
        End If

        If IsDBNull(MyDRPro("estoque_memo")) = True Then
            produto.estoque_memo = 0
        Else
            produto.estoque_memo = MyDRPro("estoque_memo")
        End If

        If IsDBNull(MyDRPro("estoque_ultprazo")) = True Then
            produto.estoque_ultprazo = 0
        Else
            produto.estoque_ultprazo = Trim(MyDRPro("estoque_ultprazo")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_pesoliq")) = True Then
            produto.estoque_pesoliq = 0
        Else
            produto.estoque_pesoliq = Trim(MyDRPro("estoque_pesoliq")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_custoMédio")) = True Then
            produto.estoque_custoMédio = 0
        Else
            produto.estoque_custoMédio = Trim(MyDRPro("estoque_custoMédio")) & " "
        End If

        If IsDBNull(MyDRPro("entradas")) = True Then
            produto.entradas = 0
        Else
            produto.entradas = Trim(MyDRPro("entradas")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_anterior")) = True Then
            produto.Estoque_Anterior = 0
        Else
            produto.Estoque_Anterior = Trim(MyDRPro("estoque_anterior")) & " "
        End If

        If IsDBNull(MyDRPro("saídas")) = True Then
            produto.Saídas = 0
        Else
            produto.Saídas = Trim(MyDRPro("saídas")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_reserva")) = True Then
            produto.estoque_reserva = 0
        Else
            produto.estoque_reserva = Trim(MyDRPro("estoque_reserva")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_minimo")) = True Then
            produto.estoque_minimo = 0
        Else
            produto.estoque_minimo = Trim(MyDRPro("estoque_minimo")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_codfor")) = True Then
            produto.estoque_codfor = 0
        Else
            produto.estoque_codfor = Trim(MyDRPro("estoque_codfor")) & " "
        End If

        If IsDBNull(MyDRPro("substmargem")) = True Then
            produto.SubstMargem = 0
        Else
            produto.SubstMargem = Trim(MyDRPro("substmargem")) & " "
        End If

        If IsDBNull(MyDRPro("IcmsSubsttrib")) = True Then
            produto.IcmsSubsTTrib = 0.0
        Else
            ' FormatNumber rounds to two decimals and returns text, so 7.5 becomes "7.50".
            ' Separators follow the current culture.
            produto.IcmsSubsTTrib = FormatNumber(MyDRPro("IcmsSubsttrib"), 2)
        End If

        If IsDBNull(MyDRPro("ncm")) = True Then
            produto.NCM = " "
        Else
            ' NCM and Cest are trimmed without the trailing space added to most other columns.
            produto.NCM = Trim(MyDRPro("ncm"))
        End If

        If IsDBNull(MyDRPro("cest")) = True Then
            produto.Cest = " "
        Else
            produto.Cest = Trim(MyDRPro("cest"))
        End If

        If IsDBNull(MyDRPro("IcmsBaseCalc")) = True Then
            produto.IcmsBaseCalc = 0.0
        Else
            produto.IcmsBaseCalc = FormatNumber(MyDRPro("IcmsBaseCalc"), 2)
        End If

        If IsDBNull(MyDRPro("sittributária")) = True Then
            produto.SitTributária = 0
        Else
            produto.SitTributária = Trim(MyDRPro("sittributária")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_figura")) = True Then
            produto.estoque_figura = 0
        Else
            produto.estoque_figura = Trim(MyDRPro("estoque_figura")) & " "
        End If

        ' AndAlso skips the comparison when the column is DBNull. Only a non-null value equal to
        ' "1" marks the product active; null or anything else gives False.
        If Not IsDBNull(MyDRPro("estoque_ativo")) AndAlso MyDRPro("estoque_ativo") = "1" Then
            produto.estoque_ativo = True
        Else
            produto.estoque_ativo = False
        End If

        ' Same rule as estoque_ativo: only "1" gives True.
        If Not IsDBNull(MyDRPro("comissionar")) AndAlso MyDRPro("comissionar") = "1" Then
            produto.comissionar = True
        Else
            produto.comissionar = False
        End If

        If IsDBNull(MyDRPro("estoque_linha")) = True Then
            produto.estoque_linha = 0
        Else
            produto.estoque_linha = Trim(MyDRPro("estoque_linha")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_setor")) = True Then
            produto.estoque_setor = 0
        Else
            produto.estoque_setor = Trim(MyDRPro("estoque_setor")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_marca")) = True Then
            produto.estoque_marca = 0
        Else
            produto.estoque_marca = Trim(MyDRPro("estoque_marca")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_unidade")) = True Then
            ' A missing unit defaults to "UN", while a stored one is trimmed and given a trailing
            ' space, so "KG" becomes "KG ".
            produto.estoque_unidade = "UN"
        Else
            produto.estoque_unidade = Trim(MyDRPro("estoque_unidade")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_local")) = True Then
            produto.estoque_local = 0
        Else
            produto.estoque_local = Trim(MyDRPro("estoque_local")) & " "
        End If

        If IsDBNull(MyDRPro("moeda")) = True Then
            produto.Moeda = 0
        Else
            produto.Moeda = Trim(MyDRPro("moeda")) & " "
        End If

        If IsDBNull(MyDRPro("tipoproduto")) = True Then
            produto.TipoProduto = 0
        Else
            produto.TipoProduto = Trim(MyDRPro("tipoproduto")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_syneza")) = True Then
            produto.estoque_syneza = 0
        Else
            produto.estoque_syneza = Trim(MyDRPro("estoque_syneza")) & " "
        End If

        If IsDBNull(MyDRPro("estoque_ultdata")) = True Then
            produto.estoque_ultdata = #12:00:00 AM#
        Else
            produto.estoque_ultdata = MyDRPro("estoque_ultdata")
        End If

        If IsDBNull(MyDRPro("tributo")) = True Then
            produto.Tributo = 0.0
        Else
            produto.Tributo = Trim(MyDRPro("tributo"))
        End If

        If IsDBNull(MyDRPro("tributoST")) = True Then
            produto.TributoST = 0.0
        Else
            produto.TributoST = Trim(MyDRPro("TributoST"))
        End If

        If IsDBNull(MyDRPro("combustível")) = True Then
            produto.combustível = ""
        Else
            ' Null becomes an empty string here, not the single space used for most other text
            ' columns.
            produto.combustível = Trim(MyDRPro("combustível"))
        End If

        If IsDBNull(MyDRPro("DescANP")) = True Then
            produto.DescANP = ""
        Else
            produto.DescANP = Trim(MyDRPro("DescANP"))
        End If

        Return produto
    End Function
End Class
End Namespace
