using System;
using System.IO;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using Mono.Security.X509.Extensions;
using MX = Mono.Security.X509;

namespace ValvoDorTests
{
    /// <summary>
    /// What the tests share: a self-signed A1 test certificate made now (in CurrentUser\MY with its private key, trusted
    /// by the user's store so that buscaPorSerial's validity filter keeps it) and the SEFAZ stand-in.
    /// </summary>
    public sealed class Ambiente : IDisposable
    {
        private const string Nome = "valvodor teste";
        public X509Certificate2 Certificado { get; }
        public SefazSimulada Sefaz { get; } = new SefazSimulada();
        private readonly string confianca;
        private readonly CspParameters recipiente;

        public Ambiente()
        {
            // Mono hands a stored key to its native certificate as DER, which takes no parameter with a leading zero byte
            RSA chave;
            RSAParameters p;
            do
            {
                chave = new RSACryptoServiceProvider(2048);
                p = chave.ExportParameters(true);
            } while (Array.Exists(new[] { p.D, p.P, p.Q, p.DP, p.DQ, p.InverseQ }, x => x[0] == 0));
            MX.X509CertificateBuilder gerador = new MX.X509CertificateBuilder(3);
            byte[] serie = Guid.NewGuid().ToByteArray();
            serie[0] &= 0x7f;
            gerador.SerialNumber = serie;
            gerador.IssuerName = gerador.SubjectName = "CN=" + Nome;
            gerador.NotBefore = DateTime.Now.AddDays(-1);
            gerador.NotAfter = DateTime.Now.AddYears(1);
            gerador.SubjectPublicKey = chave;
            gerador.Extensions.Add(new BasicConstraintsExtension { CertificateAuthority = true });
            byte[] der = gerador.Sign(chave);
            Certificado = new X509Certificate2(der);

            X509Store repositorio = new X509Store("MY", StoreLocation.CurrentUser);
            repositorio.Open(OpenFlags.ReadWrite);
            repositorio.Add(Certificado);
            repositorio.Close();
            // Mono keeps a stored certificate's private key in the key container named after its hash
            recipiente = new CspParameters { KeyContainerName = Mono.Security.Cryptography.CryptoConvert.ToHex(new MX.X509Certificate(der).Hash) };
            RSACryptoServiceProvider csp = new RSACryptoServiceProvider(recipiente);
            csp.ImportParameters(chave.ExportParameters(true));
            csp.PersistKeyInCsp = true;

            // Mono's certificate checks trust the PEM files of ~/.config/.mono/new-certs/Trust, named by OpenSSL's subject hash
            byte[] nome = Encoding.ASCII.GetBytes(Nome);
            byte[] canonico = new byte[11 + nome.Length];
            new byte[] { 0x31, (byte)(9 + nome.Length), 0x30, (byte)(7 + nome.Length), 0x06, 0x03, 0x55, 0x04, 0x03, 0x0C, (byte)nome.Length }.CopyTo(canonico, 0);
            nome.CopyTo(canonico, 11);
            string pasta = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "/.mono/new-certs/Trust";
            Directory.CreateDirectory(pasta);
            confianca = pasta + "/" + BitConverter.ToUInt32(SHA1.Create().ComputeHash(canonico), 0).ToString("x8") + ".0";
            File.WriteAllText(confianca, "-----BEGIN CERTIFICATE-----\n" + Convert.ToBase64String(der, Base64FormattingOptions.InsertLineBreaks) + "\n-----END CERTIFICATE-----\n");
        }

        public void Dispose()
        {
            Sefaz.Dispose();
            X509Store repositorio = new X509Store("MY", StoreLocation.CurrentUser);
            repositorio.Open(OpenFlags.ReadWrite);
            repositorio.Remove(Certificado);
            repositorio.Close();
            File.Delete(confianca);
            new RSACryptoServiceProvider(recipiente) { PersistKeyInCsp = false }.Clear();
        }
    }
}
