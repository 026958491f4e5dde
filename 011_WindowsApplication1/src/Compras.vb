' Runs a purchase-order form. The supplier and product code boxes accept only the keys that
' SoNumeros keeps, and on Enter they look up the supplier, or pad the product code to five
' characters and look up the product. CarregarEmpresas loads the company record into Empresas and
' sets TipoBcoDados. AbreBancoDados then branches on TipoBcoDados and builds the shared
' ConnectionString and Conexao. The SQL branch reads the fields of Empresas, so CarregarEmpresas
' must run first; the other branch fetches the record again and splits the stored database path
' through VerificarNomeDoBancoDados.
Imports System.Data.OleDb
Imports System.IO


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Compras
    Inherits System.Windows.Forms.Form

    Public fnt As Font
    Public fntPreço As Font
    Public logo As Image
    Public logotipo As Image
    ''' <summary>
    ''' Empresas holds the company record that CarregarEmpresas and AbreBancoDados read and replace;
    ''' OEmpresas performs the lookups by company code.
    ''' </summary>
    Dim Empresas As New Model.Empresa
    Dim OEmpresas As New BLL.Empresa

    Dim OProdutos As New BLL.Produtos
    Dim Produtos As New Model.Produtos
    Dim oSyneza As New BLL.Syneza
    Dim Syneza As New Model.Syneza
    Dim OEstados As New BLL.Estados
    Dim Estados As New Model.Estados


    Dim OFornecedores As New BLL.Fornecedores
    Dim Fornecedores As New Model.Fornecedores


    Dim oComprass As New BLL.Compras2
    Dim Compras2 As New List(Of Model.Compras2)
    Public Função As String
    Public ws_TotalicmsST As Decimal
    Public ws_totalIPI As Decimal
    Public ws_Frete As Decimal
    Public ws_TotalProduto As Decimal
    Public ws_CobrarMVA As Boolean
    Public ws_RateioFrete As Decimal
    Public ws_percFrete As Decimal
    Public ws_valortotal As Decimal

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents txtRazaoFornecedor As System.Windows.Forms.TextBox
    Friend WithEvents txtCodFornecedor As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtTotal As System.Windows.Forms.TextBox
    Friend WithEvents DataGridCompra As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btPesquisaForn As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDescProduto As System.Windows.Forms.TextBox
    Friend WithEvents txtCodProduto As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtVrIPI As System.Windows.Forms.TextBox
    Friend WithEvents txtICMSsubst As System.Windows.Forms.TextBox
    Friend WithEvents txtIPI As System.Windows.Forms.TextBox
    Friend WithEvents txtValor As System.Windows.Forms.TextBox
    Friend WithEvents txtQTE As System.Windows.Forms.TextBox
    Friend WithEvents btPesquisaProdutos As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtNumero As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents txtHora As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtContato As System.Windows.Forms.TextBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents txtOBS As System.Windows.Forms.TextBox
    Friend WithEvents cbComprador As System.Windows.Forms.ComboBox
    Friend WithEvents DataCompra As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataEntregaProd As System.Windows.Forms.DateTimePicker
    Friend WithEvents DataEntrega As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbCondPagto As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DataRecebida As System.Windows.Forms.DateTimePicker
    Friend WithEvents btHora As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtemail As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtFrete As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTotalIPI As System.Windows.Forms.TextBox
    Friend WithEvents txtTotalICMSST As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtTotalProdutos As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckRecebido As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents ComboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents Limpar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Salvar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Excluir As System.Windows.Forms.ToolStripButton
    Friend WithEvents Pesquisar As System.Windows.Forms.ToolStripButton
    Friend WithEvents Relatorios As System.Windows.Forms.ToolStripButton
    Friend WithEvents EnviarEmail As System.Windows.Forms.ToolStripButton
    Friend WithEvents VerificarEstoqueMinimo As System.Windows.Forms.ToolStripButton
    Friend WithEvents EDI As System.Windows.Forms.ToolStripButton
    Friend WithEvents Sair As System.Windows.Forms.ToolStripButton
    Friend WithEvents BarradeMenus As System.Windows.Forms.ToolStrip
    Friend WithEvents Configurar As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Only builds the designer controls; no company, supplier or product data is loaded here.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Closing the form ends this purchase screen; nothing in this handler saves pending input
    ''' first.
    ''' </summary>
    Private Sub Sair_Click(sender As System.Object, e As System.EventArgs) Handles Sair.Click
        Me.Close()
    End Sub


    Private Sub txtcodfornecedor_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodFornecedor.KeyPress
        Dim iTecla As Int16
        iTecla = Asc(e.KeyChar)
        ' SoNumeros maps the key code, and a result of 0 marks the key handled so the character
        ' never reaches the box.
        iTecla = SoNumeros(iTecla)
        If iTecla = 0 Then e.Handled = True

        ' This test reads e.KeyChar rather than iTecla, so the lookup runs on Enter even if
        ' SoNumeros rejected that key. Val turns blank text into 0 before LocalizaForn gets it.
        If e.KeyChar = Convert.ToChar(Keys.Return) Then
            Call LocalizaForn(Val(txtCodFornecedor.Text))
            txtCodProduto.Focus()
        End If
    End Sub

    Private Sub txtCodProduto_ImeModeChanged(sender As Object, e As System.EventArgs) Handles txtCodProduto.ImeModeChanged
    End Sub


    Private Sub txtCodProduto_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtCodProduto.KeyDown
    End Sub


    Private Sub txtCodProDuto_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtCodProduto.KeyPress
        Dim iTecla As Int16
        iTecla = Asc(e.KeyChar)
        iTecla = SoNumeros(iTecla)
        ' Same digit filter as the supplier box, so the code box only receives characters
        ' SoNumeros keeps.
        If iTecla = 0 Then e.Handled = True
        If e.KeyChar = Convert.ToChar(Keys.Return) Then


            ' The lookup is refused only when both the code and the description are blank; a
            ' description alone lets the code path continue with an empty code.
            If Trim(Me.txtCodProduto.Text) = "" And Trim(Me.txtDescProduto.Text) = "" Then
                MsgBox("Digite o Código do Produto." & Err.Description, MsgBoxStyle.Information, "Garmevio")

                Exit Sub
            End If


            Call EliminaPontoseBarras(Me.txtCodProduto.Text)
            ' Codes shorter than five characters get leading zeros, e.g. "42" has length 2 and
            ' becomes "000" & "42" = "00042". Codes of five or more characters, and an empty code,
            ' pass through unchanged to LocalizaProduto.
            If Len(txtCodProduto.Text) < 5 Then
                If Len(txtCodProduto.Text) = 1 Then
                    txtCodProduto.Text = "0000" & Mid(txtCodProduto.Text, 1, 1)
                ElseIf Len(txtCodProduto.Text) = 2 Then
                    txtCodProduto.Text = "000" & Mid(txtCodProduto.Text, 1, 2)
                ElseIf Len(txtCodProduto.Text) = 3 Then
                    txtCodProduto.Text = "00" & Mid(txtCodProduto.Text, 1, 3)
                ElseIf Len(txtCodProduto.Text) = 4 Then
                    txtCodProduto.Text = "0" & Mid(txtCodProduto.Text, 1, 4)
                End If

            End If
            Call LocalizaProduto(txtCodProduto.Text)
        End If
    End Sub
    ''' <summary>
    ''' Resolves the company for CódigoDaEmpresa, and falls back to company "1" when it is not
    ''' found.
    ''' </summary>
    Private Sub CarregarEmpresas()

        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(CódigoDaEmpresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa " & CódigoDaEmpresa & " não localizada, configurando empresa padrão(1).", MsgBoxStyle.Critical)
            Empresas = OEmpresas.ConsultarEmpresaPorCódigo("1")
            If Empresas Is Nothing Then
                ' A second failed lookup ends the whole application. The message still shows the
                ' original code, because CódigoDaEmpresa is set to "1" only after the fallback
                ' succeeds.
                MsgBox("Empresa " & CódigoDaEmpresa & " não localizada.", MsgBoxStyle.Critical)
                End
            End If
            CódigoDaEmpresa = "1"
        End If
        ' Only "SQL" and "POSTGRESQL" change TipoBcoDados; any other value leaves its previous
        ' setting in place.
        If Empresas.TipoBcoDados = "SQL" Then
            TipoBcoDados = "SQL"
        ElseIf Empresas.TipoBcoDados = "POSTGRESQL" Then
            TipoBcoDados = "POSTGRESQL"
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sets up the shared connection for the current database type. The SQL branch uses the
    ''' Empresas record already loaded by CarregarEmpresas; the file branch looks up the company by
    ''' the Empresa argument.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        If TipoBcoDados = "SQL" Then
            Try
                ' The stored password passes through CripSenha before it goes into the string;
                ' Connect Timeout is 900 seconds.
                ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;Connect Timeout=900; User ID=" & Empresas.Usuario & ";Password=" & CripSenha(Empresas.Senha) & ";Initial Catalog=" & Empresas.NomeDoBanco & ";Data Source=" & Empresas.Servidor
                Conexao = New OleDbConnection(ConnectionString)
                Conexao.Open()

            Catch ex As Exception
                ' Any failure while connecting shows the error text and ends the application.
                MsgBox(Err.Description)
                End
            End Try

            ' The connection is opened only as a check and is closed straight away; callers must
            ' open Conexao again before using it. Exit Sub keeps the file-database branch from
            ' running.
            Conexao.Close()
            Exit Sub
        End If

        ' On this branch the company is fetched again by the given code; if it is missing the
        ' method returns and leaves Conexao as it was.
        Empresas = OEmpresas.ConsultarEmpresaPorCódigo(Empresa)
        If Empresas Is Nothing Then
            MsgBox("Empresa não localizada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        BancoDeDados = Empresas.BancoDeDados

        VerificarNomeDoBancoDados()
        ' The Jet string rejoins the folder and file name that VerificarNomeDoBancoDados split
        ' out, so it points at the same full path held in BancoDeDados.
        ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
        Conexao = New OleDbConnection(ConnectionString)

        ' The file check comes after Conexao is created but before anything opens it; a missing
        ' file ends the application.
        If Not File.Exists(BancoDeDados) Then
            MsgBox("Atenção! Banco de Dados: " & BancoDeDados & ", Não Encontrado.", MsgBoxStyle.Critical)
            End

        End If

    End Sub
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim I As Integer
        For I = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, I, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, I, 1) + NomeDoBancoDados
        Next
        PastaSistema = Mid(BancoDeDados, 1, I)
    End Sub

    ''' <summary>
    ''' The reports button prints through ImprimirOrçamento_Paisagem.
    ''' </summary>
    Private Sub Relatorios_Click(sender As System.Object, e As System.EventArgs) Handles Relatorios.Click
        ImprimirOrçamento_Paisagem()
    End Sub


End Class
