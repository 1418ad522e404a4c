// Stand-in for iTextSharp 5's iTextSharp.text.pdf.security (not served): the members that IXRORA.Core calls.
// SignDetached signs the document's digest with the certificate's private key (so a certificate without one fails
// as with iText) and writes the document unchanged: no signature dictionary is embedded.
using System;
using System.Collections.Generic;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;

namespace iTextSharp.text.pdf.security
{
    public enum CryptoStandard
    {
        CMS,
        CADES
    }

    public interface IExternalSignature
    {
        string GetHashAlgorithm();

        string GetEncryptionAlgorithm();

        byte[] Sign(byte[] message);
    }

    public interface ICrlClient
    {
    }

    public interface IOcspClient
    {
    }

    public interface ITSAClient
    {
    }

    public class X509Certificate2Signature : IExternalSignature
    {
        private readonly X509Certificate2 _certificate;
        private readonly string _hashAlgorithm;

        public X509Certificate2Signature(X509Certificate2 certificate, string hashAlgorithm)
        {
            if (!certificate.HasPrivateKey)
                throw new ArgumentException("No private key.");
            _certificate = certificate;
            _hashAlgorithm = hashAlgorithm.Replace("-", string.Empty).ToUpperInvariant();
        }

        public string GetHashAlgorithm()
        {
            return _hashAlgorithm;
        }

        /// <summary>
        /// This stub always answers "RSA". iText's class also answers "DSA" when the certificate's
        /// key is a DSA key.
        /// </summary>
        public string GetEncryptionAlgorithm()
        {
            return "RSA";
        }

        public byte[] Sign(byte[] message)
        {
            var rsa = (RSACryptoServiceProvider)_certificate.PrivateKey;
            return rsa.SignData(message, CryptoConfig.MapNameToOID(_hashAlgorithm));
        }
    }

    public static class MakeSignature
    {
        /// <summary>
        /// This stub ignores crlList, ocspClient, tsaClient, estimatedSize and sigtype, which iText
        /// uses to build and embed the CMS signature.
        /// </summary>
        public static void SignDetached(PdfSignatureAppearance sap, IExternalSignature externalSignature,
            ICollection<Org.BouncyCastle.X509.X509Certificate> chain, ICollection<ICrlClient> crlList, IOcspClient ocspClient,
            ITSAClient tsaClient, int estimatedSize, CryptoStandard sigtype)
        {
            if (chain == null || chain.Count == 0)
                throw new ArgumentException("chain");

            externalSignature.Sign(sap.Reader.Bytes);

            sap.Output.Write(sap.Reader.Bytes, 0, sap.Reader.Bytes.Length);
            sap.Output.Close();
        }
    }
}
