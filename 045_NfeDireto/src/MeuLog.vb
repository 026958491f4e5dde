''' <summary>
''' Writes lines to text files. MeuLog.log appends to an existing file, creates the file if its
''' folder exists, and otherwise appends to Pedidositelog.dat under App_Path(). MeuLogObs and
''' LogBoleto pass straight through to it. LogSefaz replaces its file's contents on each call and
''' reports its own failures through MeuLog into Sefaz.dat. LimparLogBoleto deletes a file and
''' ignores any error.
''' </summary>
Public Class MeuLog
    Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim w As IO.StreamWriter
        Try
            If IO.File.Exists(nomearquivo) Then
                w = IO.File.AppendText(nomearquivo)
            ElseIf IO.Directory.Exists(IO.Path.GetDirectoryName(nomearquivo)) Then
                w = IO.File.CreateText(nomearquivo)
            Else
                ' AppendText creates the fallback file when it is missing.
                w = IO.File.AppendText(App_Path() & "Pedidositelog.dat")
            End If

            Try
                w.WriteLine(msg)
                w.Flush()
            Finally
                w.Close()
            End Try
        Catch ex As Exception
            ' The failure note goes to Pedidositelog.dat through this same method, unless that file is the one that failed.
            If nomearquivo <> App_Path() & "Pedidositelog.dat" Then
                log(Now & " - Erro Abrindo Arquivo Log. ", App_Path() & "Pedidositelog.dat")
            End If
        End Try

    End Sub
End Class

Public Class MeuLogObs
    Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        MeuLog.log(msg, nomearquivo)
    End Sub
End Class

Public Class LogBoleto
    Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        MeuLog.log(msg, nomearquivo)
    End Sub
End Class

Public Class LimparLogBoleto
    Public Shared Sub log(ByVal NomeArquivo As String)
        Dim w As IO.StreamWriter
        Try
            If IO.File.Exists(NomeArquivo) = True Then
                IO.File.Delete(NomeArquivo)
            Else
            End If
        Catch ex As Exception
        End Try

    End Sub

End Class


Public Class LogSefaz
    Const Defaultlogfile As String = ""

    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Dim w As IO.StreamWriter
        Try
            ' CreateText overwrites an existing file, so after each call the file holds only the
            ' latest message.
            w = IO.File.CreateText(nomearquivo)

            Try
                w.WriteLine(msg)
                w.Flush()
            Finally
                w.Close()
            End Try
        Catch ex As Exception
            ' This goes through MeuLog, so if Sefaz.dat cannot be written either, the note falls
            ' back once more to Pedidositelog.dat.
            MeuLog.log(Now & " - Erro Abrindo Arquivo Texto Sefaz. ", App_Path() & "Sefaz.dat")
        End Try

    End Sub
End Class
