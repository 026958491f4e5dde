''' <summary>
''' Writes one message line to a log file: appends if it exists, creates it if only its folder
''' exists, else appends to the default file.
''' </summary>
Public Class MeuLog
    Const Defaultlogfile$ = "logwalleg.dat"
    Public Shared Sub log(msg$, nomearquivo$)
        Dim fsw As System.IO.StreamWriter
        If System.IO.File.Exists(nomearquivo) Then
            fsw = System.IO.File.AppendText(nomearquivo)
        ElseIf System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(nomearquivo)) Then
            fsw = System.IO.File.CreateText(nomearquivo)
        Else
            ' Resolved against the current working directory.
            fsw = System.IO.File.AppendText(Defaultlogfile)
        End If
        fsw.WriteLine(msg)
        fsw.Flush()
        fsw.Close()
    End Sub 'log
End Class
