''' <summary>
''' The lists of lines, sectors, brands and locations are the programs linha.ex, setor.ex,
''' marca.ex and local.ex of the program folder: ShowDialog starts one and waits for it.
''' </summary>
Public Class linhas
    Public Sub ShowDialog()
        Shell(App_Path() & "linha.ex", AppWinStyle.NormalFocus, True)
    End Sub
End Class

Public Class setores
    Public Sub ShowDialog()
        Shell(App_Path() & "setor.ex", AppWinStyle.NormalFocus, True)
    End Sub
End Class

Public Class marca
    Public Sub ShowDialog()
        Shell(App_Path() & "marca.ex", AppWinStyle.NormalFocus, True)
    End Sub
End Class

Public Class locais
    Public Sub ShowDialog()
        Shell(App_Path() & "local.ex", AppWinStyle.NormalFocus, True)
    End Sub
End Class
