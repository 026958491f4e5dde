''' <summary>
''' Sobre o Garmevio: nome, versão e suporte (Ajuda → Sobre o Garmevio).
''' </summary>
Public Class Sobre
    Inherits System.Windows.Forms.Form

    Friend WithEvents LblSobre As System.Windows.Forms.Label
    Friend WithEvents BtOK As System.Windows.Forms.Button

    ''' <summary>
    ''' Builds the whole dialog in code, with no designer file.
    ''' </summary>
    Public Sub New()
        LblSobre = New System.Windows.Forms.Label With {.Location = New System.Drawing.Point(12, 12), .Size = New System.Drawing.Size(360, 70),
            .Text = "Garmevio - Sistema de Gestão" & vbCrLf & "Versão: 2.0" & vbCrLf & "Exemplo Sistemas: Suporte (00) 5555-0100(WhatsApp)"}
        ' DialogResult OK closes the form when clicked while shown with ShowDialog.
        BtOK = New System.Windows.Forms.Button With {.Location = New System.Drawing.Point(297, 90), .Size = New System.Drawing.Size(75, 23),
            .Text = "OK", .DialogResult = System.Windows.Forms.DialogResult.OK}
        Controls.Add(LblSobre)
        Controls.Add(BtOK)
        ' Enter triggers OK.
        AcceptButton = BtOK
        ClientSize = New System.Drawing.Size(384, 125)
        ' A fixed border with no maximize or minimize keeps the size constant; CenterParent
        ' centers it over the owner form.
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Text = "Sobre o Garmevio"
    End Sub

End Class
