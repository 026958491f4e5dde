' Exports chosen database tables into one fixed-width text file, one line per record, with a
' leading type code on each line. The product group (lines, sectors, brands, products), stock
' entries, stock exits, cash entries and clients are each written only when their check box is
' ticked, always in that order. Each section opens its own OleDb connection and reads the rows
' with a reader that closes that connection. It builds each line in the shared linhaTexto, passes
' it with the open FileStream to IncluiLinha, and moves Barra forward. An error inside one section
' shows a message and the export goes on with the next section; the file is closed only after
' every section has run.
Imports System.Data.OleDb
Imports System.IO

Partial Public Class Dados
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Everything is driven by form state: NomeDoArquivo gives the target folder, DataMovto gives
    ''' the reference date, and the check boxes pick the sections. The connection, command, reader,
    ''' SQL text and counters are fields shared with the rest of the class, and this method
    ''' overwrites them.
    ''' </summary>
    Private Sub ImportarDados()

        ' indice1 and indice2 are only incremented by the client child loops (transporters,
        ' addresses, phones, payment terms) and are never reset or read inside this method.
        Dim indice1 As Integer
        Dim indice2 As Integer

        ' The default "arquivos" folder under App_Path is created up front, so the default-path
        ' branch below always passes the directory check.
        If Not Directory.Exists(App_Path() & "arquivos") Then Directory.CreateDirectory(App_Path() & "arquivos")

        ' A blank or all-space NomeDoArquivo selects the default folder; anything else is used as
        ' a path prefix.
        If Trim(NomeDoArquivo.Text) = "" Then
            ' The name takes the day, month and last two year digits from the text form of Today.
            ' With a dd/MM/yyyy short date, characters 1-2, 4-5 and 9-10 give Dados_ddMMyy.DAT, so
            ' repeated runs on the same day target the same file.
            NomeArquivo = App_Path() & "arquivos\" & "Dados_" + Microsoft.VisualBasic.Mid(Today, 1, 2) & Microsoft.VisualBasic.Mid(Today, 4, 2) & Microsoft.VisualBasic.Mid(Today, 9, 2) & ".DAT"
        Else
            ' No separator is added between the typed text and "Dados_". A folder only results
            ' when the text ends with a backslash; otherwise the text becomes a prefix of the file
            ' name inside its parent folder.
            NomeArquivo = Trim(NomeDoArquivo.Text) & "Dados_" + Microsoft.VisualBasic.Mid(Today, 1, 2) & Microsoft.VisualBasic.Mid(Today, 4, 2) & Microsoft.VisualBasic.Mid(Today, 9, 2) & ".DAT"
        End If

        ' The check uses the folder of the resolved full path, so a prefix-style entry is tested
        ' against its parent folder. Leaving here happens before File.Create, so no empty file is
        ' left behind.
        If Not Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(NomeArquivo))) Then
            MsgBox("Arquivo Não Encontrado.", MsgBoxStyle.Critical)
            NomeDoArquivo.Focus()
            Exit Sub
        End If

        ' File.Create replaces any existing file with the same name. The stream stays open through
        ' every section and is closed only at the end of the method.
        Dim arquivo As FileStream = File.Create(NomeArquivo)




        ' The product group writes lines (08), sectors (09) and brands (10) before the products
        ' (03), so reference records come before the products that cite their codes.
        If Produtos.Checked Then
            Barra.Value = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from linha "
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                ' CommandBehavior.CloseConnection makes closing the reader also close Conexao. The
                ' Finally blocks still close the connection when the reader was never created or
                ' was left open.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                ' contador2 is the progress value. Each row adds the running row count contador to
                ' it, and it is capped at 100 because Barra is set straight from it.
                contador2 = 0
                mensagens.Items.Add("Exportando Linhas, verificando Registro(s)")

                Do While MyDR.Read
                    ' The line is "08 ", the code padded to five digits, a space, and the
                    ' description cut to 50 characters with Mid. Padding is computed from the cut
                    ' length, so the Space count never goes negative. A code of 7 gives "08 00007
                    ' " followed by 50 description columns.
                    linhaTexto = "08 " & Format(MyDR.Item("linha_codigo"), "00000") & " " & Trim(Microsoft.VisualBasic.Mid(MyDR.Item("linha_descricao"), 1, 50)) & Space(50 - Len(Microsoft.VisualBasic.Mid(MyDR.Item("linha_descricao"), 1, 50)))
                    IncluiLinha(arquivo, linhaTexto & vbCrLf)
                    ' contador is not reset anywhere in this method, so its growth carries across
                    ' the line, sector and brand loops. The bar therefore reaches 100 within a few
                    ' rows.
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2

                Loop
            Catch e As Exception
                ' The message reads Err.Description, which the Catch also populates, rather than
                ' the caught exception e. After the message, the next table is still exported.
                MsgBox("Erro Durante Leitura da Tabela Linhas. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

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
                    ' This uses the same 5-digit code and 50-column description layout as the
                    ' lines record, under type 09. Here the description is not trimmed before
                    ' padding.
                    linhaTexto = "09 " & Format(MyDR.Item("setor_codigo"), "00000") & " " & Microsoft.VisualBasic.Mid(MyDR.Item("setor_descricao"), 1, 50) & Space(50 - Len(Microsoft.VisualBasic.Mid(MyDR.Item("setor_descricao"), 1, 50)))
                    IncluiLinha(arquivo, linhaTexto & vbCrLf)
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2

                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Setores. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try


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
                    ' Brand rows use the columns "código" and "marca" under type 10, in the same
                    ' layout as lines and sectors.
                    linhaTexto = "10 " & Format(MyDR.Item("código"), "00000") & " " & Microsoft.VisualBasic.Mid(MyDR.Item("marca"), 1, 50) & Space(50 - Len(Microsoft.VisualBasic.Mid(MyDR.Item("marca"), 1, 50)))
                    IncluiLinha(arquivo, linhaTexto & vbCrLf)
                    contador += 1
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2

                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Marcas. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

            Barra.Value = 0
            Conexao = New OleDbConnection(ConnectionString)

            If Todos.Checked Then
                MySql = "select * from Produtos "
            Else
                ' The dd/MM/yyyy text of DataMovto is rebuilt as MM/dd/yyyy between # signs, the
                ' date literal form used by Access SQL. Characters 4-5 become the month, 1-2 the
                ' day and 7-10 the year.
                MySql = "select * from Produtos where estoque_cadastro=#" & Mid(DataMovto.Text, 4, 2) & "/" & Mid(DataMovto.Text, 1, 2) & "/" & Mid(DataMovto.Text, 7, 4) & "#"
            End If

            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                ' A "03 00000 " header carrying DataMovto's date is written once before the
                ' product rows. It is written only if the query opened, even when no product
                ' follows.
                linhaTexto = "03 00000 " & DataMovto.Value
                IncluiLinha(arquivo, linhaTexto & vbCrLf)

                ' NovoPro counts product lines actually written. Skipped rows jump past its
                ' increment.
                NovoPro = 0
                Dim chaveNCM As String
                Barra.Value = 0
                contador2 = 0
                mensagens.Items.Add("Exportando Produtos, Verificando Registro(s)")
                Do While MyDR.Read

                    ' With ProdudosAcabados ticked, rows whose tipoproduto is not "1" are skipped.
                    ' The GoTo lands after the write, so the progress bar still advances for them.
                    If ProdudosAcabados.Checked And MyDR.Item("tipoproduto") <> "1" Then
                        GoTo proximo
                    End If

                    ' A blank or null NCM is written as eight zeros, so the NCM column keeps its
                    ' fixed width.
                    If Trim(MyDR.Item("ncm").ToString) = "" Then
                        chaveNCM = "00000000"
                    Else
                        chaveNCM = Format(Trim(MyDR.Item("ncm")), "00000000")
                    End If

                    linhaTexto = "03 "
                    ' The product code is cut to six characters. The reference and one space are
                    ' then padded to 35 columns, followed by a separator. A reference "AB12" gives
                    ' "AB12" + " " + Space(30) = 35 columns. A trimmed reference longer than 34
                    ' characters makes the Space count negative, which raises an error and,
                    ' through the Catch, ends the product section.
                    linhaTexto = linhaTexto & Microsoft.VisualBasic.Mid(MyDR.Item("estoque_codigo"), 1, 6) & Trim(MyDR.Item("estoque_referência")) & " " & Space(35 - Len(Trim(MyDR.Item("estoque_referência")) & " ")) & " "
                    ' The first description is trimmed and cut to 65 characters before padding, so
                    ' it always fills exactly 65 columns.
                    linhaTexto = linhaTexto & Microsoft.VisualBasic.Mid(Trim(MyDR.Item("estoque_descrição")), 1, 65) & Space(65 - Len(Microsoft.VisualBasic.Mid(Trim(MyDR.Item("estoque_descrição")), 1, 65)))
                    ' Money and quantity fields use "000,000.00": six integer digits with a group
                    ' separator and two decimals, where the separators come from the current
                    ' culture. For example, 1234.5 becomes 001,234.50.
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_minimo"), "000,000.00") & " " & Format(MyDR.Item("estoque_custoMédio"), "000,000.00") & " "
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_tabela"), "000,000.00") & " " & Format(MyDR.Item("estoque_avista"), "000,000.00") & " "
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_promocao"), "000,000.00")
                    ' The estoque_syneza value and one space are padded to 10 columns, using the
                    ' same rule as the reference field.
                    linhaTexto = linhaTexto & " " & Trim(MyDR.Item("estoque_syneza")) & " " & Space(10 - Len(Trim(MyDR.Item("estoque_syneza")) & " ")) & " "
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_pesoliq"), "000,000.00") & " " & Trim(MyDR.Item("estoque_unidade")) & Space(10 - Len(Trim(MyDR.Item("estoque_unidade")))) & " "

                    ' The line, sector and brand codes are written as five digits. They match the
                    ' codes of the 08, 09 and 10 records written earlier in this section.
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_linha"), "00000") & " " & Format(MyDR.Item("estoque_setor"), "00000") & " " & Format(MyDR.Item("estoque_marca"), "00000") & " "
                    ' The second description is padded to 65 columns but not cut. Unlike the first
                    ' description, values of 65 characters or more cannot fit this layout.
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_icms"), "00.00") & " " & Format(MyDR.Item("moeda"), "000") & " " & Trim(MyDR.Item("estoque_descrição2")) & " " & Space(65 - Len(Trim(MyDR.Item("estoque_descrição2")) & " "))
                    linhaTexto = linhaTexto & Trim(MyDR.Item("estoque_DescrReduzida")) & " " & Space(50 - Len(Trim(MyDR.Item("estoque_DescrReduzida")) & " "))
                    linhaTexto = linhaTexto & Trim(MyDR.Item("estoque_CodBarras")) & " " & Space(50 - Len(Trim(MyDR.Item("estoque_CodBarras")) & " ")) & " "
                    ' The column name is written as "sittributária" and "sitTributária". Column
                    ' lookup by name ignores case, so both refer to the same field. Appending " "
                    ' before Trim also turns a null into an empty string.
                    linhaTexto = linhaTexto & Trim(MyDR.Item("sittributária") & " ") & Space(50 - Len(Trim(MyDR.Item("sitTributária") & " "))) & " "
                    ' A literal "0 " is written between the location and the product type. It does
                    ' not come from any column.
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_local"), "0000") & " " & "0 " & Format(MyDR.Item("tipoProduto"), "000") & " "
                    linhaTexto = linhaTexto & Trim(MyDR.Item("estoque_figura")) & " " & Space(49 - Len(Trim(MyDR.Item("estoque_figura")) & " "))
                    ' The discount is followed directly by the last quantity, with no separator.
                    ' Val of the trimmed text turns a blank or null into 0, which is written as
                    ' "00000".
                    linhaTexto = linhaTexto & Format(MyDR.Item("estoque_desconto"), "000,000.00") & Format(Val(Trim(MyDR.Item("estoque_ultqte") & " ")), "00000") & " "
                    ' The memo is the last, variable-length field. It goes through EliminaAspas
                    ' before trimming, and nothing is padded after it.
                    linhaTexto = linhaTexto & Format(Trim(chaveNCM), "00000000") & " " & Format(Trim(MyDR.Item("estoque_ultprazo")), "00000") & " " & Trim(EliminaAspas(MyDR.Item("estoque_memo")))
                    IncluiLinha(arquivo, linhaTexto & vbCrLf)
                    NovoPro += 1
proximo:
                    ' This label is also the jump target for filtered products, so both written
                    ' and skipped rows advance the progress bar.
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Produtos. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If

        ' Stock entries are the Movimento rows with tipo 'E'. DoDia adds a date condition in the
        ' SQL; without it, every entry row is read.
        If MovimentoEntradas.Checked Then
            Barra.Value = 0
            ' movimentos counts the lines written in this section and is reset again by each later
            ' section.
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            If DoDia.Checked Then
                MySql = "select * from Movimento where tipo='E' " & " and data=#" & Mid(DataMovto.Text, 4, 2) & "/" & Mid(DataMovto.Text, 1, 2) & "/" & Mid(DataMovto.Text, 7, 4) & "#"
            Else
                MySql = "select * from Movimento where tipo='E' "
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Movimento-Entradas, verificando Registro(s)")
                Do While MyDR.Read
                    ' Each row is also compared to the chosen date as short-date text. With or
                    ' without DoDia, only rows dated DataMovto are written; without DoDia, all
                    ' rows are read and filtered here.
                    If Trim(MyDR.Item("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        ' A null or blank document number writes 10 spaces in its place. This
                        ' keeps every later field at the same column as in the padded branch.
                        If IsDBNull(MyDR.Item("NumDoc")) OrElse Trim(MyDR.Item("NumDoc")) = "" Then
                            ' The quantity is formatted "00000.000" and cut to its first eight
                            ' characters, so it keeps two decimals. For example, 12.5 becomes
                            ' "00012.500", then "00012.50".
                            linhaTexto = "01 " & Mid(MyDR.Item("CodPro"), 1, 6) & " " & MyDR.Item("Data") & " " & MyDR.Item("tipo") & " " & Format(Trim(MyDR.Item("clifor")), "00000") & " " & Trim(MyDR.Item("NumDoc") & "") & Space(10) & " " & Mid(Format(MyDR.Item("qte"), "00000.000"), 1, 8) & " " & Format(MyDR.Item("Custo"), "000,000.00") & " " & Format(MyDR.Item("ValUnitário"), "000,000.00") & " " & Format(MyDR.Item("desconto"), "000,000.00") & " " & Format(MyDR.Item("acrescimo"), "000,000.00")
                        Else
                            linhaTexto = "01 " & Mid(MyDR.Item("CodPro"), 1, 6) & " " & MyDR.Item("Data") & " " & MyDR.Item("tipo") & " " & Format(Trim(MyDR.Item("clifor")), "00000") & " " & Trim(MyDR.Item("NumDoc")) & Space(10 - Len(Trim(MyDR.Item("NumDoc")))) & " " & Mid(Format(MyDR.Item("qte"), "00000.000"), 1, 8) & " " & Format(MyDR.Item("Custo"), "000,000.00") & " " & Format(MyDR.Item("ValUnitário"), "000,000.00") & " " & Format(MyDR.Item("desconto"), "000,000.00") & " " & Format(MyDR.Item("acrescimo"), "000,000.00")
                        End If
                        IncluiLinha(arquivo, linhaTexto & vbCrLf)
                        movimentos += 1
                    End If

                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Movimento. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If

        ' Stock exits repeat the entries logic with tipo 'S'. They are written with the same "01"
        ' type code, so the tipo field is what tells them apart in the file.
        If MovimentoSaídas.Checked Then
            Barra.Value = 0
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            If DoDia.Checked Then
                MySql = "select * from Movimento where tipo='S'" & " and data=#" & Mid(DataMovto.Text, 4, 2) & "/" & Mid(DataMovto.Text, 1, 2) & "/" & Mid(DataMovto.Text, 7, 4) & "#"
            Else
                MySql = "select * from Movimento where tipo='S' "
            End If
            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Movimento-Saídas, verificando Registro(s)")
                Do While MyDR.Read
                    If Trim(MyDR.Item("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        If IsDBNull(MyDR.Item("NumDoc")) OrElse Trim(MyDR.Item("NumDoc")) = "" Then
                            linhaTexto = "01 " & Mid(MyDR.Item("CodPro"), 1, 6) & " " & MyDR.Item("Data") & " " & MyDR.Item("tipo") & " " & Format(Trim(MyDR.Item("clifor")), "00000") & " " & Trim(MyDR.Item("NumDoc") & "") & Space(10) & " " & Mid(Format(MyDR.Item("qte"), "00000.000"), 1, 8) & " " & Format(MyDR.Item("Custo"), "000,000.00") & " " & Format(MyDR.Item("ValUnitário"), "000,000.00") & " " & Format(MyDR.Item("desconto"), "000,000.00") & " " & Format(MyDR.Item("acrescimo"), "000,000.00")
                        Else
                            linhaTexto = "01 " & Mid(MyDR.Item("CodPro"), 1, 6) & " " & MyDR.Item("Data") & " " & MyDR.Item("tipo") & " " & Format(Trim(MyDR.Item("clifor")), "00000") & " " & Trim(MyDR.Item("NumDoc")) & Space(10 - Len(Trim(MyDR.Item("NumDoc")))) & " " & Mid(Format(MyDR.Item("qte"), "00000.000"), 1, 8) & " " & Format(MyDR.Item("Custo"), "000,000.00") & " " & Format(MyDR.Item("ValUnitário"), "000,000.00") & " " & Format(MyDR.Item("desconto"), "000,000.00") & " " & Format(MyDR.Item("acrescimo"), "000,000.00")
                        End If
                        IncluiLinha(arquivo, linhaTexto & vbCrLf)
                        movimentos += 1
                    End If

                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Movimento. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
        End If

        ' Cash rows are all read, with no SQL filter. Only those whose Data text matches the
        ' chosen date are written, as type 05.
        If ChkCaixa.Checked Then
            Barra.Value = 0
            movimentos = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from caixa  "

            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Caixa, verificando Registro(s)")
                Do While MyDR.Read
                    If Trim(MyDR.Item("Data")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then

                        If IsDBNull(MyDR.Item("Documento")) OrElse Trim(MyDR.Item("Documento")) = "" Then
                            ' With no document, Space(83) stands in for the document (30), bank
                            ' (4) and agency (35) slots and their three separators, 72 columns in
                            ' all. The remaining 11 columns stand where the due date and its
                            ' separator sit when the due date is ten characters.
                            linhaTexto = "05 " & MyDR.Item("Data") & " " & MyDR.Item("DC") & " " & Trim(MyDR.Item("Recebimento")) & Space(4 - Len(Trim(MyDR.Item("Recebimento")))) & " " & Trim(MyDR.Item("Documento") & "") & Space(83) & Format(MyDR.Item("Valor"), "000,000.00") & " " & Trim(MyDR.Item("Pedidos")) & Space(20 - Len(Trim(MyDR.Item("Pedidos")))) & " " & Trim(MyDR.Item("Movto"))
                        Else
                            ' Document, bank and agency are padded to 30, 4 and 35 columns. The
                            ' due date is written as stored, then come the value, the orders
                            ' padded to 20 and the free-length Movto.
                            linhaTexto = "05 " & MyDR.Item("Data") & " " & MyDR.Item("DC") & " " & Trim(MyDR.Item("Recebimento")) & Space(4 - Len(Trim(MyDR.Item("Recebimento")))) & " " & Trim(MyDR.Item("Documento")) & Space(30 - Len(Trim(MyDR.Item("Documento")))) & " " & Trim(MyDR.Item("Banco")) & Space(4 - Len(Trim(MyDR.Item("Banco")))) & " " & Trim(MyDR.Item("Agência")) & Space(35 - Len(Trim(MyDR.Item("Agência")))) & " " & Trim(MyDR.Item("Vencto")) & " " & Format(MyDR.Item("Valor"), "000,000.00") & " " & Trim(MyDR.Item("Pedidos")) & Space(20 - Len(Trim(MyDR.Item("Pedidos")))) & " " & Trim(MyDR.Item("Movto"))
                        End If
                        ' caixa is a shared counter. It is incremented here and set back to 0 once
                        ' the section ends, so the client section starts counting from zero.
                        caixa = caixa + 1
                        IncluiLinha(arquivo, linhaTexto & vbCrLf)
                    End If
                    contador2 += contador
                    If contador2 > 100 Then contador2 = 100
                    Barra.Value = contador2
                Loop
            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Caixa. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try
            caixa = 0
        End If

        ' Clients are selected by the date of their last change (Alteração) against DataMovto.
        ' Each client written as type 02 is followed at once by its 020, 021, 022 and 023 child
        ' lines, so a reader of the file can attach children to the preceding client.
        If Clientes.Checked Then
            Barra.Value = 0
            movimentos = 0
            NovoCli = 0
            Conexao = New OleDbConnection(ConnectionString)
            MySql = "select * from clientes  "

            cmd = New OleDbCommand(MySql, Conexao)
            Try
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                contador2 = 0
                mensagens.Items.Add("Exportando Clientes, verificando Registro(s)")
                ' The client code is kept apart from the reader because each child query below
                ' reuses cmd and MySql while the outer reader MyDR is still open.
                Dim codigoCliente As String

                Do While MyDR.Read
                    If Trim(MyDR.Item("Alteração")) = FormatDateTime(DataMovto.Value, DateFormat.ShortDate) Then
                        codigoCliente = MyDR.Item("CodigoCliente")
                        ' "02" is followed by two spaces, the code padded to 6 columns, and the
                        ' person-type field.
                        linhaTexto = "02  " & Trim(MyDR.Item("CodigoCliente")) & Space(6 - Len(Trim(MyDR.Item("CodigoCliente")))) & MyDR.Item("pessoa") & " "
                        If Not IsDBNull(MyDR.Item("CgcCpf")) Then
                            ' A present CgcCpf is padded to 20 columns; a null writes 20 blanks,
                            ' so both branches have the same width.
                            linhaTexto = linhaTexto & Format(MyDR.Item("CgcCpf"), "") & Space(20 - Len(Trim(MyDR.Item("CgcCpf"))))
                        Else
                            linhaTexto = linhaTexto & Space(20)
                        End If
                        If Not IsDBNull(MyDR.Item("Rg_inscr")) Then
                            ' The null branch writes 21 spaces because the present branch adds a
                            ' leading separator before its 20 columns.
                            linhaTexto = linhaTexto & " " & Format(Trim(MyDR.Item("Rg_inscr")) + Space(20 - Len(Trim(MyDR.Item("Rg_inscr")))), "")
                        Else
                            linhaTexto = linhaTexto & Space(21)
                        End If

                        linhaTexto = linhaTexto & Trim(MyDR.Item("RazaoSocial")) & Space(65 - Len(Trim(MyDR.Item("RazaoSocial")))) & " "
                        ' Appending " " before trimming turns a null email into an empty string.
                        ' The value is cut to 50 characters, so the padding count stays
                        ' non-negative.
                        linhaTexto = linhaTexto & Trim(Mid(Trim(MyDR.Item("email") & " "), 1, 50)) & Space(50 - Len(Trim(Mid(Trim(MyDR.Item("email") & " "), 1, 50)))) & " "
                        linhaTexto = linhaTexto & Trim(MyDR.Item("LimiteCredito")) & Space(50 - Len(Trim(MyDR.Item("LimiteCredito")))) & " "
                        linhaTexto = linhaTexto & Trim(MyDR.Item("Sobrenome")) & Space(50 - Len(Trim(MyDR.Item("Sobrenome")))) & " "

                        ' Region, profession, situation and representative are written padded to 4
                        ' columns when Val reads them as positive. Otherwise "000 " is written, so
                        ' zero, blank or non-numeric text all give the same placeholder.
                        If Val(MyDR.Item("Regiao")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR.Item("Regiao")) & Space(4 - Len(Trim(MyDR.Item("Regiao"))))
                        Else
                            linhaTexto = linhaTexto & "000 "
                        End If

                        If Val(MyDR.Item("Profissão")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR.Item("profissão")) & Space(4 - Len(Trim(MyDR.Item("profissão"))))
                        Else
                            linhaTexto = linhaTexto & "000 "
                        End If


                        If Not IsDBNull(MyDR.Item("sexo")) Then
                            linhaTexto = linhaTexto & MyDR.Item("sexo") & " "
                        Else
                            linhaTexto = linhaTexto & " "
                        End If


                        If Val(MyDR.Item("situação")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR.Item("situação")) & Space(4 - Len(Trim(MyDR.Item("situação"))))
                        Else
                            linhaTexto = linhaTexto & "000 "
                        End If

                        If Val(MyDR.Item("Representante")) > 0 Then
                            linhaTexto = linhaTexto & Trim(MyDR.Item("Representante")) & Space(4 - Len(Trim(MyDR.Item("Representante"))))
                        Else
                            linhaTexto = linhaTexto & "000 "
                        End If

                        ' A missing birth date is replaced by ten spaces, the width of a
                        ' dd/MM/yyyy date. A present date is written as stored.
                        If IsDBNull(MyDR.Item("nascto")) Then
                            linhaTexto = linhaTexto & "          "
                        Else
                            linhaTexto = linhaTexto & MyDR.Item("nascto")
                        End If

                        If Not IsDBNull(MyDR.Item("seguimento")) Then
                            linhaTexto = linhaTexto & Trim(MyDR.Item("seguimento")) & Space(4 - Len(Trim(MyDR.Item("seguimento"))))
                        Else
                            linhaTexto = linhaTexto & "000 "
                        End If

                        ' The NF-e email is the last field, written only when present. It needs no
                        ' padding because nothing follows it.
                        If Not IsDBNull(MyDR.Item("emailnfe")) Then
                            linhaTexto = linhaTexto & " " & Trim(MyDR.Item("emailnfe"))
                        End If

                        caixa = caixa + 1

                        IncluiLinha(arquivo, linhaTexto & vbCrLf)

                        ' Each child table gets its own connection because Conexao is still held
                        ' by the open client reader.
                        Dim cnn5 As OleDbConnection = New OleDbConnection(ConnectionString)
                        MySql = "select * from clitransp " & " where codcli=?"

                        cmd = New OleDbCommand(MySql, cnn5)
                        ' This is the only child query that passes the client code as a positional
                        ' OleDb parameter; the other three join the code into the SQL text.
                        cmd.Parameters.AddWithValue("?", codigoCliente)

                        Dim dr5 As OleDbDataReader
                        Try
                            cmd.Connection.Open()
                            dr5 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            ' Resetting contador2 inside each child query makes the progress value
                            ' restart from zero after every client that is exported.
                            contador2 = 0
                            mensagens.Items.Add("Exportando Transportadora de Clientes, verificando Registro(s)")

                            Do While dr5.Read

                                ' A 020 line holds the client code padded to 5 columns and the
                                ' transporter code padded to 6, with no separator between them.
                                linhaTexto = "020 " & Trim(dr5.Item("codcli")) & Space(5 - Len(Trim(dr5.Item("codcli")))) & Trim(dr5.Item("codtransp")) & Space(6 - Len(Trim(dr5.Item("codtransp"))))
                                indice1 += 1
                                IncluiLinha(arquivo, linhaTexto & vbCrLf)
                            Loop

                        Catch ex As Exception
                            ' A failure here shows a message and carries on with the addresses of
                            ' the same client. The outer client loop is not interrupted.
                            MsgBox("Erro Durante Leitura da Tabela CliTransp. " & Err.Description, vbCritical + vbOKOnly)
                        Finally
                            If cnn5.State = ConnectionState.Open Then cnn5.Close()
                        End Try

                        Dim cnn1 As OleDbConnection = New OleDbConnection(ConnectionString)
                        ' The client code is joined unquoted, so this query matches only when the
                        ' code text forms a valid literal for the codcli column.
                        MySql = "select * from enderecos " & " where codcli=" & codigoCliente & ""

                        cmd = New OleDbCommand(MySql, cnn1)

                        Dim dr1 As OleDbDataReader
                        Try
                            cmd.Connection.Open()
                            dr1 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Endereços de Clientes, verificando Registro(s)")

                            Do While dr1.Read

                                ' A 021 address line starts with the client code (5 columns) and
                                ' the address code (6 columns). Then come the description, street,
                                ' complement and district at 50 columns each.
                                linhaTexto = "021 " & Trim(dr1.Item("codcli")) & Space(5 - Len(Trim(dr1.Item("codcli")))) & Trim(dr1.Item("codigo")) & Space(6 - Len(Trim(dr1.Item("codigo"))))
                                linhaTexto = linhaTexto & Trim(dr1.Item("descricao")) & Space(50 - Len(Trim(dr1.Item("descricao")))) & " " & Trim(dr1.Item("rua")) & Space(50 - Len(Trim(dr1.Item("rua")))) & " "
                                ' The number and one space are padded to 20 columns, the same
                                ' pad-with-separator rule used for product references.
                                linhaTexto = linhaTexto & Trim(dr1.Item("numero")) & " " & Space(20 - Len(Trim(dr1.Item("numero") & " "))) & " " & Trim(dr1.Item("complemento")) & Space(50 - Len(Trim(dr1.Item("complemento")))) & " "
                                linhaTexto = linhaTexto & Trim(dr1.Item("bairro")) & Space(50 - Len(Trim(dr1.Item("bairro")))) & " " & Trim(dr1.Item("cidade"))
                                ' The city and the CEP with their trailing spaces are padded to 49
                                ' and 19 columns, and the state ends the line unpadded.
                                linhaTexto = linhaTexto & " " & Space(49 - Len(Trim(dr1.Item("cidade")) & " ")) & " " & Trim(dr1.Item("cep")) & " " & Space(19 - Len(Trim(dr1.Item("cep")) & " ")) & " " & Trim(dr1.Item("estado"))
                                indice1 += 1
                                IncluiLinha(arquivo, linhaTexto & vbCrLf)
                            Loop

                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela Endereços. " & Err.Description, vbCritical + vbOKOnly)
                        Finally
                            If cnn1.State = ConnectionState.Open Then cnn1.Close()
                        End Try

                        Dim cnn2 As OleDbConnection = New OleDbConnection(ConnectionString)
                        MySql = "select * from telefones " & " where codcli=" & codigoCliente & ""

                        cmd = New OleDbCommand(MySql, cnn2)

                        Dim dr2 As OleDbDataReader
                        Try
                            cmd.Connection.Open()
                            dr2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Telefones de Clientes, verificando Registro(s)")

                            Do While dr2.Read
                                ' A 022 phone line uses the same 5+6 code prefix as addresses. It
                                ' is followed by the description, phone and contact at 50 columns
                                ' each.
                                linhaTexto = "022 " & Trim(dr2.Item("codcli")) & Space(5 - Len(Trim(dr2.Item("codcli")))) & Trim(dr2.Item("codigo")) & Space(6 - Len(Trim(dr2.Item("codigo"))))
                                linhaTexto = linhaTexto & Trim(dr2.Item("descricao")) & Space(50 - Len(Trim(dr2.Item("descricao")))) & " " & Trim(dr2.Item("telefone")) & Space(50 - Len(Trim(dr2.Item("telefone")))) & " " & Trim(dr2.Item("contato")) & " " & Space(50 - Len(Trim(dr2.Item("contato") & " ")))
                                ' The extension closes the line, padded to 50 columns plus a
                                ' trailing space.
                                linhaTexto = linhaTexto & " " & Trim(dr2.Item("ramal")) & Space(50 - Len(Trim(dr2.Item("ramal")))) & " "
                                indice2 += 1
                                IncluiLinha(arquivo, linhaTexto & vbCrLf)
                            Loop

                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela Telefones. " & Err.Description, vbCritical + vbOKOnly)
                        Finally
                            If cnn2.State = ConnectionState.Open Then cnn2.Close()
                        End Try

                        Dim cnn6 As OleDbConnection = New OleDbConnection(ConnectionString)
                        ' Payment terms are looked up by the cliente column rather than codcli,
                        ' with the code again joined into the SQL text.
                        MySql = "select * from clicondpagto " & " where cliente=" & codigoCliente & ""

                        cmd = New OleDbCommand(MySql, cnn6)

                        Dim dr6 As OleDbDataReader
                        Try
                            cmd.Connection.Open()
                            dr6 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            contador2 = 0
                            mensagens.Items.Add("Exportando Condições de Pagto. do Cliente, verificando Registro(s)")

                            Do While dr6.Read

                                ' A 023 line holds the client code padded to 5 columns and the
                                ' payment condition padded to 6.
                                linhaTexto = "023 " & Trim(dr6.Item("cliente")) & Space(5 - Len(Trim(dr6.Item("cliente")))) & Trim(dr6.Item("condição")) & Space(6 - Len(Trim(dr6.Item("condição"))))
                                indice2 += 1
                                IncluiLinha(arquivo, linhaTexto & vbCrLf)
                            Loop

                        Catch ex As Exception
                            MsgBox("Erro Durante Leitura da Tabela CliCondPagtoTelefones. " & Err.Description, vbCritical + vbOKOnly)
                        Finally
                            If cnn6.State = ConnectionState.Open Then cnn6.Close()
                        End Try
                        ' NovoCli is incremented only after all four child queries have run for
                        ' the client, whatever their outcome.
                        NovoCli += 1
                    End If
                Loop
                ' This total is added only when the client loop finishes without an exception; an
                ' error in the outer loop skips straight to the Catch.
                mensagens.Items.Add("Clientes Exportados: " & NovoCli)

            Catch e As Exception
                MsgBox("Erro Durante Leitura da Tabela Clientes. " & Err.Description, vbCritical + vbOKOnly)
            Finally
                If Conexao.State = ConnectionState.Open Then Conexao.Close()
            End Try

        End If


        ' The completion message appears before the stream is closed, and it also appears when
        ' sections failed or when no box was ticked.
        MsgBox("Operaçao Concluída.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly)
        ' The file is closed only at this point, after every section. An exception raised outside
        ' the sections' Try blocks would leave it open.
        arquivo.Close()
    End Sub

End Class
