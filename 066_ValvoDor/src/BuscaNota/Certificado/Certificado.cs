/*
 * Picks an X509 certificate from the current user's personal (MY) store, either through the
 * Windows certificate selection dialog or by serial number. Both paths first narrow the store to
 * certificates valid at the current time that carry the DigitalSignature key usage.
 * carregarCertificado wraps the dialog path and turns an empty choice into an exception.
 * buscaPorSerial returns a reset certificate object instead of throwing when nothing matches.
 */
using System;
using System.Security.Cryptography.X509Certificates;

namespace ValvoDor.BuscaNota.Certificado
{
    public class Certificado
    {
        /// <summary>
        /// Returns the certificate chosen in the dialog. A null result, from a closed dialog or no
        /// choice, becomes an Exception, so callers never receive null from this method.
        /// </summary>
        public X509Certificate2 carregarCertificado()
        {
            Certificado certificaoNFe = new Certificado();

            X509Certificate2 certificado = null;

            certificado = certificaoNFe.SelecionarPorWindows();

            if (certificado != null)
            {
                return certificado;
            }
            else
            {
                throw new Exception("Nenhum certificado encontrado, não será possível prosseguir com a Nota Fiscal Eletrônica.");
            }
        }

        private X509Certificate2 SelecionarPorWindows()
        {
            // SingleSelection lets the user pick at most one certificate, so collection[0] is the
            // only possible choice. An empty or null collection maps to null.
            X509Certificate2Collection collection = X509Certificate2UI.SelectFromCollection(
               SelecionarColecao(),
               "Certificado(s) Digital(is) disponível(is)",
               "Selecione o certificado digital para uso no aplicativo",
               X509SelectionFlag.SingleSelection);

            if (collection == null || collection.Count == 0)
                return null;
            else
                return collection[0];
        }

        private X509Certificate2Collection SelecionarColecao()
        {
            X509Store LojaWindowsDefaultMY = new X509Store("MY", StoreLocation.CurrentUser);

            LojaWindowsDefaultMY.Open(OpenFlags.ReadWrite | OpenFlags.OpenExistingOnly);

            X509Certificate2Collection icpCol = LojaWindowsDefaultMY.Certificates;

            X509Certificate2Collection expCol = null;
            X509Certificate2Collection keyUsage = null;

            if (icpCol != null)
            {
                // With validOnly false, Find filters only by the validity dates and not by chain
                // trust. The DigitalSignature usage filter is then applied to what remains.
                expCol = icpCol.Find(X509FindType.FindByTimeValid, DateTime.Now, false);

                if (expCol != null)
                {
                    keyUsage = expCol.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, false);

                    return keyUsage;
                }
                else
                    return null;
            }
            else
                return null;
        }

        /// <summary>
        /// With a null or empty serial, the selection dialog is shown. Otherwise the filtered set
        /// is searched for that serial with validOnly true, so a certificate whose chain does not
        /// validate is not returned. With no match, the result is a certificate object on which
        /// Reset was called rather than null, so callers must inspect it instead of testing for
        /// null.
        /// </summary>
        public X509Certificate2 buscaPorSerial(string serialCert)
        {
            X509Certificate2 certificado = new X509Certificate2();
            X509Store store = new X509Store("MY", StoreLocation.CurrentUser);
            store.Open(OpenFlags.OpenExistingOnly | OpenFlags.IncludeArchived);

            var col = store.Certificates;
            var colValid = col.Find(X509FindType.FindByTimeValid, DateTime.Now, false);
            var colKeyUsage = colValid.Find(X509FindType.FindByKeyUsage, X509KeyUsageFlags.DigitalSignature, false);

            if (string.IsNullOrEmpty(serialCert))
            {
                X509Certificate2Collection scollection = X509Certificate2UI.SelectFromCollection(colKeyUsage, "Certificado(s) Digital(is) disponível(is)",
                                                        "Selecione o Certificado Digital para uso no aplicativo", X509SelectionFlag.SingleSelection);

                if (scollection.Count == 0)
                {
                    certificado.Reset();
                }
                else
                {
                    certificado = scollection[0];
                }
            }
            else
            {
                X509Certificate2Collection filtro = colKeyUsage.Find(X509FindType.FindBySerialNumber, serialCert, true);

                if (filtro.Count == 0)
                {
                    certificado.Reset();
                }
                else
                {
                    certificado = filtro[0];
                }
            }
            store.Close();
            return certificado;
        }
    }
}
