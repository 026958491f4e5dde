' Exports chosen database tables into one text file of space-separated, width-padded records, each
' tagged by a leading code: 08 linhas, 09 setores, 10 marcas, 03 products, 01 stock movements, 05
' cash entries, and 02 clients followed by their child records 020, 021, 022 and 023.
' ExportarDados creates the output file, then runs one section for each ticked checkbox, always in
' the order Produtos, MovimentoEntradas, MovimentoSaídas, ChkCaixa, Clientes. Each section opens
' its own connection, reads rows with a data reader, builds the line in linhaTexto and hands it
' with vbCrLf and the open FileStream to IncluiLinha. The class fields Conexao, cmd, MyDR, MySql,
' linhaTexto and the counters are shared by every section and reassigned by each one. DataMovto
' supplies the day the date filters compare against, while Barra and mensagens show progress.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Dados
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each section catches its own exceptions and shows Err.Description in a MsgBox, so a failure
    ''' in one table ends only that section; the later sections still run and the file keeps every
    ''' line already written.
    ''' </summary>
    Private Sub ExportarDados()

        ' mydr3 is reused in turn for the address, phone and payment-condition readers of each
        ' client, while mydr9 serves the carrier reader.
        Dim mydr3 As OleDbDataReader
        Dim mydr9 As OleDbDataReader
        ' The four child connections are separate from Conexao because the client reader still
        ' holds Conexao open while each client's child rows are read.
        Dim ConexaoTransp As OleDbConnection
        Dim ConexaoEnderecos As OleDbConnection
        Dim ConexaoTelefones As OleDbConnection
        Dim ConexaoCondPagto As OleDbConnection
        Dim c As String
        ' str holds the Boolean result of Directory.Exists, not a string.
        Dim str = System.IO.Directory.Exists(App_Path() & "arquivos")
        Dim razao As String

        Dim Fic As FileStream

        ' The folder under App_Path is created whenever it is missing, even when the user supplies
        ' a custom path in NomeDoArquivo.
        If str = False Then
            Directory.CreateDirectory(App_Path() & "arquivos")
        End If
        If Trim(NomeDoArquivo.Text) = "" Then
            ' The name takes characters 1-2, 4-5 and 9-10 of the current culture's text form of
            ' Today, so it depends on that format. File.Create replaces a file of the same name,
            ' so a second export on the same day overwrites the first.
            NomeArquivo = App_Path() & "arquivos" & "\" & "Dados_" & Mid(Today, 1, 2) & Mid(Today, 4, 2) & Mid(Today, 9, 2) & ".DAT"
        Else
            ' The typed text is used as a bare prefix with no separator added, so it must end with
            ' a path separator for the file to land inside that folder; otherwise "Dados_" is
            ' glued onto the last name part.
            NomeArquivo = Trim(NomeDoArquivo.Text) & "Dados_" & Mid(Today, 1, 2) & Mid(Today, 4, 2) & Mid(Today, 9, 2) & ".DAT"
        End If

        ' The stream stays open through every section and is closed only at the end of the method,
        ' so all records of one run go into the same file.
        Fic = File.Create(NomeArquivo)

        ' The Produtos option exports four tables, linhas, setores, marcas and products, each with
        ' its own connection, reader and error handling.
        If Produtos.Checked Then
            Barra.Value = 0
            'leitura de tabela de linhas
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from linha "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                ' CloseConnection ties the connection to the reader; the Finally block still
                ' closes Conexao if it is open so the next section starts with a fresh connection.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Linhas, verificando Registro(s)")
                Do While MyDR.Read
                    ' Layout: "08", a space, the code zero-padded to five digits, a space, then
                    ' the description cut to at most 50 characters with Space padding computed
                    ' from the cut length.
                    linhaTexto = "08" & " " & Format(MyDR("linha_codigo"), "00000") & " " & Trim(Mid(MyDR("linha_descricao"), 1, 50)) & Space(50 - Len(Mid(MyDR("linha_descricao"), 1, 50)))
                    IncluiLinha(Fic, linhaTexto & vbCrLf)
                    ' contador is never reset in this method and is raised only in these three
                    ' table loops; contador2 adds it each row and is capped at 100. Starting from
                    ' 0, contador2 runs 1, 3, 6, 10…, so the bar reaches 100 on the 14th row (105
                    ' capped).
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Linhas. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            'leitura da tabela de Setores
            Barra.Value = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from setor "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Setores, verificando Registro(s)")
                Do While MyDR.Read
                    ' Same layout as the linhas record with code "09", but the description is not
                    ' trimmed.
                    linhaTexto = "09" & " " & Format(MyDR("setor_codigo"), "00000") & " " & Mid(MyDR("setor_descricao"), 1, 50) & Space(50 - Len(Mid(MyDR("setor_descricao"), 1, 50)))
                    IncluiLinha(Fic, linhaTexto & vbCrLf)
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Setores. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            'leitura da tabela de Marcas
            Barra.Value = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from Marca "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Marcas, verificando Registro(s)")
                Do While MyDR.Read
                    ' Marca uses the columns código and marca for the code and the text, under
                    ' record code "10".
                    linhaTexto = "10" & " " & Format(MyDR("código"), "00000") & " " & Mid(MyDR("marca"), 1, 50) & Space(50 - Len(Mid(MyDR("marca"), 1, 50)))
                    IncluiLinha(Fic, linhaTexto & vbCrLf)
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Marcas. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            'leitura da tabela de Produtos
            Barra.Value = 0
            Conexao = New OleDbConnection(ConnectionString)
            If Todos.Checked = True Then
                MySql = "select * from Produtos "
            Else
                MySql = "select * from Produtos where estoque_cadastro=?"
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            If Todos.Checked = False Then
                ' OLE DB binds "?" markers by position, so the name given here is only a label;
                ' Date keeps the comparison on a date value rather than on text.
                cmd.Parameters.Add("estoque_cadastro", OleDbType.Date).Value = DataMovto.Value.Date
            End If
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                ' A single "03 00000 <date>" header line is written once the query opens, before
                ' any product row and even if no row follows; the date text comes from converting
                ' DataMovto to String in the current culture.
                linhaTexto = "03" & " " & "00000" & " " & CType(DataMovto.Value, String)
                IncluiLinha(Fic, linhaTexto & vbCrLf)
                NovoPro = 0
                Barra.Value = 0
                contador2 = 0
                mensagens.Items.Add("Exportando Produtos, Verificando Registro(s)")
                Do While MyDR.Read
                    ' When ProdudosAcabados is ticked, rows whose tipoproduto is not "1" fall into
                    ' the empty Then branch and are skipped, though the progress bar still
                    ' advances for them.
                    If ProdudosAcabados.Checked = True And MyDR("tipoproduto") <> "1" Then
                    Else
                        ' A blank NCM is written as eight zeros.
                        If Trim(MyDR("ncm").ToString) = "" Then
                            c = "00000000"
                        Else
                            c = Format(Trim(MyDR("ncm")), "00000000")
                        End If
                        linhaTexto = "03" & " "
                        ' The first six characters of estoque_codigo are followed directly by the
                        ' reference; reference plus a space is padded to 35. A value longer than
                        ' its width gives Space a negative count, which throws and ends the whole
                        ' product section through its Catch.
                        linhaTexto = linhaTexto & Mid(MyDR("estoque_codigo"), 1, 6) & Trim(MyDR("estoque_referência")) & " " & Space(35 - Len(Trim(MyDR("estoque_referência")) & " ")) & " "  'limitado a 35 caracteres
                        linhaTexto = linhaTexto & Mid(Trim(MyDR("estoque_descrição")), 1, 65) & Space(65 - Len(Mid(Trim(MyDR("estoque_descrição")), 1, 65))) 'limitado a 65 caracteres
                        ' "000,000.00" forces six integer digits, grouping and two decimals using
                        ' the current culture's separators: 1234.5 gives "001,234.50" in an
                        ' English culture and "001.234,50" in a Brazilian one.
                        linhaTexto = linhaTexto & Format(MyDR("estoque_minimo"), "000,000.00") & " " & Format(MyDR("estoque_custoMédio"), "000,000.00") & " "
                        linhaTexto = linhaTexto & Format(MyDR("estoque_tabela"), "000,000.00") & " " & Format(MyDR("estoque_avista"), "000,000.00") & " "
                        linhaTexto = linhaTexto & Format(MyDR("estoque_promocao"), "000,000.00")
                        linhaTexto = linhaTexto & " " & Trim(MyDR("estoque_syneza")) & " " & Space(10 - Len(Trim(MyDR("estoque_syneza")) & " ")) & " " 'limitado a 10 caracteres
                        linhaTexto = linhaTexto & Format(MyDR("estoque_pesoliq"), "000,000.00") & " " & Trim(MyDR("estoque_unidade")) & Space(10 - Len(Trim(MyDR("estoque_unidade")))) & " " 'limitado a 10 caracteres
                        linhaTexto = linhaTexto & Format(MyDR("estoque_linha"), "00000") & " " & Format(MyDR("estoque_setor"), "00000") & " " & Format(MyDR("estoque_marca"), "00000") & " "
                        ' ICMS uses two integer digits and two decimals: 7 becomes "07.00".
                        linhaTexto = linhaTexto & Format(MyDR("estoque_icms"), "00.00") & " "
                        linhaTexto = linhaTexto & Format(MyDR("moeda"), "000") & " " & Trim(MyDR("estoque_descrição2")) & " " & Space(65 - Len(Trim(MyDR("estoque_descrição2")) & " ")) 'limitado a 65 caracteres
                        linhaTexto = linhaTexto & Trim(MyDR("estoque_DescrReduzida")) & " " & Space(50 - Len(Trim(MyDR("estoque_DescrReduzida")) & " ")) 'limitado a 50 caracteres
                        linhaTexto = linhaTexto & Trim(MyDR("estoque_CodBarras")) & " " & Space(50 - Len(Trim(MyDR("estoque_CodBarras")) & " ")) & " " 'limitada a 50 caracteres
                        linhaTexto = linhaTexto & Trim(MyDR("sittributária") & " ") & Space(50 - Len(Trim(MyDR("sitTributária") & " "))) & " " 'limitada a 50 caracteres
                        ' A literal "0" field always sits between estoque_local (four digits) and
                        ' tipoProduto (three digits).
                        linhaTexto = linhaTexto & Format(MyDR("estoque_local"), "0000") & " " & "0" & " " & Format(MyDR("tipoProduto"), "000") & " "
                        linhaTexto = linhaTexto & Trim(MyDR("estoque_figura")) & " " & Space(49 - Len(Trim(MyDR("estoque_figura")) & " ")) 'limitado a 49 caracteres
                        ' Appending " " before Trim turns a DBNull in estoque_ultqte into an empty
                        ' value, so Val returns 0 and the field becomes "00000"; desconto and
                        ' ultqte have no space between them.
                        linhaTexto = linhaTexto & Format(MyDR("estoque_desconto"), "000,000.00") & Format(Val(Trim(MyDR("estoque_ultqte") & " ")), "00000") & " "
                        ' The memo text is last and unpadded, so product lines vary in length.
                        linhaTexto = linhaTexto & Format(Trim(c), "00000000") & " " & Format(Trim(MyDR("estoque_ultprazo")), "00000") & " " & Trim(EliminaAspas(MyDR("estoque_memo")))

                        IncluiLinha(Fic, linhaTexto & vbCrLf)
                        NovoPro += 1
                    End If
                    ' contador is not raised in this loop, so contador2 grows by the same step on
                    ' every row.
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Produtos. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End If
        ' Entries and exits share the Movimento table and differ only in tipo 'E' or 'S'.
        If MovimentoEntradas.Checked Then
            Barra.Value = 0
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            ' With DoDia ticked the query filters on the chosen date; unticked, every tipo 'E' row
            ' is read.
            If DoDia.Checked = True Then
                MySql = "select * from Movimento where tipo='E'  and data=?"
            Else
                MySql = "select * from Movimento where tipo='E' "
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            If DoDia.Checked = True Then
                cmd.Parameters.Add("data", OleDbType.Date).Value = DataMovto.Value.Date
            End If
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Movimento-Entradas, verificando Registro(s)")
                Do While MyDR.Read
                    ' Each row is written only when the text of Data equals DataMovto as a short
                    ' date, so even the unfiltered query writes only that day's rows.
                    If Trim(MyDR("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        ' OrElse tests IsDBNull first, so Trim is reached only for a non-null
                        ' NumDoc; a missing number is written as ten spaces, the same width as the
                        ' padded number.
                        If IsDBNull(MyDR("NumDoc")) OrElse Trim(MyDR("NumDoc")) = "" Then
                            ' qte is formatted as "00000.000" and cut to eight characters: 12.5
                            ' becomes "00012.500", then "00012.50".
                            linhaTexto = "01" & " " & Mid(MyDR("CodPro"), 1, 6) & " " & MyDR("Data") & " " & MyDR("tipo") & " " & Format(Trim(MyDR("clifor")), "00000") & " " & Trim(MyDR("NumDoc") & "") & Space(10) & " " & Mid(Format(MyDR("qte"), "00000.000"), 1, 8) & " " & Format(MyDR("Custo"), "000,000.00") & " " & Format(MyDR("ValUnitário"), "000,000.00") & " " & Format(MyDR("desconto"), "000,000.00") & " " & Format(MyDR("acrescimo"), "000,000.00")
                        Else
                            linhaTexto = "01" & " " & Mid(MyDR("CodPro"), 1, 6) & " " & MyDR("Data") & " " & MyDR("tipo") & " " & Format(Trim(MyDR("clifor")), "00000") & " " & Trim(MyDR("NumDoc")) & Space(10 - Len(Trim(MyDR("NumDoc")))) & " " & Mid(Format(MyDR("qte"), "00000.000"), 1, 8) & " " & Format(MyDR("Custo"), "000,000.00") & " " & Format(MyDR("ValUnitário"), "000,000.00") & " " & Format(MyDR("desconto"), "000,000.00") & " " & Format(MyDR("acrescimo"), "000,000.00")
                        End If
                        IncluiLinha(Fic, linhaTexto & vbCrLf)
                        ' movimentos counts entry lines written; it is reset at the start of each
                        ' later section.
                        movimentos += 1
                    End If
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Movimento. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End If
        If MovimentoSaídas.Checked Then
            Barra.Value = 0
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            If DoDia.Checked = True Then
                MySql = "select * from Movimento where tipo='S' and data=?"
            Else
                MySql = "select * from Movimento where tipo='S' "
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            If DoDia.Checked = True Then
                cmd.Parameters.Add("data", OleDbType.Date).Value = DataMovto.Value.Date
            End If
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Movimento-Saídas, verificando Registro(s)")
                Do While MyDR.Read
                    If Trim(MyDR("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        If Trim(MyDR("NumDoc")) = "" Or IsDBNull(MyDR("NumDoc")) Then
                            linhaTexto = "01" & " " & Mid(MyDR("CodPro"), 1, 6) & " " & MyDR("Data") & " " & MyDR("tipo") & " " & Format(Trim(MyDR("clifor")), "00000") & " " & Trim(MyDR("NumDoc")) & Space(10) & " " & Mid(Format(MyDR("qte"), "00000.000"), 1, 8) & " " & Format(MyDR("Custo"), "000,000.00") & " " & Format(MyDR("ValUnitário"), "000,000.00") & " " & Format(MyDR("desconto"), "000,000.00") & " " & Format(MyDR("acrescimo"), "000,000.00")
                        Else
                            linhaTexto = "01" & " " & Mid(MyDR("CodPro"), 1, 6) & " " & MyDR("Data") & " " & MyDR("tipo") & " " & Format(Trim(MyDR("clifor")), "00000") & " " & Trim(MyDR("NumDoc")) & Space(10 - Len(Trim(MyDR("NumDoc")))) & " " & Mid(Format(MyDR("qte"), "00000.000"), 1, 8) & " " & Format(MyDR("Custo"), "000,000.00") & " " & Format(MyDR("ValUnitário"), "000,000.00") & " " & Format(MyDR("desconto"), "000,000.00") & " " & Format(MyDR("acrescimo"), "000,000.00")
                        End If
                        IncluiLinha(Fic, linhaTexto & vbCrLf)
                        ' Each exit line written adds to caixa, which the Caixa section later
                        ' resets to 0.
                        caixa += 1
                    End If
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Movimento. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End If
        If ChkCaixa.Checked Then
            Barra.Value = 0
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            ' The whole caixa table is read; the day filter is applied row by row in the loop.
            MySql = "select * from caixa  "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Caixa, verificando Registro(s)")
                Do While MyDR.Read
                    If Trim(MyDR("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        If IsDBNull(MyDR("Documento")) OrElse Trim(MyDR("Documento")) = "" Then
                            ' Space(83) stands in for the fields of the other branch: document 30
                            ' + space + bank 4 + space + branch 35 + space + a 10-character Vencto
                            ' + space = 83, so Valor lines up in both forms.
                            linhaTexto = "05 " & MyDR("Data") & " " & MyDR("DC") & " " & Trim(MyDR("Recebimento")) & Space(4 - Len(Trim(MyDR("Recebimento")))) & " " & Trim(MyDR("Documento") & "") & Space(83) & Format(MyDR("Valor"), "000,000.00") & " " & Trim(MyDR("Pedidos")) & Space(20 - Len(Trim(MyDR("Pedidos")))) & " " & Trim(MyDR("Movto"))
                        Else
                            linhaTexto = "05 " & MyDR("Data") & " " & MyDR("DC") & " " & Trim(MyDR("Recebimento")) & Space(4 - Len(Trim(MyDR("Recebimento")))) & " " & Trim(MyDR("Documento")) & Space(30 - Len(Trim(MyDR("Documento")))) & " " & Trim(MyDR("Banco")) & Space(4 - Len(Trim(MyDR("Banco")))) & " " & Trim(MyDR("Agência")) & Space(35 - Len(Trim(MyDR("Agência")))) & " " & Trim(MyDR("Vencto")) & " " & Format(MyDR("Valor"), "000,000.00") & " " & Trim(MyDR("Pedidos")) & Space(20 - Len(Trim(MyDR("Pedidos")))) & " " & Trim(MyDR("Movto"))
                        End If
                        caixa += 1
                        IncluiLinha(Fic, linhaTexto & vbCrLf)
                    End If
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Caixa. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
            ' caixa is set back to 0 once the cash section ends.
            caixa = 0
        End If
        If Clientes.Checked Then
            Barra.Value = 0
            movimentos = 0
            ' NovoCli counts clients written and is shown in mensagens after the loop.
            NovoCli = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from clientes  "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Clientes, verificando Registro(s)")
                Do While MyDR.Read
                    ' Only clients whose Alteração text equals DataMovto as a short date are
                    ' exported, with all their child records.
                    If Trim(MyDR("Alteração")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        ' razao keeps the client code for the four child queries that follow.
                        razao = MyDR("CodigoCliente")
                        ' Record "02" starts with two spaces, then the code padded to six
                        ' characters, followed directly by pessoa.
                        linhaTexto = "02" & " " & " " & Trim(MyDR("CodigoCliente")) & Space(6 - Len(Trim(MyDR("CodigoCliente")))) & MyDR("pessoa") & " " 'limitado a 6 caracteres
                        If Not IsDBNull(MyDR("CgcCpf")) Then
                            linhaTexto = linhaTexto & Format(MyDR("CgcCpf"), "") & Space(20 - Len(Trim(MyDR("CgcCpf")))) 'limitado a 20 caracteres
                        Else
                            linhaTexto = linhaTexto & Space(20)
                        End If
                        If Not IsDBNull(MyDR("Rg_inscr")) Then
                            ' A present value takes a space plus 20 characters and a null takes 21
                            ' spaces, so later fields keep their position.
                            linhaTexto = linhaTexto & " " & Format(Trim(MyDR("Rg_inscr")) & Space(20 - Len(Trim(MyDR("Rg_inscr")))), "")  'limitado a 20 caracteres
                        Else
                            linhaTexto = linhaTexto & Space(21)
                        End If
                        linhaTexto = linhaTexto & Trim(MyDR("RazaoSocial")) & Space(65 - Len(Trim(MyDR("RazaoSocial")))) & " " 'limitado a 65 caracteres
                        linhaTexto = linhaTexto & Trim(Mid(Trim(MyDR("email") & " "), 1, 50)) & Space(50 - Len(Trim(Mid(Trim(MyDR("email") & " "), 1, 50)))) & " "
                        linhaTexto = linhaTexto & Trim(MyDR("LimiteCredito")) & Space(50 - Len(Trim(MyDR("LimiteCredito")))) & " "
                        linhaTexto = linhaTexto & Trim(MyDR("Sobrenome")) & Space(50 - Len(Trim(MyDR("Sobrenome")))) & " "
                        ' A positive value is padded to four characters ("7" becomes "7   ");
                        ' otherwise "000 " fills the same four positions.
                        If Val(MyDR("Regiao")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR("Regiao")) & Space(4 - Len(Trim(MyDR("Regiao"))))
                        Else
                            linhaTexto = linhaTexto & "000" & " "
                        End If
                        If Val(MyDR("Profissão")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR("profissão")) & Space(4 - Len(Trim(MyDR("profissão"))))
                        Else
                            linhaTexto = linhaTexto & "000" & " "
                        End If
                        If Not IsDBNull(MyDR("sexo")) Then
                            linhaTexto = linhaTexto & MyDR("sexo") & " "
                        Else
                            linhaTexto = linhaTexto & " "
                        End If
                        If Val(MyDR("situação")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR("situação")) & Space(4 - Len(Trim(MyDR("situação"))))
                        Else
                            linhaTexto = linhaTexto & "000" & " "
                        End If
                        If Val(MyDR("Representante")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR("Representante")) & Space(4 - Len(Trim(MyDR("Representante"))))
                        Else
                            linhaTexto = linhaTexto & "000" & " "
                        End If
                        ' Ten spaces stand in for a missing birth date, matching a ten-character
                        ' short date.
                        If IsDBNull(MyDR("nascto")) Then
                            linhaTexto = linhaTexto & "          "
                        Else
                            linhaTexto = linhaTexto & MyDR("nascto")
                        End If
                        If Not IsDBNull(MyDR("seguimento")) Then
                            linhaTexto = linhaTexto & Trim(MyDR("seguimento")) & Space(4 - Len(Trim(MyDR("seguimento"))))
                        Else
                            linhaTexto = linhaTexto & "000" & " "
                        End If
                        ' emailnfe is appended only when present, so client lines vary in length.
                        If Not IsDBNull(MyDR("emailnfe")) Then
                            linhaTexto = linhaTexto & " " & Trim(MyDR("emailnfe"))
                        End If
                        ' caixa is raised once per client written.
                        caixa += 1
                        IncluiLinha(Fic, linhaTexto & vbCrLf)
                        ' transportadoras dos clientes
                        ConexaoTransp = New OleDbConnection(ConnectionString)
                        ' The carrier, address, phone and payment-condition queries run in this
                        ' order for each matching client, so their lines directly follow that
                        ' client's "02" line.
                        MySql = "select * from clitransp  where codcli=?"
                        cmd = New OleDbCommand(MySql, ConexaoTransp)
                        ' AddWithValue binds razao to the single positional marker.
                        cmd.Parameters.AddWithValue("codcli", razao)
                        Try
                            cmd.Connection.Open()
                            mydr9 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Transportadora de Clientes, verificando Registro(s)")
                            While mydr9.Read
                                ' Child records pad the client code to five characters and the
                                ' child code to six, with no space between them.
                                linhaTexto = "020" & " " & Trim(mydr9("codcli")) & Space(5 - Len(Trim(mydr9("codcli")))) & Trim(mydr9("codtransp")) & Space(6 - Len(Trim(mydr9("codtransp"))))
                                IncluiLinha(Fic, linhaTexto & vbCrLf)
                            End While
                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela CliTransp. " & Err.Description, MsgBoxStyle.Critical)
                        Finally
                            If ConexaoTransp.State = ConnectionState.Open Then
                                ConexaoTransp.Close()

                            End If

                        End Try
                        ' enderecos dos clientes
                        ConexaoEnderecos = New OleDbConnection(ConnectionString)
                        MySql = "select * from enderecos  where codcli=?"
                        cmd = New OleDbCommand(MySql, ConexaoEnderecos)
                        cmd.Parameters.AddWithValue("codcli", razao)
                        Try
                            cmd.Connection.Open()
                            ' CloseConnection ties ConexaoEnderecos to this reader; the Finally
                            ' block closes the connection if it is still open.
                            mydr3 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Endereços de Clientes, verificando Registro(s)")
                            While mydr3.Read
                                linhaTexto = "021" & " " & Trim(mydr3("codcli")) & Space(5 - Len(Trim(mydr3("codcli")))) & Trim(mydr3("codigo")) & Space(6 - Len(Trim(mydr3("codigo"))))
                                ' Address fields are padded to 50, number to 20, city to 49 plus a
                                ' space, cep to 19 plus a space; estado is last and unpadded.
                                linhaTexto = linhaTexto & Trim(mydr3("descricao")) & Space(50 - Len(Trim(mydr3("descricao")))) & " " & Trim(mydr3("rua")) & Space(50 - Len(Trim(mydr3("rua")))) & " " & Trim(mydr3("numero")) & " " & Space(20 - Len(Trim(mydr3("numero") & " "))) & " " & Trim(mydr3("complemento")) & Space(50 - Len(Trim(mydr3("complemento")))) & " " & Trim(mydr3("bairro")) & Space(50 - Len(Trim(mydr3("bairro")))) & " "
                                linhaTexto = linhaTexto & Trim(mydr3("cidade")) & " " & Space(49 - Len(Trim(mydr3("cidade")) & " ")) & " " & Trim(mydr3("cep")) & " " & Space(19 - Len(Trim(mydr3("cep")) & " ")) & " " & Trim(mydr3("estado"))
                                IncluiLinha(Fic, linhaTexto & vbCrLf)
                            End While
                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela Endereços. " & Err.Description, MsgBoxStyle.Critical)
                        Finally
                            If ConexaoEnderecos.State = ConnectionState.Open Then
                                ConexaoEnderecos.Close()

                            End If

                        End Try
                        ' telefones dos clientes
                        ConexaoTelefones = New OleDbConnection(ConnectionString)
                        MySql = "select * from telefones  where codcli=?"
                        cmd = New OleDbCommand(MySql, ConexaoTelefones)
                        cmd.Parameters.AddWithValue("codcli", razao)
                        Try
                            cmd.Connection.Open()
                            mydr3 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Telefones de Clientes, verificando Registro(s)")
                            While mydr3.Read
                                linhaTexto = "022" & " " & Trim(mydr3("codcli")) & Space(5 - Len(Trim(mydr3("codcli")))) & Trim(mydr3("codigo")) & Space(6 - Len(Trim(mydr3("codigo"))))
                                linhaTexto = linhaTexto & Trim(mydr3("descricao")) & Space(50 - Len(Trim(mydr3("descricao")))) & " " & Trim(mydr3("telefone")) & Space(50 - Len(Trim(mydr3("telefone")))) & " " & Trim(mydr3("contato")) & " " & Space(50 - Len(Trim(mydr3("contato") & " "))) & " " & Trim(mydr3("ramal")) & Space(50 - Len(Trim(mydr3("ramal")))) & " "

                                IncluiLinha(Fic, linhaTexto & vbCrLf)
                            End While
                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela Telefones. " & Err.Description, MsgBoxStyle.Critical)
                        Finally
                            If ConexaoTelefones.State = ConnectionState.Open Then
                                ConexaoTelefones.Close()

                            End If

                        End Try
                        'condicoes de pagamento por cliente
                        ConexaoCondPagto = New OleDbConnection(ConnectionString)
                        ' Payment conditions are linked to the client through the column cliente
                        ' rather than codcli.
                        MySql = "select * from clicondpagto  where cliente=?"
                        cmd = New OleDbCommand(MySql, ConexaoCondPagto)
                        cmd.Parameters.AddWithValue("cliente", razao)
                        Try
                            cmd.Connection.Open()
                            mydr3 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Condições de Pagto. do Cliente, verificando Registro(s)")
                            While mydr3.Read
                                linhaTexto = "023" & " " & Trim(mydr3("cliente")) & Space(5 - Len(Trim(mydr3("cliente")))) & Trim(mydr3("condição")) & Space(6 - Len(Trim(mydr3("condição"))))

                                IncluiLinha(Fic, linhaTexto & vbCrLf)
                            End While
                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela CliCondPagtoTelefones. " & Err.Description, MsgBoxStyle.Critical)
                        Finally
                            If ConexaoCondPagto.State = ConnectionState.Open Then
                                ConexaoCondPagto.Close()

                            End If

                        End Try
                        NovoCli += 1

                    End If
                Loop
                ' Reached only when the client loop finishes without an exception.
                mensagens.Items.Add("Clientes Exportados: " & NovoCli)
            Catch ex As Exception
                MsgBox("Erro Durante Leitura da Tabela Clientes. " & Err.Description, MsgBoxStyle.Critical)
            Finally
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try
        End If


        ' Shown after the sections end, whether or not any of them reported an error.
        MsgBox("Operaçao Concluída.", MsgBoxStyle.Information)

        ' Closing the stream releases the file created at the start of the method.
        Fic.Close()
    End Sub
End Class
