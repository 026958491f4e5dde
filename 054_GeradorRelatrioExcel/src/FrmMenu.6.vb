' Reconfigures the report-filter area of the menu form each time a report is picked in
' ComboRelatório. The handler first hides or resets the optional filter controls. It then branches
' on substrings of the current company's name and, inside each branch, on the two-digit prefix of
' the selected report text. Each case decides which filter controls are shown or enabled, which of
' ButtonExcel and Button1 is enabled, and what ComboFiltro1 offers: a fixed list, or rows loaded
' from an Access database through OLE DB. The shared mysql, cmd and ConnectionStringEmpresa
' variables are overwritten along the way.
Imports Gerador_Relatório_Excel.Model

Partial Public Class FrmMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every selection change, so the reset block must come first; without it, controls
    ''' revealed for one report would stay visible after switching to another.
    ''' </summary>
    Private Sub ComboRelatórios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboRelatório.SelectedIndexChanged

        ' These controls are shown only by the cases that need them, and the label text is
        ' restored because report 30 in the last branch replaces it.
        LabelContendoDescrição.Visible = False
        txtContendoDescrição.Visible = False
        LabelContendoDescrição.Text = "Contendo na descrição"
        LabelTipoRelatório.Visible = False
        ComboTipoRelatório.Visible = False

        ' DataSource is cleared before Items.Clear because a ComboBox bound to a DataSource does
        ' not allow direct changes to its Items collection; several cases bind a table, so later
        ' cases that add items depend on this.
        ComboFiltro1.DataSource = Nothing
        ComboFiltro1.Items.Clear()
        ' The CCusto, Despesa and Documentos filter pairs are revealed again only by report 22 in
        ' the last branch.
        CheckCCusto.Visible = False
        ComboCCusto.Visible = False
        CheckDespesa.Visible = False
        ComboDespesa.Visible = False
        CheckDocumentos.Visible = False
        ComboDocumento.Visible = False


        ' The branch is chosen by a case-insensitive substring match on the company name, tested
        ' in this order, so a name matching more than one group takes the first matching branch.
        If Empresa.Nome.ToUpper.Contains("ABASTECE") Or Empresa.Nome.ToUpper.Contains("RENOVE") Then
            ' Mid(text, 1, 2) takes the first two characters of the report entry, so an item such
            ' as "02 - ..." selects Case "02".
            Select Case Mid(Me.ComboRelatório.Text, 1, 2)
                Case "01"
                    ComboFiltro1.Items.Clear()
                Case "02"
                    ComboFiltro1.Items.Clear()
                    ' The empty first item lets the user leave the filter unset; the remaining
                    ' names are a fixed list offered only for report 02.
                    ComboFiltro1.Items.Add("")
                    ComboFiltro1.Items.Add("Empresa Bras.de Correios e Telegrafos")
                    ComboFiltro1.Items.Add("NÃO INFORMADO")
                    ComboFiltro1.Items.Add("RODOMAXLOG ARMAZENAGEM E LOGISTICA LTDA")
                    ComboFiltro1.Items.Add("TAM LINHAS AEREAS S/A")
                    ComboFiltro1.Items.Add("TNT MERCURIO CAR. E ENC. EXPRESSAS S/A")
                    ComboFiltro1.Items.Add("TRANSPORTES MONTONE LTDA.")
                    ComboFiltro1.Items.Add("V.m.Betel Transporte Ltda.-me")
                Case "03"
                    ComboFiltro1.Items.Clear()
                Case "04"
                    ComboFiltro1.Items.Clear()
                Case "05"
                    ComboFiltro1.Items.Clear()
                Case "06"
                    ComboFiltro1.Items.Clear()
                Case "07"
                    ComboFiltro1.Items.Clear()
                Case "08"
                    ComboFiltro1.Items.Clear()
                Case "09"
                    ComboFiltro1.Items.Clear()
                Case "10"
                    ComboFiltro1.Items.Clear()
                Case "11"
                    ComboFiltro1.Items.Clear()
                Case "12"
                    ComboFiltro1.Items.Clear()
                Case "13"
                    ComboFiltro1.Items.Clear()
                Case "14"
                    ComboFiltro1.Items.Clear()
                Case "15"
                    ComboFiltro1.Items.Clear()
                Case "16"
                    ComboFiltro1.Items.Clear()
                Case "17"
                    ComboFiltro1.Items.Clear()
                Case "18"
                    ComboFiltro1.Items.Clear()
                Case "19"
                    ComboFiltro1.Items.Clear()
                Case Else
                    ComboFiltro1.Items.Clear()
                    ' Any prefix outside 01 to 19 reaches this message.
                    MsgBox("Opção inválida.", MsgBoxStyle.Information)
            End Select
        ElseIf Empresa.Nome.ToUpper.Contains("PERSIANAS") Then
            Select Case Mid(Me.ComboRelatório.Text, 1, 2)
                Case "01"
                    ComboFiltro1.Items.Clear()
                    ' Report 01 fills the filter from the vendedores table of empresa.mdb in the
                    ' application folder; the connection string is rebuilt on each selection and
                    ' stored in the shared ConnectionStringEmpresa.
                    Dim conSQL As New OleDb.OleDbConnection
                    ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
                    conSQL = New OleDb.OleDbConnection(ConnectionStringEmpresa)
                    If conSQL.State = ConnectionState.Closed Then conSQL.Open()
                    mysql = "select * from vendedores "
                    cmd = New OleDb.OleDbCommand(mysql, conSQL)
                    Dim oAdapter As New OleDb.OleDbDataAdapter(mysql, conSQL)
                    Dim dset As New DataSet()
                    ' The table is filled under the name vendedores so it can be read back by that
                    ' name for binding below.
                    oAdapter.Fill(dset, "vendedores")
                    conSQL.Close()
                    Me.ComboFiltro1.Items.Clear()
                    ' ValueMember and DisplayMember are set before DataSource, so the binding uses
                    ' the código and Nome columns as soon as it is attached.
                    Me.ComboFiltro1.ValueMember = "código"
                    Me.ComboFiltro1.DisplayMember = "Nome"
                    Me.ComboFiltro1.DataSource = dset.Tables("vendedores")
                Case "02"

                Case Else

            End Select
        ElseIf Empresa.Nome.ToUpper.Contains("GLASS") Or Empresa.Nome.ToUpper.Contains("GALVAVO") Then
            ' In this branch each listed report enables ButtonExcel and disables Button1, and only
            ' unlisted prefixes reverse that; report 12 sets neither, so it keeps the button state
            ' left by the previous selection.
            Select Case Mid(ComboRelatório.Text, 1, 2)
                Case "01"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "02"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "06"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "09"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "10"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "11"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "13"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                Case "14"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                    ' Reports 14 and 15 offer either a blank entry or "Pagos" as the filter.
                    ComboFiltro1.Items.Add("")
                    ComboFiltro1.Items.Add("Pagos")
                Case "15"
                    ComboFiltro1.Items.Clear()
                    ButtonExcel.Enabled = True
                    Button1.Enabled = False
                    ComboFiltro1.Items.Add("")
                    ComboFiltro1.Items.Add("Pagos")
                Case "12"
                    ComboFiltro1.Items.Clear()
                    mysql = "select * from statuspedido"
                    ' Report 12 uses the shared Conexao connection instead of opening its own;
                    ' Fill opens a closed connection itself and returns it to its prior state.
                    cmd = New OleDb.OleDbCommand(mysql, Conexao)
                    Dim oAdapter As New OleDb.OleDbDataAdapter(mysql, Conexao)
                    Dim oDataTable As New DataTable()
                    oAdapter.Fill(oDataTable)
                    ComboFiltro1.DataSource = Nothing
                    ComboFiltro1.DataSource = oDataTable
                    ComboFiltro1.DisplayMember = "status"
                    ' SelectedIndex -1 leaves no status selected after binding, which would
                    ' otherwise show the first row as chosen.
                    ComboFiltro1.SelectedIndex = -1
                Case Else
                    ButtonExcel.Enabled = False
                    Button1.Enabled = True
            End Select
        Else
            Select Case Mid(ComboRelatório.Text, 1, 2)
                ' These reports take no ordering or Linha/Setor/Marca options, so those checkboxes
                ' are disabled and the ordering combo and its label are hidden.
                Case "05", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "29"
                    ComboFiltro1.Items.Clear()
                    CheckLinha.Enabled = False
                    CheckSetor.Enabled = False
                    CheckMarca.Enabled = False
                    Label4.Visible = False
                    ComboOrdenar.Visible = False

                Case "08"
                    ComboFiltro1.Items.Clear()
                    CheckLinha.Enabled = True
                    CheckSetor.Enabled = True
                    CheckMarca.Enabled = True
                    Dim conSQL As New OleDb.OleDbConnection
                    ' Report 08 lists the rows of the empresa table, displaying fantasia and
                    ' keeping código as the value, with nothing preselected.
                    ConnectionStringEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" & App_Path() & "empresa.mdb"
                    conSQL = New OleDb.OleDbConnection(ConnectionStringEmpresa)
                    If conSQL.State = ConnectionState.Closed Then conSQL.Open()

                    mysql = "select * from empresa "
                    cmd = New OleDb.OleDbCommand(mysql, conSQL)

                    cmd = New OleDb.OleDbCommand(mysql, conSQL)
                    Dim oAdapter As New OleDb.OleDbDataAdapter(mysql, conSQL)
                    Dim oDataTable As New DataTable()
                    oAdapter.Fill(oDataTable)
                    conSQL.Close()
                    ComboFiltro1.DataSource = Nothing
                    ComboFiltro1.DataSource = oDataTable
                    ComboFiltro1.DisplayMember = "fantasia"
                    ComboFiltro1.ValueMember = "código"
                    ComboFiltro1.SelectedIndex = -1

                Case "09"

                    Label4.Visible = True
                    ComboOrdenar.Visible = True
                    ' CheckSintético is not part of the reset at the top, so once report 09 or 26
                    ' shows it, it stays visible for later reports; of the reports here, only 28
                    ' hides it.
                    CheckSintético.Visible = True
                    ComboFiltro1.Items.Clear()
                    CheckLinha.Enabled = True
                    CheckSetor.Enabled = True
                    CheckMarca.Enabled = True

                Case "02"
                    Label4.Visible = False
                    ComboOrdenar.Visible = False
                    CheckLinha.Enabled = True
                    CheckSetor.Enabled = True
                    CheckMarca.Enabled = True
                    ButtonExcel.Enabled = True
                    Button1.Enabled = True
                Case "03"
                    ' Report 03 shows the description text box with its default label, while
                    ' report 30 shows the same box under a different label.
                    LabelContendoDescrição.Visible = True
                    txtContendoDescrição.Visible = True
                    Label4.Visible = True
                    ComboOrdenar.Visible = True
                    CheckLinha.Enabled = True
                    CheckSetor.Enabled = True
                    CheckMarca.Enabled = True
                    ButtonExcel.Enabled = True
                    Button1.Enabled = True
                Case "22"
                    LabelTipoRelatório.Visible = True
                    ComboTipoRelatório.Visible = True
                    ComboTipoRelatório.Items.Clear()
                    ComboTipoRelatório.Items.Add("1 - Listar por vencimento")
                    ComboTipoRelatório.Items.Add("2 - Listar por documento")
                    ComboTipoRelatório.Items.Add("3 - Totalizar por documentos")
                    ComboTipoRelatório.Items.Add("4 - Extrato por filial")
                    ' Report 22 adds its status items without clearing first, so it relies on the
                    ' reset at the top having emptied the list.
                    ComboFiltro1.Items.Add("Em Aberto")
                    ComboFiltro1.Items.Add("Pagos")
                    ComboFiltro1.Items.Add("Todos")
                    Label4.Visible = False
                    ComboOrdenar.Visible = False
                    CheckLinha.Enabled = False
                    CheckSetor.Enabled = False
                    CheckMarca.Enabled = False
                    ButtonExcel.Enabled = True
                    Button1.Enabled = True

                    ' Report 22 is the only case that reveals these three filter pairs.
                    CheckCCusto.Visible = True
                    ComboCCusto.Visible = True
                    CheckDespesa.Visible = True
                    ComboDespesa.Visible = True
                    CheckDocumentos.Visible = True
                    ComboDocumento.Visible = True


                Case "24"
                    Button1.Enabled = False
                    ButtonExcel.Enabled = True
                Case "25"
                    Button1.Enabled = True
                    ButtonExcel.Enabled = True
                Case "26"
                    Button1.Enabled = False
                    ButtonExcel.Enabled = True
                    CheckSintético.Visible = True
                    ' Report 26 also checks CheckSintético, and since nothing resets it, it stays
                    ' checked on later selections until changed.
                    CheckSintético.Checked = True
                Case "28"
                    Button1.Enabled = True
                    ButtonExcel.Enabled = False
                    CheckSintético.Visible = False
                    ComboFiltro1.Enabled = True
                    ComboFiltro1.Visible = True
                    ' Report 28 makes the filter combo visible and enabled and offers a single
                    ' item.
                    ComboFiltro1.Items.Add("Somente com CPF")
                Case "30"
                    LabelContendoDescrição.Visible = True
                    ' Report 30 relabels the shared text box, and the reset at the top restores
                    ' the default label on the next selection.
                    LabelContendoDescrição.Text = "Estoque abaixo de "
                    txtContendoDescrição.Visible = True
                Case Else
                    ' Any other prefix restores ordering and the Linha/Setor/Marca options and
                    ' enables both buttons.
                    Label4.Visible = True
                    ComboOrdenar.Visible = True
                    CheckLinha.Enabled = True
                    CheckSetor.Enabled = True
                    CheckMarca.Enabled = True
                    ButtonExcel.Enabled = True
                    Button1.Enabled = True
            End Select
        End If
    End Sub

End Class
