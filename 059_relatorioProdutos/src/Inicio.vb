Module Inicio
    ''' <summary>
    ''' Runs the default instance, the one produtosControl reads the filters from.
    ''' </summary>
    Sub Main()
        Application.EnableVisualStyles()
        Application.Run(My.Forms.relatorioProdutos)
    End Sub
End Module
