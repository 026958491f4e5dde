' Shows the NF-e distribution records kept in the DistribuiçãoDfe table for a chosen date range,
' and can ask the service for new ones. On load, the form fills the NSU boxes from the NotaFiscal
' settings, sets both dates to today and clicks Button3 to fill the grid. Button2 writes a request
' line, waits on the UI thread for the reply file and reads it, then reloads the grid. Connection,
' adapter and dataset variables are shared rather than declared here.
Imports System.Data.Odbc
Public Class FrmNfeDistribuição
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()


    End Sub

    Private Sub NfeDistribuição_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Last and maximum NSU come from the NotaFiscal settings section and are shown only;
        ' Verificar reads ultNSU from settings again rather than from this box.
        TxtÚltimoNSU.Text = Fu_le_Meuini("NotaFiscal", "ultNSU", 20)
        TxtNSUMáximo.Text = Fu_le_Meuini("NotaFiscal", "MaxNsu", 20)

        Date1.Value = Today
        Date2.Value = Today
        ' PerformClick runs Button3_Click, so today's records appear as soon as the form opens.
        Button3.PerformClick()

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click


        ' ExibirGrid still runs when Verificar leaves early after a cancel or failed reply, so the
        ' grid is refreshed either way.
        Verificar()
        ExibirGrid()
    End Sub

    Private Sub ExibirGrid()

        ' OleDb placeholders are positional, so the start date must be added before the end date;
        ' both bounds are inclusive.
        MySql = "select * from DistribuiçãoDfe where data >= ? and data <= ?"


        Conexao = New OleDb.OleDbConnection(ConnectionString)
        da = New OleDb.OleDbDataAdapter(MySql, Conexao)
        ' .Date drops the time of day, so Date1 and Date2 compare as midnight values.
        da.SelectCommand.Parameters.AddWithValue("?", Date1.Value.Date)
        da.SelectCommand.Parameters.AddWithValue("?", Date2.Value.Date)
        ds = New DataSet
        da.Fill(ds, "DistribuiçãoDfe")
        DataGridView1.DataSource = ds.Tables("DistribuiçãoDfe")

        With DataGridView1

            With .RowTemplate
                .Height = 30
                .MinimumHeight = 30

            End With


            .GridColor = Color.Red
            .CellBorderStyle = DataGridViewCellBorderStyle.None
            .BackgroundColor = Color.LightGray
            .DefaultCellStyle.SelectionBackColor = Color.Green
            .DefaultCellStyle.SelectionForeColor = Color.Yellow
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToResizeColumns = False
            .RowsDefaultCellStyle.BackColor = Color.Bisque
            .AlternatingRowsDefaultCellStyle.BackColor = Color.Beige


            ' Widths are set by position, so the query must return at least 20 columns; with
            ' fewer, Item throws ArgumentOutOfRangeException.
            With .Columns

                .Item(0).Width = 100
                .Item(1).Width = 100
                .Item(2).Width = 200
                .Item(3).Width = 50
                .Item(4).Width = 80
                .Item(5).Width = 80
                .Item(6).Width = 200
                .Item(7).Width = 80
                .Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                .Item(8).Width = 80
                .Item(9).Width = 100
                .Item(10).Width = 200
                .Item(11).Width = 150
                .Item(12).Width = 200
                .Item(13).Width = 200
                .Item(14).Width = 200
                .Item(15).Width = 200
                .Item(16).Width = 100
                .Item(17).Width = 200
                .Item(18).Width = 100
                .Item(19).Width = 100


            End With
        End With
        ' Fill opens and closes the closed connection itself, so no explicit Close is needed
        ' before releasing the reference.
        Conexao = Nothing
        Cursor = Cursors.Default


    End Sub

    Private Sub Verificar()

        '======================================================================
        '-- Nota Fiscal Eletrônica
        '----------------------------------------------------------------------
        LimparLog.logEvento(PathSaiNfe)

        ' The request line joins the first two IBGE digits, fixed arguments and the trimmed ultNSU
        ' setting.
        ws_função = "DistribuicaoDFe"
        MeuLog.log("NFe.DistribuicaoDFe(" & Mid(Empresas.Ibge, 1, 2) & ",11222333000181,0," & Fu_le_Meuini("notafiscal", "ultNSU", 100).Trim() & ")", PathEntNfe)

        ' Checks once a second on the UI thread while the reply file is missing, asking the user
        ' every 30 seconds whether to keep waiting; the form does not respond meanwhile.
        Dim espera As Integer = 0
        While (Dir(PathSaiNfe)) = ""
            Threading.Thread.Sleep(1000)
            espera += 1
            ' The prompt comes at 30, 60, 90 seconds and so on; answering No exits without reading
            ' a reply.
            If espera Mod 30 = 0 AndAlso MsgBox("O serviço ainda não respondeu. Continuar aguardando?", vbYesNo + vbQuestion) = MsgBoxResult.No Then
                Cursor = Cursors.Default
                Exit Sub
            End If

        End While

        Threading.Thread.Sleep(1000)

        ' ws_ok and Xmotivo are checked right after this call to decide success.
        LerLog.log(ws_nota, PathSaiNfe)
        If ws_ok = False Then
            MsgBox(Xmotivo, vbCritical)
            Exit Sub
        End If

        '======================================================================
        '-- Fim
        '----------------------------------------------------------------------

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Reloads the grid for the current dates without contacting the service.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        ExibirGrid()

    End Sub
End Class
