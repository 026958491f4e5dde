''' <summary>
''' The monthly sending of the SAT XMLs to the accountant is 047_NotaFiscal's GerenciarXML screen. Until that part
''' builds and is referenced here (then this hands it the globals it reads and shows it), the screen is not at hand.
''' </summary>
Module GerenciarXML
    Public Function ShowDialog() As DialogResult
        MsgBox("Envio de XMLs: use o Gerenciador de XML da Nota Fiscal.", MsgBoxStyle.Information)
        Return DialogResult.Cancel
    End Function
End Module
