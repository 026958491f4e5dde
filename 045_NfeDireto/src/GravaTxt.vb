''' <summary>
''' Writes the parsed lines of a TXT object to a text file as pipe-delimited records, one appended
''' line per record, in one of two modes. The ACBR mode inserts extra separators into "I" and "W02"
''' records and sums ICMS values from "N10h" records into ws_ValIcms and ws_baseicms. The reference
''' mode replaces each "BA" record with a "BA02" line built from the DetalhesNFe form fields. Both
''' modes pass every record through montaLinha and then escreveLinha, which reopens the file for
''' each line.
''' </summary>
Public Class GravaTxt
    Sub gravaTxtModeloACBR(ByVal txt As TXT, ByVal Caminho As String)
        For Each linha As List(Of String) In txt.linhas
            If FrmImportarTxt.CheckCorrigirCFOF.Checked Then
                ' Inserting at index 5 needs at least five fields in the record.
                If (linha.Item(0).ToUpper = "I") Then linha.Insert(5, "|")
            End If

            If (linha.Item(0).ToUpper = "W02") Then
                linha.Insert(6, "||")
            End If

            If linha.Item(0) = "N10h" Then
                ' Values are stored in hundredths, so "1850" adds 18.50.
                If linha.Count > 7 AndAlso IsNumeric(linha.Item(7)) AndAlso linha.Item(7) > 0 Then
                    ws_ValIcms += linha.Item(7) / 100
                    ws_baseicms += linha.Item(4) / 100
                End If
            End If

            escreveLinha(montaLinha(linha), Caminho)
        Next
    End Sub
    Sub gravaTxtModeloACBRReferência(ByVal txt As TXT, ByVal Caminho As String)

        Dim linhaCompleta As String = ""

        For Each linha As List(Of String) In txt.linhas
            If (linha.Item(0).ToUpper = "BA") Then
                ' Mid takes characters 9-10 and 4-5, which gives yymm when the emission text is
                ' dd/mm/yyyy.
                linhaCompleta = "BA02|" & DetalhesNFe.TxtChave.Text & "|" & DetalhesNFe.TxtEstado.Text & "|" & Mid(DetalhesNFe.TxtEmissão.Text, 9, 2) & Mid(DetalhesNFe.TxtEmissão.Text, 4, 2) & "|" & DetalhesNFe.TxtCNPJ.Text & "|01|1|" & DetalhesNFe.TxtNúmeroNFe.Text & "||||||" & DetalhesNFe.TxtNúmeroNFe.Text & "|"
            End If
            escreveLinha(montaLinha(linha, linhaCompleta), Caminho)
            ' Reset so only the BA record itself is replaced.
            linhaCompleta = ""
        Next
    End Sub
    Private Function montaLinha(ByVal linha As List(Of String), Optional ByVal linhaCompleta As String = "") As String
        Dim LinhaNota As String = ""
        Dim contItems As Integer = 0
        If linhaCompleta.Trim <> "" Then
            Return linhaCompleta
        End If

        For Each item As String In linha
            ' A blank last field is dropped, so [A, B, ""] gives "A|B|".
            If contItems = linha.Count - 1 And item.ToString.Trim = Nothing Then
                Exit For
            End If
            LinhaNota += item & "|"
            contItems += 1
        Next

        Return LinhaNota
    End Function
    Private Shared Sub escreveLinha(ByVal msg As String, ByVal caminho As String)
        Dim Escrever As IO.StreamWriter
        'Verifica se o arquivo existe, se existir, apenas abre para escrita, 
        'se nao, entao cria e abre para escrita
        If IO.File.Exists(caminho) Then
            Escrever = IO.File.AppendText(caminho)
            'Modo anexar onde o arquivo ja existe
        ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(caminho)) Then
            Escrever = IO.File.CreateText(caminho)
            'Indicamos que o arquivo deve ser criado aqui
        Else
            ' When the folder is missing, only this one line is lost and the loop goes on.
            MsgBox("Arquivo Txt Nao encontrado![ " & caminho & " ]")
            Exit Sub
        End If
        Escrever.WriteLine(msg)
        Escrever.Flush()
        Escrever.Close()
    End Sub
End Class
