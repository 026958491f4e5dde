' Builds a printable list of the vendedores table and shows it in a maximized print preview.
' BeginPrint opens one reader over the whole query. Each PrintPage call draws the title, the
' header row and as many records as fit above the bottom margin, carrying on from where the reader
' stopped. EndPrint closes the reader, which also closes its connection. The page counter restarts
' at BeginPrint, so each fresh rendering begins at page 1.
Imports System.Data.OleDb
Imports System.Drawing.Printing

''' <summary>
''' The employee list that btImprimir shows: a preview of vendedores, one line each in the order of their code. The
''' reader opened at BeginPrint is read across the pages and closed at EndPrint.
''' </summary>
Public Class Imprimir
    Inherits PrintPreviewDialog

    Dim WithEvents Relatorio As New PrintDocument
    Dim Leitor As OleDbDataReader
    Dim paginaAtual As Integer

    Public Sub New()
        Text = "Relação de Funcionários"
        WindowState = FormWindowState.Maximized
        Document = Relatorio
    End Sub

    Private Sub Relatorio_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Relatorio.BeginPrint
        Dim Comando As New OleDbCommand("select código, nomecompleto, nome, cargo, Telefone, cidade, estado from vendedores order by código", New OleDbConnection(ConnectionString))
        Comando.Connection.Open()
        ' CloseConnection ties the connection to the reader, so closing Leitor in EndPrint is what
        ' releases the database.
        Leitor = Comando.ExecuteReader(CommandBehavior.CloseConnection)
        paginaAtual = 1
    End Sub

    Private Sub Relatorio_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles Relatorio.PrintPage
        Dim fontePadrao As New Font("Arial", 9)
        Dim fonteCabecalho As New Font("Arial", 9, FontStyle.Bold)
        Dim Colunas() As String = {"Código", "Nome Completo", "Nome", "Cargo", "Telefone", "Cidade", "UF"}
        ' X offsets from the left margin, matched by index to Colunas and to the seven selected
        ' fields in query order.
        Dim Posicoes() As Single = {0, 50, 250, 350, 450, 550, 680}
        Dim leftMargin As Single = e.MarginBounds.Left
        Dim yPos As Single = e.MarginBounds.Top

        e.Graphics.DrawString("Relação de Funcionários", New Font("Arial", 12, FontStyle.Bold), Brushes.Black, leftMargin, yPos)
        yPos += 30
        For i As Integer = 0 To Colunas.Length - 1
            e.Graphics.DrawString(Colunas(i), fonteCabecalho, Brushes.Black, leftMargin + Posicoes(i), yPos)
        Next
        yPos += 20
        e.Graphics.DrawLine(Pens.Black, leftMargin, yPos, e.MarginBounds.Right, yPos)

        e.HasMorePages = False
        ' The reader is never reset between pages, so the next PrintPage resumes at the record
        ' after the last one drawn.
        Do While Leitor.Read()
            yPos += fontePadrao.GetHeight(e.Graphics)
            For i As Integer = 0 To Colunas.Length - 1
                e.Graphics.DrawString(Leitor(i).ToString(), fontePadrao, Brushes.Black, leftMargin + Posicoes(i), yPos)
            Next
            ' Checked after the row is drawn, so that row stays on this page; the loop stops only
            ' when one more row would pass the bottom margin.
            If yPos + fontePadrao.GetHeight(e.Graphics) > e.MarginBounds.Bottom Then e.HasMorePages = True : Exit Do
        Loop

        ' The footer sits at the bottom margin, below the last row drawn.
        e.Graphics.DrawString(Date.Now.ToString() & "      Página : " & paginaAtual, New Font("Arial", 8), Brushes.Black, leftMargin, e.MarginBounds.Bottom)
        paginaAtual = paginaAtual + 1
    End Sub

    Private Sub Relatorio_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs) Handles Relatorio.EndPrint
        Leitor.Close()
    End Sub

End Class
