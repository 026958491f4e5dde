' Looks up tax percentages for a product's NCM and shows them on the catalog form, either online
' or from a per-state table in a local OLE DB database. It can also fill the CEST code from a
' local cest.mdb. Both local lookups retry with ever shorter NCM prefixes and reopen the shared
' ConexaoImposto connection between tries. Helper classes append, delete and scan text log files;
' scanning sets the shared ws_ok and XMotivo values. ImpostoRequest builds an IBPT API query from
' an NCM or a product code, downloads the JSON and deserializes it into Imposto.
Imports System.IO
Imports Newtonsoft.Json

Partial Public Class CatalogoProdutos
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Stops at once on an empty NCM. Otherwise it fills Tributo, TributoST and lblNcm from the
    ''' online or the local IBPT lookup, then may fill txtCest. The wait cursor is reset at the end
    ''' and on the connection-failure exit.
    ''' </summary>
    Private Async Sub ValidaNcm_Click(sender As Object, e As EventArgs) Handles ValidaNcm.Click
        ' Verify the NCM via IBPT to obtain the fiscal data

        If txtNCM.Text.Trim = "" Then
            MsgBox("Informar NCM.", vbCritical)
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        Dim BancoEmpresa As New Produtos.BLL.Empresa
        Dim Empresa As Produtos.Model.Empresa = BancoEmpresa.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)

        ' The trimmed, upper-cased Produtos/VerificarIBPTOnLine setting picks the path: "S" hands
        ' the lookup to Verificar_NCM, and any other value queries the local IBPT table.
        If Fu_le_Meuini("Produtos", "VerificarIBPTOnLine", 3).Trim.ToUpper = "S" Then

            Call Verificar_NCM()
        Else

            If Trim(txtNCM.Text) <> "" Then
                Try
                    ' If the connection cannot be opened, the user sees the connection message and
                    ' the cursor is restored before leaving, so the CEST step is skipped too.
                    ConexaoImposto = New System.Data.OleDb.OleDbConnection(ConnectionStringImposto)
                    If ConexaoImposto.State = ConnectionState.Closed Then
                        ConexaoImposto.Open()
                    End If

                Catch ex As Exception
                    MsgBox("Erro verificando NCM, verificar conexão de internet.", vbCritical)
                    Cursor = Cursors.Default
                    Exit Sub
                End Try

                Dim i As Integer = 0

                ' Tries the first 8 characters of the NCM, then 7, down to 1, so a general entry
                ' can stand in for a specific code; "22030000" is tried as "22030000", then
                ' "2203000", and so on.
                For i = 8 To 1 Step -1

                    ' The table name takes the state as a suffix, so each state has its own IBPT
                    ' table.
                    MySql = "select descricao,NacionalFederal,ImportadosFederal,estadual,municipal from IBPT" & EMpresas.Estado & " where codigo = ?"
                    cmd = New System.Data.OleDb.OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("@codigo", Mid(Trim(txtNCM.Text), 1, i))
                    Try
                        ' CloseConnection closes ConexaoImposto when the reader closes, which is
                        ' why the connection is reopened before each shorter prefix is tried.
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        ' A row with a null estadual falls through to the next shorter prefix, and
                        ' "not found" is reported once prefix length 1 is reached. When no row
                        ' matches at all, the search stops at once without trying shorter
                        ' prefixes.
                        If MyDR.Read = True Then
                            If IsDBNull(MyDR("estadual")) = False Then
                                ' Rates are stored as text with a dot decimal, and the dot is
                                ' swapped for a comma before conversion. Tributo is estadual plus
                                ' NacionalFederal, and TributoST is estadual plus
                                ' ImportadosFederal; with "18.00" and "13.45" the result is 31,45.
                                Tributo.Text = FormatNumber(CType(MyDR("estadual").replace(".", ","), Double) + CType(MyDR("NacionalFederal").replace(".", ","), Double), 2)
                                TributoST.Text = FormatNumber(CType(MyDR("estadual").replace(".", ","), Double) + CType(MyDR("ImportadosFederal").replace(".", ","), Double), 2)
                                lblNcm.Text = MyDR("descricao")
                                MsgBox("Imposto IBPT atualizado com sucesso.", MsgBoxStyle.Information)
                                Exit For
                            End If
                            If i = 1 Then MsgBox("Imposto IBPT não encontrado para este NCM.", MsgBoxStyle.Information)
                            MyDR.Close()
                            If i > 1 Then ConexaoImposto.Open()
                        Else
                            MsgBox("Imposto IBPT não encontrado para este NCM.", MsgBoxStyle.Information)
                            Exit For
                        End If
                    Catch ex As Exception
                        MsgBox("Erro Verificando Imposto IBPT. " & Err.Description)

                    End Try

                Next

                MyDR.Close()
            End If
        End If

        ' The CEST fill runs only when the AtualizarCest setting is "S", cest.mdb exists in
        ' PastaSistema and the NCM is not blank.
        If (Fu_le_Meuini("Produtos", "AtualizarCest", 3).Trim.ToUpper <> "S") Then

        Else
            If Dir(PastaSistema & "\cest.mdb") <> "" Then
                If Trim(txtNCM.Text) = "" Then
                Else
                    ConexaoImposto = New System.Data.OleDb.OleDbConnection(ConnectionStringCest)
                    If ConexaoImposto.State = ConnectionState.Closed Then
                        ConexaoImposto.Open()
                    End If
                    Dim i As Integer = 0

                    ' Uses the same prefix search as the IBPT lookup. The first non-null CEST ends
                    ' the loop, and it is copied only into an empty txtCest with its dots removed,
                    ' so "01.001.00" becomes "0100100".
                    For i = 8 To 1 Step -1
                        MySql = "select Cest,NCM from cest where ncm = ?"
                        cmd = New System.Data.OleDb.OleDbCommand(MySql, ConexaoImposto)
                        cmd.Parameters.AddWithValue("@ncm", Mid(Trim(txtNCM.Text), 1, i))
                        Try
                            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                            If MyDR.Read = True Then
                                If IsDBNull(MyDR("cest")) = False Then
                                    If (Trim(txtCest.Text.Trim) = "") Then
                                        txtCest.Text = Replace(MyDR("cest"), ".", "")

                                    End If
                                    Exit For
                                End If
                            End If
                            MyDR.Close()
                            ' Reopened here because CloseConnection shut the connection when the
                            ' reader closed.
                            If i > 1 Then ConexaoImposto.Open()
                        Catch ex As Exception
                            MsgBox("Erro Verificando CEST. " & Err.Description)

                        End Try

                    Next

                    MyDR.Close()
                End If
            End If

        End If
        Cursor = Cursors.Default
    End Sub


    Public Async Function ImportarIBPT() As Task

        Await ImportarIBPTOnLineAsync()
        Exit Function

    End Function

    ''' <summary>
    ''' Takes the state from company 1, not from CódigoDaEmpresa. Nothing as the result shows "Ncm
    ''' não encontrado", and any exception is shown as a message instead of being thrown. The totals
    ''' follow the same sums as the local lookup.
    ''' </summary>
    Public Async Function ImportarIBPTOnLineAsync() As Task

        Dim BancoEmpresa As New Produtos.BLL.Empresa
        Dim Empresa As Produtos.Model.Empresa = BancoEmpresa.ConsultarEmpresaPorCódigo(1)

        Dim coneccao As New ApiIBPT()
        Dim impostoIBPT As New ImpostoIBPT()

        Try
            impostoIBPT = Await coneccao.GetIbptPorNcm(Empresa.Estado.Trim().ToUpper(), txtNCM.Text.Trim(), "00000", "descricao", "UN", 0, "1234567890123", "", "", 0, "", "", "")
            If (impostoIBPT Is Nothing) = False Then
                Tributo.Text = FormatNumber(CDbl(Replace(impostoIBPT.Estadual, ".", ",")) + CDbl(Replace(impostoIBPT.Nacional, ".", ",")), 2)
                TributoST.Text = FormatNumber(CDbl(Replace(impostoIBPT.Estadual, ".", ",")) + CDbl(Replace(impostoIBPT.Importado, ".", ",")), 2)
                lblNcm.Text = impostoIBPT.Descricao
            Else
                MsgBox("Ncm não encontrado.", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox("Erro Atualizando NCM: " & Err.Description)
        End Try
    End Function

End Class

Public Class MeuLog
    Const Defaultlogfile As String = "c:\log\log.dat"

    ''' <summary>
    ''' Each call opens, writes one line, flushes and closes, so nothing stays open between calls.
    ''' An existing file is appended to. A missing file is created when it has no folder part or its
    ''' folder exists.
    ''' </summary>
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim sw As StreamWriter
        ' If the target folder is missing, the message goes to the default file instead, whose
        ' folder is created when missing.
        If File.Exists(nomearquivo) Then
            sw = File.AppendText(nomearquivo)
        ElseIf String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo)) Then
            sw = File.CreateText(nomearquivo)
        Else
            ' CreateDirectory does nothing when the folder already exists, so the default file can
            ' always be opened for append.
            Directory.CreateDirectory(Path.GetDirectoryName(Defaultlogfile))
            sw = File.AppendText(Defaultlogfile)
        End If

        sw.WriteLine(msg)
        sw.Flush()
        sw.Close()
    End Sub
End Class
Public Class LimparLog
    ''Metodo para limpa Log
    ''Nela é verificado a existencia do arquivo. Se existir, será apagado.
    Public Shared Sub log(ByVal NomeArquivo As String)

        Try
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Works the same as log: it deletes the file if it exists and silently ignores any error.
    ''' </summary>
    Public Shared Sub logEvento(ByVal NomeArquivo As String)

        Try
            If File.Exists(NomeArquivo) Then
                File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class

Public Class LerLog
    ''Metodo para Ler Log
    ''Nela é verificado a existencia do arquivo. Se existir, Pega o Msg da UNIMAKE
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        If File.Exists(nomearquivo) Then
            Dim read As StreamReader
            read = New StreamReader(nomearquivo)

            ' Lines are read in order and each line overwrites the status. A line with "False"
            ' gives ws_ok False and a fixed message, a line with "ERRO" gives False and the line
            ' itself, and otherwise ws_ok is True only when the line has "OK". The last line read
            ' decides, so "OK" then "ERRO x" ends False with "ERRO x".
            Do While Not read.EndOfStream
                Dim ler As String
                Do
                    ler = read.ReadLine

                    If ler.Contains("False") Then
                        ws_ok = False
                        XMotivo = "Balança não conectada."
                        Exit Do
                    ElseIf ler.Contains("ERRO") Then
                        ws_ok = False
                        XMotivo = ler
                        Exit Do
                    Else
                        If ler.Contains("OK") Then
                            ws_ok = True
                        Else
                            ws_ok = False
                        End If
                    End If

                    XMotivo = ler
                    If read.EndOfStream Then
                        read.Close()
                        Return
                    End If
                Loop
            Loop
            read.Close()


        End If
    End Sub

End Class

Public Class ImpostoRequest

    'do json gerado, o codigo DEVE estar dentro de Request
    Public Function requisicaoImpostoIBPT(ByVal codigo As String)


        Dim Url As String
        Const cnpj As String = "00000000000000"

        Const token As String = "IBPT_TOKEN_PLACEHOLDER"
        Dim RequestToken As String

        ' An 8-character code is sent as the NCM, with fixed description, unit and value. A
        ' 5-character code is read as a product code, and that product's NCM, escaped description,
        ' unit, price and barcode are sent. Any other length throws, the error is shown, and the
        ' function returns Nothing.
        Try
            If codigo.Length = 8 Then
                RequestToken = codigo
                Url = String.Format("https://apidoni.ibpt.org.br/api/v1/produtos?token=" & token &
                    "&cnpj=" & cnpj &
                    "&codigo={0}&uf=SP&ex=0&descricao={1}&unidadeMedida={2}&valor={3}&gtin={4}",
                    codigo, "produto", "UN", "1", "")
            ElseIf codigo.Length = 5 Then
                Dim produto As ModelNFe.Produtos = buscarProdutoPorCodigo(codigo)


                Url = String.Format("https://apidoni.ibpt.org.br/api/v1/produtos?token=" & token &
                    "&cnpj=" & cnpj &
                    "&codigo={0}&uf=SP&ex=0&descricao={1}&unidadeMedida={2}&valor={3}&gtin={4}",
                    produto.NCM, Uri.EscapeDataString(produto.estoque_descrição), produto.estoque_unidade, valorProduto(produto).ToString(System.Globalization.CultureInfo.InvariantCulture), produto.estoque_CodBarras)
                ' RequestToken keeps the NCM actually queried, so the "NCM inexistente" message
                ' names it even when a product code was given.
                RequestToken = produto.NCM


            Else
                Throw New Exception("código inválido: " & codigo)

            End If

            Dim pagina
            pagina = New System.Net.WebClient

            pagina.Headers.Add("User-Agent", "Nobody")

            Dim de As Object
            de = pagina.DownloadString(New System.Uri(Url))


            Dim impostoproduto As Imposto
            impostoproduto = JsonConvert.DeserializeObject(Of Imposto)(de)

            ' A response that deserializes without Codigo is taken as an unknown NCM. It goes
            ' through the same catch, so the caller receives Nothing.
            If impostoproduto.Codigo Is Nothing Then
                Throw New Exception("NCM inexistente : " & RequestToken)

            End If

            Return impostoproduto

        Catch ex As Exception
            MsgBox("ERRO : " + ex.Message(), MsgBoxStyle.Critical, "ERRO")

        End Try
    End Function


    ''' <summary>
    ''' The DAO is built with the application's base directory as its location.
    ''' </summary>
    Public Function buscarProdutoPorCodigo(ByVal codigoProduto As String) As ModelNFe.Produtos
        Dim produtoDAO As New DaoNFe.Produtos(App_Path())
        Return produtoDAO.ConsultarProdutoPorCódigo(codigoProduto)
    End Function


    ''' <summary>
    ''' Returns the first of the table, cash and promotion prices that is not empty. Commas become
    ''' dots before an invariant-culture parse, so "12,50" gives 12.50. Throws when all three are
    ''' empty.
    ''' </summary>
    Private Function valorProduto(ByVal produto As ModelNFe.Produtos) As Decimal
        If Replace(produto.estoque_tabela, ",", ".") <> Nothing Then
            Return Decimal.Parse(Replace(produto.estoque_tabela, ",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ElseIf Replace(produto.estoque_avista, ",", ".") <> Nothing Then
            Return Decimal.Parse(Replace(produto.estoque_avista, ",", "."), System.Globalization.CultureInfo.InvariantCulture)
        ElseIf Replace(produto.estoque_promocao, ",", ".") <> Nothing Then
            Return Decimal.Parse(Replace(produto.estoque_promocao, ",", "."), System.Globalization.CultureInfo.InvariantCulture)
        Else
            Throw New Exception("Produto " + produto.estoque_codigo + " sem valor cadastrado")

        End If
    End Function

    Function App_Path() As String
        Return AppDomain.CurrentDomain.BaseDirectory
    End Function


End Class
