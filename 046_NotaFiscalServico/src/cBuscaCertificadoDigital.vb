' Returns an X.509 certificate from the current user's personal store. With an empty serial, the
' user picks one in a dialog; otherwise the certificate is looked up by serial number. Any miss
' yields an empty certificate instead of Nothing.
Imports System.Security.Cryptography.X509Certificates

Public Class cBuscaCertificadoDigital
    Friend Function Buscar_Certificado_Nome(ByVal serialCert As String) As X509Certificate2
        ' The result starts as an empty certificate, so callers get an object back even when no
        ' certificate matches.
        Buscar_Certificado_Nome = New X509Certificate2()

        Dim store As New X509Store("MY", StoreLocation.CurrentUser)
        Dim certCollection As X509Certificate2Collection, validCollection As X509Certificate2Collection, foundCollection As X509Certificate2Collection
        store.Open(OpenFlags.OpenExistingOnly Or OpenFlags.IncludeArchived)
        certCollection = store.Certificates
        validCollection = certCollection.Find(X509FindType.FindByTimeValid, Date.Now, False)
        ' The picker list is filtered only by digital-signature key usage, while the serial-number
        ' path also requires time validity.
        foundCollection = certCollection.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False)

        ' If the user cancels the dialog, the selection comes back with zero items, and the result
        ' is reset to empty.
        If serialCert = "" Then
            Dim selected As X509Certificate2Collection = X509Certificate2UI.SelectFromCollection(foundCollection, "Certificado(s) Digital(is) disponível(is)", "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection)
            If selected.Count = 0 Then
                Buscar_Certificado_Nome.Reset()
            Else
                Buscar_Certificado_Nome = selected.Item(0)
            End If
        Else
            ' Passing True restricts both serial lookups to certificates that also pass validity
            ' checking.
            Dim find_valid As X509Certificate2Collection = validCollection.Find(X509FindType.FindBySerialNumber, serialCert, True)
            Dim find_validKey As X509CertificateCollection = foundCollection.Find(X509FindType.FindBySerialNumber, serialCert, True)

            If find_validKey.Count = 0 Then
                Buscar_Certificado_Nome.Reset()
            Else
                Buscar_Certificado_Nome = find_validKey.Item(0)
            End If

            ' This block runs last, so the serial must match both the time-valid and the signing
            ' key-usage lookups; otherwise the result ends empty.
            If find_valid.Count = 0 OrElse find_validKey.Count = 0 Then
                Buscar_Certificado_Nome.Reset()
            Else
                Buscar_Certificado_Nome = find_valid.Item(0)
            End If
        End If

        ' The store is closed only when the method returns normally.
        store.Close()
    End Function

End Class
