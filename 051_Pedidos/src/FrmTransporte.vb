' Lets the user choose a file and walk through its lines as ";"-separated text. The Load handler
' sets the type combo to "Texto". With that type, Button1 puts the path picked in a file dialog
' into TxtNomeArquivo. Button2 then opens that path and shows the first three fields of each line
' in message boxes. The line-counting helper keeps a running total in the QuantidadeLinhas field,
' which all its calls share.
Imports System.IO
Public Class FrmTransporte
    ''' <summary>
    ''' Running total of lines read by ContarLinhasTexto; nothing here resets it, so it grows across
    ''' calls and the 1000 cap applies to the sum.
    ''' </summary>
    Private QuantidadeLinhas As Int32

    Private Sub FrmTransporte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboTipoArquivo.Text = "Texto"

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Only "Texto" is handled; any other combo text leaves the path box unchanged.
        Select Case ComboTipoArquivo.Text
            Case "Texto"
                Try
                    '' Define as propriedades do controle
                    '' OpenFile dialog 
                    Dim OpenFileDialog1 As New OpenFileDialog()

                    OpenFileDialog1.Filter = "Arquivos Texto |*.*"

                    '' Mostra o menu para selecionar o arquivo. 
                    If (OpenFileDialog1.ShowDialog() = DialogResult.OK) Then

                        Dim arquivo As String
                        arquivo = OpenFileDialog1.FileName
                        TxtNomeArquivo.Text = arquivo
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                End Try

        End Select


    End Sub

    Private Sub configuraDataGridView()

    End Sub

    ''' <summary>
    ''' Counts lines from the start up to the first empty line or the end of the file, so lines "a",
    ''' "b", "", "c" give 2. A Nothing string compares equal to "" in VB, so the end of the file
    ''' also takes the Exit Do branch.
    ''' </summary>
    Private Function ContarLinhasTexto(arquivo)

        Dim sTextoLinha As String
        Dim iLinhaAtual As Int32
        iLinhaAtual = 0
        Dim DadosArquivo As StreamReader

        DadosArquivo = IO.File.OpenText(arquivo)

        Do
            ' Lê uma linha de dados do arquivo
            sTextoLinha = DadosArquivo.ReadLine()
            If sTextoLinha <> "" Then

                iLinhaAtual = iLinhaAtual + 1
            Else
                Exit Do
            End If
            QuantidadeLinhas += 1


            ' Stops once the shared total passes 1000, even if this file has more lines.
            If QuantidadeLinhas > 1000 Then
                Exit Do
            End If
        Loop Until sTextoLinha Is Nothing
        ' Fecha o arquivo
        DadosArquivo.Close()

        ContarLinhasTexto = iLinhaAtual

    End Function

    Private Sub PreencherDataGrid(arquivo)

        Dim sTextoLinha As String
        Dim iLinhaAtual As Int32
        iLinhaAtual = 0
        Dim DadosArquivo As StreamReader

        DadosArquivo = IO.File.OpenText(arquivo)

        Do
            ' Lê uma linha de dados do arquivo
            sTextoLinha = DadosArquivo.ReadLine()
            If sTextoLinha <> "" Then

            Else
                Exit Do
            End If

        Loop Until sTextoLinha Is Nothing
        ' Fecha o arquivo
        DadosArquivo.Close()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim strArrayLinha() As String

        If File.Exists(TxtNomeArquivo.Text) Then

            Try
            Using Arquivo As New StreamReader(TxtNomeArquivo.Text)
            Dim LinhaAtual As String = Arquivo.ReadLine

            ' Comparing a string with Nothing using = is also true for an empty line, so a blank
            ' line ends the reading just as the end of the file does: with "x;y;z", "", "a;b;c"
            ' only the first line is shown.
            Do Until LinhaAtual = Nothing
                ' Each line needs at least three ";" fields; e.g. "A;B;C;D" shows A, B and C. A shorter
                ' line shows the fields it has, then the error, and ends the reading.
                strArrayLinha = Split(LinhaAtual, ";")
                MsgBox(strArrayLinha(0))
                MsgBox(strArrayLinha(1))
                MsgBox(strArrayLinha(2))

                LinhaAtual = Arquivo.ReadLine()
            Loop
            Arquivo.Close()
            End Using
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        Else
            MsgBox("Arquivo não existe.", MsgBoxStyle.Critical)

        End If
    End Sub

    
End Class
