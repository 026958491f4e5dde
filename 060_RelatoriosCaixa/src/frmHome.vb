' Drives a cash-report filter form: on load it reads the company and user codes and paths from the
' registry, resolves the company record, opens or checks that company's database, fills the
' salesperson combo and sets printing defaults. Most values live in shared variables declared
' outside this class (connectionString, conexao, TipoBcoDados, TipoDataSql), so the load order
' matters. CarregarEmpresas must run before AbreBancoDados, which reads the company record and
' TipoBcoDados. CarregarCombos needs the connectionString that AbreBancoDados builds. Confirming
' checks the date and order-number ranges, then hands off to the report generator.
Imports System.Data.OleDb
Public Class frmHome

    Dim Oempresas As New BLL.Empresa
    Dim empresas As New Model.Empresa
    Dim PrintManagement As New cPrintManagement
    Dim gerador As New cGerandorDeRelatorios

    Private Sub frmHome_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Any failure reading these settings ends the whole application through End, not just
            ' this form.
            CódigoDaEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
            CódigoDoUsuário = GetSetting("Garmevio", "Usuário", "CódigoDoUsuário", "")
            PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
            Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        Catch
            MsgBox("Empresa Não Localizada.", MsgBoxStyle.Critical)
            End
        End Try
        ArquivoIni = App_Path() & "estoque.ini"
        Call CarregarEmpresas()
        Call AbreBancoDados(CódigoDaEmpresa)
        Call CarregarCombos()
        Call PrintManagement.DefaultPrintReport()

        rdbAnalitico.Checked = True

        ' Appends the timestamp of the report executable to the title bar, but only when that file
        ' exists in the application folder.
        If Dir(App_Path() & "relatorios_caixa.exe") <> "" Then


            Dim data As DateTime
            data = FileDateTime(App_Path() & "relatorios_caixa.exe")
            Me.Text = Me.Text & " - " & data

        End If

    End Sub

    Private Sub CarregarEmpresas()
        '
        ' Inicializa as empresa
        '
        Dim connection As New OleDbConnection()
        ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + App_Path() + "empresa.mdb"
        ' codigo = empresa, ConnectionStringEmpresa = path do banco de dados.
        '
        empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            CódigoDaEmpresa = 1
            empresas = Oempresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
            If empresas Is Nothing Then
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
        End If

        ' Any type other than SQL or POSTGRESQL leaves TipoBcoDados unchanged, so its earlier
        ' value decides which branch AbreBancoDados takes.
        If empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"

        ElseIf empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        TipoDataSql = empresas.TipoDataSQL
        NomeDaEmpresa = empresas.Empresa
        Cursor = Cursors.Default

    End Sub


    Public Sub AbreBancoDados(ByVal Empresa As String)
        '
        ' Banco de dados SQL ou arquivo de dados
        If TipoBcoDados = "SQL" Then
            '
            ' SQL Server Normal
            '
            Try
                ' The password is passed through CripSenha before it goes into the connection
                ' string. The SQL branch only opens and closes the connection to prove it works; a
                ' failure ends the program.
                connectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & empresas.Usuario & ";Password=" & CripSenha(empresas.Senha) & ";Initial Catalog=" & empresas.NomeDoBanco & ";Data Source=" & empresas.Servidor
                conexao = New OleDbConnection(connectionString)
                conexao.Open()
            Catch ex As Exception
                MsgBox(Err.Description, MsgBoxStyle.OkOnly)
                End
            End Try
            conexao.Close()

        Else
            '
            ' Access ou PostgreSQL
            empresas = Oempresas.ConsultarEmpresaPorCódigo(Empresa)
            If empresas Is Nothing Then
                MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            BancoDeDados = empresas.BancoDeDados
            VerificarNomeDoBancoDados()
            ' Builds the Jet path from the folder and file name that VerificarNomeDoBancoDados
            ' split from BancoDeDados.
            connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            conexao = New OleDbConnection(connectionString)

            ' The existence check uses the full stored path, and a missing file ends the program.
            If Not System.IO.File.Exists(BancoDeDados) Then
                MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
                End
            End If
        End If
    End Sub


    Private Sub VerificarNomeDoBancoDados()

        ' Mudança de Pasta do Banco de dados .01.075S

        Dim I As Integer

        NomeDoBancoDados = ""
        PastaSistema = ""
        For I = empresas.BancoDeDados.Length To 1 Step -1
            If Mid(empresas.BancoDeDados, I, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(empresas.BancoDeDados, I, 1) & NomeDoBancoDados
        Next I
        PastaSistema = Mid(empresas.BancoDeDados, 1, I)
    End Sub
    Public Sub CarregarCombos()
        '' CARREGA COMBO VENDEDORES
        sql = "Select código,nome from vendedores order by nome asc"
        Try
            ' Opens its own connection from the shared connectionString and closes it in Finally,
            ' even when the query fails.
            conexao = New OleDbConnection(connectionString)
            conexao.Open()
            cmd = New OleDbCommand(sql, conexao)
            Dim da As New OleDbDataAdapter(sql, conexao)
            Dim dt As New DataTable
            da.Fill(dt)
            'Carrega o combo
            cboxVendedores.DataSource = Nothing
            cboxVendedores.DataSource = dt
            cboxVendedores.DisplayMember = "nome"
            cboxVendedores.ValueMember = "código"
            ' Starts with no salesperson selected instead of defaulting to the first row.
            cboxVendedores.SelectedIndex = -1

        Catch Ex As Exception
            MsgBox("Erro na Busca de Vendedores(Combo)." & " " & Err.Description, 16, "ERRO")
        Finally
            If conexao IsNot Nothing Then conexao.Close()
        End Try
    End Sub

    Public Function CripSenha(ByVal strSenha As String) As String
        Dim intX As Integer
        Dim strT As String
        Dim strC As String
        Dim strCRIP As String

        strSenha = Trim(strSenha)
        ' Each character code is XORed with twice its 1-based position. For example, A (65) at
        ' position 1 becomes 65 Xor 2 = 67, which is C. The routine is symmetric, so applying it
        ' twice gives back the input.
        For intX = 1 To Len(strSenha)
            strT = Asc(Mid(strSenha, intX, 1))
            strT = Chr(Trim(Str(Val(strT) Xor (intX * 2))))
            strCRIP = CStr(strCRIP) & CStr(strT)
        Next

        Return strCRIP
    End Function

    Private Sub cboxListaImpressoras_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboxListaImpressoras.SelectedValueChanged
        PrintManagement.SelecionaImpressora(sender)
    End Sub

    Private Sub cmdConfirma_Click(sender As Object, e As EventArgs) Handles cmdConfirma.Click


        ' The range check runs only when both order fields are filled; otherwise the report is
        ' generated directly.
        If txtPedInicial.Text.Trim <> "" And txtPedFinal.Text.Trim <> "" Then
            If validaData_e_Pedidos() = False Then
                MsgBox("Data ou Número Pedido Inicial não pode ser maior que o final!", MsgBoxStyle.Critical, "Atenção!")
                Exit Sub
            End If
        End If
        gerador.filtraRelatorios()
    End Sub

    Public Function validaData_e_Pedidos() As Boolean

        Dim dataInicial As Date
        Dim dataFinal As Date

        ' The dates come from the controls' text by implicit conversion to Date.
        dataInicial = Me.dateInicial.Text
        dataFinal = Me.dateFinal.Text

        If dataInicial > dataFinal Then
            Return False

        ElseIf txtPedInicial.Text <> "" AndAlso (Not IsNumeric(Me.txtPedInicial.Text) OrElse Not IsNumeric(Me.txtPedFinal.Text)) Then

            Return False
        ElseIf txtPedInicial.Text <> "" AndAlso (CDec(Me.txtPedInicial.Text) > CDec(Me.txtPedFinal.Text)) Then

            Return False
        Else
            Return True
        End If

    End Function


    Private Sub cmdCancela_Click(sender As Object, e As EventArgs) Handles cmdCancela.Click
        Me.Close()
    End Sub

    Private Sub txtPedInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles txtPedInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            txtPedFinal.Focus()
        End If
    End Sub

    Private Sub txtPedFinal_KeyDown1(sender As Object, e As KeyEventArgs) Handles txtPedFinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdConfirma.Focus()
        End If
    End Sub

    Private Sub dateInicial_KeyDown(sender As Object, e As KeyEventArgs) Handles dateInicial.KeyDown
        If e.KeyCode = Keys.Enter Then
            dateFinal.Focus()
        End If
    End Sub
    Private Sub dateFinal_KeyDown(sender As Object, e As KeyEventArgs) Handles dateFinal.KeyDown
        If e.KeyCode = Keys.Enter Then
            cmdConfirma.Focus()
        End If
    End Sub

    Private Sub frmHome_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Function ConverteDataSQL(ByVal data As String)
        Select Case TipoDataSql
            ' Both formats put characters 7 to 10 first, then rearrange the two-character groups
            ' at positions 1 and 4. Any other TipoDataSql matches no case and returns Nothing.
            Case Is = "103"
                ' DD/MM/YYYY para YYYY/MM/DD
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)

            Case Is = "101"
                ' MM/DD/YYYY
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)

        End Select
    End Function

    Private Sub dateInicial_ValueChanged(sender As Object, e As EventArgs) Handles dateInicial.ValueChanged
        ' Changing the start date resets the end date to match, so the range collapses to one day
        ' until the end date is changed again.
        dateFinal.Value = dateInicial.Value
    End Sub
End Class
