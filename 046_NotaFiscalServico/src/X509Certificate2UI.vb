' Shows a modal dialog listing a certificate collection and returns a new collection holding the
' certificate the user picked, or an empty one. Each list row is the certificate's simple name and
' serial, added in collection order, so a row's index is also the index of its certificate in the
' input collection.
Namespace Global.System.Security.Cryptography.X509Certificates

    ''' <summary>
    ''' Stands in for System.Security's X509Certificate2UI (a Windows dialog; Mono throws NotImplementedException):
    ''' SelectFromCollection lists the certificates and returns the one chosen (none when cancelled).
    ''' </summary>
    Friend NotInheritable Class X509Certificate2UI

        ''' <summary>
        ''' The result is empty after Cancel or Escape, or when there was nothing to select;
        ''' otherwise it holds exactly one certificate.
        ''' </summary>
        Public Shared Function SelectFromCollection(ByVal certificates As X509Certificate2Collection, ByVal title As String, ByVal message As String, ByVal selectionFlag As X509SelectionFlag) As X509Certificate2Collection
            Dim escolhidos As New X509Certificate2Collection
            Using janela As New Form With {.Text = title, .ClientSize = New Size(560, 260), .StartPosition = FormStartPosition.CenterScreen}
                Dim lista As New ListBox With {.Location = New Point(12, 32), .Size = New Size(536, 180)}
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(392, 224)}
                Dim cancela As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel, .Location = New Point(473, 224)}
                For Each cert As X509Certificate2 In certificates
                    lista.Items.Add(cert.GetNameInfo(X509NameType.SimpleName, False) & "  (" & cert.SerialNumber & ")")
                Next
                ' Preselecting the first row lets a bare Enter return it, since OK is the
                ' AcceptButton; with no certificates the index stays -1 and the result stays
                ' empty.
                If lista.Items.Count > 0 Then lista.SelectedIndex = 0
                janela.Controls.AddRange(New Control() {New Label With {.Text = message, .Location = New Point(12, 10), .AutoSize = True}, lista, ok, cancela})
                janela.AcceptButton = ok
                janela.CancelButton = cancela
                If janela.ShowDialog() = DialogResult.OK AndAlso lista.SelectedIndex >= 0 Then
                    escolhidos.Add(certificates(lista.SelectedIndex))
                End If
            End Using
            Return escolhidos
        End Function

    End Class

End Namespace
