' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer (the PowerPacks, not to be had):
' Print collects lines of text, TAB(n) moving to column n as VB6 does, each line in the font set when it was printed;
' EndDoc sends them to the default printer through a PrintDocument named DocumentName; KillDoc drops them unprinted.
Imports System.Drawing.Printing

Namespace Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    Public Class Printer
        Public Property DocumentName As String = "document"
        Public Property FontName As String = "Arial"
        Public Property FontSize As Single = 10
        Public Property FontBold As Boolean

        Private ReadOnly linhas As New List(Of Tuple(Of String, Font))
        Private ReadOnly linha As New System.Text.StringBuilder()

        ''' <summary>Prints the items on one line: TAB(n) moves to column n (the next line if it is passed), SPC(n)
        ''' adds n spaces, and an item after another starts at the next print zone of 14 columns.</summary>
        Public Sub Print(ParamArray args() As Object)
            Dim depoisDeItem As Boolean = False
            For Each item As Object In args
                If TypeOf item Is TabInfo Then
                    Dim coluna As Integer = Math.Max(CInt(DirectCast(item, TabInfo).Column), 1)
                    If linha.Length > coluna - 1 Then FecharLinha()
                    linha.Append(" "c, coluna - 1 - linha.Length)
                    depoisDeItem = False
                ElseIf TypeOf item Is SpcInfo Then
                    linha.Append(" "c, Math.Max(CInt(DirectCast(item, SpcInfo).Count), 0))
                    depoisDeItem = False
                Else
                    If depoisDeItem Then linha.Append(" "c, 14 - linha.Length Mod 14)
                    linha.Append(CStr(item))
                    depoisDeItem = True
                End If
            Next
            FecharLinha()
        End Sub

        Private Sub FecharLinha()
            linhas.Add(Tuple.Create(linha.ToString(), New Font(FontName, FontSize, If(FontBold, FontStyle.Bold, FontStyle.Regular))))
            linha.Clear()
        End Sub

        ''' <summary>Ends the document and sends the printed lines to the printer.</summary>
        Public Sub EndDoc()
            Dim próxima As Integer = 0
            Using documento As New PrintDocument()
                documento.DocumentName = DocumentName
                AddHandler documento.PrintPage,
                    Sub(sender As Object, e As PrintPageEventArgs)
                        Dim y As Single = e.MarginBounds.Top
                        While próxima < linhas.Count
                            Dim altura As Single = linhas(próxima).Item2.GetHeight(e.Graphics)
                            If y + altura > e.MarginBounds.Bottom AndAlso y > e.MarginBounds.Top Then Exit While
                            e.Graphics.DrawString(linhas(próxima).Item1, linhas(próxima).Item2, Brushes.Black, e.MarginBounds.Left, y)
                            y += altura
                            próxima += 1
                        End While
                        e.HasMorePages = próxima < linhas.Count
                    End Sub
                documento.Print()
            End Using
            linhas.Clear()
        End Sub

        ''' <summary>Ends the document without printing it: the lines collected so far are dropped.</summary>
        Public Sub KillDoc()
            linha.Clear()
            linhas.Clear()
        End Sub
    End Class

End Namespace
