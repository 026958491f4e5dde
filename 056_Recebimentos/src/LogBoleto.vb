''' <summary>
''' Appends a message line to a log file, creating it when its folder exists or none is given; any
''' failure shows a message box.
''' </summary>
Public Class LogBoleto
    Private Const Defaultlogfile = ""


    Public Shared Sub log(ByVal msg As String, nomearquivo As String)
        Try


            Dim writer As IO.StreamWriter
            If IO.File.Exists(nomearquivo) Then
                writer = IO.File.AppendText(nomearquivo)
            Else
                ' An empty directory part means a bare file name, created in the current
                ' directory.
                If String.IsNullOrEmpty(IO.Path.GetDirectoryName(nomearquivo)) OrElse IO.Directory.Exists(IO.Path.GetDirectoryName(nomearquivo)) Then
                    writer = IO.File.CreateText(nomearquivo)
                Else
                    writer = IO.File.AppendText(Defaultlogfile)
                End If
            End If
            writer.WriteLine(msg)
            writer.Flush()
            writer.Close()
        Catch ex As Exception
            MsgBox("Erro Abrindo Arquivo Log. ")
        End Try
    End Sub

End Class
