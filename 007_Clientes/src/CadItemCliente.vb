' Generic editor for a per-client child table, built from a table name, an ordered list of column
' names and the CadClientes grid that shows the rows. The constructor lays out one label and one
' text box per column. Load either reads the grid's selected row or falls through to btNovo to
' propose the next code. btGravar then chooses insert or update by counting rows with the same
' codcli and codigo. Every query goes through Comando on the Conexao variable, which each handler
' reassigns and opens first. CadEnderecos and CadTelefones supply the column lists, and
' CadEnderecos adds the CEP lookup.
Imports System.Data.OleDb

''' <summary>
''' A row of a table of the client open in CadClientes (Enderecos, Telefones), keyed by codcli and
''' codigo: the row selected in the grid of its tab, or a new one with the next code.
''' </summary>
Public Class CadItemCliente
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The table name is spliced directly into the SQL text of every query, so it must be an actual
    ''' table name.
    ''' </summary>
    Private ReadOnly Tabela As String
    ''' <summary>
    ''' Column names in display order. The first must be "codigo", because btGravar skips the first
    ''' entry and writes codigo separately, and the constructor looks up a "codigo" box.
    ''' </summary>
    Private ReadOnly Campos() As String
    ''' <summary>
    ''' Grid whose selected row, if any, chooses the row that Load opens.
    ''' </summary>
    Private ReadOnly Grade As DataGridView
    Friend WithEvents btNovo As New Button With {.Name = "btNovo", .Text = "Novo"}
    Friend WithEvents btGravar As New Button With {.Name = "btGravar", .Text = "Gravar"}
    Friend WithEvents btSair As New Button With {.Name = "btSair", .Text = "Sair"}

    Public Sub New(ByVal Título As String, ByVal Tabela As String, ByVal Campos() As String, ByVal Grade As DataGridView)
        Me.Tabela = Tabela
        Me.Campos = Campos
        Me.Grade = Grade
        Text = Título & " do Cliente " & CadClientes.txtCodigoCliente.Text & " - " & CadClientes.txtNome.Text
        ' Rows are 26 pixels apart; the five CadTelefones columns give a client height of 45 +
        ' 5*26 = 175.
        ClientSize = New Size(420, 45 + Campos.Length * 26)
        For i As Integer = 0 To Campos.Length - 1
            Controls.Add(New Label With {.Text = StrConv(Campos(i), VbStrConv.ProperCase), .Location = New Point(10, 13 + i * 26), .AutoSize = True})
            ' Each box is named "txt" plus its column so that Campo can find it by name.
            Controls.Add(New TextBox With {.Name = "txt" & Campos(i), .Location = New Point(110, 10 + i * 26), .Width = 295})
        Next
        ' The code comes from btNovo or from the loaded row and is never typed.
        Campo("codigo").Enabled = False
        btNovo.Location = New Point(160, 12 + Campos.Length * 26)
        btGravar.Location = New Point(245, btNovo.Top)
        btSair.Location = New Point(330, btNovo.Top)
        Controls.AddRange(New Control() {btNovo, btGravar, btSair})
    End Sub

    Friend Function Campo(ByVal Nome As String) As Control
        ' The string indexer of Controls matches the control Name without regard to case and
        ' returns Nothing when no box has that name.
        Return Controls("txt" & Nome)
    End Function

    ''' <summary>
    ''' Builds a command on whatever connection Conexao holds at that moment, so callers assign and
    ''' open Conexao first. The values are added in the order given, as positional OleDb parameters.
    ''' </summary>
    Private Function Comando(ByVal Sql As String, ByVal ParamArray Valores() As Object) As OleDbCommand
        Comando = New OleDbCommand(Sql, Conexao)
        For Each Valor As Object In Valores
            Comando.Parameters.AddWithValue("?", Valor)
        Next
    End Function

    Private Sub CadItemCliente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With no selected row the form opens in new-record mode instead of reading.
        If Grade.SelectedRows.Count = 0 Then
            btNovo_Click(sender, e)
            Exit Sub
        End If
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        ' CloseConnection makes Leitor.Close below also close Conexao.
        Dim Leitor As OleDbDataReader = Comando("select * from " & Tabela & " where codcli=? and codigo=?", Val(CadClientes.txtCodigoCliente.Text), Grade.SelectedRows(0).Cells("codigo").Value).ExecuteReader(CommandBehavior.CloseConnection)
        If Leitor.Read Then
            For Each Nome As String In Campos
                ' Appending "" turns a DBNull column into an empty string.
                Campo(Nome).Text = Leitor(Nome) & ""
            Next
        End If
        Leitor.Close()
    End Sub

    Private Sub btNovo_Click(sender As Object, e As EventArgs) Handles btNovo.Click
        For Each Nome As String In Campos
            Campo(Nome).Text = ""
        Next
        Conexao = New OleDbConnection(ConnectionString)
        Conexao.Open()
        ' ExecuteScalar gives DBNull when the client has no rows yet; & "" and Val turn that into
        ' 0, so the first code is 1, while a current maximum of 3 gives 4.
        Campo("codigo").Text = Val(Comando("select max(codigo) from " & Tabela & " where codcli=?", Val(CadClientes.txtCodigoCliente.Text)).ExecuteScalar() & "") + 1
        Conexao.Close()
    End Sub

    Private Sub btGravar_Click(sender As Object, e As EventArgs) Handles btGravar.Click
        ' Outros holds every column but codigo. Its values come first, then codcli and codigo, and
        ' both the insert and update text below rely on that order.
        Dim Outros() As String = Campos.Skip(1).ToArray
        Dim Valores As New List(Of Object)
        For Each Nome As String In Outros
            Valores.Add(Trim(Campo(Nome).Text))
        Next
        Valores.Add(Val(CadClientes.txtCodigoCliente.Text))
        Valores.Add(Val(Campo("codigo").Text))
        Conexao = New OleDbConnection(ConnectionString)
        Try
            Conexao.Open()
            ' Valores(Outros.Length) is codcli and the next entry is codigo; a count of zero means
            ' the key is new.
            If CInt(Comando("select count(*) from " & Tabela & " where codcli=? and codigo=?", Valores(Outros.Length), Valores(Outros.Length + 1)).ExecuteScalar()) = 0 Then
                ' For CadTelefones this gives insert into telefones
                ' (descricao,telefone,contato,ramal,codcli,codigo) values (?,?,?,?,?,?).
                MySql = "insert into " & Tabela & " (" & Join(Outros, ",") & ",codcli,codigo) values (" & Join(Enumerable.Repeat("?", Valores.Count).ToArray, ",") & ")"
            Else
                ' Joining with "=?," and appending "=?" yields, for CadTelefones, set
                ' descricao=?,telefone=?,contato=?,ramal=? where codcli=? and codigo=?, which
                ' matches the order of Valores.
                MySql = "update " & Tabela & " set " & Join(Outros, "=?,") & "=? where codcli=? and codigo=?"
            End If
            Comando(MySql, Valores.ToArray).ExecuteNonQuery()
        Catch ex As Exception
            ' On failure the form stays open with the typed values; the Close below runs only on
            ' success.
            MsgBox("Erro Durante Gravação. " & Err.Description, MsgBoxStyle.Critical)
            Exit Sub
        Finally
            Conexao.Close()
        End Try
        Close()
    End Sub

    Private Sub btSair_Click(sender As Object, e As EventArgs) Handles btSair.Click
        Close()
    End Sub
End Class

Public Class CadEnderecos
    Inherits CadItemCliente
    Public Sub New()
        MyBase.New("Endereços", "enderecos", {"codigo", "descricao", "rua", "numero", "complemento", "bairro", "cidade", "estado", "cep", "codmunicípio"}, CadClientes.DataGridViewEndereços)
        ' The handler is attached after MyBase.New has created the boxes, since Campo needs the
        ' txtcep box to exist.
        AddHandler Campo("cep").KeyPress, AddressOf txtCep_KeyPress
    End Sub

    ''' <summary>
    ''' Enter in the CEP fills state and city, and street and district where the service knows them (BuscaCep).
    ''' </summary>
    Private Sub txtCep_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Only Enter (character 13) triggers the lookup; other keys type normally.
        If e.KeyChar <> Convert.ToChar(13) Then Exit Sub
        Try
            Dim Cep As Hashtable = BuscaCep(Campo("cep").Text)
            ' A missing result or a tipo of 0 means the CEP was not found.
            If Cep Is Nothing OrElse Cep("tipo") = 0 Then
                MsgBox("CEP Não Localizado.", MsgBoxStyle.Information)
                Exit Sub
            End If
            Campo("estado").Text = Cep("UF")
            Campo("cidade").Text = Cep("cidade")
            ' A tipo of 1 also carries district and street; any other nonzero tipo fills only
            ' state and city.
            If Cep("tipo") = 1 Then
                Campo("bairro").Text = Cep("bairro")
                ' Trim removes the leading space when the street type is empty.
                Campo("rua").Text = Trim(Cep("tipologradouro") & " " & Cep("logradouro"))
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
End Class

Public Class CadTelefones
    Inherits CadItemCliente
    Public Sub New()
        ' Phone rows need nothing beyond the base editor.
        MyBase.New("Telefones", "telefones", {"codigo", "descricao", "telefone", "contato", "ramal"}, CadClientes.DataGridViewTelefones)
    End Sub
End Class
