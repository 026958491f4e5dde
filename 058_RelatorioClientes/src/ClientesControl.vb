''' <summary>
''' Builds two client reports from the filters on the relatorioClientes form, saves each as a PDF
''' under the application folder and opens it. Both methods turn every active filter into an SQL
''' fragment, appended to the shared complemento string, plus a positional OleDb parameter. Both
''' make sure each lookup table has a code-0 "Nao Catalogado" row, then run one joined query over
''' clients, addresses, phones and the four lookup tables. ShowPdfClientes lays out a landscape
''' listing with one block per client, and ShowEtiquetaClientes prints address labels in two
''' columns. They share module-level state (Conexao, Cmd, Mydr, Sql, Ordenar, complemento,
''' qtdeRegistros and the caption strings), clear Ordenar at the start and end, and in a Finally
''' block close the connection and reset qtdeRegistros.
''' </summary>
Public Class ClientesControl
    ''' <summary>
    ''' Produces the landscape listing. The join returns one row per client, address and phone
    ''' combination. The row with phone code 1 and address code 1 draws the client's full block.
    ''' Later rows with code 2 or 3 add a second phone, a second address or a third phone beside
    ''' that block. A new page with repeated headers starts once linha reaches 195.
    ''' </summary>
    Public Sub ShowPdfClientes()
        ' The wait cursor stays up while the query runs and the pages are built. It is set back to
        ' the default just before the save step on the path where rows were found.
        Cursor.Current = Cursors.WaitCursor
        ' One instance of each model is reused for every row. Each field used below is overwritten
        ' on every row with either the column value or a DBNull placeholder, so no value carries
        ' over from the previous row.
        Dim clientes As New ClientesModel
        Dim enderecos As New EnderecosModel
        Dim telefones As New TelefoneModel
        ' Ordenar is shared state, so it is cleared here and again at the end. The final query
        ' continues it with ",telefones.Codigo, enderecos.Codigo", which makes it a valid ORDER BY
        ' only when one of the four radio buttons is checked.
        Ordenar = ""
        If relatorioClientes.rdoCodigo.Checked Then
            Ordenar = "order by CodigoCliente"
        ElseIf relatorioClientes.rdoDescricao.Checked Then
            Ordenar = "order by RazaoSocial"
        ElseIf relatorioClientes.rdoCidade.Checked Then
            Ordenar = "order by Cidade"
        ElseIf relatorioClientes.rdoEstado.Checked Then
            Ordenar = "order by Estado"
        End If
        ' Page counter shown as "Página: n" on each row. It is incremented at every page break, so
        ' rows drawn after a break show the new number.
        Dim qtdeTotalPaginas As Integer = 1
        '---------------- Cria o objeto com o relatório------------------------
        Dim rep As New Root.Reports.Report(New Root.Reports.PdfFormatter)
        '---------------- Cria as FontDef (definição de fontes)------------------------
        Dim fdA1 As New Root.Reports.FontDef(rep, "Arial")
        Dim fpA2 As New Root.Reports.FontPropMM(fdA1, 2)
        Dim fpA4 As New Root.Reports.FontPropMM(fdA1, 4)
        '---------------- Cria a página-----------------------
        Dim page As New Root.Reports.Page(rep)
        ' The listing uses landscape pages. All x positions below run up to 285 mm, and the
        ' horizontal rules are 280 mm long starting at x 5.
        page.SetLandscape()
        Dim fontTimesRoman = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.TimesRoman)
        Dim fontCourier = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.Courier)
        ' The three pens are all black and differ only in width (0.6, 0.4 and 0.2 mm). penGray
        ' draws the two header rules, and penWidth draws the separator under each client block.
        Dim penRed = New Root.Reports.PenPropMM(rep, 0.6, Color.Black)
        Dim penGray = New Root.Reports.PenPropMM(rep, 0.4, Color.Black)
        Dim penWidth = New Root.Reports.PenPropMM(rep, 0.2, Color.Black)
        ' Sizes are in millimetres: fpF4 (2.4) for column headings and filter captions, fpC2 (2,
        ' bold) for data, fpF2 (3, bold) for the page number and total, and fpF1 (4) for the
        ' company name and title.
        Dim fpT4 = New Root.Reports.FontPropMM(fontTimesRoman, 6)
        Dim fpC2 = New Root.Reports.FontPropMM(fontTimesRoman, 2)
        Dim fpF4 = New Root.Reports.FontPropMM(fontTimesRoman, 2.4)
        Dim fpF2 = New Root.Reports.FontPropMM(fontTimesRoman, 3)
        Dim fpF1 = New Root.Reports.FontPropMM(fontTimesRoman, 4)
        ' These FontPropMM objects are mutable and shared by every string drawn with them. fpF2 is
        ' switched to non-bold around the page-number string and back to bold, so the final total
        ' still prints bold.
        fpT4.bBold = True
        fpF2.bBold = True
        fpC2.bBold = True
        ' linha is the vertical position in mm from the top of the page. With 22 as the base, the
        ' company name goes at 6, the title at 14, the filter captions at 25.5 and 29.5, and the
        ' column headings from 33.5 to 45.5.
        linha = 22
        page.AddLT_MM(5, 5, New Root.Reports.RepString(fpC2, DateTime.Now.ToShortDateString))
        page.AddLT_MM(5, 8, New Root.Reports.RepString(fpC2, DateTime.Now.ToShortTimeString))
        fpF1.bUnderline = True
        fpF1.bBold = True
        Dim e As New EmpresaModel
        ' The object created on the previous line is replaced by the loaded company record. Its
        ' Empresa text is reused as the page heading on every new page.
        e = carregaBancosControll.CarregaDBEmpresa
        ' AddCT_MM centres the company name horizontally on x 155, while the title is left-aligned
        ' at x 128. Both are underlined and bold through fpF1.
        page.AddCT_MM(155, linha - 16, New Root.Reports.RepString(fpF1, e.Empresa))
        page.AddLT_MM(128, linha - 8, New Root.Reports.RepString(fpF1, "Relatório de Clientes"))
        ' Only underline is switched off. fpF1 stays bold, and the page-break code sets both flags
        ' again before reusing it.
        fpF1.bUnderline = False

        ' OleDb binds "?" placeholders by position, not by name. Every parameter must therefore be
        ' added in the same order as its "?" is appended to complemento. All filters below append
        ' their text and their parameters together to keep that pairing.
        Dim parametros As New List(Of OleDb.OleDbParameter)
        ' complemento is shared and built fresh on each call. Every fragment starts with "and",
        ' because the query places it after the fixed join conditions.
        complemento = ""

        ' When both e-mail boxes or neither are checked, no e-mail filter is added. Only "Com
        ' Email" alone keeps non-empty e-mails, and only "Sem Email" alone keeps empty ones.
        If relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked Then
        ElseIf relatorioClientes.ckbComEmail.Checked = False And relatorioClientes.ckbSemEmail.Checked = False Then
        ElseIf relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked Then
        ElseIf relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked = False Then
            complemento = complemento & "and Email <> '' "
        ElseIf relatorioClientes.ckbSemEmail.Checked And relatorioClientes.ckbComEmail.Checked = False Then
            complemento = complemento & "and Email = '' "
        End If

        ' Each caption string is cleared before its filter is checked, so an unchecked filter
        ' contributes nothing to the two caption lines printed under the title.
        codigo = ""

        If relatorioClientes.ckbCodigo.Checked Then
            ' The caption shows the raw text typed in the boxes. The SQL parameters below receive
            ' Val of that text instead, so the two can differ: "12abc" prints as typed but filters
            ' as 12, and an empty box filters as 0.
            codigo = "/ Código: " & relatorioClientes.txtCod1.Text & " até " & relatorioClientes.txtCod2.Text & "/"
            complemento = complemento & "and CodigoCliente between ? and ?"
            parametros.Add(New OleDb.OleDbParameter("cod1", Val(relatorioClientes.txtCod1.Text)))
            parametros.Add(New OleDb.OleDbParameter("cod2", Val(relatorioClientes.txtCod2.Text)))
        Else
        End If

        cep = ""

        If relatorioClientes.ckbCEP.Checked Then
            cep = "/ Cep: " & relatorioClientes.txtCEP1.Text & " até " & relatorioClientes.txtCEP2.Text & "/"
            ' CEP is bound as text, so BETWEEN compares strings. The range is inclusive at both
            ' ends and follows character order, not numeric order.
            complemento = complemento & " and CEP between ? and ?"
            parametros.Add(New OleDb.OleDbParameter("cep1", relatorioClientes.txtCEP1.Text))
            parametros.Add(New OleDb.OleDbParameter("cep2", relatorioClientes.txtCEP2.Text))
        Else
        End If

        compraram = ""

        If relatorioClientes.ckbCompraram.Checked Then
            compraram = "/ Compraram:" & relatorioClientes.txtCompraram1.Text & " até " & relatorioClientes.txtCompraram2.Text & "/"
            ' Both dates are passed as the text typed in the boxes and run through format(?,
            ' 'yyyy-MM-dd') in the database. UltCompra is then compared against those strings,
            ' inclusive at both ends.
            complemento = complemento & " And UltCompra >= format(?, 'yyyy-MM-dd') and UltCompra <= format(?, 'yyyy-MM-dd')"
            parametros.Add(New OleDb.OleDbParameter("compraram1", relatorioClientes.txtCompraram1.Text))
            parametros.Add(New OleDb.OleDbParameter("compraram2", relatorioClientes.txtCompraram2.Text))
        Else
        End If

        fclassificacao = ""

        If relatorioClientes.ckbClassificacao.Checked Then
            fclassificacao = "/ Classificação: " & relatorioClientes.cboxClassificacao.Text
            ' The classification, segment, situation and region filters match on the description
            ' column of the joined lookup table, using the text shown in each combo box, not the
            ' client's stored code.
            complemento = complemento & " And classificação.class_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("classificacao", relatorioClientes.cboxClassificacao.Text))
        Else
        End If

        fseguimento = ""

        If relatorioClientes.ckbSeguimento.Checked Then
            fseguimento = "/ Seguimento: " & relatorioClientes.cboxSeguimento.Text
            complemento = complemento & " And seguimento.seg_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("seguimento", relatorioClientes.cboxSeguimento.Text))
        Else
        End If

        fsituacao = ""

        If relatorioClientes.ckbSituacao.Checked Then
            fsituacao = "/ Situação: " & relatorioClientes.cboxSituacao.Text
            complemento = complemento & " And Situação.Sit_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("situacao", relatorioClientes.cboxSituacao.Text))
        Else
        End If

        fregiao = ""

        If relatorioClientes.ckbRegiao.Checked Then
            fregiao = "/ Região: " & relatorioClientes.cboxRegiao.Text
            complemento = complemento & " And Regiao.Descricao = ?"
            parametros.Add(New OleDb.OleDbParameter("regiao", relatorioClientes.cboxRegiao.Text))
        Else
        End If

        fcidade = ""

        If relatorioClientes.ckbCidade.Checked Then
            fcidade = "/ Cidade: " & relatorioClientes.cboxCidade.Text
            ' The city and state filters compare the address columns directly. With several
            ' addresses per client, only the address rows that match remain in the join.
            complemento = complemento & " And Cidade = ?"
            parametros.Add(New OleDb.OleDbParameter("cidade", relatorioClientes.cboxCidade.Text))
        Else
        End If

        festado = ""

        If relatorioClientes.ckbEstado.Checked Then
            festado = "/ Estado: " & relatorioClientes.cboxEstado.Text
            complemento = complemento & " And Estado = ?"
            parametros.Add(New OleDb.OleDbParameter("estado", relatorioClientes.cboxEstado.Text))
        Else
        End If

        naocompraram = ""

        If relatorioClientes.ckbNaoCompraram.Checked Then
            naocompraram = "/ NaoCompraram: " & relatorioClientes.txtNaoCompraram1.Text & " até " & relatorioClientes.txtNaoCompraram2.Text
            ' Unlike the "Compraram" range, this keeps rows whose UltCompra is strictly before the
            ' first date and strictly after the second date. Both bounds are exclusive.
            complemento = complemento & " And UltCompra < format(?, 'yyyy-MM-dd') and UltCompra > format(?, 'yyyy-MM-dd') "
            parametros.Add(New OleDb.OleDbParameter("naocompraram1", relatorioClientes.txtNaoCompraram1.Text))
            parametros.Add(New OleDb.OleDbParameter("naocompraram2", relatorioClientes.txtNaoCompraram2.Text))
        Else
        End If

        ' The person-type filter is added only when exactly one of the two boxes is checked. Both
        ' or neither leaves the type unfiltered.
        If relatorioClientes.CheckFisica.Checked = True And relatorioClientes.CheckJuridica.Checked = False Then
            complemento = complemento & " And pessoa = 'F' "
        ElseIf relatorioClientes.CheckFisica.Checked = False And relatorioClientes.CheckJuridica.Checked = True Then
            complemento = complemento & " And pessoa = 'J' "
        End If

        ' The filter captions are split over two lines, 4 mm apart. Each caption carries its own
        ' "/ " prefix, so they read as a slash-separated list. ultimacompra is printed as it
        ' stands and is not assigned in this method.
        page.AddLT_MM(5, linha + 3.5, New Root.Reports.RepString(fpF4, codigo & cep & compraram & fclassificacao & fseguimento & fsituacao))
        page.AddLT_MM(5, linha + 7.5, New Root.Reports.RepString(fpF4, fregiao & fcidade & festado & ultimacompra & naocompraram))

        ' Header layout: a rule at y 32, the main column headings at 33.5, the address and phone
        ' labels at 37.5 and 41.5, and the region/classification row at 45.5. A second rule
        ' follows at y 49.
        page.AddLT_MM(5, 32, New Root.Reports.RepLineMM(penGray, 280, 0))
        page.AddLT_MM(5, linha + 11.5, New Root.Reports.RepString(fpF4, "Codigo"))
        page.AddLT_MM(19, linha + 11.5, New Root.Reports.RepString(fpF4, "Nome"))
        page.AddLT_MM(100, linha + 11.5, New Root.Reports.RepString(fpF4, "Sobrenome"))
        page.AddLT_MM(135, linha + 11.5, New Root.Reports.RepString(fpF4, "Cnpj/Cpf"))
        page.AddLT_MM(167, linha + 11.5, New Root.Reports.RepString(fpF4, "RG/IE"))
        page.AddLT_MM(192, linha + 11.5, New Root.Reports.RepString(fpF4, "E-mail"))
        page.AddLT_MM(238, linha + 11.5, New Root.Reports.RepString(fpF4, "E-mail nfe"))
        page.AddLT_MM(19, linha + 15.5, New Root.Reports.RepString(fpC2, "Endereço"))
        page.AddLT_MM(19, linha + 19.5, New Root.Reports.RepString(fpC2, "Telefone"))
        page.AddLT_MM(19, linha + 23.5, New Root.Reports.RepString(fpC2, "Região"))
        page.AddLT_MM(100, linha + 23.5, New Root.Reports.RepString(fpC2, "Classificação"))
        page.AddLT_MM(135, linha + 23.5, New Root.Reports.RepString(fpC2, "Seguimento"))
        page.AddLT_MM(167, linha + 23.5, New Root.Reports.RepString(fpC2, "Situação"))
        page.AddLT_MM(192, linha + 23.5, New Root.Reports.RepString(fpC2, "UltCompra"))


        ' The first client block starts at y 50, just under the second header rule.
        linha = 50
        'Segundo Traço
        page.AddLT_MM(5, 49, New Root.Reports.RepLineMM(penGray, 280, 0))

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA CLASSIFICAÇÃO, se não existir o REGISTRO "0"
        If Conexao.State = ConnectionState.Closed Then
            Conexao.Open()
        End If
        ' The main query joins clients to the lookup tables with plain equality. A client whose
        ' classification, segment, situation or region code is 0 would drop out of the report
        ' unless a row with code 0 exists, so one is inserted when it is missing.
        Sql = "select * from classificação where class_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            ' For "SQL" databases the insert leaves the code column to the database and supplies
            ' only the description. For other databases it writes code 0 explicitly.
            If TipoBcoDados = "SQL" Then
                Sql = "insert into classificação(class_descrição)"
                Sql = Sql & "values ('Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into classificação(class_codigo, class_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA SEGUIMENTO, se não existir o REGISTRO "0"
        Sql = "select * from seguimento where seg_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into seguimento( seg_descrição)"
                Sql = Sql & "values (  'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into seguimento(seg_codigo, seg_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA SITUAÇÃO, se não existir o REGISTRO "0"
        Sql = "select * from Situação where Sit_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into Situação(Sit_descrição)"
                Sql = Sql & "values ( 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into Situação(Sit_codigo, Sit_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA REGIAO, se não existir o REGISTRO "0"
        Sql = "select * from regiao where codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                ' Unlike the other three lookups, the region row is inserted with codigo 0 in both
                ' branches.
                Sql = "insert into regiao(codigo, descricao)"
                Sql = Sql & "values (0, 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into regiao(codigo, descricao)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        ' The notes and name filters are wrapped in % for a LIKE substring match on the trimmed
        ' text. They are appended after all earlier fragments and parameters, so the positional
        ' order still lines up.
        If relatorioClientes.TxtObsContendo.Text.Trim <> "" Then
            complemento = complemento & " and anotações like ?"
            parametros.Add(New OleDb.OleDbParameter("obs", "%" & relatorioClientes.TxtObsContendo.Text.Trim & "%"))

        End If

        If relatorioClientes.txtNomeContendo.Text.Trim <> "" Then
            complemento = complemento & " and razaosocial  like ?"
            parametros.Add(New OleDb.OleDbParameter("nome", "%" & relatorioClientes.txtNomeContendo.Text.Trim & "%"))

        End If

        ' The two branches differ only in syntax. The SQL branch writes aliases without AS. The
        ' other branch uses AS and applies cint to the client's lookup columns so they compare as
        ' integers with the lookup codes.
        If TipoBcoDados = "SQL" Then
            'Verifica se o banco é SQL OU ACCESS para selecionar a tabela corretamente
            Sql = "select CodigoCliente  [Código], RazaoSocial Nome, Sobrenome, CgcCpf  [Cnpj/Cpf], Rg_inscr  [RG/IE], Email  [E-mail], emailnfe  [E-mail nfe], UltCompra, enderecos.Codigo  CodEnd, Rua  [Endereço], Numero, Complemento, Bairro, Cidade, CEP, Estado, CodMunicípio  [IBGE], telefones.Codigo  CodTel, Telefone, classificação.class_descrição  [Classificação] ,seguimento.seg_descrição  [Seguimento], Situação.Sit_descrição  [Situação],   Regiao.Descricao  [Região] "
            Sql = Sql & "from clientes, enderecos, telefones,classificação,seguimento, Situação, Regiao "
            ' The result has one row per client, address and phone where both share the client
            ' code. Ties are ordered by phone code and then address code, so with Ordenar by
            ' CodigoCliente a client's rows arrive as (1,1), (1,2), (2,1), (2,2) for phone and
            ' address codes.
            Sql = Sql & "where clientes.CodigoCliente = enderecos.CodCli and clientes.CodigoCliente = telefones.CodCli and telefones.CodCli = enderecos.CodCli and clientes.classificação = classificação.class_codigo and clientes.seguimento = seguimento.seg_codigo and clientes.situação = Situação.Sit_codigo and clientes.Regiao = Regiao.codigo and clientes.CodigoCliente <> 0 " & complemento & " " & Ordenar & ",telefones.Codigo, enderecos.Codigo"
        Else
            'Verifica se o banco é SQL OU ACCESS para selecionar a tabela corretamente
            Sql = "select CodigoCliente as [Código], RazaoSocial as Nome, Sobrenome, CgcCpf as [Cnpj/Cpf], Rg_inscr as [RG/IE], Email as [E-mail], emailnfe as [E-mail nfe], UltCompra, enderecos.Codigo as CodEnd, Rua as [Endereço], Numero, Complemento, Bairro, Cidade, CEP, Estado, CodMunicípio as [IBGE], telefones.Codigo as CodTel, Telefone, classificação.class_descrição as [Classificação] ,seguimento.seg_descrição as [Seguimento], Situação.Sit_descrição as [Situação],   Regiao.Descricao as [Região] "
            Sql = Sql & "from clientes, enderecos, telefones,classificação,seguimento, Situação, Regiao "
            Sql = Sql & "where clientes.CodigoCliente = enderecos.CodCli and clientes.CodigoCliente = telefones.CodCli and telefones.CodCli = enderecos.CodCli and cint(clientes.classificação) = classificação.class_codigo and cint(clientes.seguimento) = seguimento.seg_codigo and cint(clientes.situação) = Situação.Sit_codigo and cint(clientes.Regiao) = Regiao.codigo and clientes.CodigoCliente <> 0 " & complemento & " " & Ordenar & ",telefones.Codigo, enderecos.Codigo"

        End If
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        ' Parameter names are ignored by OleDb. The array order set by the filter blocks above
        ' decides which "?" each value fills.
        Cmd.Parameters.AddRange(parametros.ToArray)

        Try
            ' CloseConnection ties the connection's lifetime to this reader. The Finally block
            ' still closes the connection if it remains open after an exception.
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Mydr.HasRows Then
                ' paginaBloco and linhaBloco remember the page and the position just below the
                ' last full block. Second and third phones and addresses are written there even if
                ' linha has since moved on or a new page has begun.
                Dim paginaBloco As Root.Reports.Page = page
                Dim linhaBloco As Double = linha
                Do While Mydr.Read
                    ' This counts joined rows, not distinct clients. A client with two phones and
                    ' two addresses adds 4 to the total printed at the end.
                    qtdeRegistros += 1
                    ' For DBNull, text fields receive the number 0, which then prints as "0" in
                    ' the report. Only UltCompra gets a distinct placeholder.
                    If IsDBNull(Mydr("Código")) Then
                        clientes.CodigoCliente = 0
                    Else
                        clientes.CodigoCliente = Mydr("Código")
                    End If
                    If IsDBNull(Mydr("Nome")) Then
                        clientes.RazaoSocial = 0
                    Else
                        clientes.RazaoSocial = Mydr("Nome")
                    End If
                    If IsDBNull(Mydr("Sobrenome")) Then
                        clientes.Sobrenome = 0
                    Else
                        clientes.Sobrenome = Mydr("Sobrenome")
                    End If
                    If IsDBNull(Mydr("Cnpj/Cpf")) Then
                        clientes.CgcCpf = 0
                    Else
                        clientes.CgcCpf = Mydr("Cnpj/Cpf")
                    End If
                    If IsDBNull(Mydr("RG/IE")) Then
                        clientes.Rg_inscr = 0
                    Else
                        clientes.Rg_inscr = Mydr("RG/IE")
                    End If
                    If IsDBNull(Mydr("E-mail")) Then
                        clientes.Email = 0
                    Else
                        clientes.Email = Mydr("E-mail")
                    End If
                    If IsDBNull(Mydr("E-mail nfe")) Then
                        clientes.emailNfe = 0
                    Else
                        clientes.emailNfe = Mydr("E-mail nfe")
                    End If
                    ' A missing last-purchase date shows as "- - - - " in the UltCompra column.
                    If IsDBNull(Mydr("UltCompra")) Then
                        clientes.UltCompra = "- - - - "
                    Else
                        clientes.UltCompra = Mydr("UltCompra")
                    End If
                    If IsDBNull(Mydr("Classificação")) Then
                        clientes.classificação = 0
                    Else
                        clientes.classificação = Mydr("Classificação")
                    End If
                    If IsDBNull(Mydr("Seguimento")) Then
                        clientes.seguimento = 0
                    Else
                        clientes.seguimento = Mydr("Seguimento")
                    End If
                    If IsDBNull(Mydr("Situação")) Then
                        clientes.Situação = 0
                    Else
                        clientes.Situação = Mydr("Situação")
                    End If
                    If IsDBNull(Mydr("Região")) Then
                        clientes.Regiao = 0
                    Else
                        clientes.Regiao = Mydr("Região")
                    End If
                    'segunda tabela
                    If IsDBNull(Mydr("CodEnd")) Then
                        enderecos.Codigo = 0
                    Else
                        enderecos.Codigo = Mydr("CodEnd")
                    End If
                    If IsDBNull(Mydr("Endereço")) Then
                        enderecos.Rua = 0
                    Else
                        enderecos.Rua = Mydr("Endereço")
                    End If
                    If IsDBNull(Mydr("Numero")) Then
                        enderecos.Numero = 0
                    Else
                        enderecos.Numero = Mydr("Numero")
                    End If
                    If IsDBNull(Mydr("Complemento")) Then
                        enderecos.Complemento = 0
                    Else
                        enderecos.Complemento = Mydr("Complemento")
                    End If
                    If IsDBNull(Mydr("Bairro")) Then
                        enderecos.Bairro = 0
                    Else
                        enderecos.Bairro = Mydr("Bairro")
                    End If
                    If IsDBNull(Mydr("Cidade")) Then
                        enderecos.Cidade = 0
                    Else
                        enderecos.Cidade = Mydr("Cidade")
                    End If
                    If IsDBNull(Mydr("CEP")) Then
                        enderecos.CEP = 0
                    Else
                        enderecos.CEP = Mydr("CEP")
                    End If
                    If IsDBNull(Mydr("Estado")) Then
                        enderecos.Estado = 0
                    Else
                        enderecos.Estado = Mydr("Estado")
                    End If
                    If IsDBNull(Mydr("IBGE")) Then
                        enderecos.CodMunicípio = 0
                    Else
                        enderecos.CodMunicípio = Mydr("IBGE")
                    End If
                    'tercera tabela
                    If IsDBNull(Mydr("CodTel")) Then
                        telefones.Codigo = 0
                    Else
                        telefones.Codigo = Mydr("CodTel")
                    End If
                    If IsDBNull(Mydr("Telefone")) Then
                        telefones.Telefone = 0
                    Else
                        telefones.Telefone = Mydr("Telefone")
                    End If
                    ' The page label is drawn at the top right on every row, onto the current
                    ' page, using the count at that moment.
                    fpF2.bBold = False
                    page.AddRT_MM(285, 8, New Root.Reports.RepString(fpF2, "Página: " & qtdeTotalPaginas))
                    fpF2.bBold = True
                    ' Only pair (1,1) prints the full block. Every later pair for the same client
                    ' writes relative to linhaBloco, the linha just past the block, on its page.
                    If telefones.Codigo = 1 And enderecos.Codigo = 1 Then
                        ' Block layout relative to linha: client code at +4, name and the other
                        ' header fields at +2, address at +6, phone at +10, the
                        ' region/classification row at +14 and the separator at +17. Name, surname
                        ' and e-mails are cut with Mid to fit their columns.
                        page.AddLT_MM(5, linha + 4, New Root.Reports.RepString(fpC2, clientes.CodigoCliente))
                        page.AddLT_MM(17, linha + 2, New Root.Reports.RepString(fpC2, Mid(clientes.RazaoSocial, 1, 42)))
                        page.AddLT_MM(100, linha + 2, New Root.Reports.RepString(fpC2, Mid(clientes.Sobrenome, 1, 16)))
                        page.AddLT_MM(135, linha + 2, New Root.Reports.RepString(fpC2, clientes.CgcCpf))
                        page.AddLT_MM(167, linha + 2, New Root.Reports.RepString(fpC2, clientes.Rg_inscr))
                        page.AddLT_MM(192, linha + 2, New Root.Reports.RepString(fpC2, Mid(clientes.Email, 1, 29)))
                        page.AddLT_MM(238, linha + 2, New Root.Reports.RepString(fpC2, Mid(clientes.emailNfe, 1, 30)))
                        ' The full address is joined into one string and cut at 85 characters.
                        ' Anything longer is dropped, not wrapped.
                        page.AddLT_MM(17, linha + 6, New Root.Reports.RepString(fpC2, Mid(enderecos.Rua & ", " & enderecos.Numero & ", " & enderecos.Complemento & " - " & enderecos.Bairro & " - " & enderecos.Cidade & "  CEP: " & enderecos.CEP & "  " & enderecos.Estado & "   IBGE: " & enderecos.CodMunicípio, 1, 85)))
                        page.AddLT_MM(17, linha + 10, New Root.Reports.RepString(fpC2, "Telefone: " & telefones.Telefone))
                        page.AddLT_MM(17, linha + 14, New Root.Reports.RepString(fpC2, Mid(clientes.Regiao, 1, 42)))
                        page.AddLT_MM(100, linha + 14, New Root.Reports.RepString(fpC2, Mid(clientes.classificação, 1, 20)))
                        page.AddLT_MM(135, linha + 14, New Root.Reports.RepString(fpC2, clientes.seguimento))
                        page.AddLT_MM(167, linha + 14, New Root.Reports.RepString(fpC2, clientes.Situação))
                        page.AddLT_MM(192, linha + 14, New Root.Reports.RepString(fpC2, clientes.UltCompra))
                        page.AddLT_MM(5, linha + 17, New Root.Reports.RepLineMM(penWidth, 280, 0))
                        ' Each block takes 16 mm, so successive blocks start at 50, 66, 82 and so
                        ' on. linhaBloco is then set to the new linha for the extra phones and
                        ' addresses that follow.
                        linha = linha + 16
                        paginaBloco = page
                        linhaBloco = linha
                    ElseIf telefones.Codigo = 2 Or enderecos.Codigo = 2 Then
                        If telefones.Codigo = 2 And enderecos.Codigo = 2 Then
                        Else
                            If telefones.Codigo = 2 Then
                                ' linhaBloco - 6 is the block's phone line. For a block drawn at 50,
                                ' linhaBloco is 66 and 66 - 6 = 60 = 50 + 10, so this lands beside
                                ' "Telefone:" at x 70.
                                paginaBloco.AddLT_MM(70, linhaBloco - 6, New Root.Reports.RepString(fpC2, "Telefone 2: " & telefones.Telefone))
                            End If
                            If enderecos.Codigo = 2 Then
                                ' linhaBloco - 10 is the block's address line. With the same numbers,
                                ' 66 - 10 = 56 = 50 + 6, so the second address is printed to the
                                ' right of the first one at x 135.
                                paginaBloco.AddLT_MM(135, linhaBloco - 10, New Root.Reports.RepString(fpC2, Mid("Endereço 2: " & enderecos.Rua & ", " & enderecos.Numero & ", " & enderecos.Complemento & " - " & enderecos.Bairro & " - " & enderecos.Cidade & "  CEP: " & enderecos.CEP & "  " & enderecos.Estado & "   IBGE: " & enderecos.CodMunicípio, 1, 105)))
                            End If
                        End If
                        ' After nine blocks, linha is 50 + 16 × 9 = 194, which is below the 195
                        ' break point. A code-2 row arriving then bumps it to 195 so the check
                        ' below starts a new page before the next block. If a (1,1) row comes next
                        ' instead, a tenth block is drawn at 194 and reaches 211.
                        If linha = 194 Then
                            linha = linha + 1
                        End If

                    ElseIf telefones.Codigo = 3 Or enderecos.Codigo = 3 Then
                        If telefones.Codigo = 3 Then
                            paginaBloco.AddLT_MM(123, linhaBloco - 6, New Root.Reports.RepString(fpC2, "Telefone 3: " & telefones.Telefone))
                        End If
                    ElseIf telefones.Codigo > 3 Or enderecos.Codigo > 3 Then
                    End If
                    ' Page break: the new page repeats the date, time, company, title and column
                    ' headings, and linha restarts at 50. The filter captions are not repeated.
                    If linha >= 195 Then
                        page = New Root.Reports.Page(rep)
                        page.SetLandscape()
                        linha = 22
                        page.AddLT_MM(5, 5, New Root.Reports.RepString(fpC2, DateTime.Now.ToShortDateString))
                        page.AddLT_MM(5, 8, New Root.Reports.RepString(fpC2, DateTime.Now.ToShortTimeString))
                        fpF1.bUnderline = True
                        fpF1.bBold = True
                        ' The company record loaded at the start is reused, so the database is not
                        ' queried again for each page.
                        page.AddCT_MM(155, linha - 16, New Root.Reports.RepString(fpF1, e.Empresa))
                        page.AddLT_MM(128, linha - 8, New Root.Reports.RepString(fpF1, "Relatório de Clientes"))
                        fpF1.bUnderline = False

                        page.AddLT_MM(5, 32, New Root.Reports.RepLineMM(penGray, 280, 0))
                        page.AddLT_MM(5, linha + 11.5, New Root.Reports.RepString(fpF4, "Codigo"))
                        page.AddLT_MM(19, linha + 11.5, New Root.Reports.RepString(fpF4, "Nome"))
                        page.AddLT_MM(100, linha + 11.5, New Root.Reports.RepString(fpF4, "Sobrenome"))
                        page.AddLT_MM(135, linha + 11.5, New Root.Reports.RepString(fpF4, "Cnpj/Cpf"))
                        page.AddLT_MM(167, linha + 11.5, New Root.Reports.RepString(fpF4, "RG/IE"))
                        page.AddLT_MM(192, linha + 11.5, New Root.Reports.RepString(fpF4, "E-mail"))
                        page.AddLT_MM(238, linha + 11.5, New Root.Reports.RepString(fpF4, "E-mail nfe"))

                        page.AddLT_MM(19, linha + 15.5, New Root.Reports.RepString(fpC2, "Endereço"))
                        page.AddLT_MM(19, linha + 19.5, New Root.Reports.RepString(fpC2, "Telefone"))
                        page.AddLT_MM(19, linha + 23.5, New Root.Reports.RepString(fpC2, "Região"))
                        page.AddLT_MM(100, linha + 23.5, New Root.Reports.RepString(fpC2, "Classificação"))
                        page.AddLT_MM(135, linha + 23.5, New Root.Reports.RepString(fpC2, "Seguimento"))
                        page.AddLT_MM(167, linha + 23.5, New Root.Reports.RepString(fpC2, "Situação"))
                        page.AddLT_MM(192, linha + 23.5, New Root.Reports.RepString(fpC2, "UltCompra"))
                        linha = 50
                        'Segundo Traço
                        page.AddLT_MM(5, 49, New Root.Reports.RepLineMM(penGray, 280, 0))
                        ' Incrementing after the break means the page label drawn on the next row
                        ' shows the new page's number.
                        qtdeTotalPaginas = qtdeTotalPaginas + 1
                    End If
                Loop
                ' The total is written once, on the last page created, at y 12 under the date and
                ' time.
                page.AddLT_MM(5, 12, New Root.Reports.RepString(fpF2, "Total de registros: " & qtdeRegistros))
                Cursor.Current = Cursors.Default
                Try
                    ' The file goes in the Arquivos folder under App_Path, with the current date
                    ' and time appended to the name through EliminaPontoseBarras. This gives each
                    ' run its own file.
                    Dim myFile As Object = App_Path() & "\Arquivos\Relatorio-Clientes" & EliminaPontoseBarras(Today & TimeOfDay) & ".pdf"
                    rep.Save(myFile)
                    ' Process.Start opens the saved PDF with whatever program the system
                    ' associates with .pdf files. A failure in saving or opening is shown in a
                    ' message box.
                    Call Process.Start(myFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try

            Else
                ' An empty result only shows a message. No PDF is saved.
                MsgBox("Nenhum Cliente encontrado.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch es As Exception
            ' Any exception from the query or the row loop is shown as a message and not rethrown.
            ' The Finally block then closes the connection.
            MsgBox(es.Message, MsgBoxStyle.Information, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            ' qtdeRegistros is shared and counted with +=, so it must be reset here for the next
            ' run to start from 0.
            qtdeRegistros = 0
        End Try
        'Limpa a variável 
        Ordenar = ""

    End Sub
    ''' <summary>
    ''' Prints client address labels in two columns on portrait pages. It uses the same filters and
    ''' lookup seeding as ShowPdfClientes, but limits the query to each client's phone and address
    ''' coded 1. The label geometry can be overridden from the "Clientes" section read through
    ''' Fu_le_Meuini.
    ''' </summary>
    Public Sub ShowEtiquetaClientes()
        ' l holds the joined street, number, complement and district, which is then split over two
        ' label lines.
        Dim l As String
        Cursor.Current = Cursors.WaitCursor
        ' Same precondition as in the listing: the ORDER BY below continues Ordenar with a comma,
        ' so one sort option must be checked.
        Ordenar = ""
        If relatorioClientes.rdoCodigo.Checked Then
            Ordenar = "order by CodigoCliente"
        ElseIf relatorioClientes.rdoDescricao.Checked Then
            Ordenar = "order by RazaoSocial"
        ElseIf relatorioClientes.rdoCidade.Checked Then
            Ordenar = "order by Cidade"
        ElseIf relatorioClientes.rdoEstado.Checked Then
            Ordenar = "order by Estado"
        End If
        Dim qtdeTotalPaginas As Integer = 1
        '---------------- Cria o objeto com o relatório------------------------
        Dim rep As New Root.Reports.Report(New Root.Reports.PdfFormatter)
        '---------------- Cria as FontDef (definição de fontes)------------------------
        Dim fdA1 As New Root.Reports.FontDef(rep, "Arial")
        Dim fpA2 As New Root.Reports.FontPropMM(fdA1, 2)
        '---------------- Cria a página-----------------------
        Dim page As New Root.Reports.Page(rep)
        Dim fontTimesRoman = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.TimesRoman)
        Dim fontCourier = New Root.Reports.FontDef(rep, Root.Reports.FontDef.StandardFont.Courier)
        Dim e As New EmpresaModel
        e = carregaBancosControll.CarregaDBEmpresa
        'Comeca a select Clientes
        Dim parametros As New List(Of OleDb.OleDbParameter)
        ' The filter blocks below build complemento and parametros exactly as in ShowPdfClientes,
        ' keeping the same positional pairing between each "?" and its parameter.
        complemento = ""

        If relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked Then
        ElseIf relatorioClientes.ckbComEmail.Checked = False And relatorioClientes.ckbSemEmail.Checked = False Then
        ElseIf relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked Then
        ElseIf relatorioClientes.ckbComEmail.Checked And relatorioClientes.ckbSemEmail.Checked = False Then
            ' As in the listing, the e-mail filter applies only when exactly one of the two e-mail
            ' boxes is checked.
            complemento = complemento & "and Email <> '' "
        ElseIf relatorioClientes.ckbSemEmail.Checked And relatorioClientes.ckbComEmail.Checked = False Then
            complemento = complemento & "and Email = '' "
        End If

        codigo = ""

        If relatorioClientes.ckbCodigo.Checked Then
            codigo = "/ Código: " & relatorioClientes.txtCod1.Text & " até " & relatorioClientes.txtCod2.Text & "/"
            complemento = complemento & "and CodigoCliente between ? and ?"
            ' Val turns the code text into a number, so an empty or non-numeric box filters as 0.
            parametros.Add(New OleDb.OleDbParameter("cod1", Val(relatorioClientes.txtCod1.Text)))
            parametros.Add(New OleDb.OleDbParameter("cod2", Val(relatorioClientes.txtCod2.Text)))
        Else
        End If

        cep = ""

        If relatorioClientes.ckbCEP.Checked Then
            cep = "/ Cep: " & relatorioClientes.txtCEP1.Text & " até " & relatorioClientes.txtCEP2.Text & "/"
            complemento = complemento & " and CEP between ? and ?"
            parametros.Add(New OleDb.OleDbParameter("cep1", relatorioClientes.txtCEP1.Text))
            parametros.Add(New OleDb.OleDbParameter("cep2", relatorioClientes.txtCEP2.Text))
        Else
        End If

        compraram = ""

        If relatorioClientes.ckbCompraram.Checked Then
            compraram = "/ Compraram:" & relatorioClientes.txtCompraram1.Text & " até " & relatorioClientes.txtCompraram2.Text & "/"
            ' Inclusive range on UltCompra, with both dates formatted as 'yyyy-MM-dd' in the
            ' database.
            complemento = complemento & " And UltCompra >= format(?, 'yyyy-MM-dd') and UltCompra <= format(?, 'yyyy-MM-dd')"
            parametros.Add(New OleDb.OleDbParameter("compraram1", relatorioClientes.txtCompraram1.Text))
            parametros.Add(New OleDb.OleDbParameter("compraram2", relatorioClientes.txtCompraram2.Text))
        Else
        End If

        fclassificacao = ""

        If relatorioClientes.ckbClassificacao.Checked Then
            fclassificacao = "/ Classificação: " & relatorioClientes.cboxClassificacao.Text
            complemento = complemento & " And classificação.class_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("classificacao", relatorioClientes.cboxClassificacao.Text))
        Else
        End If

        fseguimento = ""

        If relatorioClientes.ckbSeguimento.Checked Then
            fseguimento = "/ Seguimento: " & relatorioClientes.cboxSeguimento.Text
            complemento = complemento & " And seguimento.seg_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("seguimento", relatorioClientes.cboxSeguimento.Text))
        Else
        End If

        fsituacao = ""

        If relatorioClientes.ckbSituacao.Checked Then
            fsituacao = "/ Situação: " & relatorioClientes.cboxSituacao.Text
            complemento = complemento & " And Situação.Sit_descrição = ?"
            parametros.Add(New OleDb.OleDbParameter("situacao", relatorioClientes.cboxSituacao.Text))
        Else
        End If

        fregiao = ""

        If relatorioClientes.ckbRegiao.Checked Then
            fregiao = "/ Região: " & relatorioClientes.cboxRegiao.Text
            complemento = complemento & " And Regiao.Descricao = ?"
            parametros.Add(New OleDb.OleDbParameter("regiao", relatorioClientes.cboxRegiao.Text))
        Else
        End If

        fcidade = ""

        If relatorioClientes.ckbCidade.Checked Then
            fcidade = "/ Cidade: " & relatorioClientes.cboxCidade.Text
            complemento = complemento & " And Cidade = ?"
            parametros.Add(New OleDb.OleDbParameter("cidade", relatorioClientes.cboxCidade.Text))
        Else
        End If

        festado = ""

        If relatorioClientes.ckbEstado.Checked Then
            festado = "/ Estado: " & relatorioClientes.cboxEstado.Text
            complemento = complemento & " And Estado = ?"
            parametros.Add(New OleDb.OleDbParameter("estado", relatorioClientes.cboxEstado.Text))
        Else
        End If

        naocompraram = ""

        If relatorioClientes.ckbNaoCompraram.Checked Then
            naocompraram = "/ NaoCompraram: " & relatorioClientes.txtNaoCompraram1.Text & " até " & relatorioClientes.txtNaoCompraram2.Text
            ' Same exclusive bounds as in the listing: before the first date and after the second.
            complemento = complemento & " And UltCompra < format(?, 'yyyy-MM-dd') and UltCompra > format(?, 'yyyy-MM-dd') "
            parametros.Add(New OleDb.OleDbParameter("naocompraram1", relatorioClientes.txtNaoCompraram1.Text))
            parametros.Add(New OleDb.OleDbParameter("naocompraram2", relatorioClientes.txtNaoCompraram2.Text))
        Else
        End If


        ' The person-type filter is added only when exactly one type is checked.
        If relatorioClientes.CheckFisica.Checked = True And relatorioClientes.CheckJuridica.Checked = False Then
            complemento = complemento & " And pessoa = 'F' "
        ElseIf relatorioClientes.CheckFisica.Checked = False And relatorioClientes.CheckJuridica.Checked = True Then
            complemento = complemento & " And pessoa = 'J' "
        End If


        'Verifica se o banco é SQL OU ACCESS para criar a TABELA CLASSIFICAÇÃO, se não existir o REGISTRO "0"
        If Conexao.State = ConnectionState.Closed Then
            ' The connection is opened for the seeding queries. The main reader below closes it
            ' through CommandBehavior.CloseConnection.
            Conexao.Open()
        End If
        ' The code-0 "Nao Catalogado" rows are seeded here as well, because the label query uses
        ' the same equality joins to the lookup tables.
        Sql = "select * from classificação where class_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into classificação(class_descrição)"
                Sql = Sql & "values ('Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into classificação(class_codigo, class_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA SEGUIMENTO, se não existir o REGISTRO "0"
        Sql = "select * from seguimento where seg_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into seguimento( seg_descrição)"
                Sql = Sql & "values (  'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into seguimento(seg_codigo, seg_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If


        'Verifica se o banco é SQL OU ACCESS para criar a TABELA SITUAÇÃO, se não existir o REGISTRO "0"
        Sql = "select * from Situação where Sit_codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into Situação(Sit_descrição)"
                Sql = Sql & "values ( 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into Situação(Sit_codigo, Sit_descrição)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If

        'Verifica se o banco é SQL OU ACCESS para criar a TABELA REGIAO, se não existir o REGISTRO "0"
        Sql = "select * from regiao where codigo = 0"
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Mydr = Cmd.ExecuteReader()
        If Mydr.HasRows Then
        Else
            If TipoBcoDados = "SQL" Then
                Sql = "insert into regiao(codigo, descricao)"
                Sql = Sql & "values (0, 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            Else
                Sql = "insert into regiao(codigo, descricao)"
                Sql = Sql & "values ( 0 , 'Nao Catalogado')"
                Cmd = New OleDb.OleDbCommand(Sql, Conexao)
                Mydr = Cmd.ExecuteReader()
            End If
        End If
        ' The substring filters go last, matching the order in which their parameters are added.
        If relatorioClientes.TxtObsContendo.Text.Trim <> "" Then
            complemento = complemento & " and anotações like ?"
            parametros.Add(New OleDb.OleDbParameter("obs", "%" & relatorioClientes.TxtObsContendo.Text.Trim & "%"))

        End If

        If relatorioClientes.txtNomeContendo.Text.Trim <> "" Then
            complemento = complemento & " and razaosocial  like ?"
            parametros.Add(New OleDb.OleDbParameter("nome", "%" & relatorioClientes.txtNomeContendo.Text.Trim & "%"))

        End If

        If TipoBcoDados = "SQL" Then
            'Verifica se o banco é SQL OU ACCESS para selecionar a tabela corretamente
            Sql = "select CodigoCliente  [Código], RazaoSocial Nome, Sobrenome, CgcCpf  [Cnpj/Cpf], Rg_inscr  [RG/IE], Email  [E-mail], emailnfe  [E-mail nfe], UltCompra, enderecos.Codigo  CodEnd, Rua  [Endereço], Numero, Complemento, Bairro, Cidade, CEP, Estado, CodMunicípio  [IBGE], telefones.Codigo  CodTel, Telefone, classificação.class_descrição  [Classificação] ,seguimento.seg_descrição  [Seguimento], Situação.Sit_descrição  [Situação],   Regiao.Descricao  [Região] "
            Sql = Sql & "from clientes, enderecos, telefones,classificação,seguimento, Situação, Regiao "
            ' telefones.codigo=1 and enderecos.codigo=1 keep one phone/address pair per client, so
            ' a client normally yields one label. A client with no phone or no address coded 1
            ' gets no label at all.
            Sql = Sql & "where clientes.CodigoCliente = enderecos.CodCli and clientes.CodigoCliente = telefones.CodCli and telefones.CodCli = enderecos.CodCli and clientes.classificação = classificação.class_codigo and clientes.seguimento = seguimento.seg_codigo and clientes.situação = Situação.Sit_codigo and clientes.Regiao = Regiao.codigo and clientes.CodigoCliente <> 0 and telefones.codigo=1 "
            Sql = Sql & "and enderecos.codigo=1" & complemento & " " & Ordenar & ",telefones.Codigo, enderecos.Codigo"
        Else
            'Verifica se o banco é SQL OU ACCESS para selecionar a tabela corretamente
            Sql = "select CodigoCliente as [Código], RazaoSocial as Nome, Sobrenome, CgcCpf as [Cnpj/Cpf], Rg_inscr as [RG/IE], Email as [E-mail], emailnfe as [E-mail nfe], UltCompra, enderecos.Codigo as CodEnd, Rua as [Endereço], Numero, Complemento, Bairro, Cidade, CEP, Estado, CodMunicípio as [IBGE], telefones.Codigo as CodTel, Telefone, classificação.class_descrição as [Classificação] ,seguimento.seg_descrição as [Seguimento], Situação.Sit_descrição as [Situação],   Regiao.Descricao as [Região] "
            Sql = Sql & "from clientes, enderecos, telefones,classificação,seguimento, Situação, Regiao "
            Sql = Sql & "where clientes.CodigoCliente = enderecos.CodCli and clientes.CodigoCliente = telefones.CodCli and telefones.CodCli = enderecos.CodCli and cint(clientes.classificação) = classificação.class_codigo and cint(clientes.seguimento) = seguimento.seg_codigo and cint(clientes.situação) = Situação.Sit_codigo and cint(clientes.Regiao) = Regiao.codigo and clientes.CodigoCliente <> 0 and telefones.codigo=1 "
            ' vbTab works only as whitespace here, separating the previous condition from the next
            ' "and".
            Sql = Sql & vbTab & "and enderecos.codigo=1 " & complemento & " " & Ordenar & ",telefones.Codigo, enderecos.Codigo"
        End If
        Cmd = New OleDb.OleDbCommand(Sql, Conexao)
        Cmd.Parameters.AddRange(parametros.ToArray)

        Try
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If Mydr.HasRows Then
                ' Defaults in mm: column x positions 5 and 100, top offset 15, extra gap 4 between
                ' label rows, and 28 labels per page.
                Dim cr1 As Integer = 5
                Dim cr2 As Integer = 100
                Dim altlinha As Integer = 15
                Dim espaco As Integer = 4
                Dim colunas As Integer = 2
                Dim etiquetasPorPagina As Integer = 28
                Dim contador As Integer = 0

                ' Each setting replaces its default only when the first lookup returns non-blank
                ' text. The trimmed result of the second lookup is then converted implicitly to
                ' Integer.
                If Fu_le_Meuini("Clientes", "EtiquetaColuna1", 3).Trim <> "" Then cr1 = Fu_le_Meuini("Clientes", "EtiquetaColuna1", 5).Trim
                If Fu_le_Meuini("Clientes", "EtiquetaColuna2", 3).Trim <> "" Then cr2 = Fu_le_Meuini("Clientes", "EtiquetaColuna2", 5).Trim
                If Fu_le_Meuini("Clientes", "EtiquetaEspacoSuperior", 3).Trim <> "" Then altlinha = Fu_le_Meuini("Clientes", "EtiquetaEspacoSuperior", 5).Trim
                If Fu_le_Meuini("Clientes", "EtiquetaEspacoHorizontal", 3).Trim <> "" Then espaco = Fu_le_Meuini("Clientes", "EtiquetaEspacoHorizontal", 5).Trim
                If Fu_le_Meuini("Clientes", "EtiquetaColunas", 3).Trim <> "" Then colunas = Fu_le_Meuini("Clientes", "EtiquetaColunas", 5).Trim
                If Fu_le_Meuini("Clientes", "EtiquetaEtiquetasPorPagina", 3).Trim <> "" Then etiquetasPorPagina = Fu_le_Meuini("Clientes", "EtiquetaEtiquetasPorPagina", 5).Trim

                ' A single 2 mm font is shared by every label line.
                Dim fontEtiqueta = New Root.Reports.FontPropMM(fontTimesRoman, 2)
                ' Five text lines, 4 mm apart, start 5 mm below the top offset. With the default
                ' altlinha of 15 they fall at 20, 24, 28, 32 and 36.
                Dim altlinha1 As Integer = 5 + altlinha
                Dim altlinha2 As Integer = 9 + altlinha
                Dim altlinha3 As Integer = 13 + altlinha
                Dim altlinha4 As Integer = 17 + altlinha
                Dim altlinha5 As Integer = 21 + altlinha
                ' The page counter restarts at 0 here. In this method it only counts the extra
                ' pages created.
                qtdeTotalPaginas = 0
                ' imprcol starts at 0 and is set to 1 on the first row. After that it alternates
                ' between 1 (left column) and 2 (right column).
                Dim imprcol As Integer
                Do While Mydr.Read

                    qtdeRegistros += 1
                    If imprcol = 0 Then imprcol = 1

                    ' Separators are stripped, then a hyphen is inserted after the fifth
                    ' character. For an eight-character value such as 12345678 the result is
                    ' 12345-678.
                    Dim cep As String = EliminaPontoseBarras(Mydr("cep"))
                    cep = Mid(cep, 1, 5) & "-" & Mid(cep, 6, 3)

                    ' A left-column label does not advance the vertical positions. The matching
                    ' right-column label goes on the same row.
                    If imprcol = 1 Then
                        ' The first line of each label is an empty string, which leaves the top
                        ' line blank.
                        page.AddLT_MM(cr1, altlinha1, New Root.Reports.RepString(fontEtiqueta, ""))
                        page.AddLT_MM(cr1, altlinha2, New Root.Reports.RepString(fontEtiqueta, Mid(Mydr("nome"), 1, 42)))
                        l = Mydr("Endereço") & ", " & Mydr("Numero") & ", " & Mydr("Complemento") & " - " & Mydr("Bairro")
                        ' The address is split at 42 characters over two lines. Text past 84
                        ' characters is dropped.
                        page.AddLT_MM(cr1, altlinha3, New Root.Reports.RepString(fontEtiqueta, Mid(l, 1, 42)))
                        page.AddLT_MM(cr1, altlinha4, New Root.Reports.RepString(fontEtiqueta, Mid(l, 43, 42)))
                        page.AddLT_MM(cr1, altlinha5, New Root.Reports.RepString(fontEtiqueta, cep & " - " & Mydr("Cidade") & " - " & Mydr("Estado")))
                        imprcol = 2
                        contador += 1
                    Else
                        page.AddLT_MM(cr2, altlinha1, New Root.Reports.RepString(fontEtiqueta, ""))
                        page.AddLT_MM(cr2, altlinha2, New Root.Reports.RepString(fontEtiqueta, Mid(Mydr("nome"), 1, 42)))
                        l = Mydr("Endereço") & ", " & Mydr("Numero") & ", " & Mydr("Complemento") & " - " & Mydr("Bairro")
                        page.AddLT_MM(cr2, altlinha3, New Root.Reports.RepString(fontEtiqueta, Mid(l, 1, 42)))
                        page.AddLT_MM(cr2, altlinha4, New Root.Reports.RepString(fontEtiqueta, Mid(l, 43, 42)))
                        page.AddLT_MM(cr2, altlinha5, New Root.Reports.RepString(fontEtiqueta, cep & " - " & Mydr("Cidade") & " - " & Mydr("Estado")))
                        imprcol = 1
                        contador += 1
                        'linha
                        altlinha1 = altlinha1 + 18 + espaco
                        altlinha2 = altlinha2 + 18 + espaco
                        altlinha3 = altlinha3 + 18 + espaco
                        altlinha4 = altlinha4 + 18 + espaco
                        altlinha5 = altlinha5 + 18 + espaco
                    End If

                    ' With 28 labels per page, a page holds 14 rows of two. If etiquetasPorPagina
                    ' is odd, the break happens after a left-column label. imprcol stays 2, so the
                    ' first label of the new page lands in the right column.
                    If contador >= etiquetasPorPagina Then
                        ' Label pages are not switched to landscape, unlike the listing. The
                        ' vertical positions restart from the top offset.
                        page = New Root.Reports.Page(rep)
                        qtdeTotalPaginas = qtdeTotalPaginas + 1
                        contador = 0
                        altlinha1 = 5 + altlinha
                        altlinha2 = 9 + altlinha
                        altlinha3 = 13 + altlinha
                        altlinha4 = 17 + altlinha
                        altlinha5 = 21 + altlinha
                    End If
                Loop
                Cursor.Current = Cursors.Default
                Try
                    ' The labels are saved under the same "Relatorio-Clientes" name pattern, with
                    ' date and time appended, and then opened.
                    Dim myFile As Object = App_Path() & "\Arquivos\Relatorio-Clientes" & EliminaPontoseBarras(Today & TimeOfDay) & ".pdf"
                    rep.Save(myFile)
                    Call Process.Start(myFile)
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            Else
                MsgBox("Nenhum Cliente encontrado.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch es As Exception
            MsgBox(es.Message, MsgBoxStyle.Information, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            ' The shared row counter is reset so the next run starts from 0.
            qtdeRegistros = 0
        End Try
        'Limpa a variável 
        Ordenar = ""
    End Sub
End Class
