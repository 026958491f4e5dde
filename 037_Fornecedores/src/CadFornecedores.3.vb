' Moves the supplier form through the fornecedores table by code (last, next, previous), launches
' an external module and reorders date strings. Each navigation handler opens a fresh connection
' and reads one MAX or MIN value through the shared Conexao, cmd and MyDR fields. When a value
' comes back, it writes it into txtCodigo and passes that text to LocalizaFornecedor. Option
' Compare Text makes string comparisons here, including the Select Case on TipoDataSql,
' case-insensitive.
Option Compare Text
Imports System.Data.OleDb
Partial Public Class CadFornecedores
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    ' Botão de último
    Private Sub BtnÚltimo_Click(sender As Object, e As EventArgs) Handles BtnÚltimo.Click
        Conexao = New OleDbConnection(ConnectionString)

        ' MAX always yields one row, which is NULL when the table is empty.
        Sql = "select top 1 max(forn_codigo) AS Codigo from fornecedores "
        cmd = New OleDbCommand(Sql, Conexao)

        Try
            cmd.Connection.Open()
            ' CloseConnection ties the connection's lifetime to the reader, so closing MyDR also
            ' closes Conexao.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                ' A NULL means no rows; Exit Sub still runs the Finally block, so the reader is
                ' closed.
                If IsDBNull(MyDR.Item("codigo")) Then
                    Exit Sub
                End If

                txtCodigo.Text = MyDR.Item("codigo")
                ' The reader is closed before LocalizaFornecedor runs; the Finally block closes it
                ' again.
                MyDR.Close()
                LocalizaFornecedor(txtCodigo.Text)
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try
    End Sub

    ' Botão de próximo
    Private Sub BtnPróximo_Click(sender As Object, e As EventArgs) Handles BtnPróximo.Click
        Conexao = New OleDbConnection(ConnectionString)

        ' Val turns non-numeric or empty text into 0, so this then fetches the smallest code above
        ' 0. For example, with codes 3, 7 and 9, a txtCodigo of 3 moves to 7.
        Sql = "select top 1 min(forn_codigo) AS Codigo from fornecedores where forn_codigo > " & Val(txtCodigo.Text)
        cmd = New OleDbCommand(Sql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                If IsDBNull(MyDR.Item("codigo")) Then Exit Sub
                txtCodigo.Text = MyDR.Item("codigo")
                MyDR.Close()
                LocalizaFornecedor(txtCodigo.Text)
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try
    End Sub

    ' Botão de anterior
    Private Sub BtnAnterior_Click(sender As Object, e As EventArgs) Handles BtnAnterior.Click
        ' With a code of 0 there is nothing smaller to step back to.
        If Val(txtCodigo.Text) = 0 Then Exit Sub

        Conexao = New OleDbConnection(ConnectionString)

        ' With codes 3, 7 and 9 and a txtCodigo of 7, this yields 3; from 3 it yields NULL and
        ' nothing changes.
        Sql = "select top 1 max(forn_codigo) AS Codigo from fornecedores where forn_codigo <" & Val(txtCodigo.Text)
        cmd = New OleDbCommand(Sql, Conexao)

        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            If MyDR.Read() Then
                If IsDBNull(MyDR.Item("codigo")) Then Exit Sub
                txtCodigo.Text = MyDR.Item("codigo")
                MyDR.Close()
                LocalizaFornecedor(txtCodigo.Text)
            End If
        Catch ex As Exception
            MsgBox(Err.Description)
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try
    End Sub

    Private Sub btnPrimeiro_Click_1(sender As Object, e As EventArgs) Handles btnPrimeiro.Click
    End Sub

    Private Sub txtCNPJ_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles txtCNPJ.MaskInputRejected
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
    End Sub

    Private Sub CódigoOriginal_Click(sender As Object, e As EventArgs) Handles CódigoOriginal.Click
        ' The executable is looked for in the application folder and run only if present.
        If System.IO.File.Exists(App_Path() & "\codorigfor.ex") Then
            Shell(App_Path() & "\codorigfor.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Public Function ConverteDataSQL(ByVal data As String)
        ' The input is read by fixed positions: characters 1–2, 4–5 and 7–10.
        Select Case TipoDataSql
            Case "103"
                ' With "12/34/5678", this gives "5678/12/34".
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
            Case "101"
                ' With "12/34/5678", this gives "5678/34/12".
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 4, 2) & "/" & Mid(data, 1, 2)
            Case Else
                ' Any other TipoDataSql value uses the same order as "103".
                ConverteDataSQL = Mid(data, 7, 4) & "/" & Mid(data, 1, 2) & "/" & Mid(data, 4, 2)
        End Select
    End Function

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
