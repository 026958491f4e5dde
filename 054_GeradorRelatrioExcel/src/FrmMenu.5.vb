' Builds Excel reports from the company database for the date range picked on the form and opens
' them, and also sets up the connection strings those reports depend on. Each report uses the same
' steps: write a header row, run a query with the two dates as positional parameters, add one
' worksheet row per record, then save a timestamped .xlsx under the "arquivos" folder and open it.
' CarregarEmpresas and then AbreBancoDados must run before either report, because the reports read
' ConnectionString, which AbreBancoDados sets. The form-level Conexao, cmd, MyDR and mysql fields
' are reused by every routine here.
Imports Independentsoft.Office.Spreadsheet
Imports System.IO
Imports System.Data.OleDb

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lists invoices in the date range with their freight value, the freight taken from the
    ''' order's notes, and the notes themselves. If the query returns no rows, no file is written
    ''' and no message is shown.
    ''' </summary>
    Public Sub VerificarFretesExcel()
        Cursor = Cursors.WaitCursor
        Dim sheet As New Worksheet

        sheet("A1") = New Cell("Nota Fiscal")
        sheet("B1") = New Cell("Data")
        sheet("C1") = New Cell("cliente")
        sheet("D1") = New Cell("Nome")
        sheet("E1") = New Cell("pedido")
        sheet("F1") = New Cell("cidade")
        sheet("G1") = New Cell("estado")
        sheet("H1") = New Cell("Frete Nota")
        sheet("I1") = New Cell("Frete pedido(Obs)")
        sheet("J1") = New Cell("Obs")

        ' Row 1 holds the headers and the counter goes up before each write, so the first record
        ' lands in row 2.
        Dim LinhaAtual = 1

        Conexao = New OleDbConnection(ConnectionString)
        mysql = "select f.número,f.emissão as data,f.cliente,razaosocial as nome,f.pedido,f.cidade,f.estado,p.obs,f.frete "
        mysql += "From fatura f,clientes c,pedidos p "
        mysql += " where f.emissão >= ? And  f.emissão <= ? "
        ' Both date bounds are inclusive. Only orders whose lançamento is 0 are joined in.
        mysql += " And c.CodigoCliente=f.cliente And f.pedido=p.número And p.lançamento =0 order by f.número "

        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb matches parameters by position, not by name, so these two must be added in the
        ' same order as the ? placeholders. Dates are sent as yyyy-MM-dd text.
        cmd.Parameters.AddWithValue("@DataInicial", DataInicial.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        cmd.Parameters.AddWithValue("@DataFinal", DataFinal.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        Try
            cmd.Connection.Open()
            ' CloseConnection closes the connection when the reader is closed. The Finally block
            ' closes both anyway.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                Dim fretePago As Decimal


                While MyDR.Read
                    LinhaAtual = LinhaAtual + 1
                    Dim valores As String()

                    sheet("A" & LinhaAtual) = New Cell(MyDR("Número").ToString)
                    ' Takes the date's text form as starting with yyyy-MM-dd: characters 9–10, 6–7
                    ' and 1–4 are rearranged into dd/MM/yyyy.
                    sheet("B" & LinhaAtual) = New Cell((Mid(MyDR("Data").ToString, 9, 2)) & "/" & (Mid(MyDR("Data").ToString, 6, 2)) & "/" & (Mid(MyDR("Data").ToString, 1, 4)))
                    sheet("C" & LinhaAtual) = New Cell(MyDR("cliente").ToString)
                    sheet("D" & LinhaAtual) = New Cell((MyDR("nome").ToString))
                    sheet("E" & LinhaAtual) = New Cell(MyDR("pedido").ToString)
                    sheet("F" & LinhaAtual) = New Cell(MyDR("cidade").ToString)
                    sheet("G" & LinhaAtual) = New Cell(MyDR("estado").ToString)
                    ' FormatNumber rounds to two decimals and writes the result as text in the
                    ' current culture's number format.
                    sheet("H" & LinhaAtual) = New Cell((FormatNumber(MyDR("Frete").ToString, 2)))


                    ' The check is case-sensitive, so only notes containing "Frete" with that
                    ' capital F are parsed. Every other row gets 0 in column I.
                    If MyDR("obs").ToString.Contains("Frete") Then
                        valores = MyDR("obs").ToString.Split(":")
                        ' Converts the text after the last colon to Decimal under the current
                        ' culture. For notes "Frete: 35", the last piece is " 35", so fretePago
                        ' becomes 35. If that text is not numeric, the outer Catch ends the whole
                        ' report without saving.
                        fretePago = valores(valores.Count - 1)
                        sheet("I" & LinhaAtual) = New Cell(fretePago.ToString)
                    Else
                        fretePago = 0
                        sheet("I" & LinhaAtual) = New Cell(fretePago.ToString)
                    End If
                    sheet("J" & LinhaAtual) = New Cell(MyDR("obs").ToString)

                End While

                '  Create the package and save the document
                Dim NomeArquivoExcel As String = App_Path() & "arquivos\ListaFretes" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

                ' The file name puts today's date with "/" replaced by "-" and the time without
                ' ":" after the report name, so repeated runs do not overwrite each other.
                If Directory.Exists(App_Path() & "arquivos") = False Then
                    Directory.CreateDirectory(App_Path() & "arquivos")
                End If

                Try
                    Dim workbook As Workbook = New Workbook()
                    workbook.Sheets.Add(sheet)
                    workbook.Save(NomeArquivoExcel, True)

                    ' Opens the saved file in whatever application Windows associates with .xlsx.
                    Call System.Diagnostics.Process.Start(NomeArquivoExcel)
                Catch ex As Exception
                    MsgBox("Erro: " & Err.Description)
                End Try

            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Lists invoices in the date range with their receivables (boleto number, due date and
    ''' amount), ordered by issue date and invoice number. It ends with a completion message even
    ''' when a failure message was already shown.
    ''' </summary>
    Sub ListaNotasBoletos()
        Cursor = Cursors.WaitCursor
        Dim sheet As New Worksheet

        sheet("A1") = New Cell("Data")
        sheet("B1") = New Cell("Nota")
        sheet("C1") = New Cell("Cliente")
        sheet("D1") = New Cell("pedido")
        sheet("E1") = New Cell("Boleto")
        sheet("F1") = New Cell("Vencimento")
        sheet("G1") = New Cell("Valor")

        Dim LinhaAtual = 1

        Conexao = New OleDbConnection(ConnectionString)
        ' DISTINCT applies to every selected column, numorigem included, so the same boleto
        ' appears once per distinct combination of these columns.
        mysql = " select distinct f.emissão as Data,f.número as Nota,c.razaosocial as Cliente,pedido,numerotitulo as Boleto,vencimento,r.valor,numorigem "
        mysql += " from fatura f, recebimento r,clientes "
        ' numorigem is compared with the text literal '20000'.
        mysql += " c where emissão >= ? And  f.emissão <= ? and f.cliente=c.codigocliente and r.notafiscal=f.número and numorigem < '20000' "
        mysql += "  order by f.emissão,f.número "
        cmd = New OleDbCommand(mysql, Conexao)
        cmd.Parameters.AddWithValue("@DataInicial", DataInicial.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        cmd.Parameters.AddWithValue("@DataFinal", DataFinal.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                While MyDR.Read
                    LinhaAtual = LinhaAtual + 1
                    sheet("A" & LinhaAtual) = New Cell((Mid(MyDR("Data").ToString, 9, 2)) & "/" & (Mid(MyDR("Data").ToString, 6, 2)) & "/" & (Mid(MyDR("Data").ToString, 1, 4)))
                    sheet("B" & LinhaAtual) = New Cell(MyDR("Nota").ToString)
                    sheet("C" & LinhaAtual) = New Cell(MyDR("Cliente").ToString)
                    sheet("D" & LinhaAtual) = New Cell(MyDR("pedido").ToString)
                    sheet("E" & LinhaAtual) = New Cell(MyDR("boleto").ToString)
                    ' The due date is rearranged with the same character positions as the issue
                    ' date in column A.
                    sheet("F" & LinhaAtual) = New Cell((Mid(MyDR("vencimento").ToString, 9, 2)) & "/" & (Mid(MyDR("vencimento").ToString, 6, 2)) & "/" & (Mid(MyDR("vencimento").ToString, 1, 4)))
                    sheet("G" & LinhaAtual) = New Cell(MyDR("valor").ToString)
                End While
                '  Create the package and save the document
                Dim NomeArquivoExcel As String = App_Path() & "arquivos\ListaNotasBoletos" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"

                If Directory.Exists(App_Path() & "arquivos") = False Then
                    Directory.CreateDirectory(App_Path() & "arquivos")
                End If

                Try
                    Dim workbook As Workbook = New Workbook()
                    workbook.Sheets.Add(sheet)
                    workbook.Save(NomeArquivoExcel, True)
                    Call System.Diagnostics.Process.Start(NomeArquivoExcel)
                Catch ex As Exception
                    MsgBox("Erro: " & Err.Description)
                End Try

            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
            Conexao.Close()
        End Try
        Cursor = Cursors.Default
        MsgBox("Operação concluída.", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Loads the current company record by CódigoDaEmpresa and sets the database type and SQL date
    ''' style that later routines read.
    ''' </summary>
    Sub CarregarEmpresas()
        Empresa = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresa Is Nothing Then
            MsgBox("Empresa Não catalogada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)
        ' TipoBcoDados is changed only for "SQL" or "POSTGRESQL". For any other value it keeps
        ' what it held before.
        If Empresa.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        Else
            If Empresa.TipoBcoDados = "POSTGRESQL" Then
                TipoBcoDados = "POSTGRESQL"
            End If
        End If

        If Empresa.TipoDataSQL = "" Then
            ' An empty TipoDataSQL falls back to "101", which ConverteDataSQL reads as day in
            ' positions 1–2 and month in 4–5.
            TipoDataSql = "101"
        Else
            TipoDataSql = Empresa.TipoDataSQL
        End If

        mysql = "select * from empresa "
        Dim da As New OleDbDataAdapter(mysql, ConexaoEmpresa)
        Dim ds As DataSet = New DataSet
        da.Fill(ds, "Empresas")

        ConexaoEmpresa.Close()

    End Sub

    ''' <summary>
    ''' Reloads the company from Empresa.Código, not from CodEmpresa, so Empresa must already be set
    ''' (by CarregarEmpresas).
    ''' </summary>
    Public Sub AbreBancoDados(ByVal CodEmpresa As String)
        Empresa = OEmpresas.ConsultarEmpresaPorCódigo(Empresa.Código)
        If Empresa Is Nothing Then
            MsgBox("Empresa Não Catalogada.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If TipoBcoDados = "SQL" Then
            Try
                ' Decodes the stored password with CripSenha. Because it is an XOR, the same
                ' routine both encodes and decodes.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresa.Usuario & ";Password=" & CripSenha(Empresa.Senha) & ";Initial Catalog=" & Empresa.NomeDoBanco & ";Data Source=" & Empresa.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()
                ' The SAT database path is the main database path with "emp01" replaced by "SAT".
                ConnectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresa.BancoDeDados.Replace("emp01", "SAT") & ";User Id=admin;Password=;"
                Dim posicaoPasta As Integer = InStrRev(Empresa.BancoDeDados, "\")
                ' Only the file-name part after the last backslash has "emp" replaced by
                ' "estoque", so a folder name containing "emp" is left untouched.
                ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Mid(Empresa.BancoDeDados, 1, posicaoPasta) & Mid(Empresa.BancoDeDados, posicaoPasta + 1).Replace("emp", "estoque") & ";User Id=admin;Password=;"

            Catch ex As Exception
                ' A failure to connect shows the error and then ends the whole application.
                MsgBox(Err.Description)
                End
            End Try

            ' On the SQL path the connection was opened only as a test. Exit Sub skips the Jet
            ' setup below.
            Conexao.Close()
            Exit Sub
        Else

        End If

        ' Sets PastaSistema and NomeDoBancoDados, which the estoque string on the next lines
        ' needs.
        VerificarNomeDoBancoDados()
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresa.BancoDeDados & ";User Id=admin;Password=;"
        ConnectionStringEstoque = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados.Replace("emp", "estoque") & ";User Id=admin;Password=;"
        ConnectionStringFenraNo = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresa.BancoDeDados.Replace("emp01", "fenraNo") & ";User Id=admin;Password=;"
        ConnectionStringSAT = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & Empresa.BancoDeDados.Replace("emp01", "SAT") & ";User Id=admin;Password=;"

        ' Dir returns an empty string when the file does not exist, and in that case the
        ' application ends after the message.
        If Dir(Empresa.BancoDeDados) = "" Then
            MsgBox("Atenção! Banco de Dados: " & Empresa.BancoDeDados & ", Não Encontrado em " & PastaSistema & " " & ConnectionString, 16 & Err.Description, "ATENÇÃO!")
            End
        End If

        ' Opens and closes the connection once, so an unreadable database fails here rather than
        ' in a report.
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        Conexao.Close()
        VerificarNomeDoBancoDados()

    End Sub

    ''' <summary>
    ''' Splits Empresa.BancoDeDados at its last backslash by walking backwards from the end. For
    ''' "pasta\emp01.mdb" the loop stops at position 6, giving NomeDoBancoDados "emp01.mdb" and
    ''' PastaSistema "pasta\", with the backslash kept. If there is no backslash, posicao ends at 0,
    ''' so the folder is empty and the name is the whole path.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim posicao As Integer
        For posicao = Empresa.BancoDeDados.Length To 1 Step -1
            If Mid(Empresa.BancoDeDados, posicao, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(Empresa.BancoDeDados, posicao, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(Empresa.BancoDeDados, 1, posicao)
    End Sub

    ''' <summary>
    ''' Expects input with fields at positions 1–2, 4–5 and 7–10, such as "AA/BB/CCCC". "101" yields
    ''' "CCCC/BB/AA". "103" and any other style yield "CCCC/AA/BB".
    ''' </summary>
    Public Function ConverteDataSQL(data As String)
        Select Case TipoDataSql


            Case Is = "103"
                Return (Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2))
            Case Is = "101"
                Return (Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2))
            Case Else
                Return (Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2))
        End Select
    End Function
    ''' <summary>
    ''' Turns dd/MM/yyyy into yyyy/MM/dd.
    ''' </summary>
    Public Function ConverteData(data As String)

        Return (Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2))

    End Function
    ''' <summary>
    ''' Turns text starting with yyyy-MM-dd into dd/MM/yyyy, the same rearrangement the reports do
    ''' inline.
    ''' </summary>
    Public Function FormataData(data As String)
        Return (Mid(data, 9, 2) & "/" & Mid(data, 6, 2) & "/" & Mid(data, 1, 4))
    End Function
    ''' <summary>
    ''' Turns text starting with yyyy-MM-dd into MM/dd/yyyy.
    ''' </summary>
    Public Function InverteData(data As String)
        Return (Mid(data, 6, 2) & "/" & Mid(data, 9, 2) & "/" & Mid(data, 1, 4))
    End Function
    ''' <summary>
    ''' XORs each character code with twice its 1-based position after trimming the input. For "ab",
    ''' 97 XOR 2 = 99 and 98 XOR 4 = 102, giving "cf". Applying the routine again restores the
    ''' original. An empty input leaves intCripto0 unassigned, so the result is Nothing.
    ''' </summary>
    Function CripSenha(ByVal strSenha As String) As String
        Dim intTemp0 As String
        Dim intTemp1 As String
        Dim x As Integer
        Dim intCripto0 As String
        strSenha = Trim(strSenha)

        For x = 1 To Len(strSenha)
            intTemp0 = Asc(Mid$(strSenha, x, 1))
            ' Str adds a leading space for positive numbers, and Trim removes it before Chr
            ' converts the numeric text back to a character.
            intTemp1 = Chr(Trim(Str(Val(intTemp0) Xor (x * 2))))
            intCripto0 = intCripto0 & intTemp1
        Next
        CripSenha = intCripto0
        CripSenha = intCripto0
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Nothing is generated until a report type is chosen in the combo box.
        If ComboRelatório.SelectedIndex = -1 Then
            MsgBox("Selecionar tipo de relatório.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        TítuloRelatório = ""
        ' The button stays disabled while Gerar_Arquivo_pdf runs, so a second click is not acted
        ' on during generation.
        Button1.Enabled = False
        Gerar_Arquivo_pdf()
        Button1.Enabled = True

    End Sub


    ''' <summary>
    ''' End stops the whole process immediately, without running the usual form closing steps.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        End
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        ' Opens the CSV import form modally, so this form waits until it closes.
        FrmImportarCSV.ShowDialog()

    End Sub
End Class
