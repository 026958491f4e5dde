' Loads a pipe-delimited text file into a TXT object, one field list per line in file order, and
' finds a line by its first field. lerArquivoTxt must run before retornaLinhaPeloId has anything
' to search.
Imports System.IO

Public Class LeituraTXT
    Private fluxoTexto As StreamReader
    Private linhaTexto As String
    Private caminho As String
    Private txt As TXT

    Public Function lerArquivoTxt(ByVal caminho As String) As TXT
        txt = New TXT
        If File.Exists(caminho) Then
            fluxoTexto = New StreamReader(caminho)
            ' Resets the shared ws_ValIcms and ws_baseicms totals to zero before each read.
            ws_ValIcms = 0
            ws_baseicms = 0
            While Not fluxoTexto.EndOfStream
                'Lê uma linha do arquivo-texto
                linhaTexto = fluxoTexto.ReadLine()

                ' Split always returns at least one element, so linha(0) exists even for a blank
                ' line.
                txt.linhas.Add(Split(linhaTexto, "|").ToList)
            End While

            fluxoTexto.Close()
        Else
            ' When the file is missing, the new, unfilled TXT is still returned.
            MessageBox.Show("Arquivo não existe")
        End If

        Return txt
    End Function

    Public Function retornaLinhaPeloId(ByVal txt As TXT, ByVal id As String) As List(Of String)
        Dim retorno As List(Of String) = Nothing

        For Each linha As List(Of String) In txt.linhas
            ' The match ignores case and the first matching line wins; Nothing comes back when no
            ' line matches.
            If linha(0).ToUpper.Equals(id.ToUpper) Then
                retorno = linha

                Return retorno
            End If
        Next

        Return retorno
    End Function
End Class
