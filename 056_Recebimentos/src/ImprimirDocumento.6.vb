' Resolves a typed customer code to the customer's company name and fills several combo boxes with
' distinct values read through OleDb. It also translates between the descriptions chosen in those
' combos and their codes. Every procedure reassigns the same form fields (Conexao or ConexaoRPT,
' cmd/cmd2/cmd3, MyDR/MyDR2/MyDR3 and the *RPT strings), so they are meant to run one after
' another, never nested. The name-to-code lookups write codes into VendedorRPT, RepresentanteRPT,
' TipoDocumentoRPT and CCustoRPT. The code-to-name lookups read those same fields, and ClienteRPT,
' and overwrite them in place with names. End_Print closes the shared reader and connection once
' printing ends.
Imports System.Data.OleDb
Partial Public Class ImprimirDocumento
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Has the signature of a print-end event handler; MyDR must already hold a reader when it
    ''' runs, since it is closed along with Conexao before the cursor returns to the default.
    ''' </summary>
    Private Sub End_Print(sender As Object, e As System.Drawing.Printing.PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub txtCod_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCod.KeyPress
        ' SoNumeros on the Recebimentos form returns 0 for a key it rejects; marking the event
        ' handled then keeps that character out of the text box.
        Dim KeyAscii As Short = CShort(Asc(e.KeyChar))
        KeyAscii = My.Forms.Recebimentos.SoNumeros(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        ' Character 13 is Enter, which triggers the lookup. Val reads only the leading numeric
        ' part, so the range check keeps CInt from overflowing: "99999999999" exceeds
        ' Integer.MaxValue and shows the not-found message instead of throwing.
        If e.KeyChar = Convert.ToChar(13) Then
            If Math.Abs(Val(txtCod.Text)) > Integer.MaxValue Then
                MsgBox("Cliente Não Localizado no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")
            Else
                ' An empty box gives Val = 0 here, but ClienteImpressao checks the raw text first
                ' and asks for the code instead of querying.
                Call ClienteImpressao(CInt(Val(txtCod.Text)))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the customer's company name in txtNome and moves focus to the document-type combo so
    ''' entry continues there.
    ''' </summary>
    Public Function ClienteImpressao(ByVal CodigoForn As Integer) As Integer
        If Trim(txtCod.Text) = "" Then
            MsgBox("Preencha o Campo Código.", MsgBoxStyle.Information, "Garmevio")
            Exit Function
        End If
        Conexao = New OleDbConnection(ConnectionString) ' Buscando Nome do Cliente daqui
        ' CodigoForn is an Integer, so the text spliced into the SQL is only digits and an
        ' optional minus sign.
        MySql = "select RazaoSocial from Clientes where CodigoCliente = " & CodigoForn & ";"
        cmd = New OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first matching row is read; a null name blanks txtNome, while a missing
            ' customer leaves txtNome with its previous text.
            If MyDR.Read Then
                If IsDBNull(MyDR.Item("RazaoSocial")) Then
                    txtNome.Text = ""
                Else
                    txtNome.Text = MyDR.Item("RazaoSocial")
                End If
                cbTipoDoc.Focus()
            Else
                MsgBox("Cliente Não Localizado no Banco de Dados.", MsgBoxStyle.Information, "Garmevio")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Clientes: " & Err.Description, MsgBoxStyle.Information, "Garmevio")
        Finally
            ' Runs on success and on error alike, so the connection is closed after the lookup
            ' even though MyDR is not closed here.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list from scratch: a blank first entry lets the user leave the field empty,
    ''' then each distinct description follows in alphabetical order. A table with no rows leaves
    ''' only the blank entry. The other Enche procedures follow the same pattern.
    ''' </summary>
    Private Sub EncheTipoDoc()
        ' Popula Combo de Tipo de Documento
        cbTipoDoc.Items.Clear()
        cbTipoDoc.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select distinct Descrição from Documentos order by Descrição"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' The first Read plus the Do While loop adds every row exactly once; when there are no
            ' rows, both are skipped.
            If MyDR2.Read Then
                cbTipoDoc.Items.Add(MyDR2.Item("Descrição"))
                Do While MyDR2.Read
                    cbTipoDoc.Items.Add(MyDR2.Item("Descrição"))
                Loop
            End If
        Catch ex As Exception
            ' Err.Description holds the caught exception's message, so the box shows why the read
            ' failed.
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            ' Closing in Finally matters because the next fill reassigns the shared Conexao field
            ' and would otherwise leave this connection open.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Private Sub EncheCCusto()
        cbCCusto.Items.Clear() ' Popula Combo de Centro de Custo
        cbCCusto.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        ' The square brackets are needed because the table name contains spaces.
        MySql2 = " select distinct Descrição from [Centro de Custo] order by Descrição"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbCCusto.Items.Add(MyDR2.Item("Descrição"))
                Do While MyDR2.Read
                    cbCCusto.Items.Add(MyDR2.Item("Descrição"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Private Sub EncheVendedor()
        cbVendedor.Items.Clear() ' Popula Combo de Vendedor
        cbVendedor.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select distinct Nome from Vendedores order by Nome"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbVendedor.Items.Add(MyDR2.Item("Nome"))
                Do While MyDR2.Read
                    cbVendedor.Items.Add(MyDR2.Item("Nome"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the same Vendedores names as EncheVendedor, so the representative combo offers exactly
    ''' the seller list.
    ''' </summary>
    Private Sub EncheRepresentante()
        cbRepresentante.Items.Clear() ' Popula Combo de Representante
        cbRepresentante.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select distinct Nome from Vendedores order by Nome"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbRepresentante.Items.Add(MyDR2.Item("Nome"))
                Do While MyDR2.Read
                    cbRepresentante.Items.Add(MyDR2.Item("Nome"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Bank names come from existing Recebimento rows, so only banks already recorded there appear.
    ''' </summary>
    Private Sub EncheBanco()
        cbBanco.Items.Clear() ' Popula Combo de Banco
        cbBanco.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        ' The trim(Banco) <> '' test drops blank values and null ones too, since a comparison with
        ' null is never true. DISTINCT collapses repeats, so three rows with the same bank show
        ' once.
        MySql2 = " select distinct Banco from Recebimento where trim(Banco) <> '' order by Banco"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbBanco.Items.Add(MyDR2.Item("Banco"))
                Do While MyDR2.Read
                    cbBanco.Items.Add(MyDR2.Item("Banco"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Private Sub EncheAgencia()
        cbAgencia.Items.Clear() ' Popula Combo de Agencia
        cbAgencia.Items.Add("")
        Conexao = New OleDbConnection(ConnectionString)
        ' Same filtering as the bank list, applied to agencies recorded in Recebimento.
        MySql2 = " select distinct Agencia from Recebimento where trim(Agencia) <> '' order by Agencia"
        cmd = New OleDbCommand(MySql2, Conexao)
        Try
            cmd.Connection.Open()
            MyDR2 = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                cbAgencia.Items.Add(MyDR2.Item("Agencia"))
                Do While MyDR2.Read
                    cbAgencia.Items.Add(MyDR2.Item("Agencia"))
                Loop
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Recebimento: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Binds cbConta to a DataTable instead of adding items, so the visible text is descrição while
    ''' SelectedValue yields código.
    ''' </summary>
    Private Sub EncheConta()
        Conexao = New OleDbConnection(ConnectionString)
        MySql2 = " select código, descrição from contacontabil order by descrição"
        Dim tabela As DataTable = New DataTable
        Dim adapter As OleDbDataAdapter = New OleDbDataAdapter(MySql2, Conexao)
        ' Fill opens and closes a closed connection itself, so no explicit Open or Close is
        ' needed. With no Try here, a failure propagates to the caller.
        adapter.Fill(tabela)
        cbConta.DataSource = tabela
        cbConta.DisplayMember = "descrição"
        cbConta.ValueMember = "código"
        ' Binding selects the first row by default; clearing the text and setting SelectedIndex to
        ' -1 leaves the combo with no choice.
        cbConta.Text = ""
        ' Only the local reference is dropped; the combo keeps the table as its DataSource.
        tabela = Nothing
        cbConta.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Turns the chosen seller name into its code in VendedorRPT. The field is cleared first, so a
    ''' blank or unmatched name leaves "".
    ''' </summary>
    Private Sub VerificaNomeVendedor()
        VendedorRPT = ""
        ConexaoRPT = New OleDbConnection(ConnectionString)
        ' OleDb placeholders are positional, so the "?" name given to AddWithValue is irrelevant;
        ' only the order of the added parameters counts.
        MySql2 = "select Código from Vendedores where Nome = ?"
        cmd2 = New OleDbCommand(MySql2, ConexaoRPT)
        ' Trimmed, so trailing spaces in the combo text still match the stored name.
        cmd2.Parameters.AddWithValue("?", Trim(cbVendedor.Text))
        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                If IsDBNull(MyDR2.Item("Código")) Then
                    VendedorRPT = ""
                Else
                    ' The code is stored as text, e.g. 7 becomes "7", which the code-to-name
                    ' lookups later splice back into SQL.
                    VendedorRPT = MyDR2.Item("Código")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same lookup for the representative combo, but the text is passed as typed, so the name must
    ''' match exactly, spaces included.
    ''' </summary>
    Private Sub VerificaNomeRepresentante()
        RepresentanteRPT = ""
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql2 = "select Código from Vendedores where Nome = ?"
        cmd2 = New OleDbCommand(MySql2, ConexaoRPT)
        cmd2.Parameters.AddWithValue("?", cbRepresentante.Text)
        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                If IsDBNull(MyDR2.Item("Código")) Then
                    RepresentanteRPT = ""
                Else
                    RepresentanteRPT = MyDR2.Item("Código")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Turns the chosen document description into its Documento code in TipoDocumentoRPT, or ""
    ''' when nothing matches.
    ''' </summary>
    Private Sub VerificaDescricaoTipoDocumento()
        TipoDocumentoRPT = ""
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql2 = "select Documento from Documentos where Descrição = ?"
        cmd2 = New OleDbCommand(MySql2, ConexaoRPT)
        cmd2.Parameters.AddWithValue("?", cbTipoDoc.Text)
        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                If IsDBNull(MyDR2.Item("Documento")) Then
                    TipoDocumentoRPT = ""
                Else
                    TipoDocumentoRPT = MyDR2.Item("Documento")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Turns the chosen cost-centre description into its code in CCustoRPT, or "" when nothing
    ''' matches.
    ''' </summary>
    Private Sub VerificaDescricaoCCusto()
        CCustoRPT = ""
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql2 = "select Código from [Centro de Custo] where Descrição = ?"
        cmd2 = New OleDbCommand(MySql2, ConexaoRPT)
        cmd2.Parameters.AddWithValue("?", cbCCusto.Text)
        Try
            cmd2.Connection.Open()
            MyDR2 = cmd2.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR2.Read Then
                If IsDBNull(MyDR2.Item("Código")) Then
                    CCustoRPT = ""
                Else
                    CCustoRPT = MyDR2.Item("Código")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Centro de Custo: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the seller code in RepresentanteRPT with that seller's name, using
    ''' cmd3/MyDR3/MySql3 so the second set of fields stays untouched. The code is spliced in
    ''' without quotes, so it must be numeric text: "5" gives "where Código = 5". The field is not
    ''' cleared first, so when no row matches it keeps the code.
    ''' </summary>
    Private Sub VerificaCódigoRepresentante()
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql3 = "select Nome from Vendedores where Código = " & RepresentanteRPT & ""
        cmd3 = New OleDbCommand(MySql3, ConexaoRPT)
        Try
            cmd3.Connection.Open()
            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR3.Read Then
                If IsDBNull(MyDR3.Item("Nome")) Then
                    RepresentanteRPT = ""
                Else
                    RepresentanteRPT = MyDR3.Item("Nome")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same reverse lookup for VendedorRPT: "12" becomes the name of seller 12, and an unmatched
    ''' code stays "12".
    ''' </summary>
    Private Sub VerificaCódigoVendedor()
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql3 = "select Nome from Vendedores where Código = " & VendedorRPT & ""
        cmd3 = New OleDbCommand(MySql3, ConexaoRPT)
        Try
            cmd3.Connection.Open()
            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR3.Read Then
                If IsDBNull(MyDR3.Item("Nome")) Then
                    VendedorRPT = ""
                Else
                    VendedorRPT = MyDR3.Item("Nome")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Vendedores: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub

    Private Sub VerificaCódigoCliente()
        ConexaoRPT = New OleDbConnection(ConnectionString)
        ' ClienteRPT is trimmed and spliced unquoted, so it must hold a numeric customer code; a
        ' match replaces it with RazaoSocial, and a null name gives "".
        MySql3 = "select RazaoSocial from Clientes where CodigoCliente = " & Trim(ClienteRPT) & ""
        cmd3 = New OleDbCommand(MySql3, ConexaoRPT)
        Try
            cmd3.Connection.Open()
            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR3.Read Then
                If IsDBNull(MyDR3.Item("RazaoSocial")) Then
                    ClienteRPT = ""
                Else
                    ClienteRPT = MyDR3.Item("RazaoSocial")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Clientes: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the document code in TipoDocumentoRPT with its description, passing the trimmed
    ''' code as a parameter; an unmatched code is left as it was.
    ''' </summary>
    Private Sub VerificaCódigoTipoDocumento()
        ConexaoRPT = New OleDbConnection(ConnectionString)
        MySql3 = "select Descrição from Documentos where Documento = ?"
        cmd3 = New OleDbCommand(MySql3, ConexaoRPT)
        cmd3.Parameters.AddWithValue("?", Trim(TipoDocumentoRPT))
        Try
            cmd3.Connection.Open()
            MyDR3 = cmd3.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR3.Read Then
                If IsDBNull(MyDR3.Item("Descrição")) Then
                    TipoDocumentoRPT = ""
                Else
                    TipoDocumentoRPT = MyDR3.Item("Descrição")
                End If
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Documentos: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If ConexaoRPT.State = ConnectionState.Open Then
                ConexaoRPT.Close()
            End If
        End Try
    End Sub
End Class
