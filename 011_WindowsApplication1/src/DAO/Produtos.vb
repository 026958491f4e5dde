' Looks up product rows in an OLE DB database and turns each row into a Model.Produtos object. The
' public methods build a SELECT text with single quotes doubled and store it in MySql. They pass
' it either to Consultar, which maps only the first row, or to ConsultarProdutosNCM, which maps
' every row into a list. Each query helper opens a new OleDbConnection into Conexao, runs the
' command through cmd and keeps the reader in MyDR. AtualizaCampos then reads MyDR column by
' column, so it must run only after MyDR.Read has returned True.
Imports System.Data
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports BarcodeLib


Namespace DAO
''' <summary>
''' Data-access class for the produtos table; each query result is handed back already mapped, so
''' callers never touch the reader.
''' </summary>
Public Class Produtos

    ''' <summary>
    ''' Finds the product whose estoque_codigo equals the given code and returns it as a
    ''' Model.Produtos, or Nothing if no row matches; with no As clause the declared return type is
    ''' Object.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)

        ' Doubling each single quote keeps the value inside the SQL string literal: a code AB'1
        ' becomes 'AB''1' in the query text.
        MySql = "select * from produtos where estoque_codigo= '" & Replace(CódigoProduto, "'", "''") & "'"
        Return Consultar(MySql)

    End Function
   
    ''' <summary>
    ''' Matches the description with plain equality and no wildcard; when several products share a
    ''' description, only the first row read is mapped.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)

        MySql = "select * from produtos where estoque_descrição= '" & Replace(DescriçãoDoProduto, "'", "''") & "'"
        Return Consultar(MySql)
    End Function
    ''' <summary>
    ''' Returns every product with the given NCM as a List(Of Model.Produtos), or Nothing rather
    ''' than an empty list when none match, so callers must test for Nothing before iterating.
    ''' </summary>
    Public Function ConsultarProdutosPorNCM(ByVal ncm As String)

        MySql = "select  * from produtos where ncm='" & Replace(ncm, "'", "''") & "'"
        ' Uses the list helper instead of Consultar because one NCM can cover many products.
        Return ConsultarProdutosNCM(MySql)
    End Function
    ''' <summary>
    ''' Runs the given query and maps all rows, with the same connection handling as Consultar.
    ''' </summary>
    Private Function ConsultarProdutosNCM(ByVal mysql As String)

        
        '* Verifica a conexão com o Banco
        Conexao = New OleDbConnection(ConnectionString)
        '* Cria um Objeto para assimilar dados da Trazidos do Banco
        cmd = New OleDbCommand(mysql, Conexao)
        Try
            '* Abre Conexão
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader. The Finally block also
            ' closes Conexao directly, and it runs after the Return statements, so the connection
            ' is shut before the caller gets the result. That works because AtualizaCampos has
            ' already copied every column into the object.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' HasRows is tested first so an empty result yields Nothing instead of an empty list.
            If MyDR.HasRows = True Then
                Dim listagem As List(Of Model.Produtos) = New List(Of Model.Produtos)
                '* Apresenta o Resultado em telas
                While MyDR.Read
                    ' Each Read moves MyDR to the next row, and AtualizaCampos builds a new object
                    ' from it; three matching rows give a list of three.
                    listagem.Add(AtualizaCampos())
                End While
                Return listagem
            Else
                Return Nothing
            End If

            '* Tratamento de Excessões
        Catch ex As Exception
            ' Errors from opening, executing or reading are passed on to the caller; the Finally
            ' block below still closes the connection first.
            Throw ex
        Finally
            '* Fecha Conexão com o banco
            If Conexao.State = ConnectionState.Open Then
                '* Fecha Conexão
                Conexao.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Works like Consultar: runs the query and maps only the first row, or returns Nothing when
    ''' there is none.
    ''' </summary>
    Private Function ConsultarRegistros(ByVal mysql As String) 'Consultar produtos nota digitada

        '* Verifica a conexão com o Banco
        Conexao = New OleDbConnection(ConnectionString)
        '* Cria um Objeto para assimilar dados da Trazidos do Banco
        cmd = New OleDbCommand(mysql, Conexao)
        Try

            '* Abre Conexão
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Apresenta o Resultado na tela

            If MyDR.Read = True Then
                ' Only the first row is mapped; any further rows are left unread.
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

            '* Tratamento de Excessões
        Catch ex As Exception
            Throw ex
        Finally
            '* Fecha Conexão com o banco
            If Conexao.State = ConnectionState.Open Then
                '* Fecha Conexão
                Conexao.Close()
            End If
        End Try


    End Function


    ''' <summary>
    ''' Shared by the code and description lookups; runs the query in mysql and returns the first
    ''' row as a Model.Produtos, or Nothing when the result is empty.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String)

        '* Verifica a conexão com o Banco
        Conexao = New OleDbConnection(ConnectionString)

        '* Cria um Objeto para assimilar dados da Trazidos do Banco
        cmd = New OleDbCommand(mysql, Conexao)

        Try
            '* Abre Conexão
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            '* Apresenta o Resultado em telas
            If MyDR.Read = True Then
                ' Read returned True, so MyDR is positioned on the first row, which AtualizaCampos
                ' requires.
                Return AtualizaCampos()

            Else
                Return Nothing

            End If

            '* Tratamento de Excessões
        Catch ex As Exception
            Throw ex
        Finally
            '* Fecha Conexão com o banco
            If Conexao.State = ConnectionState.Open Then
                '* Fecha Conexão
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the current row of MyDR into a new Model.Produtos and replaces DBNull with a default
    ''' for each column. Text columns default to a single space, "" or "0"; numeric ones default to
    ''' 0, except CodBarrasCaixaQtde. Dates default to Date's default value. Each column is looked
    ''' up by name, so a renamed or absent column makes the reader's indexer throw.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim produto As Model.Produtos = New Model.Produtos()
        ' estoque_codigo, set first below, has no DBNull test, so a row with a null code makes
        ' CStr throw and the whole lookup fails.
        With produto
            '* popular objeto Produtos com resultado da base de dados

            .estoque_codigo = CStr(MyDR("estoque_codigo"))
            If IsDBNull(MyDR("estoque_descrição")) Then
                .estoque_descrição = " "
            Else
                ' Trim then append one space: "  Caneta  " becomes "Caneta ", and a null gives "
                ' ", so these text fields end in exactly one space.
                .estoque_descrição = Trim(CStr(MyDR("estoque_descrição"))) & " "
            End If
            If IsDBNull(MyDR("estoque_referência")) Then
                .estoque_referência = " "
            Else

                .estoque_referência = Trim(CStr(MyDR("estoque_referência"))) & " "
            End If
            If IsDBNull(MyDR("estoque_codbarras")) Then
                .estoque_CodBarras = " "
            Else
                .estoque_CodBarras = Trim(CStr(MyDR("estoque_codbarras"))) & " "
            End If
            If IsDBNull(MyDR("estoque_descrição2")) Then
                .estoque_descrição2 = " "
            Else
                .estoque_descrição2 = Trim(CStr(MyDR("estoque_descrição2"))) & " "
            End If
            If IsDBNull(MyDR("estoque_descrReduzida")) Then
                .estoque_DescrReduzida = " "
            Else
                ' Unlike the fields above, the reduced description is kept as stored, without Trim
                ' or the added space.
                .estoque_DescrReduzida = CStr(MyDR("estoque_descrReduzida"))
            End If
            If IsDBNull(MyDR("estoque_avista")) Then
                .estoque_avista = CDec(0)
            Else
                ' FormatNumber rounds to two decimals and renders the number as text in the
                ' current culture, and CDec parses it back in that same culture: 1234.567 becomes
                ' "1,234.57" under en-US and then 1234.57.
                .estoque_avista = CDec(FormatNumber(MyDR("estoque_avista"), 2))
            End If
            If IsDBNull(MyDR("estoque_tabela")) Then
                .estoque_tabela = CDec(0)
            Else
                .estoque_tabela = CDec(FormatNumber(MyDR("estoque_tabela"), 2))
            End If
            If IsDBNull(MyDR("estoque_promocao")) Then
                .estoque_promocao = CDec(0)
            Else
                .estoque_promocao = CDec(FormatNumber(MyDR("estoque_promocao"), 2))
            End If
            If IsDBNull(MyDR("estoque_desconto")) Then
                .estoque_desconto = CDec(0)
            Else
                .estoque_desconto = CDec(FormatNumber(MyDR("estoque_desconto"), 2))
            End If
            If IsDBNull(MyDR("estoque_ultqte")) Then
                ' CStr(0) gives the text "0", so a null last quantity reads as "0" rather than
                ' empty.
                .estoque_ultqte = CStr(0)
            Else
                .estoque_ultqte = CStr(MyDR("estoque_ultqte"))
            End If
            If IsDBNull(MyDR("estoque_Cadastro")) Then
                ' CDate(Nothing) yields Date's default value (DateTime.MinValue), which callers
                ' can test for to detect a missing registration date.
                .estoque_Cadastro = CDate(Nothing)
            Else
                .estoque_Cadastro = CDate(MyDR("estoque_Cadastro"))
            End If
            If IsDBNull(MyDR("estoque_icms")) Then
                .estoque_icms = CDec(0)

            Else
                ' ICMS is converted with CDec directly and keeps its stored precision, unlike the
                ' prices and margins rounded through FormatNumber; moeda, Pacote, comprar, the
                ' dimensions, DesctoMaximo and icmscompra follow the same rule.
                .estoque_icms = CDec(MyDR("estoque_icms"))

            End If
            If IsDBNull(MyDR("estoque_margem")) Then
                .estoque_margem = CDec(0)
            Else
                .estoque_margem = CDec(FormatNumber(MyDR("estoque_margem"), 2))
            End If
            If IsDBNull(MyDR("estoque_margem2")) Then
                .estoque_margem2 = CDec(0)
            Else
                .estoque_margem2 = CDec(FormatNumber(MyDR("estoque_margem2"), 2))
            End If
            If IsDBNull(MyDR("estoque_margem3")) Then
                .estoque_margem3 = CDec(0)
            Else
                .estoque_margem3 = CDec(FormatNumber(MyDR("estoque_margem3"), 2))
            End If
            If IsDBNull(MyDR("Percomissao")) Then
                .Percomissao = CDec(0)
            Else
                .Percomissao = CDec(FormatNumber(MyDR("Percomissao"), 2))
            End If
            If IsDBNull(MyDR("estoque_memo")) Then
                .estoque_memo = ""
            Else
                .estoque_memo = CStr(MyDR("estoque_memo"))
            End If
            If IsDBNull(MyDR("estoque_pesoliq")) Then
                .estoque_pesoliq = CDec(0)
            Else
                .estoque_pesoliq = CDec(FormatNumber(MyDR("estoque_pesoliq"), 2))
            End If
            If IsDBNull(MyDR("estoque_custoMédio")) Then
                .estoque_custoMédio = CDec(0)
            Else
                .estoque_custoMédio = CDec(FormatNumber(MyDR("estoque_custoMédio"), 2))
            End If
            If IsDBNull(MyDR("entradas")) Then
                .entradas = CDec(0)
            Else
                .entradas = CDec(FormatNumber(MyDR("entradas"), 2))
            End If
            If IsDBNull(MyDR("estoque_anterior")) Then
                .Estoque_Anterior = CDec(0)
            Else
                .Estoque_Anterior = CDec(FormatNumber(MyDR("estoque_anterior"), 2))
            End If
            If IsDBNull(MyDR("saídas")) Then
                .Saídas = CDec(0)
            Else
                .Saídas = CDec(FormatNumber(MyDR("saídas"), 2))
            End If
            If IsDBNull(MyDR("estoque_reserva")) Then
                .estoque_reserva = CDec(0)
            Else
                .estoque_reserva = CDec(FormatNumber(MyDR("estoque_reserva"), 2))
            End If
            If IsDBNull(MyDR("estoque_minimo")) Then
                .estoque_minimo = CDec(0)
            Else
                .estoque_minimo = CDec(FormatNumber(MyDR("estoque_minimo"), 2))
            End If
            If IsDBNull(MyDR("estoque_codfor")) Then
                .estoque_codfor = CStr(0)
            Else
                .estoque_codfor = CStr(MyDR("estoque_codfor"))
            End If
            If IsDBNull(MyDR("substmargem")) Then
                .SubstMargem = CStr(0)
            Else
                ' A null gives "0" with no trailing space, while a stored value is trimmed and
                ' gets one trailing space, so " 40" becomes "40 ".
                .SubstMargem = Trim(CStr(MyDR("substmargem"))) & " "
            End If
            If IsDBNull(MyDR("IcmsSubsttrib")) Then
                .IcmsSubsTTrib = CDec(0)
            Else
                .IcmsSubsTTrib = CDec(FormatNumber(MyDR("IcmsSubsttrib"), 2))

            End If
            If IsDBNull(MyDR("ncm")) Then
                .NCM = " "
            Else
                ' NCM is trimmed but, unlike the descriptions, gets no trailing space; a null
                ' still becomes " ".
                .NCM = Trim(MyDR("ncm"))

            End If

            If IsDBNull(MyDR("IcmsBaseCalc")) Then
                .IcmsBaseCalc = CDec(0)
            Else
                .IcmsBaseCalc = CDec(FormatNumber(MyDR("IcmsBaseCalc"), 2))
            End If
            If IsDBNull(MyDR("estoque_figura")) Then
                .estoque_figura = " "
            Else
                .estoque_figura = CStr(MyDR("estoque_figura"))
            End If

            ' AndAlso skips the comparison when the column is DBNull, so a null counts as
            ' inactive; the flag is True only when the stored value equals "1".
            If Not IsDBNull(MyDR("estoque_ativo")) AndAlso MyDR("estoque_ativo") = "1" Then
                .estoque_ativo = True
            Else
                .estoque_ativo = False
            End If

            ' Same rule as estoque_ativo: only a stored "1" marks the product for commission.
            If Not IsDBNull(MyDR("comissionar")) AndAlso MyDR("comissionar") = "1" Then
                .comissionar = True
            Else
                .comissionar = False
            End If

            If IsDBNull(MyDR("estoque_linha")) Then
                .estoque_linha = CStr(0)
            Else
                .estoque_linha = CStr(MyDR("estoque_linha"))
            End If
            If IsDBNull(MyDR("estoque_setor")) Then
                .estoque_setor = CStr(0)
            Else
                .estoque_setor = CStr(MyDR("estoque_setor"))
            End If
            If IsDBNull(MyDR("estoque_marca")) Then
                .estoque_marca = CStr(0)
            Else
                .estoque_marca = CStr(MyDR("estoque_marca"))
            End If
            If IsDBNull(MyDR("estoque_unidade")) Then
                ' A null unit falls back to "UN" instead of the "0" or blank used by the other
                ' text columns.
                .estoque_unidade = "UN"
            Else
                .estoque_unidade = CStr(MyDR("estoque_unidade"))
            End If
            If IsDBNull(MyDR("estoque_local")) Then
                .estoque_local = CStr(0)
            Else
                .estoque_local = CStr(MyDR("estoque_local"))
            End If
            If IsDBNull(MyDR("moeda")) Then
                .Moeda = CDec(0)
            Else
                .Moeda = CDec(MyDR("moeda"))
            End If
            If IsDBNull(MyDR("TipoProduto")) Then
                .TipoProduto = CStr(0)
            Else
                .TipoProduto = CStr(MyDR("TipoProduto"))
            End If
            If IsDBNull(MyDR("estoque_syneza")) Then
                .estoque_syneza = CStr(0)
            Else
                .estoque_syneza = CStr(MyDR("estoque_syneza"))
            End If
            If IsDBNull(MyDR("estoque_ultdata")) Then
                .estoque_ultdata = CDate(Nothing)
            Else
                .estoque_ultdata = CDate(MyDR("estoque_ultdata"))
            End If
            If IsDBNull(MyDR("Pacote")) Then
                .Pacote = CDec(0)
            Else
                .Pacote = CDec(MyDR("Pacote"))
            End If
            If IsDBNull(MyDR("comprar")) Then
                .comprar = CDec(0)
            Else
                .comprar = CDec(MyDR("comprar"))
            End If
            If IsDBNull(MyDR("sittributária")) Then
                .SitTributária = ""
            Else
                .SitTributária = CStr(MyDR("sittributária"))
            End If
            If IsDBNull(MyDR("tamanho")) Then
                .Tamanho = ""
            Else
                .Tamanho = CStr(MyDR("tamanho"))
            End If
            If IsDBNull(MyDR("cor")) Then
                .Cor = ""
            Else
                .Cor = CStr(MyDR("cor"))
            End If

            If IsDBNull(MyDR("descANP")) Then
                .DescANP = ""
            Else
                .DescANP = CStr(MyDR("descANP"))
            End If
            If IsDBNull(MyDR("Cubagem")) Then
                .Cubagem = CDec(0)
            Else
                .Cubagem = CDec(MyDR("Cubagem"))
            End If
            If IsDBNull(MyDR("Altura")) Then
                .Altura = CDec(0)
            Else
                .Altura = CDec(MyDR("Altura"))
            End If
            If IsDBNull(MyDR("Largura")) Then
                .Largura = CDec(0)
            Else
                .Largura = CDec(MyDR("Largura"))
            End If
            If IsDBNull(MyDR("Comprimento")) Then
                .Comprimento = CDec(0)
            Else
                .Comprimento = CDec(MyDR("Comprimento"))
            End If
            If IsDBNull(MyDR("DesctoMaximo")) Then
                .DesctoMaximo = CDec(0)
            Else
                .DesctoMaximo = CDec(MyDR("DesctoMaximo"))
            End If
            If IsDBNull(MyDR("CodBarrasCaixa")) Then
                .CodBarrasCaixa = ""
            Else
                .CodBarrasCaixa = CStr(MyDR("CodBarrasCaixa"))
            End If
            If IsDBNull(MyDR("CodBarrasCaixaQtde")) Then
                ' Defaults to 1, not 0, so a box barcode with no stored quantity counts as a
                ' single unit.
                .CodBarrasCaixaQtde = CDec(1)

            Else
                .CodBarrasCaixaQtde = CDec(MyDR("CodBarrasCaixaQtde"))
            End If
            If IsDBNull(MyDR("cest")) Then
                .cest = ""
            Else
                .cest = CStr(MyDR("cest"))
            End If
            If IsDBNull(MyDR("icmscompra")) Then
                .IcmsCompra = CDec(0)
            Else
                .IcmsCompra = CDec(MyDR("icmscompra"))
            End If
        End With
        ' The object is built entirely from the current row; the reader is not advanced here, so
        ' the caller decides whether to Read again.
        Return produto

    End Function

End Class
End Namespace
