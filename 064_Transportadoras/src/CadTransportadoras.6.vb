Imports System.IO ' para manipular os arquivos
Imports System.Data.Oledb
Imports Transportadoras.DAO

Partial Public Class CadTransportadoras
    Inherits System.Windows.Forms.Form

    ' esta classe faz a chamada do programa de log 
    Class MeuLog
        Const Defaultlogfile As String = "c:\log\log.dat" 'Arquivo default caso não escolha um arquivo

        ''' <summary>
        ''' Appends msg as one line. An existing file is appended to. Otherwise the file is created
        ''' in the given folder, and if that folder does not exist the text goes to Defaultlogfile
        ''' instead.
        ''' </summary>
        Public Overloads Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)

            Dim StreamWriter As System.IO.StreamWriter
            If System.IO.File.Exists(nomearquivo) Then 'Se o arquivo de logs existir

                StreamWriter = System.IO.File.AppendText(nomearquivo) 'abre o arquivo para adição

            Else
                ' A bare file name gives an empty directory name, which Directory.Exists rejects,
                ' so such names also fall through to the default file.
                If System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(nomearquivo)) Then 'Se existir o caminho informado, cria o arquivo nele

                    StreamWriter = System.IO.File.CreateText(nomearquivo)
                Else 'Se não, usa o arquivo default log.dat que deve existir na raiz da pasta do sistema

                    ' AppendText creates the default file if it is missing, but only when its
                    ' folder already exists.
                    StreamWriter = System.IO.File.AppendText(Defaultlogfile)
                End If
            End If

            ' Escrever no arquivo
            StreamWriter.WriteLine(msg)

            ' descarrega o texto das escritas anteriores pro arquivo de uma vez
            StreamWriter.Flush() 'descarrega todo o conteudo do stream pra leitura/escrita
            ' Closing releases the file so the next call can open it again.
            StreamWriter.Close() 'Fecha o arquivo de log
        End Sub

    End Class

End Class
