' Appends one message line to a named text log file, creating the file when its folder exists.
Imports System.IO


Public Class MeuLogObs
    Private Const Defaultlogfile As String = ""

    ''' <summary>
    ''' Appends to an existing file. Creates the file when the path has no folder part or its folder
    ''' exists. Otherwise it falls back to the class default.
    ''' </summary>
    Public Shared Sub log(ByVal msg As String, ByVal nomearquivo As String)
        Try
            Dim writer As StreamWriter
            If (System.IO.File.Exists(nomearquivo)) Then
                writer = File.AppendText(nomearquivo)
            ElseIf (String.Equals(Path.GetDirectoryName(nomearquivo), String.Empty) OrElse Directory.Exists(Path.GetDirectoryName(nomearquivo))) Then
                writer = File.CreateText(nomearquivo)
            Else
                writer = File.AppendText(Defaultlogfile)
            End If
            ' The Finally closes the writer even if the write fails, which frees the file for the
            ' next call.
            Try
                writer.WriteLine(msg)

                writer.Flush()
            Finally
                writer.Close()
            End Try
        Catch ex As Exception
            ' Any failure to open or write is logged with a timestamp to Pedidositelog.dat under
            ' the application path instead of being raised.
            MeuLog.log(Now + " - " + "Erro Abrindo Arquivo Log. ", App_Path() + "Pedidositelog.dat")
        End Try
    End Sub

End Class
