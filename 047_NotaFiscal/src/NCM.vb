' A Windows form that looks up an NCM entry by description in the syneza table and fills the
' state, CST and CFOP boxes. It saves edits as an insert or an update, and exports every entry to
' an Excel workbook. NCM_Load reads the highest numeric codigo into the codigo field, and Button1
' increments it before each insert, so the form must load before any save. The connection,
' command, reader and sql variables are shared module-level state that each handler reassigns.
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports NotaFiscal.BLL
Imports NotaFiscal.Model

Public Class NCM

    ''' <summary>
    ''' aNCM performs the description lookups, and d holds the latest result, which Button1 also
    ''' reads to choose between insert and update.
    ''' </summary>
    Dim aNCM As New BLL.Syneza
    Dim d As New Model.Syneza
    ''' <summary>
    ''' Holds the highest codigo seen so far, seeded in NCM_Load and raised before each insert; it
    ''' is a string, and VB converts it for the arithmetic.
    ''' </summary>
    Dim codigo As String
    Private Sub txtNCM_TextChanged(sender As Object, e As EventArgs) Handles txtNCM.TextChanged

    End Sub

    Private Sub txtNCM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNCM.KeyPress
        ' Only the Enter key (character 13) triggers a lookup; other keys type normally.
        If e.KeyChar = Convert.ToChar(13) Then
            Me.d = aNCM.ConsultarSynezaPorDescrição(txtNCM.Text.Trim)
            ' A Nothing Descricao from the lookup means no matching row exists.
            If Me.d.Descricao Is Nothing Then
                MsgBox("NCM não localizado.", MsgBoxStyle.Information)
            Else
                txtEstado.Text = d.RS
                txtCST.Text = d.CST
                txtCFOP.Text = d.Cfop
            End If
        End If
    End Sub

    Private Sub NCM_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' Converting to int makes MAX compare numerically, so 10 outranks 9 instead of sorting as
        ' text.
        cmd = New OleDb.OleDbCommand("select max(convert(int,codigo)) as codigo from syneza", Conexao)

        Try
            cmd.Connection.Open()
            ' CloseConnection closes the connection when the reader closes, and the Finally block
            ' closes it if it is still open.
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            If MyDR.HasRows Then
                If MyDR.Read AndAlso Not IsDBNull(MyDR("codigo")) Then
                    codigo = MyDR("codigo")
                Else
                    ' With no rows or a NULL maximum, codigo starts at 1, so the first insert
                    ' writes 2.
                    codigo = 1
                End If
            Else
                codigo = 1
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The lookup runs again here, so the save follows the current text even if Enter was never
        ' pressed.
        Me.d = aNCM.ConsultarSynezaPorDescrição(txtNCM.Text.Trim)
        If Me.d.Descricao Is Nothing Then
            codigo = codigo + 1
            ' New rows get RS fixed to '1', and neither statement writes the state box.
            sql = "insert into syneza(codigo,RS,descricao,cst,cfop) values(?,'1',?,?,?)"
        Else
            sql = "update syneza set cfop=?,cst=? where descricao=?"
        End If

        Try
            If Conexao.State = ConnectionState.Closed Then
                Conexao.Open()
            End If
            cmd = New OleDb.OleDbCommand(sql, Conexao)
            If Me.d.Descricao Is Nothing Then
                ' OleDb binds parameters by position, not by name, so each group must be added in
                ' the same order as the ? marks in its sql string.
                cmd.Parameters.AddWithValue("@codigo", codigo)
                cmd.Parameters.AddWithValue("@descricao", txtNCM.Text.Trim)
                cmd.Parameters.AddWithValue("@cst", txtCST.Text.Trim)
                cmd.Parameters.AddWithValue("@cfop", txtCFOP.Text.Trim)
            Else
                cmd.Parameters.AddWithValue("@cfop", txtCFOP.Text.Trim)
                cmd.Parameters.AddWithValue("@cst", txtCST.Text.Trim)
                ' The update matches on the description returned by the lookup.
                cmd.Parameters.AddWithValue("@descricao", Me.d.Descricao)
            End If
            cmd.ExecuteNonQuery()
            MsgBox("Registro atualizado.", MsgBoxStyle.Information)
            txtNCM.Text = ""
            txtEstado.Text = ""
            txtCST.Text = ""
            txtCFOP.Text = ""
        Catch ex As Exception
            ' On failure the boxes stay filled, so the user can retry.
            MsgBox("Erro atualizando NCM: " & Err.Description)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Cursor = Cursors.WaitCursor
        Dim xls As New Excel.Application
        Dim Arquivo As Integer
        xls.Visible = False

        'Cores
        Dim cmmVerde, btVerde, laranja, cinza As Long
        cmmVerde = RGB(255, 194, 34) ' alterar o número para qualquer outra cor em RGB
        btVerde = RGB(147, 219, 112) ' alterar o número para qualquer outra cor em RGB
        laranja = RGB(255, 165, 0) ' alterar o número para qualquer outra cor em RGB
        cinza = RGB(211, 211, 211) ' alterar o número para qualquer outra cor em RGB

        Dim xlsOBJ As Excel.Workbook
        Dim xlsPAG As Excel.Worksheet
        xlsOBJ = xls.Workbooks.Add
        xlsPAG = xlsOBJ.Sheets(1)
        xlsPAG.Name = "NCM"

        Arquivo = 1

        xlsPAG.Range("A" & Arquivo).Value = " NCM "
        xlsPAG.Range("B" & Arquivo).Value = " CFOP "
        xlsPAG.Range("C" & Arquivo).Value = " CST "
        ' The header shading spans A through M, although only three columns get data.
        xlsPAG.Range("A" & Arquivo & ":M" & Arquivo).Interior.Color = cinza
        xlsPAG.Rows(1).rowheight = 50

        Arquivo += 1

        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand("select Descricao,cfop,cst from syneza", Conexao)


        Try
            ' Rotina de preenchimento da consulta
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(System.Data.CommandBehavior.CloseConnection)
            ' HasRows being False compares equal to 0, so this branch runs on an empty result and
            ' quits Excel before leaving.
            If MyDR.HasRows = 0 Then
                MsgBox("Sem registros", MsgBoxStyle.Information)
                MyDR.Close()
                xls.Quit()
                Me.Cursor = Cursors.Default
                Exit Sub

            End If
        Catch ex As Exception
            xls.Quit()
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
            ' The hidden Excel instance is quit before rethrowing, so it is not left running.
            Throw ex
        End Try

        Do While MyDR.Read
            xlsPAG.Range("A" & Arquivo).Value = MyDR("descricao")
            xlsPAG.Range("B" & Arquivo).Value = MyDR("cfop")
            ' Setting the text format before the value keeps a CST such as 060 from losing its
            ' leading zero.
            xlsPAG.Range("C" & Arquivo).NumberFormat = "@"
            xlsPAG.Range("C" & Arquivo).Value = MyDR("CST")
            Arquivo += 1
        Loop
        MyDR.Close()


        xlsPAG.Columns("A:M").AutoFit()
        Dim cMovtoArquivoDestino As String

        cMovtoArquivoDestino = "ListaNCM"
        Try
            ' Only the setting "2003" selects the older .xls format; a blank or any other value
            ' yields .xlsx.
            If Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "" Then
                ' Slashes and colons are replaced so the date and time form a valid file name
                ' inside the arquivos folder.
                cMovtoArquivoDestino = App_Path() & "arquivos\" & cMovtoArquivoDestino & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
            ElseIf Fu_le_Meuini("produtos", "VersaoExcel", 10).Trim = "2003" Then
                cMovtoArquivoDestino = App_Path() & "arquivos\" & cMovtoArquivoDestino & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xls"
            Else
                cMovtoArquivoDestino = App_Path() & "arquivos\" & cMovtoArquivoDestino & "-" & Replace(Today, "/", "-") & "-" & Replace(TimeOfDay, ":", "") & ".xlsx"
            End If
            xlsOBJ.SaveAs(cMovtoArquivoDestino)
            xlsOBJ.Close()
            MsgBox("Operação concluída.", MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            ' Close(False) discards the workbook without a save prompt.
            xlsOBJ.Close(False)
        End Try

        ' The file is opened only if the save created it; Process.Start opens it with its
        ' associated program.
        If System.IO.File.Exists(cMovtoArquivoDestino) Then
            Try
                Process.Start(cMovtoArquivoDestino)
            Catch ex As Exception
                MsgBox("Arquivo não localizado.", MsgBoxStyle.Critical)
            End Try
        End If

        ' Excel is quit and the references are cleared whether or not the save succeeded.
        xls.Quit()
        xlsOBJ = Nothing
        xlsPAG = Nothing
        xls = Nothing
        Me.Cursor = Cursors.Default
    End Sub
End Class
