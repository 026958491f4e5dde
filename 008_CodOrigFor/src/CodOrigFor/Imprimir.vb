' Prints a preview report of the supplier, product and original-code rows, optionally filtered by
' one supplier code typed into the form. The print button stores the filter in shared variables
' and opens a print preview. The preview then raises Begin_Print once, pdRelatorios_PrintPage for
' each page and End_Print at the end. Begin_Print opens two readers that stay open across every
' page and are closed only in End_Print. Pressing Enter in the code box looks the supplier up and
' shows its name.
Imports System.Data.OleDb
Imports System.Drawing.Printing

Namespace CodOrigFor
Public Class Imprimir
    ''' <summary>
    ''' Holds the trimmed supplier code for the current report, or "" when there is no filter;
    ''' Begin_Print binds it to the query's "?" placeholder.
    ''' </summary>
    Private CodForFiltro As String = ""

    Private Sub btSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Close()
    End Sub

    Private Sub btLimpar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FiltrarcodForn.Text = ""
        RazaoSocial.Text = ""
    End Sub

    Private Sub btSair_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSair.Click
        Close()
    End Sub

    ''' <summary>
    ''' Puts the lowest forn_cod into the filter box. Because of CommandBehavior.CloseConnection the
    ''' reader owns the connection, and the Finally block closes it if it is still open.
    ''' </summary>
    Private Sub PrimeiroCodigo()
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select min(forn_cod) as CodigoMenor from Fornecedores"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                FiltrarcodForn.Text = MyDR.Item("CodigoMenor")
            End If
        Catch ex As Exception
            MsgBox("Erro Durante Leitura da Tabela Codoriginal: " & Err.Description, MsgBoxStyle.Critical, "Garmevio")
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Sub

    Private Sub btImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImprimir.Click
        ' All three filter values are reset on each click, so clearing the box removes a filter
        ' left by an earlier print.
        Ws_Filtro = ""
        CodForFiltro = ""
        FiltrosRelatorio1 = ""
        If Trim(FiltrarcodForn.Text) <> "" Then
            ' This fragment is appended to the WHERE clause in Begin_Print; its "?" is the only
            ' placeholder, matched by the single parameter added there.
            Ws_Filtro = " and CodFor = ?"
            CodForFiltro = Trim(FiltrarcodForn.Text)
            FiltrosRelatorio1 = FiltrosRelatorio1 & "CodFor: '" & FiltrarcodForn.Text & "', "
        End If
        PrintDocument = New PrintDocument
        ' Linking the document to the dialog puts the user's printer choices into its settings,
        ' which are then copied onto the new MyDoc.
        PrintDialog.Document = PrintDocument
        If PrintDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim MyDoc As New PrintDocument
            MyDoc.PrinterSettings = PrintDocument.PrinterSettings
            MyDoc.DefaultPageSettings = PrintDocument.DefaultPageSettings
            ' The preview raises BeginPrint first, then PrintPage until HasMorePages is False,
            ' then EndPrint, so the readers opened in Begin_Print are ready before any page is
            ' drawn.
            AddHandler MyDoc.PrintPage, AddressOf pdRelatorios_PrintPage
            AddHandler MyDoc.BeginPrint, AddressOf Begin_Print
            AddHandler MyDoc.EndPrint, AddressOf End_Print
            Dim dlg As PrintPreviewDialog = New PrintPreviewDialog()
            Try
                With dlg
                    .Document = MyDoc
                    .WindowState = FormWindowState.Maximized
                    ' Set zoom factor to 100%
                    .PrintPreviewControl.Zoom = 1.0
                    .Text = "Relacao de Código Original"
                    .ShowDialog()
                End With
            Catch ex As Exception
                MessageBox.Show(ex.ToString)
            Finally
                ' Disposing happens after ShowDialog returns, which is after the preview has
                ' finished printing and End_Print has closed the readers.
                dlg.Dispose()
                MyDoc.Dispose()
            End Try
        End If
    End Sub

    Private Sub Begin_Print(ByVal sender As Object, ByVal e As PrintEventArgs)
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        ' For database types whose name does not start with "SQL", the join wraps CodFor in Val so
        ' it matches the numeric forn_codigo. SQL types compare the two columns directly.
        If Mid(TipoBcoDados, 1, 3) <> "SQL" Then
            MySql = "select CodFor,Produtos.estoque_descrição , Fornecedores.forn_razao, CodOriginalFor.CodPro, CodOriginalFor.CodOriginal " & _
                    "from Fornecedores, Produtos, CodOriginalFor Where Produtos.estoque_codigo = CodOriginalFor.CodPro and Fornecedores.forn_codigo = Val(CodOriginalFor.CodFor)  " & _
                                Ws_Filtro & " "
        Else
            MySql = "select CodFor,Produtos.estoque_descrição , Fornecedores.forn_razao, CodOriginalFor.CodPro, CodOriginalFor.CodOriginal " & _
                    "from Fornecedores, Produtos, CodOriginalFor Where Produtos.estoque_codigo = CodOriginalFor.CodPro and Fornecedores.forn_codigo = CodOriginalFor.CodFor  " & _
                    Ws_Filtro & " "
        End If
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        If CodForFiltro <> "" Then
            ' OleDb binds parameters by position, not by name, so this value fills the "?" from
            ' Ws_Filtro. It is added only when that fragment is in the SQL.
            cmd.Parameters.AddWithValue("@CodFor", CodForFiltro)
        End If
        cmd.Connection.Open()
        ' The reader is left open on purpose: each PrintPage call goes on from the row where the
        ' previous page stopped.
        MyDR = cmd.ExecuteReader()

        ' A second connection reads the company name from its own database; the reader stays open
        ' until End_Print.
        Conexaoempresa = New OleDb.OleDbConnection(ConnectionStringempresa)
        MySql2 = "select Empresa from Empresa"
        cmd2 = New OleDb.OleDbCommand(MySql2, Conexaoempresa)
        cmd2.Connection.Open()
        MyDR2 = cmd2.ExecuteReader()

        RelatorioTitulo = "Lista de Fornecedores"
        ' paginaAtual is reset to 1 for each preview.
        paginaAtual = 1
    End Sub

    Private Sub pdRelatorios_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim alturalinha As Single = 0
        Dim topoItens As Single = 0
        Dim cont As Integer = 0

        Dim cabeçalhoX As Single = e.MarginBounds.Left
        ' Rows are placed from 100 units below the top margin, but the header lines use fixed Y
        ' values (50 to 217), so they do not move with the margins.
        Dim cabeçalhoY As Single = e.MarginBounds.Top + 100
        Dim rodapeX As Single = e.MarginBounds.Right
        Dim rodapeY As Single = e.MarginBounds.Bottom
        Dim pen1 As New Pen(Color.Black, 1)

        Dim fontBody As New Font("Arial", 9, FontStyle.Bold)
        Dim fontEmpresa As New Font("Arial", 15, FontStyle.Bold)
        Dim fontriduzida As New Font("Arial", 12, FontStyle.Bold)
        Dim fontrodape As New Font("Arial", 8)
        Dim fontCabecalho As New Font("Arial", 9)

        '
        cont = 0
        Dim ct As Integer = 0
        e.Graphics.DrawString(RelatorioTitulo, fontriduzida, Brushes.Black, cabeçalhoX + 250, 120, New StringFormat())
        e.Graphics.DrawLine(pen1, cabeçalhoX, 160, rodapeX, 160)
        '
        'Imprimindo Cabecalho
        '
        While MyDR2.Read
            If IsDBNull(MyDR2.Item("Empresa")) Then
                Empresa = ""
            Else
                Empresa = MyDR2.Item("Empresa")
            End If
        End While
        e.Graphics.DrawString(Empresa, fontEmpresa, Brushes.Blue, cabeçalhoX + 0, 50, New StringFormat())
        e.Graphics.DrawString(NomeEmpresa, fontEmpresa, Brushes.Blue, cabeçalhoX + 0, 80, New StringFormat())

        e.Graphics.DrawString("Código", fontBody, Brushes.Black, cabeçalhoX + 0, 170, New StringFormat())
        e.Graphics.DrawString("Razão Social", fontBody, Brushes.Black, cabeçalhoX + 100, 170, New StringFormat())
        e.Graphics.DrawString("Descrição", fontBody, Brushes.Black, cabeçalhoX + 100, 190, New StringFormat())
        e.Graphics.DrawString("Produto", fontBody, Brushes.Black, cabeçalhoX + 0, 190, New StringFormat())
        e.Graphics.DrawString("Código Original", fontBody, Brushes.Black, cabeçalhoX + 520, 190, New StringFormat())

        e.Graphics.DrawLine(pen1, cabeçalhoX, 217, rodapeX, 217)
        '
        alturalinha = CInt(e.MarginBounds.Height / fontCabecalho.GetHeight(e.Graphics) - 9)
        '
        While cont < alturalinha AndAlso MyDR.Read()
            '
            cont = cont + 2
            ' The first row on a page is drawn 2 line-heights below cabeçalhoY. The second line of
            ' each row is 20 units lower.
            topoItens = cabeçalhoY + (cont * fontCabecalho.GetHeight(e.Graphics))
            '
            If IsDBNull(MyDR.Item("CodFor")) Then
                CodigoForRPT = " "
            Else
                CodigoForRPT = MyDR.Item("CodFor")
            End If
            If IsDBNull(MyDR.Item("forn_razao")) Then
                fornRazaoRPT = " "
            Else
                fornRazaoRPT = MyDR.Item("forn_razao")
            End If
            If IsDBNull(MyDR.Item("estoque_descrição")) Then
                estoquedescricaoRPT = ""
            Else
                estoquedescricaoRPT = MyDR.Item("estoque_descrição")
            End If
            If IsDBNull(MyDR.Item("CodPro")) Then
                CodProRPT = " "
            Else
                CodProRPT = MyDR.Item("CodPro")
            End If
            If IsDBNull(MyDR.Item("CodOriginal")) Then
                CodOriginalRPT = " "
            Else
                CodOriginalRPT = MyDR.Item("CodOriginal")
            End If

            ' ToString turns DBNull into an empty string, so null columns print as blanks here.
            e.Graphics.DrawString(MyDR.Item("CodFor").ToString, fontCabecalho, Brushes.Black, cabeçalhoX + 0, topoItens + 0, New StringFormat())
            e.Graphics.DrawString(MyDR.Item("forn_razao").ToString, fontCabecalho, Brushes.Black, cabeçalhoX + 110, topoItens + 1, New StringFormat())
            e.Graphics.DrawString(MyDR.Item("estoque_descrição").ToString, fontCabecalho, Brushes.Black, cabeçalhoX + 110, topoItens + 20, New StringFormat())
            e.Graphics.DrawString(MyDR.Item("CodPro").ToString, fontCabecalho, Brushes.Black, cabeçalhoX + 0, topoItens + 20, New StringFormat())
            e.Graphics.DrawString(MyDR.Item("CodOriginal").ToString, fontCabecalho, Brushes.Black, cabeçalhoX + 530, topoItens + 20, New StringFormat())
            '
            cont = cont + 3
        End While
        '
        '
        e.Graphics.DrawLine(pen1, cabeçalhoX, rodapeY, rodapeX, rodapeY)
        e.Graphics.DrawString(DateTime.Now.ToString, fontrodape, Brushes.Black, cabeçalhoX, rodapeY, New StringFormat())

        ' If the rows run out exactly as the page fills, this still asks for another page, and
        ' that page reads no rows.
        '
        cont = cont + 1 '(Para o final Da Trancricao do Relatorio)
        ' This adds one to cont. A page that stopped because it was full always ends above the
        ' budget (55 + 1 > 51). A short last page, for example 3 rows giving 15 + 1, stays below
        ' it and ends the print.
        If cont > alturalinha Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
        pen1.Dispose()
        fontBody.Dispose()
        fontEmpresa.Dispose()
        fontriduzida.Dispose()
        fontrodape.Dispose()
        fontCabecalho.Dispose()
    End Sub

    ''' <summary>
    ''' Closes both readers and their connections; MyDR was opened without CloseConnection, so
    ''' Conexao is closed here explicitly.
    ''' </summary>
    Private Sub End_Print(ByVal sender As Object, ByVal e As PrintEventArgs)
        MyDR.Close()
        Conexao.Close()
        MyDR2.Close()
        Conexaoempresa.Close()
    End Sub

    Public Function codigo(ByVal FiltrarcodForn As Integer) As Integer
        ' The code is an Integer, so only digits can be joined into this SQL text.
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        MySql = "select * from Fornecedores where forn_codigo  = " & FiltrarcodForn & ";"
        cmd = New OleDb.OleDbCommand(MySql, Conexao)
        Try
            cmd.Connection.Open()
            cmd.CommandType = CommandType.Text
            ' With CloseConnection, the reader closes the connection when the reader itself is
            ' closed.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            If MyDR.Read Then
                ' This overwrites only the parameter, not the text box of the same name.
                FiltrarcodForn = MyDR.Item("forn_codigo")
                If IsDBNull(MyDR.Item("forn_razao")) Then
                    RazaoSocial.Text = ""
                Else
                    RazaoSocial.Text = MyDR.Item("forn_razao")
                End If
                ' The first connection is closed before it is reopened for the second query; the
                ' Finally block closes whatever is still open.
                Conexao.Close()
                MySql = " select * from codoriginalFor where codFor='" & Trim(FiltrarcodForn) & "'"
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Connection.Open()
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                If MyDR.Read Then
                End If
            Else
                ' The message is shown when no supplier row has that code; the name box keeps its
                ' previous text.
                MsgBox("Código de Fornecedor Não Localizado.", vbInformation, "Fornecedores")

            End If
        Catch ex As Exception
            MsgBox(Err.Description)
            MsgBox("Erro Durante Leitura da Tabela Fornecedores.", MsgBoxStyle.Critical)
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
        If Conexao.State = ConnectionState.Open Then
            Conexao.Close()
        End If
    End Function

    Private Sub FiltrarcodForn_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FiltrarcodForn.KeyPress
        If e.KeyChar = Convert.ToChar(13) Then
            ' Enter (character 13) starts the lookup. Val reads leading digits and gives 0 for
            ' text that is not numeric, so "12ab" searches for 12.
            codigo(Val(FiltrarcodForn.Text))
            FiltrarcodForn.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears both boxes, which removes the filter for the next print, and puts the cursor back in
    ''' the code box.
    ''' </summary>
    Private Sub btLimpar_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLimpar.Click
        FiltrarcodForn.Text = ""
        RazaoSocial.Text = ""
        FiltrarcodForn.Focus()

    End Sub

    Private Sub Imprimir_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
End Namespace
