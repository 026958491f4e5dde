' Produces digital signatures using a certificate taken from the current user's personal store.
' AssinaXML and AssinaXML_Cancel both go through AplicaAssinatura, which loads an XML file, adds
' an enveloped RSA-SHA1 signature referencing the target element's id, and returns the document.
' They then write the signed document to a new file under PastaLocal and return that path.
' Crypt_Assinatura_Adicional signs an arbitrary string instead and returns Base64. Certificate
' lookup is driven by mGeral.serialCertDigital, and when that setting is empty each lookup opens a
' selection dialog.
Imports System
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography
Imports System.Security.Cryptography.Xml
Imports System.IO
Imports System.Xml
Imports <xmlns:ns="NFSe.xsd">


Public Class cSignatureXML

    'variável utilizada para armazenar a string a ser assinada
    Private objXML As StreamWriter

    'variável para utilização das transformações de segurança
    Private xmlSignature As String

    'XML assinado
    Private docXmlAssinado As String

    ''' <summary>
    ''' Hashes the ASCII bytes of the string with SHA-1, signs the hash with the certificate's RSA
    ''' key and returns the signature as Base64. Characters outside ASCII are encoded as "?" before
    ''' hashing. With a 2048-bit key, the 20-byte hash yields a 256-byte signature, which is 344
    ''' Base64 characters.
    ''' </summary>
    Public Function Crypt_Assinatura_Adicional(ByVal String_AssADC As String)

        Dim objCert As X509Certificate2 = ObtemCertificado(mGeral.serialCertDigital)
        Dim byPreDados As Byte() = System.Text.Encoding.ASCII.GetBytes(String_AssADC)
        ' The private key is converted to RSACryptoServiceProvider, so the certificate must carry
        ' an RSA key exposed through that type; otherwise the conversion fails at run time.
        Dim objRsa As RSACryptoServiceProvider = objCert.PrivateKey
        Dim objSha1 As New SHA1Managed()
        Dim hash As Byte() = objSha1.ComputeHash(byPreDados)
        ' SignHash takes an already computed hash plus the algorithm OID, so the hash algorithm
        ' used above and the OID name passed here must agree.
        Dim rgbSignature As Byte() = objRsa.SignHash(hash, CryptoConfig.MapNameToOID("SHA1"))

        Dim reto As Boolean = objRsa.VerifyData(byPreDados, "SHA1", rgbSignature)

        Return Convert.ToBase64String(rgbSignature)

    End Function

    ''' <summary>
    ''' Signs the batch submission document and saves it as RPS&lt;note number&gt;.xml in the NFSe
    ''' folder; for note 123 the path is PastaLocal + "\NFSe\RPS123.xml". The element is found by
    ''' its qualified name, so the input must use exactly the prefix ns1.
    ''' </summary>
    Public Function AssinaXML(ByVal CaminhoXML As String) As String

        'chama o método para gerar o xml das nfse assinadas
        docXmlAssinado = AplicaAssinatura(CaminhoXML, "ns1:PedidoEnvioLoteRPS").InnerXml

        'cria o caminho e nome do arquivo .xml
        objXML = File.CreateText(PastaLocal + "\NFSe\" + "RPS" + frmGeraNFSe.txtNumNota.Text + ".xml")

        ' File.CreateText replaces any existing file of that name and throws if the NFSe folder
        ' does not exist. InnerXml is the whole document, including the appended signature,
        ' written as a single line.
        objXML.WriteLine(docXmlAssinado)

        ' fecha o arquivo XML
        objXML.Flush()
        objXML.Close()

        Return PastaLocal + "\NFSe\" + "RPS" + frmGeraNFSe.txtNumNota.Text + ".xml"

    End Function

    ''' <summary>
    ''' Follows the same flow as AssinaXML for the cancellation request and writes
    ''' RPSCancel&lt;numNota&gt;.xml in NFSe\Canceladas; numNota "45" gives PastaLocal +
    ''' "\NFSe\Canceladas\RPSCancel45.xml". A progress line is appended to the home form's return
    ''' box first.
    ''' </summary>
    Friend Function AssinaXML_Cancel(ByVal caminhoXML As String, ByVal numNota As String) As String

        frmNFSe_Home.rTxtRetorno.Text += "Assinando XML de Cancelamento" & vbNewLine

        'chama o método para gerar o xml das nfse assinadas
        docXmlAssinado = AplicaAssinatura(caminhoXML, "ns1:PedidoCancelamentoNFe").InnerXml

        'cria o caminho e nome do arquivo .xml final (assinado)
        objXML = File.CreateText(PastaLocal + "\NFSe\Canceladas\RPSCancel" + numNota + ".xml")

        objXML.WriteLine(docXmlAssinado)

        ' fecha o arquivo XML
        objXML.Flush()
        objXML.Close()

        'returna o caminho do arquivo xml assinado
        Return PastaLocal + "\NFSe\Canceladas\RPSCancel" + numNota + ".xml"

    End Function


    'Função para retornar o XML Signature para o NF-e 
    Public Function GeraSignature()

        ' Builds a fixed ds:Signature skeleton whose digest, signature value and certificate
        ' elements are left empty. Nothing is computed, and the field is overwritten with the same
        ' text on each call.
        xmlSignature = "<ds:Signature >"
        xmlSignature += "<ds:SignedInfo>"
        xmlSignature += "<ds:CanonicalizationMethod Algorithm=""http://www.altova.com/""/>"
        xmlSignature += "<ds:SignatureMethod Algorithm=""http://www.altova.com/""/>"
        xmlSignature += "<ds:Reference>"
        xmlSignature += "<ds:Transforms>"
        xmlSignature += "<ds:Transform Algorithm=""http://www.w3.org/2000/09/xmldsig#enveloped-signature""/>"
        xmlSignature += "<ds:Transform Algorithm=""http://www.w3.org/TR/2001/REC-xml-c14n-20010315""/>"
        xmlSignature += "</ds:Transforms>"
        xmlSignature += "<ds:DigestMethod Algorithm=""http://www.w3.org/2000/09/xmldsig#sha1""/>"
        xmlSignature += "<ds:DigestValue></ds:DigestValue>"
        xmlSignature += "</ds:Reference>"
        xmlSignature += "</ds:SignedInfo>"
        xmlSignature += "<ds:SignatureValue></ds:SignatureValue>"
        xmlSignature += "<ds:KeyInfo>"
        xmlSignature += "<ds:X509Data>"
        xmlSignature += "<ds:X509Certificate></ds:X509Certificate>"
        xmlSignature += "</ds:X509Data>"
        xmlSignature += "</ds:KeyInfo>"
        xmlSignature += "</ds:Signature>"

        Return xmlSignature

    End Function

    'FUNÇÃO RESPONSÁVEL POR ASSINAR PARA O ARQUIVO DE TRANCAMENTO O XML DO ENVIO LOT E RECIBO.
    Private Function AplicaAssinatura(ByVal URLXml As String, _
                                      ByVal uri As String) As XmlDocument

        Try

            Dim objCertificado As X509Certificate2 = ObtemCertificado(mGeral.serialCertDigital)
            Dim docXmlNfe As New XmlDocument()
            ' The file is parsed with insignificant whitespace dropped and then re-parsed from its
            ' own serialized text, so the signature is computed over that reloaded content.
            docXmlNfe.PreserveWhitespace = False
            docXmlNfe.Load(URLXml)
            Dim docXml As String = docXmlNfe.InnerXml
            docXmlNfe.LoadXml(docXml)

            Dim objSignedXml As New SignedXml(docXmlNfe)
            objSignedXml.SigningKey = objCertificado.PrivateKey

            objSignedXml.SignedInfo.CanonicalizationMethod = "http://www.w3.org/TR/2001/REC-xml-c14n-20010315"
            objSignedXml.SignedInfo.SignatureMethod = "http://www.w3.org/2000/09/xmldsig#rsa-sha1"

            Dim objReference As New Reference()
            ' An empty Uri references the whole document. It is replaced below only when the
            ' target element has an attribute named exactly "id" in lowercase; for id="lote1" the
            ' reference becomes "#lote1".
            objReference.Uri = ""

            ' GetElementsByTagName matches the qualified name, and Item(0) takes the first match.
            ' If there is no match, Item(0) is Nothing and reading Attributes throws, which
            ' surfaces through the rethrow below.
            Dim attrCollection As XmlAttributeCollection = docXmlNfe.GetElementsByTagName(uri).Item(0).Attributes

            For Each attr As XmlAttribute In attrCollection
                If attr.Name = "id" Then
                    objReference.Uri = "#" & attr.InnerText
                End If
            Next
            Dim env As New XmlDsigEnvelopedSignatureTransform()
            ' The enveloped transform excludes the Signature element from the digest, which allows
            ' it to be appended inside the signed document afterwards.
            objReference.AddTransform(env)

            objReference.DigestMethod = "http://www.w3.org/2000/09/xmldsig#sha1"

            objSignedXml.AddReference(objReference)


            Dim key As New KeyInfo()

            Dim clause As New RSAKeyValue(objCertificado.PrivateKey)
            Dim clause1 As New KeyInfoX509Data(objCertificado)

            ' Only the X509Data clause is added, so KeyInfo carries the certificate itself rather
            ' than a bare RSA key value.
            key.AddClause(clause1)

            objSignedXml.KeyInfo = key
            objSignedXml.ComputeSignature()
            Dim xmlDigitalSignature As XmlElement = objSignedXml.GetXml()

            ' ImportNode is required because GetXml returns an element owned by a different
            ' document; the signature becomes the last child of the root element.
            docXmlNfe.DocumentElement.AppendChild(docXmlNfe.ImportNode(xmlDigitalSignature, True))
            Return docXmlNfe

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' With an empty serial, the user picks among certificates allowing digital signature, whatever
    ''' their dates. Otherwise the serial is searched only among signing certificates valid now that also
    ''' pass chain validation. An empty certificate, not Nothing, comes back when nothing is found.
    ''' </summary>
    Private Function ObtemCertificado(ByVal serialCert As String) As X509Certificate2

        Dim objCertificado As New X509Certificate2()
        Dim objStore As New X509Store("MY", StoreLocation.CurrentUser)

        ' OpenExistingOnly prevents the store from being created if it is missing, and
        ' IncludeArchived keeps archived certificates in the set.
        objStore.Open(OpenFlags.OpenExistingOnly Or OpenFlags.IncludeArchived)

        Dim objStoreCollection As X509Certificate2Collection = CType(objStore.Certificates, X509Certificate2Collection)
        ' The two filtered collections are independent subsets of the full store. The picker path
        ' uses only the key-usage subset, while the serial path starts from the time-valid subset.
        Dim objStoreCollection2 As X509Certificate2Collection = objStoreCollection.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
        Dim objStoreCollection1 As X509Certificate2Collection = objStoreCollection.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False)

        Dim objCertSelCollection As X509Certificate2Collection

        If serialCert = String.Empty Then
            ' This path shows a dialog, so it needs an interactive session; cancelling the dialog
            ' returns an empty collection.
            objCertSelCollection = X509Certificate2UI.SelectFromCollection(objStoreCollection1, _
                                               "Certificado(s) Digital(is) disponível(is)", _
                                               "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection)
            If objCertSelCollection.Count = 0 Then
                objCertificado.Reset()
            Else
                objCertificado = objCertSelCollection.Item(0)
            End If
        Else
            ' Each Find narrows the previous result, and if several certificates share the serial
            ' only the first match is used.
            Dim objStoreCollFindCert As X509Certificate2Collection = objStoreCollection2.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, False).Find(X509FindType.FindBySerialNumber, serialCert, True)

            If objStoreCollFindCert.Count = 0 Then
                objCertificado.Reset()
            Else
                objCertificado = objStoreCollFindCert.Item(0)
            End If
        End If

        objStore.Close()

        Return objCertificado

    End Function

End Class
