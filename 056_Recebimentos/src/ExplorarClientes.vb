' A client lookup screen: it lists clients joined with their address and their phone number 1,
' sorted by the column picked in the combo box, and narrows the list with a LIKE filter on that
' same column as search text is typed. Both the sort and the filter splice the shared ordemcombo
' column name into the SQL. Double-clicking a row hands the client code to the form named by the
' shared Tela value, presses Enter there and closes this screen.
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Public Class ExplorarClientes
    Private Sub ExplorarClientes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' These labels must match the Case strings in CmbClassificar_SelectedIndexChanged exactly.
        ' A label with no matching Case leaves ordemcombo empty, and the query then ends in "order
        ' by  asc".
        CmbClassificar.Items.Add("CNPJ/CPF")
        CmbClassificar.Items.Add("E-Mail")
        CmbClassificar.Items.Add("Empresa/Nome")
        CmbClassificar.Items.Add("Endereço")
        CmbClassificar.Items.Add("Fantasia/Sobrenome")
        CmbClassificar.Items.Add("I.E./RG")
        CmbClassificar.Items.Add("Telefone")
        CmbClassificar.Items.Add("Observações")
        CmbClassificar.Text = ("Empresa/Nome")
    End Sub
    ''' <summary>
    ''' Runs strsql and binds the result to the grid. When valorBusca is given, it fills the single
    ''' positional "?" placeholder. The widths for columns 0 to 11 assume at least twelve result
    ''' columns. Both callers select thirteen, so the last column, anotações, keeps its default
    ''' width.
    ''' </summary>
    Private Sub VerificarDataGridviewClientes(ByVal strsql As String, Optional ByVal valorBusca As String = Nothing)

        Conexao = New OleDbConnection(connectionstring)
        MySql = strsql
        da = New OleDbDataAdapter(MySql, Conexao)
        If valorBusca IsNot Nothing Then
            ' The typed search text goes in as a parameter value. Only the column name in
            ' ordemcombo is concatenated into the SQL.
            da.SelectCommand.Parameters.AddWithValue("?", valorBusca)
        End If
        ds = New DataSet

        da.Fill(ds, "clientes")

        DataGridViewClientes.DataSource = ds.Tables("clientes")

        Me.DataGridViewClientes.GridColor = Color.Red
        Me.DataGridViewClientes.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.DataGridViewClientes.BackgroundColor = Color.LightGray
        Me.DataGridViewClientes.DefaultCellStyle.SelectionBackColor = Color.Green
        Me.DataGridViewClientes.DefaultCellStyle.SelectionForeColor = Color.Yellow
        Me.DataGridViewClientes.DefaultCellStyle.WrapMode = DataGridViewTriState.True
        Me.DataGridViewClientes.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.DataGridViewClientes.AllowUserToResizeColumns = False
        Me.DataGridViewClientes.RowsDefaultCellStyle.BackColor = Color.Bisque
        Me.DataGridViewClientes.AlternatingRowsDefaultCellStyle.BackColor = Color.Beige
        Me.DataGridViewClientes.Columns(0).Width = 50
        Me.DataGridViewClientes.Columns(1).Width = 200
        Me.DataGridViewClientes.Columns(2).Width = 120
        Me.DataGridViewClientes.Columns(3).Width = 110
        Me.DataGridViewClientes.Columns(4).Width = 100
        Me.DataGridViewClientes.Columns(5).Width = 180
        Me.DataGridViewClientes.Columns(6).Width = 50
        Me.DataGridViewClientes.Columns(7).Width = 100
        Me.DataGridViewClientes.Columns(8).Width = 30
        Me.DataGridViewClientes.Columns(9).Width = 90
        Me.DataGridViewClientes.Columns(10).Width = 120
        Me.DataGridViewClientes.Columns(11).Width = 55
        ' Fill opens and closes a closed connection by itself, so only the reference is cleared
        ' here.
        Conexao = Nothing

    End Sub
    ''' <summary>
    ''' Maps the chosen label to the column name used for both ORDER BY and the LIKE filter.
    ''' </summary>
    Private Sub CmbClassificar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbClassificar.SelectedIndexChanged
        ordemcombo = ""
        Select Case CmbClassificar.SelectedItem.ToString
            Case Is = "CNPJ/CPF"
                ordemcombo = "CGCCPF"
            Case Is = "E-Mail"
                ordemcombo = "email"
            Case Is = "Empresa/Nome"
                ordemcombo = "RazaoSocial"
            Case Is = "Endereço"
                ordemcombo = "Rua"
            Case Is = "Fantasia/Sobrenome"
                ordemcombo = "Sobrenome"
            Case Is = "I.E./RG"
                ordemcombo = "rg_inscr"
            Case Is = "Palavra"
                ordemcombo = "RazaoSocial"
            Case Is = "Telefone"
                ordemcombo = "telefone"
            Case Is = "Observações"
                ordemcombo = "Anotações"

        End Select
        ' If search text is present, the filtered query runs again, so a new sort order keeps the
        ' current filter. ProcurarClientes builds its own SQL and does not use the Sql argument.
        If Trim(Palavra.Text) <> "" Then
            ProcurarClientes(Sql)
        Else
            VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 order by " & ordemcombo & "  asc ")
        End If

    End Sub

    Private Sub palavra_TextChanged(sender As Object, e As EventArgs) Handles Palavra.TextChanged
        If Trim(Palavra.Text) = "" Then
            ' Clearing the search box reloads the full, unfiltered list in the current sort order.
            CmbClassificar_SelectedIndexChanged(CmbClassificar, EventArgs.Empty)
        Else
            procurarclientes(Sql)
        End If
    End Sub
    Private Sub ProcurarClientes(ByVal strsql As String)
        ' Example: sort is Telefone and the box holds " 3344 ". The text is trimmed and wrapped as
        ' "%3344%", giving "telefone like ? order by telefone asc", which matches any phone number
        ' containing 3344.
        VerificarDataGridviewClientes("select CodigoCliente as [Código],RazaoSocial as [Nome],Sobrenome,CgcCpf as [CNPJ], RG_Inscr,Rua,Numero,Cidade,Estado as [UF],Telefone,email ,Situação,anotações from clientes,Enderecos,telefones where clientes.codigocliente=enderecos.codcli and clientes.codigocliente=telefones.codcli and telefones.codigo=1 and " & ordemcombo & " like ? order by " & ordemcombo & "  asc ", "%" & Trim(Palavra.Text) & "%")
    End Sub

    ''' <summary>
    ''' The RowCount guard keeps CurrentRow from being read on an empty grid. For each Tela value,
    ''' the target field is enabled and focused before SendKeys. The Enter keystroke goes to
    ''' whichever control has focus, and it lets the target form act on the code as if it were
    ''' typed. An unmatched Tela value closes the screen without passing anything.
    ''' </summary>
    Private Sub DataGridViewClientes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewClientes.CellDoubleClick
        If DataGridViewClientes.RowCount <> 0 Then
            If Tela = "RecebimentosExplorar" Then
                Recebimentos.txtCodigo.Enabled = True
                Recebimentos.txtCodigo.Focus()

                Recebimentos.txtCodigo.Text = DataGridViewClientes.CurrentRow.Cells(0).Value()
                Recebimentos.txtCodigo.Focus()
                Sendkeys.Send("{ENTER}")
            ElseIf Tela = "RecebimentosExplorarFicha" Then
                ' Only the financial-record caller also receives the name, taken from column 1
                ' (Nome).
                FichaFinanceira.CódigoCliente.Text = DataGridViewClientes.CurrentRow.Cells(0).Value()
                FichaFinanceira.Nomecli.Text = DataGridViewClientes.CurrentRow.Cells(1).Value()
                FichaFinanceira.CódigoCliente.Focus()
                SendKeys.Send("{ENTER}")
            ElseIf Tela = "ImprimirExplorar" Then
                ImprimirDocumento.txtCod.Enabled = True
                ImprimirDocumento.txtCod.Focus()
                ImprimirDocumento.txtCod.Text = DataGridViewClientes.CurrentRow.Cells(0).Value()
                ImprimirDocumento.txtCod.Focus()
                Sendkeys.Send("{ENTER}")
            ElseIf Tela = "RecebimentoAgendamentos" Then
                Agendamento.txtCódigoFor.Enabled = True
                Agendamento.txtCódigoFor.Focus()
                Agendamento.txtCódigoFor.Text = DataGridViewClientes.CurrentRow.Cells(0).Value()
                Agendamento.txtCódigoFor.Focus()
                Sendkeys.Send("{ENTER}")
            End If
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Empty handler: single clicks do nothing. Only a double-click selects a client.
    ''' </summary>
    Private Sub DataExplorarClientes_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewClientes.CellContentClick

    End Sub
End Class
