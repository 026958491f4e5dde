''' <summary>
''' Stand-in for the outside programs the Menu starts (backup.exe, batosql.bat, explorer, gnre_ONLINE.exe): it does none
''' of their work. It writes the name it was started by and its arguments, one line a start, to externos.log in its own
''' folder, and ends.
''' </summary>
Module Externo
    Sub Main(args As String())
        Dim nome As String = IO.Path.GetFileName(Environment.GetCommandLineArgs()(0))
        IO.File.AppendAllText(AppDomain.CurrentDomain.BaseDirectory & "externos.log", nome & " " & String.Join(" ", args) & vbLf)
    End Sub
End Module
