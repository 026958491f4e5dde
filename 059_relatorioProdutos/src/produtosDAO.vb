' Fills combo boxes from queries on the data database and turns a combo on or off according to a
' check box.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class produtosDAO
    Public Sub preenchercombos(ByVal NomeCombo As ComboBox, ByVal Sql As String, ByVal NomeCampo As String)
        ' A new connection built from ConnectionString replaces Conexao, so IniciaEmp01 must have
        ' set that string first.
        Conexao = New OleDbConnection(ConnectionString)
        Cmd = New OleDbCommand(Sql, Conexao)
        Try
            Cmd.Connection.Open()
            Mydr = Cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Items are appended and never cleared, so calling this twice on the same combo
            ' duplicates them.
            If Mydr.Read Then NomeCombo.Items.Add(Mydr(NomeCampo))

            While Mydr.Read
                NomeCombo.Items.Add(Mydr(NomeCampo))
            End While
            ' The Finally block still runs after this exit.
            Exit Sub
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela " + NomeCampo + ".", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then Conexao.Close()
        End Try
    End Sub '                       ****************  Fim preenchercombos ***************

    Public Sub Check(ByRef cmb As ComboBox, ByRef cbx As CheckBox)
        If cbx.Checked = True Then
            cmb.Enabled = True
            ' Index 0 needs at least one item; an empty combo throws here.
            cmb.SelectedIndex = 0
        Else
            cmb.SelectedIndex = -1
            cmb.Enabled = False
        End If
    End Sub '                       ********** Fim CheckBox *************

End Class
