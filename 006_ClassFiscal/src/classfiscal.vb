' Loads the fiscal classification table into a grid, edits or deletes its rows through the
' CadClassFiscal dialog, and prints it as a paged report. On load, registry settings and the
' conexao values read by Fu_le_Meuini decide whether ConnectionString points to a SQL Server
' catalog or to a Jet file whose path comes from the company record in empresa.mdb. Only after
' that string is set does CarregaGrid fill the grid. The grid's column order is the contract that
' AbreEditar and btExcluir_Click rely on when they read cells by index. Printing runs Begin_Print
' once, pdRelatorios_PrintPage once per page, then End_Print, and the three share the module-level
' readers MyDR and MyDR2.
Imports System.Data.OleDb

''' <summary>
''' Lists the SyneZa rows in a read-only grid, opens CadClassFiscal to add or edit an entry,
''' refuses to delete a code that a product still uses, and prints a paged report. All connections,
''' readers and field values live in ClassFiscalModulo, so the methods below share state through it.
''' </summary>
Public Class ClassFiscal
    ''' <summary>
    ''' Prepares CadClassFiscal for a new entry: the save button is shown and the update button
    ''' hidden, the reverse of what AbreEditar sets for editing.
    ''' </summary>
    Private Sub btIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btIncluir.Click
        ' Tela is a module-level mode flag, so the dialog opened below can tell a new entry
        ' ("Novo") from an edit ("Editar").
        Tela = "Novo"
        CadClassFiscal.btSalvar.Visible = True
        CadClassFiscal.btAtualizar.Visible = False
        CadClassFiscal.txtCodigo.Focus()
        CadClassFiscal.txtCodigo.Text = ""
        ' ShowDialog blocks until the dialog closes, so nothing after it in this handler runs
        ' while the user is typing.
        CadClassFiscal.ShowDialog()
    End Sub

    ''' <summary>
    ''' End stops the whole application at once rather than closing only this form.
    ''' </summary>
    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        End
    End Sub

    ''' <summary>
    ''' The order is: check that the grid has rows, confirm with the user, look for a product using
    ''' the selected code, and only when none is found delete the SyneZa row and reload the grid.
    ''' </summary>
    Private Sub btExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcluir.Click
        ' An empty grid has no CurrentRow, so this test must come before any Cells access below.
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela SyneZa.", MsgBoxStyle.Exclamation)
            Exit Sub
        Else
            Dim Resp As Integer
            ' Column 1 is the description, because CarregaGrid selects Descricao second; MsgBox
            ' returns the button pressed, compared below against MsgBoxResult.No.
            Resp = MsgBox("Confirma Exclusão do Centro de Custo: " & DataGridView1.CurrentRow.Cells(1).Value & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            If Resp = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' The product check runs on its own connection; with CommandBehavior.CloseConnection,
        ' closing MyDR also closes this connection on both branches below.
        Conexao = New OleDbConnection(ConnectionString)
        ' A classification counts as in use when any Produtos row has estoque_syneza equal to the
        ' selected code; one matching row is enough to block the delete.
        MySql = "select * from Produtos where estoque_syneza = ?"
        cmd = New OleDbCommand(MySql, Conexao)
        ' OLE DB binds "?" markers by position, so the parameter name given here does not have to
        ' match anything; column 0 holds the code and is trimmed before the lookup.
        cmd.Parameters.AddWithValue("estoque_syneza", Trim(DataGridView1.CurrentRow.Cells(0).Value))
        cmd.Connection.Open()
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

        ' Only the first Read matters: true means at least one product uses the code, and the
        ' handler returns without deleting.
        If MyDR.Read() Then
            MsgBox("Esta Classificação Fiscal Possui Dados Cadastrados em Catalogo de Produtos, Não Pode Ser Excluído.", MsgBoxStyle.Information)
            MyDR.Close()
            Exit Sub
        Else
            ' Closing the reader also closes the first connection, so a fresh connection is built
            ' for the delete instead of reusing it.
            MyDR.Close()
            '--------------------------------------------
            Conexao = New OleDbConnection(ConnectionString)
            Dim SS2 As String
            ' The single "?" takes the code bound below; the name "SyneZa" given to that parameter
            ' is ignored by OLE DB's positional binding.
            SS2 = "Delete from SyneZa where Codigo = ?"

            Dim Commando As OleDbCommand = New OleDbCommand(SS2, Conexao)
            Commando.CommandType = CommandType.Text

            Try
                ' The value is the same trimmed column-0 code that the product check used, so the
                ' delete targets exactly the code that was checked.
                Commando.Parameters.Add(New OleDbParameter("SyneZa", Trim(DataGridView1.CurrentRow.Cells(0).Value)))
                Conexao.Open()
                Commando.ExecuteNonQuery()
                MsgBox("Registro Excluido Com Sucesso.", MsgBoxStyle.Information)
            Catch err As Exception
                MsgBox("Erro ao Excluir Registro da Tabela SyneZa: " + err.Message.ToString, MsgBoxStyle.Critical)
            Finally
                ' Close runs before Dispose on both the success and failure paths, so the
                ' connection is released whether or not the delete ran.
                Conexao.Close()
                Commando.Dispose()
                Conexao.Dispose()
            End Try
            ' Reloading rebuilds the DataSet from the database, which is how the deleted row
            ' leaves the grid.
            CarregaGrid()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from a fresh query each time it is called, on load and after a delete; it
    ''' needs ConnectionString to be set first.
    ''' </summary>
    Public Sub CarregaGrid()
        Conexao = New OleDbConnection(ConnectionString)

        ' The column order here fixes the cell indexes used elsewhere: 0 code, 1 description, 2
        ' IPI, 3 IVA, then the states, with RJ at 22, RO at 23 and RN at 24. Format turns each
        ' rate into text with two decimals, so a zero shows as "0,00" under a comma-decimal
        ' locale; GO and TO are bracketed because they are SQL keywords.
        MySql = "select Codigo as Código, Descricao as Descrição, Format(IPI, '###,##0.00') as IPI, Format(IVA, '###,##0.00') as IVA, Format(AC, '###,##0.00') as AC, Format(AL, '###,##0.00') as AL, Format(AM, '###,##0.00') as AM, Format(AP, '###,##0.00') as AP, Format(BA, '###,##0.00') as BA, Format(CE, '###,##0.00') as CE, Format(DF, '###,##0.00') as DF, Format(ES, '###,##0.00') as ES, Format([GO], '###,##0.00') as [GO], Format(MA, '###,##0.00') as MA, Format(MG, '###,##0.00') as MG, Format(MS, '###,##0.00') as MS, Format(MT, '###,##0.00') as MT, Format(PA, '###,##0.00') as PA, Format(PB, '###,##0.00') as PB, Format(PE, '###,##0.00') as PE, Format(PI, '###,##0.00') as PI, Format(PR, '###,##0.00') as PR,  Format(RJ, '###,##0.00') as RJ, Format(RO, '###,##0.00') as RO, Format(RN, '###,##0.00') as RN, Format(RR, '###,##0.00') as RR, Format(RS, '###,##0.00') as RS, Format(SC, '###,##0.00') as SC, Format(SE, '###,##0.00') as SE, Format(SP, '###,##0.00') as SP, Format([TO], '###,##0.00') as [TO] from SyneZa order by Codigo"

        ' A new adapter and DataSet on every call replace the previous ones, so no old rows carry
        ' over into the reload.
        da = New OleDbDataAdapter(MySql, Conexao)
        ds = New DataSet

        ' Fill opens the closed connection itself and closes it again when done, which is why no
        ' Open or Close appears around it.
        da.Fill(ds, "SyneZa")
        ' RowTemplate is shared by the grid, so changing this reference sets the height of rows
        ' the grid creates from the bound table.
        Dim row As DataGridViewRow = DataGridView1.RowTemplate
        row.Height = 20
        row.MinimumHeight = 20

        ' Binding to the table named in Fill makes the grid's columns follow the select list's
        ' order and aliases.
        DataGridView1.DataSource = ds.Tables("SyneZa")
        DataGridView1.GridColor = Color.Red                  'Cor da linha separadora
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Widths are set by index, which holds only while code and description stay the first two
        ' selected columns.
        DataGridView1.Columns(0).Width = 80

        DataGridView1.Columns(1).Width = 302

        ' Clearing the shared field drops the reference to the connection used by the adapter; the
        ' adapter keeps its own reference.
        Conexao = Nothing

        With DataGridView1.Columns(0)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With DataGridView1.Columns(1)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        End With

    End Sub

    ''' <summary>
    ''' Startup order matters: the company code from the registry feeds defineConnectionString, and
    ''' the grid loads only if a connection string was produced.
    ''' </summary>
    Private Sub ClassFiscal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' GetSetting returns the given default, an empty string, when the key is missing, so
        ' CodEmpresa can be empty here.
        CodEmpresa = GetSetting("Garmevio", "Empresa", "CódigoDaEmpresa", "")
        CodigoDoUsuario = GetSetting("Garmevio", "Usuário", "CódigoDoUsurio", "")
        PathSistema = GetSetting("Garmevio", "Empresa", "PathSistema", "")
        Pathempresa = GetSetting("Garmevio", "Empresa", "Path", "")
        defineConnectionString()
        ' An empty ConnectionString means neither the SQL Server branch nor the company lookup
        ' produced one, so the grid is left unloaded.
        If ConnectionString <> "" Then CarregaGrid()
    End Sub

    ''' <summary>
    ''' Chooses between a SQL Server connection built from the conexao settings and a Jet connection
    ''' found through the company table.
    ''' </summary>
    Public Sub defineConnectionString()
        ' Each value is trimmed; the numeric argument passed to Fu_le_Meuini is 100 for server and
        ' catalog, 50 for user and password, 10 for the two type keys.
        Servidor = Trim(Fu_le_Meuini("conexao", "servidor", 100))
        NomeDoBanco = Trim(Fu_le_Meuini("conexao", "NomeDoBanco", 100))
        UsuarioSql = Trim(Fu_le_Meuini("conexao", "usuario", 50))
        senhaSQL = Trim(Fu_le_Meuini("conexao", "senha", 50))
        TipoDataSql = Trim(Fu_le_Meuini("conexao", "TipoDataSql", 10))
        TipoBcoDados = Trim(Fu_le_Meuini("conexao", "TipoBcoDados", 10))
        ' With no server configured, the database type is cleared so the check below always falls
        ' through to the Jet branch.
        If Trim(Servidor) = "" Then
            TipoBcoDados = ""
        End If
        ' Only the first three characters are compared, so any type value beginning with "SQL"
        ' selects SQL Server; the comparison is case-sensitive.
        If Mid(TipoBcoDados, 1, 3) = "SQL" Then
            ' Uses the SQLOLEDB provider with SQL authentication; the user name and password are
            ' placed into the string as read, and the catalog and server come from the same
            ' settings.
            ConnectionString = "Provider=SQLOLEDB.1;Persist Security Info=False;User ID=" + UsuarioSql + ";Password=" + senhaSQL + ";Initial Catalog=" + NomeDoBanco + ";Data Source=" + Servidor
        Else
            AbreBancoDados(CodEmpresa)
        End If
    End Sub

    ''' <summary>
    ''' Splits BancoDeDados at its last backslash into the file name (NomeDoBancoDados) and the
    ''' folder including that backslash (PastaSistema).
    ''' </summary>
    Private Sub VerificarNomeDoBancoDados()
        NomeDoBancoDados = ""
        PastaSistema = ""
        Dim posicao As Integer
        ' Walks from the last character toward the first, prepending characters until it meets a
        ' backslash. For "C:\Dados\loja.mdb" it stops at position 9, leaving the name "loja.mdb".
        For posicao = BancoDeDados.Length To 1 Step -1
            If Mid(BancoDeDados, posicao, 1) = "\" Then
                Exit For
            End If
            NomeDoBancoDados = Mid(BancoDeDados, posicao, 1) & NomeDoBancoDados
        Next
        ' Continuing the example, Mid(…, 1, 9) gives "C:\Dados\". If no backslash exists, the loop
        ' ends with posicao 0, the folder becomes empty and the whole string is the name.
        PastaSistema = Mid(BancoDeDados, 1, posicao)
    End Sub

    ''' <summary>
    ''' Looks up the company in empresa.mdb and, when found, sets ConnectionString to the Jet
    ''' database named in its BancoDeDados field; ConnectionStringEmpresa is published for the
    ''' report header query.
    ''' </summary>
    Public Sub AbreBancoDados(ByVal Empresa As String)
        ' These locals hide the module fields of the same names, so the module-level
        ' ConexaoEmpresa is not touched by this method.
        Dim CnnBancoEmpresa As String = ""
        Dim ConexaoEmpresa As OleDbConnection

        ' empresa.mdb is expected in the folder returned by App_Path, opened with the Jet 4.0
        ' provider as admin with an empty password.
        CnnBancoEmpresa = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" _
                                           & App_Path() & "\empresa.mdb" & ";User Id=admin;Password=;"
        ConnectionStringEmpresa = CnnBancoEmpresa
        ConexaoEmpresa = New OleDbConnection(CnnBancoEmpresa)
        ' The company code is placed into the SQL as a bare literal, so it must be numeric text;
        ' an empty code leaves "código=" with nothing after it, the provider rejects it, and
        ' control goes to Catch.
        MySql = " select * from empresa where código=" + Empresa
        cmd = New OleDbCommand(MySql, ConexaoEmpresa)
        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader; the Finally block
            ' below still closes it if it remains open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                ' CodEmpresa is replaced by the value stored in the record, which the report
                ' header later uses in its own company query.
                CodEmpresa = MyDR("Código")
                BancoDeDados = MyDR("BancoDeDados")
                ' Must run before the connection string is built, because it fills PastaSistema
                ' and NomeDoBancoDados from BancoDeDados.
                VerificarNomeDoBancoDados()
                ' Folder plus file name rebuilds the full path, so the Jet data source equals
                ' BancoDeDados when that field holds a path with a backslash.
                ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" _
                                             & PastaSistema & NomeDoBancoDados & ";User Id=admin;Password=;"
            Else

                ' No matching company leaves ConnectionString unchanged, so on a first load it
                ' stays empty and the grid is not filled.
                MsgBox("Erro Durante Leitura do Arquivo Empresa.mdb.", MsgBoxStyle.Information, "Garmevio")

            End If

        Catch
            ' Err.Description carries the exception's text and is shown first, followed by the
            ' generic message.
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Empresa.", MsgBoxStyle.Critical, "Garmevio")

        Finally
            ' The state check keeps Close from running when Open never succeeded; Close on an
            ' already closed connection is also harmless.
            If ConexaoEmpresa.State = ConnectionState.Open Then
                ConexaoEmpresa.Close()
            End If
        End Try

        ' Dir returns an empty string when the file does not exist; only a company that was read is
        ' checked. The ConnectionString set above is kept either way.
        If ConnectionString <> "" AndAlso Dir(BancoDeDados) = "" Then
            MsgBox("Atenção! Banco de Dados: " + BancoDeDados + ", Não encontrado, Verificar Endereço na Tabela Empresas.", MsgBoxStyle.Critical, "Garmevio")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row into CadClassFiscal in edit mode and records its code and description
    ''' before the dialog opens.
    ''' </summary>
    Private Sub btAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAlterar.Click
        ' Tela is set before the empty check, so the mode flag reads "Editar" even when the
        ' handler returns early.
        Tela = "Editar"
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Nao Existe Dados Cadastrados na Tabela Empresa.", MsgBoxStyle.Information)
            Exit Sub
        Else
            ' AbreEditar fills the dialog's text boxes, so the reads of txtDesc and txtCodigo
            ' below see the row's values.
            AbreEditar()
            CadClassFiscal.txtDesc.Focus()
            ' Kept in module fields before ShowDialog, so they still hold the values as loaded
            ' while the user edits the dialog.
            ComparaClassFiscal = ""
            ComparaClassFiscal = Trim(CadClassFiscal.txtDesc.Text)
            ComparaCodigo = ""
            ComparaCodigo = Trim(CadClassFiscal.txtCodigo.Text)
            CadClassFiscal.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Blanks the code, description and all 29 rate boxes of CadClassFiscal.
    ''' </summary>
    Private Sub LimparTela()
        CadClassFiscal.txtCodigo.Text = ""
        CadClassFiscal.txtDesc.Text = ""
        CadClassFiscal.txtIPI.Text = ""
        CadClassFiscal.txtIVA.Text = ""
        CadClassFiscal.txtAC.Text = ""
        CadClassFiscal.txtAL.Text = ""
        CadClassFiscal.txtAM.Text = ""
        CadClassFiscal.txtAP.Text = ""
        CadClassFiscal.txtBA.Text = ""
        CadClassFiscal.txtCE.Text = ""
        CadClassFiscal.txtDF.Text = ""
        CadClassFiscal.txtES.Text = ""
        CadClassFiscal.txtGO.Text = ""
        CadClassFiscal.txtMA.Text = ""
        CadClassFiscal.txtMG.Text = ""
        CadClassFiscal.txtMS.Text = ""
        CadClassFiscal.txtMT.Text = ""
        CadClassFiscal.txtPA.Text = ""
        CadClassFiscal.txtPB.Text = ""
        CadClassFiscal.txtPE.Text = ""
        CadClassFiscal.txtPI.Text = ""
        CadClassFiscal.txtPR.Text = ""
        CadClassFiscal.txtRJ.Text = ""
        CadClassFiscal.txtRN.Text = ""
        CadClassFiscal.txtRO.Text = ""
        CadClassFiscal.txtRR.Text = ""
        CadClassFiscal.txtRS.Text = ""
        CadClassFiscal.txtSC.Text = ""
        CadClassFiscal.txtSE.Text = ""
        CadClassFiscal.txtSP.Text = ""
        CadClassFiscal.txtTO.Text = ""
    End Sub

    ''' <summary>
    ''' Reads the selected SyneZa row only to test each field for DBNull; the text shown comes from
    ''' the grid cells, which already carry Format's two-decimal form.
    ''' </summary>
    Private Sub AbreEditar()
        ' A new connection each call; the Finally block closes it whether or not the read
        ' succeeded.
        Conexao = New OleDbConnection(ConnectionString)
        MySql = "select * from SyneZa where Codigo = ?"

        cmd = New OleDbCommand(MySql, Conexao)
        ' The code from grid column 0 is concatenated with "" so the parameter is bound as a
        ' string.
        cmd.Parameters.AddWithValue("Codigo", DataGridView1.CurrentRow.Cells.Item(0).Value & "")

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' When no row matches, the dialog's boxes keep whatever they held before and the
            ' buttons are not switched to edit mode.
            If MyDR.Read Then

                CadClassFiscal.btAtualizar.Visible = True
                CadClassFiscal.btSalvar.Visible = False
                ' The code box is filled and disabled, so the key being edited cannot be changed
                ' from the dialog.
                CadClassFiscal.txtCodigo.Text = DataGridView1.CurrentRow.Cells.Item(0).Value
                CadClassFiscal.txtCodigo.Enabled = False

                ' A null description shows as empty; otherwise the grid's column 1 text is used.
                If IsDBNull(MyDR("Descricao")) Then
                    CadClassFiscal.txtDesc.Text = ""
                Else
                    CadClassFiscal.txtDesc.Text = DataGridView1.CurrentRow.Cells.Item(1).Value
                End If

                ' Every rate follows the same rule: null in the table shows "0", a formatted zero
                ' "0,00" from the grid is shortened to "0", and any other value keeps the grid's
                ' text, for example "1.234,50".
                If IsDBNull(MyDR("IPI")) Then
                    CadClassFiscal.txtIPI.Text = "0"
                Else
                    CadClassFiscal.txtIPI.Text = DataGridView1.CurrentRow.Cells.Item(2).Value
                    If CadClassFiscal.txtIPI.Text = "0,00" Then
                        CadClassFiscal.txtIPI.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("IVA")) Then
                    CadClassFiscal.txtIVA.Text = "0"
                Else
                    CadClassFiscal.txtIVA.Text = DataGridView1.CurrentRow.Cells.Item(3).Value
                    If CadClassFiscal.txtIVA.Text = "0,00" Then
                        CadClassFiscal.txtIVA.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("AC")) Then
                    CadClassFiscal.txtAC.Text = "0"
                Else
                    CadClassFiscal.txtAC.Text = DataGridView1.CurrentRow.Cells.Item(4).Value
                    If CadClassFiscal.txtAC.Text = "0,00" Then
                        CadClassFiscal.txtAC.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("AL")) Then
                    CadClassFiscal.txtAL.Text = "0"
                Else
                    CadClassFiscal.txtAL.Text = DataGridView1.CurrentRow.Cells.Item(5).Value
                    If CadClassFiscal.txtAL.Text = "0,00" Then
                        CadClassFiscal.txtAL.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("AM")) Then
                    CadClassFiscal.txtAM.Text = "0"
                Else
                    CadClassFiscal.txtAM.Text = DataGridView1.CurrentRow.Cells.Item(6).Value
                    If CadClassFiscal.txtAM.Text = "0,00" Then
                        CadClassFiscal.txtAM.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("AP")) Then
                    CadClassFiscal.txtAP.Text = "0"
                Else
                    CadClassFiscal.txtAP.Text = DataGridView1.CurrentRow.Cells.Item(7).Value
                    If CadClassFiscal.txtAP.Text = "0,00" Then
                        CadClassFiscal.txtAP.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("BA")) Then
                    CadClassFiscal.txtBA.Text = "0"
                Else
                    CadClassFiscal.txtBA.Text = DataGridView1.CurrentRow.Cells.Item(8).Value
                    If CadClassFiscal.txtBA.Text = "0,00" Then
                        CadClassFiscal.txtBA.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("CE")) Then
                    CadClassFiscal.txtCE.Text = "0"
                Else
                    CadClassFiscal.txtCE.Text = DataGridView1.CurrentRow.Cells.Item(9).Value
                    If CadClassFiscal.txtCE.Text = "0,00" Then
                        CadClassFiscal.txtCE.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("DF")) Then
                    CadClassFiscal.txtDF.Text = "0"
                Else
                    CadClassFiscal.txtDF.Text = DataGridView1.CurrentRow.Cells.Item(10).Value
                    If CadClassFiscal.txtDF.Text = "0,00" Then
                        CadClassFiscal.txtDF.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("ES")) Then
                    CadClassFiscal.txtES.Text = "0"
                Else
                    CadClassFiscal.txtES.Text = DataGridView1.CurrentRow.Cells.Item(11).Value
                    If CadClassFiscal.txtES.Text = "0,00" Then
                        CadClassFiscal.txtES.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("GO")) Then
                    CadClassFiscal.txtGO.Text = "0"
                Else
                    CadClassFiscal.txtGO.Text = DataGridView1.CurrentRow.Cells.Item(12).Value
                    If CadClassFiscal.txtGO.Text = "0,00" Then
                        CadClassFiscal.txtGO.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("MA")) Then
                    CadClassFiscal.txtMA.Text = "0"
                Else
                    CadClassFiscal.txtMA.Text = DataGridView1.CurrentRow.Cells.Item(13).Value
                    If CadClassFiscal.txtMA.Text = "0,00" Then
                        CadClassFiscal.txtMA.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("MG")) Then
                    CadClassFiscal.txtMG.Text = "0"
                Else
                    CadClassFiscal.txtMG.Text = DataGridView1.CurrentRow.Cells.Item(14).Value
                    If CadClassFiscal.txtMG.Text = "0,00" Then
                        CadClassFiscal.txtMG.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("MS")) Then
                    CadClassFiscal.txtMS.Text = "0"
                Else
                    CadClassFiscal.txtMS.Text = DataGridView1.CurrentRow.Cells.Item(15).Value
                    If CadClassFiscal.txtMS.Text = "0,00" Then
                        CadClassFiscal.txtMS.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("MT")) Then
                    CadClassFiscal.txtMT.Text = "0"
                Else
                    CadClassFiscal.txtMT.Text = DataGridView1.CurrentRow.Cells.Item(16).Value
                    If CadClassFiscal.txtMT.Text = "0,00" Then
                        CadClassFiscal.txtMT.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("PA")) Then
                    CadClassFiscal.txtPA.Text = "0"
                Else
                    CadClassFiscal.txtPA.Text = DataGridView1.CurrentRow.Cells.Item(17).Value
                    If CadClassFiscal.txtPA.Text = "0,00" Then
                        CadClassFiscal.txtPA.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("PB")) Then
                    CadClassFiscal.txtPB.Text = "0"
                Else
                    CadClassFiscal.txtPB.Text = DataGridView1.CurrentRow.Cells.Item(18).Value
                    If CadClassFiscal.txtPB.Text = "0,00" Then
                        CadClassFiscal.txtPB.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("PE")) Then
                    CadClassFiscal.txtPE.Text = "0"
                Else
                    CadClassFiscal.txtPE.Text = DataGridView1.CurrentRow.Cells.Item(19).Value
                    If CadClassFiscal.txtPE.Text = "0,00" Then
                        CadClassFiscal.txtPE.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("PI")) Then
                    CadClassFiscal.txtPI.Text = "0"
                Else
                    CadClassFiscal.txtPI.Text = DataGridView1.CurrentRow.Cells.Item(20).Value
                    If CadClassFiscal.txtPI.Text = "0,00" Then
                        CadClassFiscal.txtPI.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("PR")) Then
                    CadClassFiscal.txtPR.Text = "0"
                Else
                    CadClassFiscal.txtPR.Text = DataGridView1.CurrentRow.Cells.Item(21).Value
                    If CadClassFiscal.txtPR.Text = "0,00" Then
                        CadClassFiscal.txtPR.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("RJ")) Then
                    CadClassFiscal.txtRJ.Text = "0"
                Else
                    CadClassFiscal.txtRJ.Text = DataGridView1.CurrentRow.Cells.Item(22).Value
                    If CadClassFiscal.txtRJ.Text = "0,00" Then
                        CadClassFiscal.txtRJ.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("RN")) Then
                    CadClassFiscal.txtRN.Text = "0"
                Else
                    ' RN reads cell 24 and RO below reads cell 23, because CarregaGrid selects RO
                    ' before RN.
                    CadClassFiscal.txtRN.Text = DataGridView1.CurrentRow.Cells.Item(24).Value
                    If CadClassFiscal.txtRN.Text = "0,00" Then
                        CadClassFiscal.txtRN.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("RO")) Then
                    CadClassFiscal.txtRO.Text = "0"
                Else
                    CadClassFiscal.txtRO.Text = DataGridView1.CurrentRow.Cells.Item(23).Value
                    If CadClassFiscal.txtRO.Text = "0,00" Then
                        CadClassFiscal.txtRO.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("RR")) Then
                    CadClassFiscal.txtRR.Text = "0"
                Else
                    CadClassFiscal.txtRR.Text = DataGridView1.CurrentRow.Cells.Item(25).Value
                    If CadClassFiscal.txtRR.Text = "0,00" Then
                        CadClassFiscal.txtRR.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("RS")) Then
                    CadClassFiscal.txtRS.Text = "0"
                Else
                    CadClassFiscal.txtRS.Text = DataGridView1.CurrentRow.Cells.Item(26).Value
                    If CadClassFiscal.txtRS.Text = "0,00" Then
                        CadClassFiscal.txtRS.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("SC")) Then
                    CadClassFiscal.txtSC.Text = "0"
                Else
                    CadClassFiscal.txtSC.Text = DataGridView1.CurrentRow.Cells.Item(27).Value
                    If CadClassFiscal.txtSC.Text = "0,00" Then
                        CadClassFiscal.txtSC.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("SE")) Then
                    CadClassFiscal.txtSE.Text = "0"
                Else
                    CadClassFiscal.txtSE.Text = DataGridView1.CurrentRow.Cells.Item(28).Value
                    If CadClassFiscal.txtSE.Text = "0,00" Then
                        CadClassFiscal.txtSE.Text = "0"
                    End If
                End If

                If IsDBNull(MyDR("SP")) Then
                    CadClassFiscal.txtSP.Text = "0"
                Else
                    CadClassFiscal.txtSP.Text = DataGridView1.CurrentRow.Cells.Item(29).Value
                    If CadClassFiscal.txtSP.Text = "0,00" Then
                        CadClassFiscal.txtSP.Text = "0"
                    End If
                End If

                ' TO is the last grid column, index 30, matching the bracketed [TO] in
                ' CarregaGrid's query.
                If IsDBNull(MyDR("TO")) Then
                    CadClassFiscal.txtTO.Text = "0"
                Else
                    CadClassFiscal.txtTO.Text = DataGridView1.CurrentRow.Cells.Item(30).Value
                    If CadClassFiscal.txtTO.Text = "0,00" Then
                        CadClassFiscal.txtTO.Text = "0"
                    End If
                End If

            End If

        Catch ex As Exception
            ' Any error while opening or reading shows its message; the dialog is still opened
            ' afterwards by btAlterar_Click with whatever its boxes held.
            MessageBox.Show("Erro Durante Leitura da Tabela SyneZa: " & ex.Message.ToString)

        Finally
            ' CloseConnection means closing the reader closes the connection, but this reader is
            ' not closed here, so the connection is closed explicitly.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Sub
    ''' <summary>
    ''' A fresh PrintDocument per click means the three handlers attach only once to each document
    ''' and never stack up across clicks.
    ''' </summary>
    Private Sub btImrimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImrimir.Click
        PrintDocument = New System.Drawing.Printing.PrintDocument()
        ' The print dialog edits the settings of this new document, so the printer the user picks
        ' is the one the preview's print button uses.
        PrintDialog.Document = PrintDocument
        If (PrintDialog.ShowDialog() = DialogResult.OK) Then

            Dim pd As System.Drawing.Printing.PrintDocument = PrintDocument
            ' PrintDocument raises BeginPrint, then PrintPage once per page while HasMorePages is
            ' true, then EndPrint; the preview and a later print from it each run that whole
            ' sequence.
            AddHandler pd.PrintPage, AddressOf Me.pdRelatorios_PrintPage
            AddHandler pd.BeginPrint, AddressOf Me.Begin_Print
            AddHandler pd.EndPrint, AddressOf Me.End_Print
            ' The preview renders by running the print sequence itself, so the database readers
            ' are opened and closed inside ShowDialog below.
            Dim ppvRelatorios As New PrintPreviewDialog()
            Try

                ppvRelatorios.Document = pd
                ppvRelatorios.WindowState = FormWindowState.Maximized

                With ppvRelatorios
                    ' A zoom of 1.0 shows the page at full size inside the maximized window.
                    .PrintPreviewControl.Zoom = 1.0
                    .Text = "Relação de Classificações Fiscais"
                    ' Exceptions from the handlers during rendering reach the Catch below, which
                    ' shows the full exception text.
                    .ShowDialog()
                End With

            Catch ex As Exception
                MessageBox.Show(ex.ToString())
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens the two readers that every page consumes and resets the page counter; both stay open
    ''' until End_Print closes them.
    ''' </summary>
    Private Sub Begin_Print(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

        Conexao = New OleDbConnection(ConnectionString)
        ' No ORDER BY is given, so rows are printed in the order the provider returns them rather
        ' than by code as in the grid.
        MySql = "select * from SyneZa "
        cmd = New OleDbCommand(MySql, Conexao)
        cmd.Connection.Open()
        ' Without CloseConnection the reader and connection are separate, which is why End_Print
        ' closes both.
        MyDR = cmd.ExecuteReader()

        '------------------------------------------------------

        ConexaoEmpresa = New OleDbConnection(ConnectionStringEmpresa)

        ' CodEmpresa goes into the SQL as a bare literal and ConnectionStringEmpresa must already
        ' be set by AbreBancoDados, so this query expects the Jet path to have run.
        Mysql2 = "select Empresa from Empresa where código = " & Trim(CodEmpresa) & " "
        cmd2 = New OleDbCommand(Mysql2, ConexaoEmpresa)
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader()

        RelatorioTitulo = "Lista de Classificações Fiscais"
        ' Resetting to 1 here makes both the preview and a later print start their numbering at
        ' page 1.
        paginaAtual = 1

    End Sub

    ''' <summary>
    ''' Draws one page: the header, then as many classification blocks as fit, each taking seven
    ''' line slots, then the footer, and sets HasMorePages from the slot count.
    ''' </summary>
    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim qtdLinhas As Single = 0
        Dim yPos As Single = 0
        Dim contador As Integer = 0

        Dim LeftMargin As Single = e.MarginBounds.Left
        ' Records start 100 units below the top margin, leaving room for the title and company
        ' name drawn at fixed heights between the lines at 60 and 160.
        Dim TopMargin As Single = e.MarginBounds.Top + 100
        Dim RightMargin As Single = e.MarginBounds.Right + 50
        Dim BottomMargin As Single = e.MarginBounds.Bottom
        Dim f1 As New System.Drawing.Pen(Drawing.Color.Black, 1)

        Dim fFont As New Font("Arial", 9, FontStyle.Bold)
        Dim fFont2 As New Font("Arial", 15, FontStyle.Bold)
        Dim fFont3 As New Font("Arial", 12, FontStyle.Bold)
        Dim fMessage As New Font("Arial", 8)
        Dim fMessage2 As New Font("Arial", 9)

        contador = 0

        ' Header positions are fixed page coordinates, not offsets from the margins, so the same
        ' header appears on every page.
        e.Graphics.DrawString(RelatorioTitulo, fFont3, Brushes.Black, LeftMargin + 210, 120, New StringFormat)
        e.Graphics.DrawLine(f1, LeftMargin, 60, RightMargin, 60)
        e.Graphics.DrawLine(f1, LeftMargin, 160, RightMargin, 160)

        ' The company reader is drained on the first page; later pages find no rows, and
        ' EmpresaRPT, a module field, keeps the name read earlier.
        While MyDR2.Read()
            If IsDBNull(MyDR2("Empresa")) Then
                EmpresaRPT = ""
            Else
                EmpresaRPT = MyDR2("Empresa")
            End If
        End While

        e.Graphics.DrawString(EmpresaRPT, fFont2, Brushes.Blue, LeftMargin + 0, 80, New StringFormat)
        ' Slots per page are the margin height divided by one line of the 9-point font, minus 9.
        ' If that quotient is 60, qtdLinhas is 51.
        qtdLinhas = CInt(e.MarginBounds.Height / fMessage2.GetHeight(e.Graphics) - 9)

        ' The slot test comes first so that, with AndAlso, a full page stops before Read and the
        ' unread row waits for the next page. With 51 slots, seven records use 49, an eighth
        ' starts at 49 and ends at 56.
        While contador < qtdLinhas AndAlso MyDR.Read() = True

            ' Code has no DBNull check, unlike every other field read below.
            CodigoClassFiscal = MyDR("Codigo")

            If IsDBNull(MyDR("Descricao")) Then
                DescricaoClassFiscal = ""
            Else
                DescricaoClassFiscal = MyDR("Descricao")
            End If

            ' Each null rate becomes "0,00"; a non-null value is converted to text as stored, so
            ' 12.5 prints as "12,5" under a comma-decimal locale, without Format's fixed two
            ' decimals.
            If IsDBNull(MyDR("IPI")) Then
                IPI = "0,00"
            Else
                IPI = MyDR("IPI")
            End If

            If IsDBNull(MyDR("IVA")) Then
                IVA = "0,00"
            Else
                IVA = MyDR("IVA")
            End If

            If IsDBNull(MyDR("AC")) Then
                AC = "0,00"
            Else
                AC = MyDR("AC")
            End If

            If IsDBNull(MyDR("AL")) Then
                AL = "0,00"
            Else
                AL = MyDR("AL")
            End If

            If IsDBNull(MyDR("AM")) Then
                AM = "0,00"
            Else
                AM = MyDR("AM")
            End If

            If IsDBNull(MyDR("AP")) Then
                AP = "0,00"
            Else
                AP = MyDR("AP")
            End If

            If IsDBNull(MyDR("BA")) Then
                BA = "0,00"
            Else
                BA = MyDR("BA")
            End If

            If IsDBNull(MyDR("CE")) Then
                CE = "0,00"
            Else
                CE = MyDR("CE")
            End If

            If IsDBNull(MyDR("DF")) Then
                DF = "0,00"
            Else
                DF = MyDR("DF")
            End If

            If IsDBNull(MyDR("ES")) Then
                ES = "0,00"
            Else
                ES = MyDR("ES")
            End If

            If IsDBNull(MyDR("GO")) Then
                GO = "0,00"
            Else
                GO = MyDR("GO")
            End If

            If IsDBNull(MyDR("MA")) Then
                MA = "0,00"
            Else
                MA = MyDR("MA")
            End If

            If IsDBNull(MyDR("MG")) Then
                MG = "0,00"
            Else
                MG = MyDR("MG")
            End If

            If IsDBNull(MyDR("MS")) Then
                MS = "0,00"
            Else
                MS = MyDR("MS")
            End If

            If IsDBNull(MyDR("MT")) Then
                MT = "0,00"
            Else
                MT = MyDR("MT")
            End If

            If IsDBNull(MyDR("PA")) Then
                PA = "0,00"
            Else
                PA = MyDR("PA")
            End If

            If IsDBNull(MyDR("PB")) Then
                PB = "0,00"
            Else
                PB = MyDR("PB")
            End If

            If IsDBNull(MyDR("PE")) Then
                PE = "0,00"
            Else
                PE = MyDR("PE")
            End If

            If IsDBNull(MyDR("PI")) Then
                PI = "0,00"
            Else
                PI = MyDR("PI")
            End If

            If IsDBNull(MyDR("PR")) Then
                PR = "0,00"
            Else
                PR = MyDR("PR")
            End If

            If IsDBNull(MyDR("RJ")) Then
                RJ = "0,00"
            Else
                RJ = MyDR("RJ")
            End If

            If IsDBNull(MyDR("RN")) Then
                RN = "0,00"
            Else
                RN = MyDR("RN")
            End If

            If IsDBNull(MyDR("RO")) Then
                RO = "0,00"
            Else
                RO = MyDR("RO")
            End If

            If IsDBNull(MyDR("RR")) Then
                RR = "0,00"
            Else
                RR = MyDR("RR")
            End If

            If IsDBNull(MyDR("RS")) Then
                RS = "0,00"
            Else
                RS = MyDR("RS")
            End If

            If IsDBNull(MyDR("SC")) Then
                SC = "0,00"
            Else
                SC = MyDR("SC")
            End If

            If IsDBNull(MyDR("SE")) Then
                SE = "0,00"
            Else
                SE = MyDR("SE")
            End If

            If IsDBNull(MyDR("SP")) Then
                SP = "0,00"
            Else
                SP = MyDR("SP")
            End If

            If IsDBNull(MyDR("TO")) Then
                [TO] = "0,00"
            Else
                [TO] = MyDR("TO")
            End If

            ' Each line's y is TopMargin plus slots used times one line height, drawn 10 units
            ' higher; the first line holds code, description, IPI and IVA.
            yPos = TopMargin + ((contador) * fMessage2.GetHeight(e.Graphics))
            e.Graphics.DrawString("Código:".ToString(), fFont, Brushes.Black, LeftMargin + 0, yPos - 10, New StringFormat)
            e.Graphics.DrawString(CodigoClassFiscal.ToString(), fMessage2, Brushes.Black, LeftMargin + 50, yPos - 10, New StringFormat)

            e.Graphics.DrawString("Descrição Class. Fiscal:".ToString(), fFont, Brushes.Black, LeftMargin + 160, yPos - 10, New StringFormat)
            e.Graphics.DrawString(DescricaoClassFiscal.ToString(), fMessage2, Brushes.Black, LeftMargin + 310, yPos - 10, New StringFormat)

            e.Graphics.DrawString("IPI:".ToString(), fFont, Brushes.Black, LeftMargin + 480, yPos - 10, New StringFormat)
            e.Graphics.DrawString(IPI.ToString(), fMessage2, Brushes.Black, LeftMargin + 505, yPos - 10, New StringFormat)

            e.Graphics.DrawString("IVA:".ToString(), fFont, Brushes.Black, LeftMargin + 560, yPos - 10, New StringFormat)
            e.Graphics.DrawString(IVA.ToString(), fMessage2, Brushes.Black, LeftMargin + 585, yPos - 10, New StringFormat)

            ' Every increment moves to the next line slot; the four-line layout below places up to
            ' eight state rates per line.
            contador = contador + 1

            '-----------------AC, AL, AP, BA, CE, DF, ES, GO--------------------
            yPos = TopMargin + ((contador) * fMessage2.GetHeight(e.Graphics))
            ' Labels sit at 80-unit steps from the left margin, with each value 25 units to the
            ' right of its label.
            e.Graphics.DrawString("AC:".ToString(), fFont, Brushes.Black, LeftMargin + 0, yPos - 10, New StringFormat)
            e.Graphics.DrawString(AC.ToString(), fMessage2, Brushes.Black, LeftMargin + 25, yPos - 10, New StringFormat)

            e.Graphics.DrawString("AL:".ToString(), fFont, Brushes.Black, LeftMargin + 80, yPos - 10, New StringFormat)
            e.Graphics.DrawString(AL.ToString(), fMessage2, Brushes.Black, LeftMargin + 105, yPos - 10, New StringFormat)

            e.Graphics.DrawString("AP:".ToString(), fFont, Brushes.Black, LeftMargin + 160, yPos - 10, New StringFormat)
            e.Graphics.DrawString(AP.ToString(), fMessage2, Brushes.Black, LeftMargin + 185, yPos - 10, New StringFormat)

            e.Graphics.DrawString("BA:".ToString(), fFont, Brushes.Black, LeftMargin + 240, yPos - 10, New StringFormat)
            e.Graphics.DrawString(BA.ToString(), fMessage2, Brushes.Black, LeftMargin + 265, yPos - 10, New StringFormat)

            e.Graphics.DrawString("CE:".ToString(), fFont, Brushes.Black, LeftMargin + 320, yPos - 10, New StringFormat)
            e.Graphics.DrawString(CE.ToString(), fMessage2, Brushes.Black, LeftMargin + 345, yPos - 10, New StringFormat)

            e.Graphics.DrawString("DF:".ToString(), fFont, Brushes.Black, LeftMargin + 400, yPos - 10, New StringFormat)
            e.Graphics.DrawString(DF.ToString(), fMessage2, Brushes.Black, LeftMargin + 425, yPos - 10, New StringFormat)

            e.Graphics.DrawString("ES:".ToString(), fFont, Brushes.Black, LeftMargin + 480, yPos - 10, New StringFormat)
            e.Graphics.DrawString(ES.ToString(), fMessage2, Brushes.Black, LeftMargin + 505, yPos - 10, New StringFormat)

            e.Graphics.DrawString("GO:".ToString(), fFont, Brushes.Black, LeftMargin + 560, yPos - 10, New StringFormat)
            e.Graphics.DrawString(GO.ToString(), fMessage2, Brushes.Black, LeftMargin + 585, yPos - 10, New StringFormat)

            contador = contador + 1
            '-----------------MA, MG, MS, MT, PA, PB, PE, PI------------------------
            yPos = TopMargin + ((contador) * fMessage2.GetHeight(e.Graphics))
            e.Graphics.DrawString("MA:".ToString(), fFont, Brushes.Black, LeftMargin + 0, yPos - 10, New StringFormat)
            e.Graphics.DrawString(MA.ToString(), fMessage2, Brushes.Black, LeftMargin + 25, yPos - 10, New StringFormat)

            e.Graphics.DrawString("MG:".ToString(), fFont, Brushes.Black, LeftMargin + 80, yPos - 10, New StringFormat)
            e.Graphics.DrawString(MG.ToString(), fMessage2, Brushes.Black, LeftMargin + 105, yPos - 10, New StringFormat)

            e.Graphics.DrawString("MS:".ToString(), fFont, Brushes.Black, LeftMargin + 160, yPos - 10, New StringFormat)
            e.Graphics.DrawString(MS.ToString(), fMessage2, Brushes.Black, LeftMargin + 185, yPos - 10, New StringFormat)

            e.Graphics.DrawString("MT:".ToString(), fFont, Brushes.Black, LeftMargin + 240, yPos - 10, New StringFormat)
            e.Graphics.DrawString(MT.ToString(), fMessage2, Brushes.Black, LeftMargin + 265, yPos - 10, New StringFormat)

            e.Graphics.DrawString("PA:".ToString(), fFont, Brushes.Black, LeftMargin + 320, yPos - 10, New StringFormat)
            e.Graphics.DrawString(PA.ToString(), fMessage2, Brushes.Black, LeftMargin + 345, yPos - 10, New StringFormat)

            e.Graphics.DrawString("PB:".ToString(), fFont, Brushes.Black, LeftMargin + 400, yPos - 10, New StringFormat)
            e.Graphics.DrawString(PB.ToString(), fMessage2, Brushes.Black, LeftMargin + 425, yPos - 10, New StringFormat)

            e.Graphics.DrawString("PE:".ToString(), fFont, Brushes.Black, LeftMargin + 480, yPos - 10, New StringFormat)
            e.Graphics.DrawString(PE.ToString(), fMessage2, Brushes.Black, LeftMargin + 505, yPos - 10, New StringFormat)

            e.Graphics.DrawString("PI:".ToString(), fFont, Brushes.Black, LeftMargin + 560, yPos - 10, New StringFormat)
            e.Graphics.DrawString(PI.ToString(), fMessage2, Brushes.Black, LeftMargin + 585, yPos - 10, New StringFormat)

            contador = contador + 1
            '-----------------PR, RJ, RO, RN, RR, RS, SC, SE--------------------------------
            yPos = TopMargin + ((contador) * fMessage2.GetHeight(e.Graphics))
            e.Graphics.DrawString("PR:".ToString(), fFont, Brushes.Black, LeftMargin + 0, yPos - 10, New StringFormat)
            e.Graphics.DrawString(PR.ToString(), fMessage2, Brushes.Black, LeftMargin + 25, yPos - 10, New StringFormat)

            e.Graphics.DrawString("RJ:".ToString(), fFont, Brushes.Black, LeftMargin + 80, yPos - 10, New StringFormat)
            e.Graphics.DrawString(RJ.ToString(), fMessage2, Brushes.Black, LeftMargin + 105, yPos - 10, New StringFormat)

            e.Graphics.DrawString("RO:".ToString(), fFont, Brushes.Black, LeftMargin + 160, yPos - 10, New StringFormat)
            e.Graphics.DrawString(RO.ToString(), fMessage2, Brushes.Black, LeftMargin + 185, yPos - 10, New StringFormat)

            e.Graphics.DrawString("RN:".ToString(), fFont, Brushes.Black, LeftMargin + 240, yPos - 10, New StringFormat)
            e.Graphics.DrawString(RN.ToString(), fMessage2, Brushes.Black, LeftMargin + 265, yPos - 10, New StringFormat)

            e.Graphics.DrawString("RR:".ToString(), fFont, Brushes.Black, LeftMargin + 320, yPos - 10, New StringFormat)
            e.Graphics.DrawString(RR.ToString(), fMessage2, Brushes.Black, LeftMargin + 345, yPos - 10, New StringFormat)

            e.Graphics.DrawString("RS:".ToString(), fFont, Brushes.Black, LeftMargin + 400, yPos - 10, New StringFormat)
            e.Graphics.DrawString(RS.ToString(), fMessage2, Brushes.Black, LeftMargin + 425, yPos - 10, New StringFormat)

            e.Graphics.DrawString("SC:".ToString(), fFont, Brushes.Black, LeftMargin + 480, yPos - 10, New StringFormat)
            e.Graphics.DrawString(SC.ToString(), fMessage2, Brushes.Black, LeftMargin + 505, yPos - 10, New StringFormat)

            e.Graphics.DrawString("SE:".ToString(), fFont, Brushes.Black, LeftMargin + 560, yPos - 10, New StringFormat)
            e.Graphics.DrawString(SE.ToString(), fMessage2, Brushes.Black, LeftMargin + 585, yPos - 10, New StringFormat)

            contador = contador + 1
            '-------------------------SP, TO-----------------------------
            yPos = TopMargin + ((contador) * fMessage2.GetHeight(e.Graphics))
            e.Graphics.DrawString("SP:".ToString(), fFont, Brushes.Black, LeftMargin + 0, yPos - 10, New StringFormat)
            e.Graphics.DrawString(SP.ToString(), fMessage2, Brushes.Black, LeftMargin + 25, yPos - 10, New StringFormat)

            e.Graphics.DrawString("TO:".ToString(), fFont, Brushes.Black, LeftMargin + 80, yPos - 10, New StringFormat)
            e.Graphics.DrawString([TO].ToString(), fMessage2, Brushes.Black, LeftMargin + 105, yPos - 10, New StringFormat)

            ' After the SP and TO line, 3 more slots leave blank space before the next record, for
            ' seven slots per record in all.
            contador = contador + 3

        End While

        ' The footer rule, timestamp and page number sit 20 units below the bottom margin, outside
        ' the area used for records.
        e.Graphics.DrawLine(f1, LeftMargin, BottomMargin + 20, RightMargin + 10, BottomMargin + 20)
        e.Graphics.DrawString(Date.Now.ToString, fMessage, Brushes.Black, LeftMargin, BottomMargin + 20, New StringFormat)

        ' This extra slot means a page is continued when the slots used reach the limit: in the
        ' example, 56 becomes 57, above 51.
        contador = contador + 1

        e.Graphics.DrawString("Página : " & paginaAtual, fMessage, Brushes.Black, RightMargin - 50, BottomMargin + 20, New StringFormat)
        paginaAtual = paginaAtual + 1

        ' The decision rests only on slots used on this page; the reader is not checked for
        ' remaining rows.
        If contador > qtdLinhas Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

        ' The pen and fonts are created fresh on every page and disposed here, so each page
        ' releases its own drawing objects.
        f1.Dispose()
        fFont.Dispose()
        fFont2.Dispose()
        fFont3.Dispose()
        fMessage.Dispose()
        fMessage2.Dispose()

    End Sub

    ''' <summary>
    ''' Ends what Begin_Print opened, closing each reader before its connection; it runs once after
    ''' the last page, in the preview and in a real print.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal byvale As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        ConexaoEmpresa.Close()
    End Sub


End Class
