' Fills the settings form from shared state. When a certificate serial is stored, it looks the
' certificate up, checks it and shows its subject, validity range and serial; then it selects the
' environment radio button from the homologation flag.
Imports System.Security.Cryptography.X509Certificates

Public Class cPreencheCamposFrmConfig
    Sub atualizaComponentesFormConfig()
        With frmConfiguracoes

            If serialCertDigital <> String.Empty Then
                Dim certDigital As X509Certificate2 = configControll.buscaCert(serialCertDigital)
                Try
                    ' A failed check throws into the Catch, so an untrusted certificate only
                    ' raises a message box and leaves the text box unchanged.
                    If Not certDigital.Verify() Then
                        Throw New Exception("Certificado digital inválido ou não confiável.")
                    End If
                    Dim nome As String = certDigital.SubjectName.Name
                    Dim valido_de As String = certDigital.NotBefore
                    Dim valido_ate As String = certDigital.NotAfter
                    Dim serialNumb As String = certDigital.SerialNumber
                    .rTextCertDigital.Text = nome & ControlChars.CrLf & ControlChars.CrLf _
                        & valido_de & " ~ " & valido_ate & ControlChars.CrLf & ControlChars.CrLf _
                        & "Serial*" & serialNumb
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If

            ' Any flag other than "S" or "N" leaves both radio buttons as they were.
            If wsHomologacao = "S" Then
                .rbHomologacao.Checked = True

            ElseIf wsHomologacao = "N" Then
                .rbProducao.Checked = True

            End If

        End With
    End Sub
End Class
