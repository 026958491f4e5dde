' Reads a bank statement export and records payment dates on the matching receivables. On load it
' reads the company code from the registry, loads that company's record and prepares the shared
' connection `conexao` for either SQL Server or a Jet database file. Button3 picks a
' semicolon-separated file and `MostrarGrid` lists the selected date's boleto deposits, looking
' each one up by bank number. Button1 then passes every grid row that has a title number to
' `Baixar_registro`, which writes the date. Load must run first because `TipoBcoDados`, `Empresas`
' and `conexao` are shared state that the later steps rely on.
Imports System.Data.OleDb
Imports System.IO
Imports System.Security.Cryptography
Imports ImportarCSV_Grid.BLL
Imports ImportarCSV_Grid.Model

Public Class ImportarCSV
    Public Oempresas As New BLL.Empresa
    Public Empresas As New Model.Empresa
    'cliente----------------------------------------------------------------------------------------------------------------
    Public oClientes As New BLL.Clientes
    Public Clientes As New Model.Clientes

    'recebimentos ------------------------------------------------------------------------
    Public oRecebebimentos As New BLL.Recebimento
    Public Recebimentos As List(Of Model.Recebimento) = New List(Of Model.Recebimento)

    ''' <summary>
    ''' Counts deposit rows while the grid is filled, then is reset and reused to count successful
    ''' updates in Button1_Click.
    ''' </summary>
    Dim contador As Integer
    ''' <summary>
    ''' Set by Baixar_registro and read by the caller right after each call.
    ''' </summary>
    Dim BaixaConcluida As Boolean
    Dim Qtde As Decimal = 0
    Dim valor As Decimal = 0


    Dim SeuPedido As String
    Dim comprador As String
    Dim TotaldoPedido As Decimal
    Dim cpf As String
    Dim registros As Integer
    Dim CódigoCliente As Double
    Dim nome As String
    Dim rua As String
    Dim número As String
    Dim bairro As String
    Dim cidade As String
    Dim complemento As String
    Dim estado As String
    Dim telefone As String
    Dim cep As String

    Dim Novo As Boolean
    Dim ws_cpf As String
    Dim ws_ibge As String

    Dim PedidosGerados As String
    Dim ws_cpfformat As String

    ''' <summary>
    ''' CarregarEmpresas must run before AbreBancoDados, because it sets `Empresas` and
    ''' `TipoBcoDados`, which decide how the database is opened.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' A key that is not stored returns the empty-string default; if no company is found
            ' for that code, CarregarEmpresas falls back to company 1.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try

        CarregarEmpresas()

        AbreBancoDados(CódigoDaEmpresa)

    End Sub

    ''' <summary>
    ''' Looks up the current company, falling back to company 1 when needed, and copies its database
    ''' type into the shared `TipoBcoDados`. Types other than SQL or POSTGRESQL leave it unchanged.
    ''' </summary>
    Private Sub CarregarEmpresas()

        Dim conexao As New OleDbConnection
        ConnectionStringempresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"


        Empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = Oempresas.ConsultarEmpresaPorCódigo(1)
            If Empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            ' Updates the code so that AbreBancoDados looks up the same fallback company.
            CódigoDaEmpresa = 1
        End If


        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If

        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Splits `Empresas.BancoDeDados` into folder and file name by scanning backwards for the last
    ''' backslash. For "C:\dados\loja.mdb" (17 chars) the scan stops at i=9, giving "loja.mdb" and
    ''' "C:\dados\". With no backslash the loop ends at i=0, so the folder is empty and the name is
    ''' the whole string.
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim i As Integer
        Dim lengh As Integer = Empresas.BancoDeDados.Length
        For i = lengh To 1 Step -1
            If Mid(Empresas.BancoDeDados, i, 1) = "\" Then Exit For
            NomeDoBancoDados = Mid(Empresas.BancoDeDados, i, 1) & NomeDoBancoDados
        Next
        PastaSistema = Mid(Empresas.BancoDeDados, 1, i)
    End Sub
    ''' <summary>
    ''' The SQL branch only tests the credentials by opening and closing the connection, and any
    ''' failure ends the program. Every other type, POSTGRESQL included, is treated as a Jet
    ''' database file that is checked for existence but not opened here.
    ''' </summary>
    Sub AbreBancoDados(ByVal Empresa As String)


        If TipoBcoDados = "SQL" Then

            Try
                ' The stored password is passed through CripSenha before it goes into the
                ' connection string.
                connectionstring = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & _
            ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                conexao = New OleDbConnection(connectionstring)
                conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description)
                End
            End Try
            ' Left closed here; Baixar_registro reopens it for each update.
            conexao.Close()

        Else

            Empresas = Oempresas.ConsultarEmpresaPorCódigo(Empresa)
            If Empresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            Else
                BancoDeDados = Empresas.BancoDeDados

                VerificarNomeDoBancoDados()

                ' Folder plus name rebuild the same path that is checked with File.Exists below.
                connectionstring = "Provider=Microsoft.Jet.OLEDB.4.0; " & _
                      "Data Source=" & PastaSistema & NomeDoBancoDados & _
                        ";User Id=admin;Password=;"

                conexao = New OleDbConnection(connectionstring)

                If Not File.Exists(BancoDeDados) Then
                    MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                    End
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Stops at the first row whose first cell is empty, such as the blank new-row line. Rows with
    ''' no title number are skipped, so only rows matched to a receivable are updated.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Selecione arquivo para importar.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        contador = 0

        For Each row In DataGridView1.Rows
            If DataGridView1.Rows(row.index).Cells(0).Value Is Nothing Then Exit For
            If Convert.ToString(DataGridView1.Rows(row.index).Cells("Num Título").Value) <> "" Then
                Baixar_registro(DataGridView1.Rows(row.index).Cells("Num Título").Value.ToString)
                If BaixaConcluida Then contador += 1
            End If
        Next

        MsgBox("Operação concluída, foram conciliados: " & contador & " Recebimentos. ", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Both branches build the same statement. The date from the Data picker is embedded as
    ''' dd/MM/yyyy text, and the title number is bound to the positional `?` parameter. OleDb
    ''' matches parameters by position, not by name.
    ''' </summary>
    Sub Baixar_registro(ByVal Num)


        If TipoBcoDados = "SQL" Then
            mysql = " update recebimento set pagamento ='" & Format(Data.Value, "dd/MM/yyyy") & "' where numerotitulo=?"
        Else
            mysql = " update recebimento set pagamento ='" & Format(Data.Value, "dd/MM/yyyy") & "' where numerotitulo=?"
        End If

        ' Reset before the attempt so that an exception leaves it False. It becomes True whenever
        ' the statement runs without error, even if no row matched.
        BaixaConcluida = False
        Try
            If conexao.State = ConnectionState.Closed Then conexao.Open()
            cmd = New OleDbCommand(mysql, conexao)
            cmd.Parameters.AddWithValue("@numerotitulo", Convert.ToString(Num))
            cmd.ExecuteNonQuery()
            BaixaConcluida = True
        Catch ex As Exception
            MsgBox("Erro baixando recebimento. " & Err.Description, MsgBoxStyle.Critical)
        End Try

        ' Closed after every record, so each call opens and closes its own connection.
        conexao.Close()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        OpenFileDialog1.InitialDirectory = App_Path() & "\arquivos\"
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        txtNomeArquivo.Text = OpenFileDialog1.FileName

        MostrarGrid()
    End Sub

    ''' <summary>
    ''' Skips the first line, then scans until a line containing the column-heading marker and adds
    ''' six columns. From there it keeps rows whose history contains the boleto deposit text and
    ''' whose first field equals the selected date. For "DEPOSITO BOLETO 24 HORAS 112/000123" the
    ''' bank number becomes "000123".
    ''' </summary>
    Private Sub MostrarGrid()
        If txtNomeArquivo.Text.Trim = "" Then Exit Sub
        Dim filePath As String = txtNomeArquivo.Text
        Dim LineOfText As String
        Dim delimitado As String
        Dim delimiter As String = ";"

        DataGridView1.Rows.Clear()
        DataGridView1.Columns.Clear()
        contador = 0

        'READ FILE
        Dim reader As StreamReader = Nothing
        Try
            reader = New StreamReader(filePath)
            Dim cabeçalho As String = ""
            cabeçalho = reader.ReadLine()


            Do While True
                LineOfText = reader.ReadLine()
                ' EndOfStream is tested after reading, so the outer scan never examines the file's
                ' final line.
                If reader.EndOfStream Then Exit Do
                ' Comparing a String to Nothing with = also matches an empty string, so a blank
                ' line ends the scan here, but only after at least one deposit row was found.
                If LineOfText = Nothing And contador > 0 Then Exit Do
                If LineOfText.Contains("DATA LAN�AMENTO") Then
                    Dim values() As String = Split(LineOfText, delimiter)

                    DataGridView1.Columns.Add("Data", "Data")
                    DataGridView1.Columns.Add("Histórico", "Histórico")
                    DataGridView1.Columns.Add("valor", "valor")
                    DataGridView1.Columns.Add("saldo", "saldo")
                    DataGridView1.Columns.Add("Num Banco", "Num Banco")
                    DataGridView1.Columns.Add("Num Título", "Num Título")

                    Do While True
                        LineOfText = reader.ReadLine()

                        ' A blank line or the end of the file ends the data section.
                        If LineOfText = Nothing Then Exit Do
                        values = Split(LineOfText, delimiter)

                        ' Needs at least four fields. A shorter line throws, and the Catch below
                        ' ends the read, keeping the rows added so far.
                        If values(1).Contains("DEPOSITO BOLETO 24 HORAS") And Format(Data.Value, "dd/MM/yyyy") = values(0) Then
                            contador += 1
                            delimitado = values(1).Replace("DEPOSITO BOLETO 24 HORAS 112/", "").Trim
                            Recebimentos = oRecebebimentos.ConsultarTítuloPorNúmerobanco(delimitado)
                            If Recebimentos IsNot Nothing Then
                                ' The sixth cell takes the title number of the first receivable
                                ' returned; Button1_Click reads this column.
                                DataGridView1.Rows.Add(New Object() {values(0), values(1), values(2), values(3), delimitado, Recebimentos(0).NumeroTitulo})
                            Else
                                ' With no match the row is shown without a title number, so
                                ' Button1_Click skips it.
                                DataGridView1.Rows.Add(New Object() {values(0), values(1), values(2), values(3), delimitado})
                            End If
                        End If

                    Loop

                End If
            Loop

        Catch ex As Exception
            MsgBox("Erro : " & Err.Description, MsgBoxStyle.Critical)
        Finally
            If reader IsNot Nothing Then reader.Close()
            ' Runs in Finally, so the count is shown even after an error.
            MsgBox("Foram Localizados " & contador & " registro(s) ",
                       MsgBoxStyle.Information)

        End Try


    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The base directory is where empresa.mdb and the "arquivos" folder are looked for.
    ''' </summary>
    Public Function App_Path() As String
        App_Path = AppDomain.CurrentDomain.BaseDirectory()
    End Function

End Class
