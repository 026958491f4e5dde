''' <summary>
''' Stand-in for the outside programs the Menu starts (backup.exe, batosql.bat, explorer, gnre_ONLINE.exe): it does none
''' of their work. It writes the name it was started by and its arguments, one line a start, to externos.log in its own
''' folder, and ends. Starts that run at once take turns through externos.log.lock, so no line is lost.
''' </summary>
Module Externo
    Sub Main(args As String())
        Dim nome As String = IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))
        Dim registro As String = AppDomain.CurrentDomain.BaseDirectory & "externos.log"
        Dim vez As IO.FileStream = Nothing
        Do Until vez IsNot Nothing
            Try
                vez = New IO.FileStream(registro & ".lock", IO.FileMode.CreateNew, IO.FileAccess.Write, IO.FileShare.None, 1, IO.FileOptions.DeleteOnClose)
            Catch ex As IO.IOException
                Threading.Thread.Sleep(20)
            End Try
        Loop
        IO.File.AppendAllText(registro, nome & " " & String.Join(" ", args) & vbLf)
        vez.Close()
    End Sub
End Module
