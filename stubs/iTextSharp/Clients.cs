// Stand-in for the iTextSharp 5 members that 026's AssinadorPdf (LannoLia.suInterop) calls besides 015's: the reader of a
// file, and the TSA/CRL/OCSP clients. The clients keep what they are given; as MakeSignature embeds no signature
// dictionary, none of them is asked anything (no time stamp, revocation list or OCSP answer is fetched).
using System;
using System.Collections.Generic;
using System.IO;

namespace iTextSharp.text.pdf
{
    public partial class PdfReader : IDisposable
    {
        public PdfReader(string filename) : this(File.ReadAllBytes(filename))
        {
        }

        public void Close()
        {
        }

        public void Dispose()
        {
            Close();
        }
    }
}

namespace iTextSharp.text.pdf.security
{
    public static class CertificateUtil
    {
        /// <summary>The time-stamp server that a certificate names (Adobe's extension); none is read here.</summary>
        public static string GetTSAURL(Org.BouncyCastle.X509.X509Certificate certificate)
        {
            return null;
        }
    }

    public class TSAClientBouncyCastle : ITSAClient
    {
        public TSAClientBouncyCastle(string url)
        {
            Url = url;
        }

        public string Url { get; private set; }
    }

    public class CrlClientOnline : ICrlClient
    {
        public CrlClientOnline(ICollection<Org.BouncyCastle.X509.X509Certificate> chain)
        {
            Chain = chain;
        }

        public ICollection<Org.BouncyCastle.X509.X509Certificate> Chain { get; private set; }
    }

    public class OcspClientBouncyCastle : IOcspClient
    {
        public OcspClientBouncyCastle(object verifier)
        {
        }
    }
}
