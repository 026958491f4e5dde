Imports System.Data.SqlClient
Imports System.Data.OleDb

Namespace DAO
Public Class Produtos

    ''' <summary>
    ''' Returns the first product whose estoque_codigo equals the given code, or Nothing when none
    ''' does; the code is bound as a string parameter.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)
        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(MySql, CódigoProduto)
    End Function


    ''' <summary>
    ''' Matches the whole description exactly, not as a substring. If several products share it,
    ''' only the first row read is returned, and since the query has no ORDER BY, which row that is
    ''' can vary.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)
        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(MySql, DescriçãoDoProduto)
    End Function
    
    ''' <summary>
    ''' Unlike the two lookups above, this returns every product with the given NCM, as a List(Of
    ''' Model.Produtos), or Nothing when there is none.
    ''' </summary>
    Public Function ConsultarProdutosPorNCM(ncm As String)
        MySql = "select  * from produtos where ncm=?"
        Return ConsultarProdutosNCM(MySql, ncm)
    End Function
    
    
    
    
    ''' <summary>
    ''' Runs a query with one positional parameter and maps every returned row. The whole list is
    ''' built inside the Try, before the Finally closes the connection.
    ''' </summary>
    Private Function ConsultarProdutosNCM(ByVal mysql As String, ByVal valor As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OLE DB binds "?" placeholders by position, so the parameter name is ignored. The If
        ' turns a Nothing argument into an empty string so that a value is still bound.
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            cmd.Connection.Open()
            ' CloseConnection makes the connection close when the reader is closed.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            
            ' An empty result gives Nothing, not an empty list, so callers must test for Nothing
            ' before iterating.
            If MyDR.HasRows Then
                Dim l As New List(Of Model.Produtos)
                Do While MyDR.Read
                    ' Each Read moves MyDR to the next row, and AtualizaCampos maps that current
                    ' row. The CType is needed because AtualizaCampos returns Object.
                    l.Add(CType(AtualizaCampos(), Model.Produtos))
                Loop
                Return l
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' This runs after the return value has been built, so the connection is closed on the
            ' success path, on the no-row path and on the error path.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    
    ''' <summary>
    ''' Runs query text that has no parameters and maps only the first row, returning Nothing when
    ''' the result is empty. Any filter must already be written into mysql.
    ''' </summary>
    Private Function ConsultarRegistros(ByVal mysql As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    ''' <summary>
    ''' Backs both single-product lookups. It binds one positional value, maps only the first row
    ''' and returns Nothing when no row comes back.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
    
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("?", If(valor, ""))

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Read moves onto the first row; later rows are never read.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    ''' <summary>
    ''' Copies the current MyDR row into a new Model.Produtos. Each nullable column gets a fixed
    ''' default when it holds DBNull: " " or "" for text, 0 for numbers and codes, and Nothing for
    ''' dates and dimensions. MyDR must already be positioned on a row by Read.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim prod As New Model.Produtos

        ' This is the only column read without a DBNull check.
        prod.estoque_codigo = MyDR("estoque_codigo")

        If IsDBNull(MyDR("estoque_descrição")) = True Then
            prod.estoque_descrição = " "
        Else
            ' Text is trimmed and then exactly one trailing space is appended, so "  Caneta  "
            ' becomes "Caneta ". A null value becomes a single space.
            prod.estoque_descrição = Trim(MyDR("estoque_descrição")) & " "
        End If

        If IsDBNull(MyDR("estoque_referência")) = True Then
            prod.estoque_referência = " "
        Else
            prod.estoque_referência = Trim(MyDR("estoque_referência")) & " "
        End If

        If IsDBNull(MyDR("estoque_codbarras")) = True Then
            prod.estoque_CodBarras = " "
        Else
            prod.estoque_CodBarras = Trim(MyDR("estoque_codbarras")) & " "
        End If

        If IsDBNull(MyDR("estoque_descrição2")) = True Then
            prod.estoque_descrição2 = " "
        Else
            prod.estoque_descrição2 = Trim(MyDR("estoque_descrição2")) & " "
        End If

        If IsDBNull(MyDR("estoque_descrReduzida")) = True Then
            prod.estoque_DescrReduzida = " "
        Else
            ' Unlike the other descriptions, the reduced description is copied as stored, with no
            ' trimming and no trailing space.
            prod.estoque_DescrReduzida = MyDR("estoque_descrReduzida")
        End If

        If IsDBNull(MyDR("estoque_avista")) = True Then
            prod.estoque_avista = 0
        Else
            ' FormatNumber rounds to two decimals and returns a string, so 3.456 becomes "3.46"
            ' before it is assigned; group and decimal separators follow the regional settings.
            ' The price, margin, quantity and tax columns below use the same formatting.
            prod.estoque_avista = FormatNumber((MyDR("estoque_avista")), 2)
        End If

        If IsDBNull(MyDR("estoque_tabela")) = True Then
            prod.estoque_tabela = 0
        Else
            prod.estoque_tabela = FormatNumber((MyDR("estoque_tabela")), 2)
        End If

        If IsDBNull(MyDR("estoque_promocao")) = True Then
            prod.estoque_promocao = 0
        Else
            prod.estoque_promocao = FormatNumber((MyDR("estoque_promocao")), 2)
        End If

        If IsDBNull(MyDR("estoque_desconto")) = True Then
            prod.estoque_desconto = 0
        Else
            prod.estoque_desconto = FormatNumber((MyDR("estoque_desconto")), 2)
        End If

        If IsDBNull(MyDR("estoque_ultqte")) = True Then
            prod.estoque_ultqte = 0
        Else
            prod.estoque_ultqte = MyDR("estoque_ultqte")
        End If

        If IsDBNull(MyDR("estoque_Cadastro")) = True Then
            ' Dates fall back to Nothing rather than 0, as do Cubagem, Altura, Largura,
            ' Comprimento and DesctoMaximo further down.
            prod.estoque_Cadastro = Nothing
        Else
            prod.estoque_Cadastro = MyDR("estoque_Cadastro")
        End If

        If IsDBNull(MyDR("estoque_icms")) = True Then
            prod.estoque_icms = 0
        Else
            prod.estoque_icms = MyDR("estoque_icms")
        End If

        If IsDBNull(MyDR("estoque_margem")) = True Then
            prod.estoque_margem = 0
        Else
            prod.estoque_margem = FormatNumber((MyDR("estoque_margem")), 2)
        End If

        If IsDBNull(MyDR("estoque_margem2")) = True Then
            prod.estoque_margem2 = 0
        Else
            prod.estoque_margem2 = FormatNumber((MyDR("estoque_margem2")), 2)
        End If

        If IsDBNull(MyDR("estoque_margem3")) = True Then
            prod.estoque_margem3 = 0
        Else
            prod.estoque_margem3 = FormatNumber((MyDR("estoque_margem3")), 2)
        End If

        If IsDBNull(MyDR("Percomissao")) = True Then
            prod.Percomissao = 0
        Else
            prod.Percomissao = FormatNumber((MyDR("Percomissao")), 2)
        End If

        If IsDBNull(MyDR("estoque_memo")) = True Then
            prod.estoque_memo = ""
        Else
            prod.estoque_memo = MyDR("estoque_memo")
        End If

        If IsDBNull(MyDR("estoque_pesoliq")) = True Then
            prod.estoque_pesoliq = 0
        Else
            prod.estoque_pesoliq = FormatNumber((MyDR("estoque_pesoliq")), 2)
        End If


        If IsDBNull(MyDR("estoque_custoMédio")) = True Then
            prod.estoque_custoMédio = 0
        Else
            prod.estoque_custoMédio = FormatNumber((MyDR("estoque_custoMédio")), 2)
        End If


        If IsDBNull(MyDR("entradas")) = True Then
            prod.entradas = 0
        Else
            prod.entradas = FormatNumber((MyDR("entradas")), 2)
        End If

        If IsDBNull(MyDR("estoque_anterior")) = True Then
            prod.Estoque_Anterior = 0
        Else
            prod.Estoque_Anterior = FormatNumber((MyDR("estoque_anterior")), 2)
        End If

        If IsDBNull(MyDR("saídas")) = True Then
            prod.Saídas = 0
        Else
            prod.Saídas = FormatNumber((MyDR("saídas")), 2)
        End If

        If IsDBNull(MyDR("estoque_reserva")) = True Then
            prod.estoque_reserva = 0
        Else
            prod.estoque_reserva = FormatNumber((MyDR("estoque_reserva")), 2)
        End If

        If IsDBNull(MyDR("estoque_minimo")) = True Then
            prod.estoque_minimo = 0
        Else
            prod.estoque_minimo = FormatNumber((MyDR("estoque_minimo")), 2)
        End If


        If IsDBNull(MyDR("estoque_codfor")) = True Then
            prod.estoque_codfor = 0
        Else
            prod.estoque_codfor = MyDR("estoque_codfor")
        End If

        If IsDBNull(MyDR("substmargem")) = True Then
            prod.SubstMargem = 0
        Else
            ' Here a null value gives 0, while a non-null value gets the trim-plus-trailing-space
            ' text treatment.
            prod.SubstMargem = Trim(MyDR("substmargem")) & " "
        End If

        If IsDBNull(MyDR("IcmsSubsttrib")) = True Then
            prod.IcmsSubsTTrib = 0
        Else
            prod.IcmsSubsTTrib = FormatNumber((MyDR("IcmsSubsttrib")), 2)
        End If


        If IsDBNull(MyDR("ncm")) = True Then
            prod.NCM = " "
        Else
            ' NCM is trimmed with no trailing space added, so a non-null value can be compared as
            ' stored. A null value still becomes " ".
            prod.NCM = Trim(MyDR("ncm"))
        End If

        If IsDBNull(MyDR("IcmsBaseCalc")) = True Then
            prod.IcmsBaseCalc = 0
        Else
            prod.IcmsBaseCalc = FormatNumber((MyDR("IcmsBaseCalc")), 2)
        End If

        If IsDBNull(MyDR("estoque_figura")) = True Then
            prod.estoque_figura = " "
        Else
            prod.estoque_figura = MyDR("estoque_figura")
        End If

        
        ' Only the value "1" marks the product active, and anything else, null included, maps to False.
        If Not IsDBNull(MyDR("estoque_ativo")) AndAlso MyDR("estoque_ativo") = "1" Then
            prod.estoque_ativo = True
        Else
            prod.estoque_ativo = False
        End If


        ' AndAlso stops evaluation when the column is DBNull, so DBNull is never compared with
        ' "1", a comparison that would fail.
        If Not IsDBNull(MyDR("comissionar")) AndAlso MyDR("comissionar") = "1" Then
            prod.comissionar = True
        Else
            prod.comissionar = False
        End If

        If IsDBNull(MyDR("estoque_linha")) = True Then
            prod.estoque_linha = 0
        Else
            prod.estoque_linha = MyDR("estoque_linha")
        End If

        If IsDBNull(MyDR("estoque_setor")) = True Then
            prod.estoque_setor = 0
        Else
            prod.estoque_setor = MyDR("estoque_setor")
        End If

        If IsDBNull(MyDR("estoque_marca")) = True Then
            prod.estoque_marca = 0
        Else
            prod.estoque_marca = MyDR("estoque_marca")
        End If

        If IsDBNull(MyDR("estoque_unidade")) = True Then
            ' A missing unit defaults to "UN" rather than to an empty string.
            prod.estoque_unidade = "UN"
        Else
            prod.estoque_unidade = MyDR("estoque_unidade")
        End If

        If IsDBNull(MyDR("estoque_local")) = True Then
            prod.estoque_local = 0
        Else
            prod.estoque_local = MyDR("estoque_local")
        End If

        If IsDBNull(MyDR("moeda")) = True Then
            prod.Moeda = 0
        Else
            prod.Moeda = MyDR("moeda")
        End If


        If IsDBNull(MyDR("TipoProduto")) = True Then
            prod.TipoProduto = 0
        Else
            prod.TipoProduto = MyDR("TipoProduto")
        End If

        If IsDBNull(MyDR("estoque_syneza")) = True Then
            prod.estoque_syneza = 0
        Else
            prod.estoque_syneza = MyDR("estoque_syneza")
        End If

        If IsDBNull(MyDR("estoque_ultdata")) = True Then
            prod.estoque_ultdata = Nothing
        Else
            prod.estoque_ultdata = MyDR("estoque_ultdata")
        End If

        If IsDBNull(MyDR("Pacote")) = True Then
            prod.Pacote = 0
        Else
            prod.Pacote = MyDR("Pacote")
        End If

        If IsDBNull(MyDR("comprar")) = True Then
            prod.comprar = 0
        Else
            prod.comprar = MyDR("comprar")
        End If

        If IsDBNull(MyDR("tamanho")) = True Then
            prod.Tamanho = ""
        Else
            prod.Tamanho = MyDR("tamanho")
        End If

        If IsDBNull(MyDR("cor")) = True Then
            prod.Cor = ""
        Else
            prod.Cor = MyDR("cor")
        End If

        If IsDBNull(MyDR("descANP")) = True Then
            prod.DescANP = ""
        Else
            prod.DescANP = MyDR("descANP")
        End If

        If IsDBNull(MyDR("Cubagem")) = True Then
            prod.Cubagem = Nothing
        Else
            prod.Cubagem = MyDR("Cubagem")
        End If

        If IsDBNull(MyDR("Altura")) = True Then
            prod.Altura = Nothing
        Else
            prod.Altura = MyDR("Altura")
        End If

        If IsDBNull(MyDR("Largura")) = True Then
            prod.Largura = Nothing
        Else
            prod.Largura = MyDR("Largura")
        End If


        If IsDBNull(MyDR("Comprimento")) = True Then
            prod.Comprimento = Nothing
        Else
            prod.Comprimento = MyDR("Comprimento")
        End If


        If IsDBNull(MyDR("DesctoMaximo")) = True Then
            prod.DesctoMaximo = Nothing
        Else
            prod.DesctoMaximo = MyDR("DesctoMaximo")
        End If

        If IsDBNull(MyDR("CodBarrasCaixa")) = True Then
            prod.CodBarrasCaixa = ""
        Else
            prod.CodBarrasCaixa = MyDR("CodBarrasCaixa")
        End If

        If IsDBNull(MyDR("CodBarrasCaixaQtde")) = True Then
            ' A missing box quantity defaults to 1 rather than 0.
            prod.CodBarrasCaixaQtde = 1
        Else
            prod.CodBarrasCaixaQtde = MyDR("CodBarrasCaixaQtde")
        End If

        If IsDBNull(MyDR("cstPis")) = True Then
            prod.CSTPis = ""
        Else
            prod.CSTPis = MyDR("cstPis")
        End If

        If IsDBNull(MyDR("cstCofins")) = True Then
            prod.CSTCofins = ""
        Else
            prod.CSTCofins = MyDR("cstCofins")
        End If

        If IsDBNull(MyDR("icmsCompra")) = True Then
            prod.ICMSCompra = 0
        Else
            prod.ICMSCompra = MyDR("icmsCompra")
        End If

      
        ' The object returned is new on every call, and only its fields come from the current row.
        Return prod
    End Function

End Class
End Namespace
