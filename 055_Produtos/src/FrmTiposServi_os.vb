' Keeps the list box in step with the tiposervicos table. The constructor builds both controls in
' code. Load fills the list from the table. Both key handlers send their insert or delete through
' Executar, which then reruns Load so the list shows the table as it now stands. Every query uses
' the fields Conexao, cmd and MyDR, which are not declared in this class and are replaced on each
' call.
Imports System.Data.OleDb

''' <summary>
''' Register of the services (table tiposervicos) that FrmServiços offers in ComboBoxServiços:
''' Enter in TxtServiço adds one, Delete on the list removes the selected one.
''' </summary>
Public Class FrmTiposServiços
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtServiço As System.Windows.Forms.TextBox
    Friend WithEvents ListServiços As System.Windows.Forms.ListBox

    Public Sub New()
        Me.TxtServiço = New System.Windows.Forms.TextBox With {.Name = "TxtServiço", .Dock = DockStyle.Top, .MaxLength = 100}
        Me.ListServiços = New System.Windows.Forms.ListBox With {.Name = "ListServiços", .Dock = DockStyle.Fill}
        Me.ClientSize = New System.Drawing.Size(450, 350)
        ' The Fill list is added before the Top box, so the box is docked first and the list takes
        ' only the space left below it.
        Me.Controls.Add(Me.ListServiços)
        Me.Controls.Add(Me.TxtServiço)
        Me.Name = "FrmTiposServiços"
        Me.Text = "Cadastro de Serviços"
    End Sub

    Private Sub FrmTiposServiços_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ListServiços.Items.Clear()
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand("select servico from tiposervicos order by servico", Conexao)
        cmd.Connection.Open()
        ' CloseConnection ties the connection to the reader, so MyDR.Close below also closes the
        ' connection.
        MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        While MyDR.Read
            ListServiços.Items.Add(MyDR("servico"))
        End While
        MyDR.Close()
    End Sub

    Private Sub Executar(ByVal sql As String, ByVal serviço As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(sql, Conexao)
        ' OleDb binds by position, so the single ? in either the insert or the delete takes this
        ' value whatever name it is given.
        cmd.Parameters.AddWithValue("@servico", serviço)
        Try
            cmd.Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro Durante Atualização dos Serviços. " & Err.Description, MsgBoxStyle.Critical)
        Finally
            Conexao.Close()
        End Try
        ' Runs after both success and failure, so the list is reread from the table after every
        ' attempt.
        FrmTiposServiços_Load(Me, EventArgs.Empty)
    End Sub

    Private Sub TxtServiço_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtServiço.KeyDown
        If e.KeyCode = Keys.Enter AndAlso TxtServiço.Text.Trim <> "" Then
            ' The check is an exact match on the trimmed text against the list as last loaded, not
            ' a query on the table.
            If ListServiços.Items.Contains(TxtServiço.Text.Trim) Then
                MsgBox("Atenção! Este Serviço Já Existe.", MsgBoxStyle.Critical)
                Exit Sub
            End If
            Executar("insert into tiposervicos (servico) values (?)", TxtServiço.Text.Trim)
            TxtServiço.Text = ""
        End If
    End Sub

    Private Sub ListServiços_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListServiços.KeyDown
        If e.KeyCode = Keys.Delete AndAlso ListServiços.SelectedIndex >= 0 Then
            If MsgBox("Confirma Exclusão do Serviço " & ListServiços.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
            ' ListServiços.Text is the selected item's text, so the delete removes every row whose
            ' servico equals it.
            Executar("delete from tiposervicos where servico=?", ListServiços.Text)
        End If
    End Sub
End Class
