''' <summary>
''' Lets the user search a CEST table stored in cest.mdb by description and segment, and send the
''' chosen code to CatalogoProdutos.txtCest. It can also fill the cest column of every product from
''' its NCM. Connections, commands, readers, adapters and SQL text live in shared variables outside
''' the class, and each handler replaces them before use. Keyboard and focus handlers chain the
''' search: picking a segment moves focus to the description box, and pressing Enter there runs
''' BtProcurar. Both the double-click handler and Button2 copy the selected row's CEST and hide the
''' form, so the same instance can be shown again.
''' </summary>
Public Class ProcurarCEST
    ''' <summary>
    ''' Supplies ConsultarQuantidadeNCM, the list of product NCMs that the bulk update in
    ''' Button3_Click walks through.
    ''' </summary>
    Public olistaProdutos As New BLL.Produtos
    Dim listaQtdeProutosNCM As New List(Of Model.NCM)
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Unbinding clears the grid without touching the DataSet that is still held in
        ' ModuloProduto.ds.
        DataGridView1.DataSource = Nothing

    End Sub

    Private Sub BtProcurar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtProcurar.Click
        ' Dir returns an empty string when the file is missing, so the search stops before any
        ' connection is opened.
        If Dir(ModuloProduto.PastaSistema & "\cest.mdb") = "" Then
            MsgBox("Arquivo cest.mdb, não encontrado.", MsgBoxStyle.Critical, )
            Exit Sub
        End If
        If TxtDescrição.Text.Trim = "" Then
            MsgBox("Informar descrição.", MsgBoxStyle.Critical, )
            Exit Sub
        End If
        If ComboSeguimento.Text.Trim = "" Then
            MsgBox("Selecionar Seguimento.", MsgBoxStyle.Critical, )
            Exit Sub
        End If
        ModuloProduto.Conexao = New OleDb.OleDbConnection(ConnectionStringCest)
        ' OleDb parameters bind by position, not by name, so the two AddWithValue calls below must
        ' stay in this order. The second condition compares the first two characters of the CEST
        ' code with the segment.
        ModuloProduto.MySql = "select Descricao as Descrição,Cest,NCM from cest where descricao like ? " & _
        " and mid(cest,1,2) = ?"
        Dim comandoCest As New OleDb.OleDbCommand(ModuloProduto.MySql, ModuloProduto.Conexao)
        ' The wildcards give a contains-match. For example, "parafuso" becomes "%parafuso%".
        comandoCest.Parameters.AddWithValue("@descricao", "%" & Trim(TxtDescrição.Text) & "%")
        ' Only the first two characters of the combo text are used. A segment entry shown as "01 -
        ' Autopeças" filters on "01", which matches codes starting "01".
        comandoCest.Parameters.AddWithValue("@seguimento", Mid(ComboSeguimento.Text, 1, 2))
        ModuloProduto.da = New OleDb.OleDbDataAdapter(comandoCest)
        ModuloProduto.ds = New DataSet
        ' Fill opens and closes the connection itself, so no explicit Open or Close is needed
        ' here.
        ModuloProduto.da.Fill(ModuloProduto.ds, "cest")
        DataGridView1.DataSource = ModuloProduto.ds.Tables("cest")
        With DataGridView1.RowTemplate
            .Height = 30
            .MinimumHeight = 30
        End With
        DataGridView1.GridColor = Color.Red
        DataGridView1.CellBorderStyle = DataGridViewCellBorderStyle.None
        DataGridView1.BackgroundColor = Color.LightGray
        DataGridView1.DefaultCellStyle.SelectionBackColor = Color.Green
        DataGridView1.DefaultCellStyle.SelectionForeColor = Color.Yellow
        DataGridView1.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.AllowUserToResizeColumns = False
        DataGridView1.RowsDefaultCellStyle.BackColor = Color.Bisque
        DataGridView1.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        ' Column indexes follow the SELECT order: 0 is Descrição, 1 is Cest and 2 is NCM.
        DataGridView1.Columns.Item(0).Width = 650
        DataGridView1.Columns.Item(1).Width = 70
        DataGridView1.Columns.Item(2).Width = 70

        ModuloProduto.Conexao = Nothing
        DataGridView1.Focus()
    End Sub

    Private Sub ProcuraCEST_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Cells(1) is the Cest column. Rows with no code are ignored, and the form stays open.
        If DataGridView1.SelectedRows.Count > 0 AndAlso Not IsDBNull(DataGridView1.SelectedRows(0).Cells(1).Value) Then
            ' Dots are stripped before the code is stored. For example, "01.001.00" becomes
            ' "0100100".
            CatalogoProdutos.txtCest.Text = DataGridView1.SelectedRows(0).Cells(1).Value.replace(".", "")
            Me.Hide()
        End If
    End Sub

    Private Sub TxtDescrição_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDescrição.KeyDown
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            BtProcurar.PerformClick()
        End If
    End Sub


    Private Sub TxtDescrição_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDescrição.TextChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If DataGridView1.SelectedRows.Count > 0 AndAlso Not IsDBNull(DataGridView1.SelectedRows(0).Cells(1).Value) Then
            CatalogoProdutos.txtCest.Text = DataGridView1.SelectedRows(0).Cells(1).Value.replace(".", "")
            Me.Hide()
        End If
    End Sub

    Private Sub ComboSeguimento_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboSeguimento.SelectedIndexChanged
        TxtDescrição.Focus()
    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim ctrlNCM As Integer
        Dim ctrlNCMAtualizado As Boolean
        Dim Qtde As Integer
        Dim QtdeNCMAtualizados As Integer

        ' A No answer cancels the operation before any file or database is touched.
        If MsgBox("Esta operação atualiza todos os códigos CEST em produtos e pode levar alguns minutos, confirma operação?", MsgBoxStyle.Question + vbYesNo, ) = MsgBoxResult.No Then Exit Sub
        If Not System.IO.File.Exists(ModuloProduto.PastaSistema & "\cest.mdb") Then
            MsgBox("Arquivo cest.mdb não localizado, operação cancelada.", MsgBoxStyle.Information, )
            Exit Sub
        End If
        ' A Nothing result stops the run. An empty list runs the loop zero times and ends with the
        ' no-updates message.
        listaQtdeProutosNCM = olistaProdutos.ConsultarQuantidadeNCM()
        If listaQtdeProutosNCM Is Nothing Then
            MsgBox("NCM não encontrados.", MsgBoxStyle.Critical, )
            Exit Sub
        Else
            ctrlNCMAtualizado = False
            Qtde = 0
            ctrlNCM = 0
            QtdeNCMAtualizados = 0
            Msg = ""
            ConexaoImposto = New OleDb.OleDbConnection(ConnectionStringCest)
            If ConexaoImposto.State = ConnectionState.Closed Then ConexaoImposto.Open()
            Conexao = New OleDb.OleDbConnection(ConnectionString)
            If Conexao.State = ConnectionState.Closed Then Conexao.Open()
            Cursor = Cursors.WaitCursor
            ' For each NCM, exact lookups are tried with prefixes of length 8 down to 1 until one
            ' finds a CEST row. For NCM "84713012", this tries "84713012", then "8471301", and so
            ' on.
            For ctrlNCM = 0 To listaQtdeProutosNCM.Count - 1
                ctrlNCMAtualizado = False
                Qtde = 8
                Do While Qtde >= 1
                    MySql = "select Cest,NCM from cest where ncm = ?"
                    ' The reader is opened with CloseConnection, so closing it also closes
                    ' ConexaoImposto. The connection must therefore be reopened at the start of
                    ' each attempt.
                    If ConexaoImposto.State = ConnectionState.Closed Then ConexaoImposto.Open()
                    cmd = New OleDb.OleDbCommand(MySql, ConexaoImposto)
                    cmd.Parameters.AddWithValue("@ncm", Mid(listaQtdeProutosNCM(ctrlNCM).ncm.Trim, 1, Qtde))
                    Try
                        ' Only the first matching CEST row is used, even if several rows share
                        ' that NCM.
                        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                        If MyDR.Read Then
                            If Not IsDBNull(MyDR("cest")) Then
                                ' The update matches the full trimmed NCM, not the prefix that
                                ' found the CEST, so every product with that NCM gets the same
                                ' code.
                                MySql = " update produtos set cest=? where ncm=?  "
                                Try
                                    cmd = New OleDb.OleDbCommand(MySql, Conexao)
                                    cmd.Parameters.AddWithValue("@cest", MyDR("cest").ToString.Replace(".", ""))
                                    cmd.Parameters.AddWithValue("@ncm", listaQtdeProutosNCM(ctrlNCM).ncm.Trim)
                                    Dim RecordsAffected = cmd.ExecuteNonQuery()
                                    ctrlNCMAtualizado = True
                                    ' This sums the rows changed by each update, so the total
                                    ' counts product rows rather than distinct NCMs.
                                    QtdeNCMAtualizados += RecordsAffected
                                Catch ex As Exception
                                    MsgBox("Erro alterando cest para o ncm: " & listaQtdeProutosNCM(ctrlNCM).ncm & " " & Err.Description)
                                    MyDR.Close()
                                    Conexao.Close()
                                    Cursor = Cursors.Default
                                    ' A failed update aborts the whole run, after some products
                                    ' may already have been changed. No inconsistency file is
                                    ' written in this case.
                                    Exit Sub
                                End Try
                            End If
                            MyDR.Close()
                            ' A found row ends the prefix search even when its cest is null. That
                            ' NCM then stays unflagged and is reported as not found.
                            Exit Do
                        End If
                    Catch ex As Exception
                        ' A lookup error is shown but does not stop the run. The loop continues
                        ' with the next shorter prefix.
                        MsgBox("Erro Verificando CEST. " & Err.Description)
                    End Try
                    ConexaoImposto.Close()
                    Qtde -= 1
                Loop
                ' The report gets one line for each NCM where no prefix led to an update.
                If Not ctrlNCMAtualizado Then Msg &= "NCM: " & listaQtdeProutosNCM(ctrlNCM).ncm.Trim & " não localizado CEST" & vbCrLf
            Next

            Conexao.Close()
            Cursor = Cursors.Default
            If QtdeNCMAtualizados > 0 Then
                MsgBox("Operação concluída, foram atualizados " & QtdeNCMAtualizados & " NCMs.", MsgBoxStyle.Information)
            Else
                MsgBox("Operação concluída sem atualizações.", MsgBoxStyle.Information)
            End If
            If Msg.Length > 0 Then
                MsgBox("verificar ocorrências.", MsgBoxStyle.Information)
                Dim NomeArquivoTxt As String
                ' Today is converted to text using the current culture. Replacing "/" with "-"
                ' keeps the date usable in a file name.
                NomeArquivoTxt = App_Path() & "\arquivos\CEST-Inconsistências-" & Replace(Today, "/", "-") & ".txt"
                Dim ex As System.IO.StreamWriter
                ex = Nothing
                ex = New System.IO.StreamWriter(NomeArquivoTxt)
                ex.Write(Msg)
                ex.Flush()
                ex.Close()
                ex = Nothing
                ' Opens the report with whatever application the system associates with .txt
                ' files.
                System.Diagnostics.Process.Start(NomeArquivoTxt)
            End If
        End If
    End Sub
End Class
