Imports System.Data.OleDb
Imports System.Drawing.Image
Imports System.Drawing.Drawing2D

Namespace DAO
''' <summary>
''' Reads one product row from the produtos table through OleDb and copies it into a Model.Produtos
''' object, replacing each database null with a fixed default.
''' </summary>
Public Class Produtos

    ''' <summary>
    ''' Looks up a product by its code. The code is trimmed before binding, so " 123 " matches the
    ''' row whose code is "123". The result is the filled model, or Nothing when no row matches or
    ''' the query fails.
    ''' </summary>
    Public Function ConsultarProdutoPorCódigo(ByVal CódigoProduto As String)

        MySql = "select * from produtos where estoque_codigo= ?"
        Return Consultar(MySql, Trim(CódigoProduto))

    End Function

    ''' <summary>
    ''' Looks up a product by exact description, passed untrimmed. When several rows share a
    ''' description, only the first row the reader returns is converted.
    ''' </summary>
    Public Function ConsultarProdutoPorDescrição(ByVal DescriçãoDoProduto As String)

        MySql = "select * from produtos where estoque_descrição= ?"
        Return Consultar(MySql, DescriçãoDoProduto)

    End Function

    ''' <summary>
    ''' Runs the given one-parameter query and converts the first row. The connection, command and
    ''' reader are held in variables that live outside this method, so AtualizaCampos reads the same
    ''' reader that is opened here.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)

        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, not by name, so "@valor" only labels the value for
        ' the single ? in the query. A Nothing argument becomes an empty string, so the parameter
        ' always has a value.
        cmd.Parameters.AddWithValue("@valor", If(valor, ""))

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader also closes
            ' the connection.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read. AtualizaCampos must run here, before Finally closes the
            ' connection, because it pulls every field from the still-open reader. A Return inside
            ' Try still passes through Finally.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' After the message box the function ends without a Return, so it yields Nothing. That
            ' is the same result as a lookup with no match, so callers cannot tell the two apart.
            MsgBox("Erro: " & Err.Description)
        Finally
            ' Runs on every path, including after a Return, so the connection is closed whether a
            ' row was found, none was, or an error occurred.
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds a product model from the reader's current row. The precondition is that MyDR has just
    ''' returned True from Read. Each column is tested with IsDBNull first, because converting or
    ''' trimming a DBNull throws.
    ''' </summary>
    Private Function AtualizaCampos()

        Dim MProd As New Global.NotaFiscal.Model.Produtos

        ' Code and description have no null check, so a null in either column raises an exception
        ' that Consultar catches and reports.
        MProd.estoque_codigo = CStr(MyDR("estoque_codigo"))
        MProd.estoque_descrição = CStr(MyDR("estoque_descrição"))

        ' Several text columns are trimmed and then given one trailing space, so " AB12 " becomes
        ' "AB12 " and a null becomes a single space. Code that compares these values must allow
        ' for that space.
        If IsDBNull(MyDR("estoque_referência")) Then
            MProd.estoque_referência = " "
        Else
            MProd.estoque_referência = Trim(MyDR("estoque_referência")) & " "
        End If

        If IsDBNull(MyDR("estoque_codbarras")) Then
            MProd.estoque_CodBarras = ""
        Else
            MProd.estoque_CodBarras = Trim(MyDR("estoque_codbarras"))
        End If


        If IsDBNull(MyDR("estoque_descrição2")) Then
            MProd.estoque_descrição2 = " "
        Else
            MProd.estoque_descrição2 = Trim(MyDR("estoque_descrição2")) & " "
        End If

        If IsDBNull(MyDR("estoque_descrReduzida")) Then
            MProd.estoque_DescrReduzida = " "
        Else
            ' Unlike its neighbours, this value is assigned as read, without trimming or a
            ' trailing space.
            MProd.estoque_DescrReduzida = MyDR("estoque_descrReduzida")
        End If
        ' Price-like columns go through CDec, and a null becomes 0.
        If IsDBNull(MyDR("estoque_avista")) Then
            MProd.estoque_avista = 0.0
        Else
            MProd.estoque_avista = CDec(MyDR("estoque_avista"))
        End If

        If IsDBNull(MyDR("estoque_tabela")) Then
            MProd.estoque_tabela = 0.0
        Else
            MProd.estoque_tabela = CDec(MyDR("estoque_tabela"))
        End If

        If IsDBNull(MyDR("estoque_promocao")) Then
            MProd.estoque_promocao = 0.0
        Else
            MProd.estoque_promocao = CDec(MyDR("estoque_promocao"))
        End If

        If IsDBNull(MyDR("estoque_desconto")) Then
            MProd.estoque_desconto = 0.0
        Else
            MProd.estoque_desconto = CDec(MyDR("estoque_desconto"))
        End If

        If IsDBNull(MyDR("estoque_ultqte")) Then
            MProd.estoque_ultqte = 0
        Else
            MProd.estoque_ultqte = MyDR("estoque_ultqte")
        End If

        If IsDBNull(MyDR("estoque_cadastro")) Then : MProd.estoque_Cadastro = Nothing : Else : MProd.estoque_Cadastro = CDate(MyDR("estoque_cadastro")) : End If
        If IsDBNull(MyDR("estoque_icms")) Then : MProd.estoque_icms = 0.0 : Else : MProd.estoque_icms = CDec(MyDR("estoque_icms")) : End If

        If IsDBNull(MyDR("estoque_margem")) Then
            MProd.estoque_margem = 0.0
        Else
            MProd.estoque_margem = CDec(MyDR("estoque_margem"))
        End If

        If IsDBNull(MyDR("estoque_margem2")) Then
            MProd.estoque_margem2 = 0.0
        Else
            MProd.estoque_margem2 = CDec(MyDR("estoque_margem2"))
        End If

        If IsDBNull(MyDR("estoque_margem3")) Then
            MProd.estoque_margem3 = 0.0
        Else
            MProd.estoque_margem3 = CDec(MyDR("estoque_margem3"))

        End If

        If IsDBNull(MyDR("estoque_memo")) Then
            MProd.estoque_memo = 0
        Else
            MProd.estoque_memo = MyDR("estoque_memo")

        End If

        ' From here on, many columns use 0 as their null default. When a value is present, they
        ' receive the trimmed text plus a trailing space, so "12.5" becomes "12.5 ". The
        ' property's own type decides how that string is converted.
        If IsDBNull(MyDR("estoque_ultprazo")) Then
            MProd.estoque_ultprazo = 0
        Else
            MProd.estoque_ultprazo = Trim(MyDR("estoque_ultprazo")) & " "
        End If

        If IsDBNull(MyDR("estoque_pesoliq")) Then
            MProd.estoque_pesoliq = 0
        Else
            MProd.estoque_pesoliq = Trim(MyDR("estoque_pesoliq")) & " "
        End If

        If IsDBNull(MyDR("estoque_custoMédio")) Then
            MProd.estoque_custoMédio = 0
        Else
            MProd.estoque_custoMédio = Trim(MyDR("estoque_custoMédio")) & " "
        End If


        If IsDBNull(MyDR("entradas")) Then
            MProd.entradas = 0
        Else
            MProd.entradas = Trim(MyDR("entradas")) & " "
        End If


        If IsDBNull(MyDR("estoque_anterior")) Then
            MProd.Estoque_Anterior = 0
        Else
            MProd.Estoque_Anterior = Trim(MyDR("estoque_anterior")) & " "
        End If

        If IsDBNull(MyDR("saídas")) Then
            MProd.Saídas = 0
        Else
            MProd.Saídas = Trim(MyDR("saídas")) & " "
        End If


        If IsDBNull(MyDR("estoque_reserva")) Then
            MProd.estoque_reserva = 0
        Else
            MProd.estoque_reserva = Trim(MyDR("estoque_reserva")) & " "
        End If


        If IsDBNull(MyDR("estoque_minimo")) Then
            MProd.estoque_minimo = 0
        Else
            MProd.estoque_minimo = Trim(MyDR("estoque_minimo")) & " "
        End If

        If IsDBNull(MyDR("estoque_codfor")) Then
            MProd.estoque_codfor = 0
        Else
            MProd.estoque_codfor = Trim(MyDR("estoque_codfor")) & " "
        End If

        If IsDBNull(MyDR("substmargem")) Then
            MProd.SubstMargem = 0
        Else
            MProd.SubstMargem = Trim(MyDR("substmargem")) & " "
        End If

        If IsDBNull(MyDR("IcmsSubsttrib")) Then
            MProd.IcmsSubsTTrib = 0.0
        Else
            ' FormatNumber rounds to two decimals and returns a string in the current culture's
            ' format, group separators included. For example, 1234.5 gives "1,234.50" or
            ' "1.234,50".
            MProd.IcmsSubsTTrib = FormatNumber(MyDR("IcmsSubsttrib"), 2)

        End If
        If IsDBNull(MyDR("ncm")) Then
            MProd.NCM = " "
        Else
            MProd.NCM = Trim(MyDR("ncm"))
        End If
        If IsDBNull(MyDR("cest")) Then
            MProd.CEST = " "
        Else
            MProd.CEST = Trim(MyDR("cest"))
        End If

        If IsDBNull(MyDR("IcmsBaseCalc")) Then
            MProd.IcmsBaseCalc = 0.0
        Else
            MProd.IcmsBaseCalc = FormatNumber(MyDR("IcmsBaseCalc"), 2)
        End If

        If IsDBNull(MyDR("sittributária")) Then
            MProd.SitTributária = 0
        Else
            MProd.SitTributária = Trim(MyDR("sittributária")) & " "
        End If
        If IsDBNull(MyDR("estoque_figura")) Then
            MProd.estoque_figura = 0
        Else
            MProd.estoque_figura = Trim(MyDR("estoque_figura")) & " "
        End If

        ' AndAlso skips the comparison when the column is null. Only the text "1" counts as true,
        ' so "0", "S" or a null all give False.
        If Not IsDBNull(MyDR("estoque_ativo")) AndAlso MyDR("estoque_ativo") = "1" Then
            MProd.estoque_ativo = True

        Else
            MProd.estoque_ativo = False
        End If
        If Not IsDBNull(MyDR("comissionar")) AndAlso MyDR("comissionar") = "1" Then
            MProd.comissionar = True

        Else
            MProd.comissionar = False
        End If
        If IsDBNull(MyDR("estoque_linha")) Then
            MProd.estoque_linha = 0
        Else
            MProd.estoque_linha = Trim(MyDR("estoque_linha")) & " "
        End If
        If IsDBNull(MyDR("estoque_setor")) Then
            MProd.estoque_setor = 0
        Else
            MProd.estoque_setor = Trim(MyDR("estoque_setor")) & " "
        End If
        If IsDBNull(MyDR("estoque_marca")) Then
            MProd.estoque_marca = 0
        Else
            MProd.estoque_marca = Trim(MyDR("estoque_marca")) & " "
        End If
        If IsDBNull(MyDR("estoque_unidade")) Then
            ' A missing unit defaults to "UN" with no trailing space, while a stored unit gets
            ' one, so "KG" becomes "KG ".
            MProd.estoque_unidade = "UN"
        Else
            MProd.estoque_unidade = Trim(MyDR("estoque_unidade")) & " "
        End If
        If IsDBNull(MyDR("estoque_local")) Then
            MProd.estoque_local = 0
        Else
            MProd.estoque_local = Trim(MyDR("estoque_local")) & " "
        End If
        If IsDBNull(MyDR("moeda")) Then
            MProd.Moeda = 0.0
        Else
            MProd.Moeda = Trim(MyDR("moeda")) & " "
        End If
        If IsDBNull(MyDR("tipoproduto")) Then
            MProd.TipoProduto = 0
        Else
            MProd.TipoProduto = Trim(MyDR("tipoproduto")) & " "
        End If
        If IsDBNull(MyDR("estoque_syneza")) Then
            MProd.estoque_syneza = 0
        Else
            MProd.estoque_syneza = Trim(MyDR("estoque_syneza")) & " "
        End If
        If IsDBNull(MyDR("estoque_ultdata")) Then
            MProd.estoque_ultdata = Nothing
        Else
            ' The date is assigned as read, with no CDate conversion, unlike estoque_cadastro
            ' above.
            MProd.estoque_ultdata = MyDR("estoque_ultdata")
        End If

        If IsDBNull(MyDR("tributo")) Then
            MProd.Tributo = 0
        Else
            MProd.Tributo = Trim(MyDR("tributo"))
        End If
        If IsDBNull(MyDR("tributoST")) Then
            MProd.TributoST = 0
        Else
            ' The null test and the read use differently cased column names. The reader's name
            ' lookup falls back to a case-insensitive match, so both reach the same column.
            MProd.TributoST = Trim(MyDR("TributoST"))
        End If

        If IsDBNull(MyDR("combustível")) Then
            MProd.Combustível = ""
        Else
            MProd.Combustível = Trim(MyDR("combustível"))
        End If

        If IsDBNull(MyDR("DescANP")) Then
            MProd.DescANP = ""
        Else
            MProd.DescANP = Trim(MyDR("DescANP"))
        End If
        If IsDBNull(MyDR("substtributária")) Then
            MProd.SubstTributária = "0"
        Else
            MProd.SubstTributária = Trim(MyDR("substtributária"))
        End If

        If IsDBNull(MyDR("cstPis")) Then
            MProd.CstPis = ""
        Else
            MProd.CstPis = Trim(MyDR("cstPis"))
        End If
        If IsDBNull(MyDR("cstCofins")) Then
            MProd.CstCofins = ""
        Else
            MProd.CstCofins = Trim(MyDR("cstCofins"))
        End If
        If IsDBNull(MyDR("sittribIPI")) Then
            MProd.SitTribIpi = ""
        Else
            MProd.SitTribIpi = Trim(MyDR("sittribIPI"))
        End If
        ' These tax defaults are plain strings, and the two rate defaults below are written with a
        ' comma as the decimal separator.
        If IsDBNull(MyDR("IBS_CST")) Then
            MProd.IBS_CST = "000"
        Else
            MProd.IBS_CST = Trim(MyDR("IBS_CST"))
        End If
        If IsDBNull(MyDR("IBS_cClassTrib")) Then
            MProd.IBS_cClassTrib = "000001"
        Else
            MProd.IBS_cClassTrib = Trim(MyDR("IBS_cClassTrib"))
        End If
        If IsDBNull(MyDR("IBS_AliqIBS")) Then
            MProd.IBS_AliqIBS = "0,10"
        Else
            MProd.IBS_AliqIBS = Trim(MyDR("IBS_AliqIBS"))
        End If
        If IsDBNull(MyDR("IBS_AliqCBS")) Then
            MProd.IBS_ALiqCBS = "0,90"
        Else
            MProd.IBS_ALiqCBS = Trim(MyDR("IBS_AliqCBS"))
        End If
        If IsDBNull(MyDR("CBENEF")) Then
            MProd.CBenef = ""
        Else
            MProd.CBenef = Trim(MyDR("CBENEF"))
        End If



        ' The reader is not closed here. Consultar closes the connection in its Finally block
        ' after this model is returned.
        Return MProd
    End Function

End Class
End Namespace
