' Looks up one product by its stock code and maps the matching row into a Model_Produtos object.
' ConsultarProdutos builds the parameterized query, and Consulta opens a new OLE DB connection and
' runs the reader. On the first row, Consulta calls AtualizaCamposProdutos to copy the columns.
' The connection, command, reader and query text are held in the shared variables Conexao, cmd,
' MyDr1 and MySql. Because of that, AtualizaCamposProdutos only works while Consulta has MyDr1
' positioned on a row.
Option Explicit On
Imports System.Data.OleDb
Imports Caixa.CaixaModulo

Public Class DAO_Produtos


#Region "Rotinas de Consulta"
    ''' <summary>
    ''' Trims the code before binding, so " 00123 " is looked up as "00123". The caller gets Nothing
    ''' both when no row matches and when the read fails, and cannot tell the two apart.
    ''' </summary>
    Function ConsultarProdutos(ByVal NúmeroDoProduto As String) As Model_Produtos
        '-- Leitura dos Produtos
        MySql = "select * from produtos where estoque_codigo=? "
        Dim produtos As Model_Produtos = CType(Consulta(MySql, Trim(NúmeroDoProduto)), Model_Produtos)
        Return produtos
    End Function

    ''' <summary>
    ''' The return type is undeclared, so this yields an Object. On a row it returns the mapped
    ''' model. Otherwise it falls off its end, which gives Nothing, because there is no Return after
    ''' Read fails or after the Catch runs.
    ''' </summary>
    Private Function Consulta(ByVal mysql As String, ByVal codigo As String)


        Conexao = New OleDbConnection(ConnectionString)
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        cmd = New OleDbCommand(mysql, Conexao)
        ' OLE DB binds parameters by position to the ? placeholder, so the name @codigo is only a
        ' label.
        cmd.Parameters.AddWithValue("@codigo", codigo)
        MyDr1 = Nothing

        Try
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block still checks the connection state, in case the reader was never created.
            MyDr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDr1.Read Then

                ' The Return evaluates AtualizaCamposProdutos before Finally closes MyDr1, so
                ' every column is read while the reader is open. Only the first matching row is
                ' used.
                Return AtualizaCamposProdutos()
            End If

        Catch ex As Exception
            MsgBox("Ocorreram Erros Durante Leitura dos produtos. " & Err.Description)
        Finally
            If MyDr1 IsNot Nothing Then
                MyDr1.Close()
            End If

            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try


    End Function

    ''' <summary>
    ''' Must only be called after MyDr1.Read has returned True. Nulls are handled per column: text
    ''' becomes " " (one space), "" or Nothing, prices become 0, and some tax values become the text
    ''' "0".
    ''' </summary>
    Private Function AtualizaCamposProdutos()


        Dim Produtos As New Model_Produtos
        ' These columns have no null check. CStr on a DBNull raises an exception, which Consulta's
        ' Catch reports.
        Produtos.Codigo = CStr(MyDr1("estoque_codigo"))
        Produtos.Descricao = CStr(MyDr1("estoque_descrição"))
        Produtos.Referencia = CStr(MyDr1("estoque_referência"))

        If IsDBNull(MyDr1("estoque_codbarras")) Then
            Produtos.CodBarras = " "
        Else
            Produtos.CodBarras = CStr(MyDr1("estoque_codbarras"))
        End If

        If IsDBNull(MyDr1("estoque_descrição2")) Then
            Produtos.Descricao2 = " "
        Else
            ' Trims the value, then appends one trailing space, so "  Azul  " becomes "Azul ".
            Produtos.Descricao2 = Trim(CStr(MyDr1("estoque_descrição2"))) & " "
        End If

        If IsDBNull(MyDr1("estoque_descrReduzida")) Then
            Produtos.DescrReduzida = " "
        Else
            Produtos.DescrReduzida = CStr(MyDr1("estoque_descrReduzida"))
        End If

        If IsDBNull(MyDr1("estoque_avista")) Then
            Produtos.ValorAvista = 0
        Else
            ' FormatNumber rounds to two decimals as culture-formatted text, and CDec parses it
            ' back, so 7.256 becomes 7.26.
            Produtos.ValorAvista = CDec(FormatNumber(MyDr1("estoque_avista"), 2))
        End If

        If IsDBNull(MyDr1("estoque_tabela")) Then
            Produtos.ValorTabela = 0
        Else
            Produtos.ValorTabela = CDec(FormatNumber(MyDr1("estoque_tabela"), 2))
        End If

        If IsDBNull(MyDr1("estoque_promocao")) Then
            Produtos.ValorPromocao = 0
        Else
            Produtos.ValorPromocao = CDec(FormatNumber(MyDr1("estoque_promocao"), 2))
        End If

        Produtos.Desconto = CDec(FormatNumber(MyDr1("estoque_desconto"), 2))

        If IsDBNull(MyDr1("estoque_ultqte")) Then
            Produtos.UltQte = ""
        Else
            Produtos.UltQte = CStr(MyDr1("estoque_ultqte"))
        End If

        If IsDBNull(MyDr1("estoque_cadastro")) Then
            Produtos.Cadastro = ""
        Else
            Produtos.Cadastro = CStr(MyDr1("estoque_cadastro"))
        End If


        If IsDBNull(MyDr1("estoque_icms")) Then
            Produtos.Icms = ""
        Else
            Produtos.Icms = FormatNumber(MyDr1("estoque_icms"), 2)
        End If
        Produtos.Margem = FormatNumber(MyDr1("estoque_margem"), 2)
        Produtos.Margem2 = FormatNumber(MyDr1("estoque_margem2"), 2)
        Produtos.Margem3 = FormatNumber(MyDr1("estoque_margem3"), 2)


        If IsDBNull(MyDr1("estoque_memo")) Then
            Produtos.Memo = ""
        Else
            Produtos.Memo = CStr(MyDr1("estoque_memo"))
        End If

        If IsDBNull(MyDr1("estoque_ultprazo")) Then
            Produtos.UltPrazo = ""
        Else
            Produtos.UltPrazo = CStr(MyDr1("estoque_ultprazo"))
        End If

        If IsDBNull(MyDr1("estoque_pesoliq")) Then
            Produtos.pesoliq = ""
        Else
            Produtos.pesoliq = FormatNumber(MyDr1("estoque_pesoliq"), 2)
        End If

        ' Cost keeps five decimals, so 3.1234567 becomes 3.12346. The stock counts below are
        ' rounded to whole numbers and stored as text, so 10.6 becomes "11".
        Produtos.CustoMédio = CDec(FormatNumber(MyDr1("estoque_custoMédio"), 5))
        Produtos.Entradas = FormatNumber(MyDr1("entradas"), 0)
        Produtos.EstoqueAnterior = FormatNumber(MyDr1("estoque_anterior"), 0)
        Produtos.Saídas = FormatNumber(MyDr1("saídas"), 0)
        Produtos.EstoqueReserva = CStr(MyDr1("estoque_reserva"))
        Produtos.EstoqueMinimo = CStr(MyDr1("estoque_minimo"))


        If IsDBNull(MyDr1("estoque_codfor")) Then
            Produtos.CodFor = ""
        Else
            Produtos.CodFor = CStr(MyDr1("estoque_codfor"))
        End If

        If IsDBNull(MyDr1("substmargem")) Then
            Produtos.SubstMargem = CStr(0)
        Else
            ' Uses the same trim-plus-space rule as Descricao2, but a null becomes "0".
            Produtos.SubstMargem = Trim(CStr(MyDr1("substmargem"))) & " "
        End If

        If IsDBNull(MyDr1("IcmsSubsttrib")) Then
            Produtos.IcmsSubsTTrib = CStr(0)
        Else
            Produtos.IcmsSubsTTrib = FormatNumber(MyDr1("IcmsSubsttrib"), 2)
        End If

        If IsDBNull(MyDr1("ncm")) Then
            Produtos.NCM = " "
        Else
            Produtos.NCM = Trim(CStr(MyDr1("ncm")))
        End If

        If IsDBNull(MyDr1("IcmsBaseCalc")) Then
            Produtos.IcmsBaseCalc = CStr(0)
        Else
            Produtos.IcmsBaseCalc = FormatNumber(MyDr1("IcmsBaseCalc"), 2)
        End If

        If IsDBNull(MyDr1("sittributária")) Then
            Produtos.SitTributária = ""
        Else
            Produtos.SitTributária = Trim(CStr(MyDr1("sittributária")))
        End If

        If IsDBNull(MyDr1("estoque_figura")) Then
            Produtos.Figura = ""
        Else
            Produtos.Figura = CStr(MyDr1("estoque_figura"))
        End If

        ' Any value other than "1" gives False. Converting the Boolean to String stores "True" or
        ' "False", not "1" or "0".
        If MyDr1("estoque_ativo") = "1" Then
            Produtos.Ativo = CType(True, String)
        Else
            Produtos.Ativo = CType(False, String)
        End If

        If MyDr1("comissionar") = "1" Then
            Produtos.Comissionar = CType(True, String)
        Else
            Produtos.Comissionar = CType(False, String)
        End If
        Produtos.Linha = CStr(MyDr1("estoque_linha"))
        Produtos.Setor = CStr(MyDr1("estoque_setor"))
        Produtos.Marca = CStr(MyDr1("estoque_marca"))

        If IsDBNull(MyDr1("estoque_unidade")) Then
            Produtos.Unidade = ""
        Else
            Produtos.Unidade = CStr(MyDr1("estoque_unidade"))
        End If

        Produtos.Local = CStr(MyDr1("estoque_local"))
        Produtos.Moeda = CStr(MyDr1("moeda"))
        Produtos.Tipo = CStr(MyDr1("tipoproduto"))


        If IsDBNull(MyDr1("estoque_syneza")) Then
            Produtos.syneza = ""
        Else
            Produtos.syneza = CStr(MyDr1("estoque_syneza"))
        End If

        If IsDBNull(MyDr1("estoque_ultdata")) Then
            ' In these columns a null leaves the field as Nothing rather than an empty string, so
            ' code reading UltData, cfop, TributoST, Tributo or CEST must handle Nothing.
            Produtos.UltData = Nothing
        Else
            Produtos.UltData = CStr(MyDr1("estoque_ultdata"))
        End If

        If IsDBNull(MyDr1("cfop")) Then
            Produtos.cfop = Nothing
        Else
            Produtos.cfop = CStr(MyDr1("cfop"))
        End If

        If IsDBNull(MyDr1("TributoST")) Then
            Produtos.TributoST = Nothing
        Else
            Produtos.TributoST = CStr(MyDr1("TributoST"))
        End If

        If IsDBNull(MyDr1("Tributo")) Then
            Produtos.Tributo = Nothing
        Else
            Produtos.Tributo = CStr(MyDr1("Tributo"))
        End If

        If IsDBNull(MyDr1("CEST")) Then
            Produtos.CEST = Nothing
        Else
            Produtos.CEST = CStr(MyDr1("CEST"))
        End If


        If IsDBNull(MyDr1("cstpis")) Then
            Produtos.cstpis = ""
        Else
            Produtos.cstpis = CStr(MyDr1("cstpis"))
        End If

        If IsDBNull(MyDr1("cstCofins")) Then
            Produtos.cstCofins = ""
        Else
            Produtos.cstCofins = CStr(MyDr1("cstCofins"))
        End If

        Return Produtos


    End Function
#End Region

End Class
