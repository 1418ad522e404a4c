/*
 * Finds certificates in the certificate stores and uses their private keys to sign XML and PDF
 * files. XML output can be a detached SignedXml, an enveloped document or a TJE signature record.
 * The certificate is chosen from the SAJ parameters service, either by friendly name through a
 * per-day cache or, for CDA and petition documents when the parameters ask for it, through a user
 * dialog. ComputarAssinaturaXml is the shared core that AssinarXml and ComputarAssinaturaTJE build
 * on. AssinarPdf instead goes through ObterCertificadoPorTipoDocumento and iTextSharp.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using IXRORA.Core.Views;
using IXRORA.Negocio;
using Foundation.Services;
using System.Globalization;
using Org.BouncyCastle.X509;
using iTextSharp.text.pdf.security;
using iTextSharp.text.pdf;

namespace IXRORA.Core
{
    public class CertificateHelper
    {
        /// <summary>
        /// Cache keyed by the friendly name exactly as passed. _lastUpdate holds the day each entry
        /// was stored, and the two are always written together.
        /// </summary>
        private static readonly Dictionary<string, X509Certificate2> _certificates = new Dictionary<string, X509Certificate2>();
        private static readonly Dictionary<string, DateTime> _lastUpdate = new Dictionary<string, DateTime>();

        public static X509Certificate2 GetCertificateLocalMachine(string friendlyName, StoreLocation storeLocation,
            StoreName storeName)
        {
            // A hit depends only on the name and today's date; storeLocation and storeName are not
            // checked. So the same name requested from another store returns the cached
            // certificate. An entry stored on an earlier day falls through, and the store is read
            // again.
            if (_certificates.ContainsKey(friendlyName))
            {
                if (_lastUpdate[friendlyName] == DateTime.Now.Date)
                {
                    return _certificates[friendlyName];
                }
            }

            var store = new X509Store(storeName, storeLocation);
            store.Open(OpenFlags.MaxAllowed);
            // The friendly-name match ignores case. If several certificates match, the first one
            // the store lists is used.
            var cert = store.Certificates.OfType<X509Certificate2>().FirstOrDefault(x =>
                x.FriendlyName.ToUpper().Equals(friendlyName.ToUpper()));

            store.Close();
            
            // Nothing is cached on failure, so the next call searches the store again.
            if (cert == null)
            {
                throw new Exception(@"Não foi possível localizar o certificado digital configurado para ser utilizado na integração com o sitema SAJ.
                      Observe se os parâmetros estão corretamente configurados na tela de parâmetros ou contate o administrador do sistema.");
            }

            _certificates[friendlyName] = cert;
            _lastUpdate[friendlyName] = DateTime.Now.Date;
            return cert;
        }

        public static SignedXml ComputarAssinaturaXml(string xml, X509Certificate2 certificate = null)
        {
            // Without an explicit certificate, the authentication certificate named in the SAJ
            // parameters is used.
            if (certificate == null)
            {
                var parametrosSAJService = ServiceContext.GetService<IParametrosSAJServico>();
                certificate = GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertAutenticacao,
                    parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertAutenticacao),
                    parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertAutenticacao));
            }

            var doc = new XmlDocument();
            // With no resolver, DTDs or external resources referenced by the input are not fetched
            // while loading.
            doc.XmlResolver = null;
            doc.Load(xml.GetStream());

            var signedXml = new SignedXml(doc) { SigningKey = certificate.PrivateKey };

            // An empty Uri references the whole document. The enveloped transform removes the
            // Signature element before digesting, so the signature can later be placed inside the
            // signed document. C14N then canonicalizes what remains.
            var reference = new Reference { Uri = string.Empty };
            var env = new XmlDsigEnvelopedSignatureTransform();
            reference.AddTransform(env);
            var c14 = new XmlDsigC14NTransform();
            reference.AddTransform(c14);

            signedXml.AddReference(reference);

            var keyInfo = new KeyInfo();
            // Embeds the signer certificate so a verifier can take the key from the signature
            // itself.
            keyInfo.AddClause(new KeyInfoX509Data(certificate));

            signedXml.KeyInfo = keyInfo;

            signedXml.ComputeSignature();
            // The signature is computed but not inserted into the document; callers decide where
            // the Signature element goes.
            return signedXml;
        }

        public static SignedXml ComputarAssinaturaXml(string xml, out DadosCertificado dadosCertificado)
        {
            var parametrosSAJService = ServiceContext.GetService<IParametrosSAJServico>();
            var certificate = GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertAutenticacao,
                parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertAutenticacao),
                parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertAutenticacao));

            // The data comes from the same certificate that signs, so both outputs describe one
            // signer.
            dadosCertificado = IcpBrasil.ObterDados(certificate);

            return ComputarAssinaturaXml(xml, certificate);
        }

        public static string AssinarXml(string xml, string tagAnterior)
        {
            // The input is parsed twice: here for the output, and inside ComputarAssinaturaXml for
            // signing.
            var xDocument = XElement.Load(xml.GetStream());
            var signedXml = ComputarAssinaturaXml(xml);

            // Element looks only at direct children of the root, with no namespace, so tagAnterior
            // must name such a child. The Signature is inserted right after it.
            var element = xDocument.Element(tagAnterior);

            if (element == null)
                throw new ArgumentException("tagAnterior");

            element.AddAfterSelf(XElement.Load(signedXml.Signature.GetXml().OuterXml.GetStream()));

            // The writer declares ISO-8859-1 in the XML declaration and adds no indentation, so no
            // whitespace is added around the signed elements.
            var sb = new StringWriterWithEncoding(Encoding.GetEncoding("ISO-8859-1"));
            var xws = new XmlWriterSettings { Indent = false, NewLineHandling = NewLineHandling.None };

            using (var xw = XmlWriter.Create(sb, xws))
            {

                xDocument.Save(xw);
            }
            return sb.ToString();
        }

        public static ServicoTJE.tipoAssinatura ComputarAssinaturaTJE(string xml)
        {
            DadosCertificado dadosCertificado;
            var signedXml = ComputarAssinaturaXml(xml, out dadosCertificado);

            // cadeiaCertificado takes the text of KeyInfo, which is the Base64 certificate from
            // X509Data. algoritmoHash is a fixed label. Timestamps are 14 digits in
            // yyyyMMddHHmmss. Each timestamp calls DateTime.Now separately, so the two can differ.
            var assinaturaTJE = new ServicoTJE.tipoAssinatura() { assinatura = Convert.ToBase64String(signedXml.Signature.SignatureValue), dataAssinatura = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture), cadeiaCertificado = signedXml.KeyInfo.GetXml().InnerText, algoritmoHash = "SHA-1" };
            // The signer is identified by the certificate's Cnpj, which is null when the
            // certificate carries none.
            assinaturaTJE.signatarioLogin = new ServicoTJE.tipoSignatarioSimples[1] { new ServicoTJE.tipoSignatarioSimples() { identificador = dadosCertificado.Cnpj, dataHora = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture) } };

            return assinaturaTJE;
        }

        public static void AssinarPdf(byte[] inputFile, string outputPath, string signReason, string signContact, string signLocation, Dominio.TipoDocumento tipoDocumento, bool visible = false)
        {
            // Null can only come from the dialog path, when no certificate was chosen; the name
            // lookups throw instead.
            var cert = ObterCertificadoPorTipoDocumento(tipoDocumento);
            if (cert == null)
            {
                throw new Exception("Nenhum certificado digital foi selecionado para assinar o documento.");
            }
            var certParser = new X509CertificateParser();

            // The chain holds only the signer certificate, converted to BouncyCastle form.
            Org.BouncyCastle.X509.X509Certificate[] chain = { certParser.ReadCertificate(cert.RawData) };

            IExternalSignature signature = new X509Certificate2Signature(cert, "SHA-1");
            using (var outputStream = new FileStream(outputPath, FileMode.Create, FileAccess.Write))
            {
            // Append mode (the last argument, true) adds the signature as a new revision, so
            // existing content stays intact. '\0' keeps the PDF version and a null temp file keeps
            // the work in memory. outputPath is created or overwritten.
            PdfSignatureAppearance signAppearance = PdfStamper.CreateSignature(new PdfReader(inputFile), outputStream, '\0', null, true).SignatureAppearance;

            signAppearance.Reason = signReason;
            signAppearance.Contact = signContact;
            signAppearance.Location = signLocation;
            signAppearance.SignatureRenderingMode = PdfSignatureAppearance.RenderingMode.DESCRIPTION;

            if (visible)
            {
                // The visible box is on page 1, from (100,100) to (250,150) in PDF points, so it
                // is 150 by 50. DESCRIPTION mode renders text only, with no graphic.
                signAppearance.SetVisibleSignature(new iTextSharp.text.Rectangle(100f, 100f, 250f, 150f), 1, null);
            }

            // Produces a detached CMS signature with no CRL, OCSP or timestamp. A size of 0 lets
            // iTextSharp estimate how much space to reserve.
            MakeSignature.SignDetached(signAppearance, signature, chain, null, null, null, 0, CryptoStandard.CMS);
            }
        }

        public static X509Certificate2 ObterCertificadoPorTipoDocumento(Dominio.TipoDocumento tipoDocumento)
        {
            var parametrosSAJService = ServiceContext.GetService<IParametrosSAJServico>();

            // DespachoSaneador signs with the authentication certificate, CDAOutrasContribuicoes
            // with the CDA settings, and every other type with the petition settings. The last two
            // may ask the user to pick a certificate instead.
            if (tipoDocumento.Equals(Dominio.TipoDocumento.DespachoSaneador))
            {
                return GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertAutenticacao,
                    parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertAutenticacao),
                    parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertAutenticacao));

            }
            else if (tipoDocumento.Equals(Dominio.TipoDocumento.CDAOutrasContribuicoes))
            {
                if (parametrosSAJService.Parametros.DeveSelecionarCertificadoCDA())
                {
                    // Note the argument order: UserChooseCertificate takes the store name first
                    // and then the location, the reverse of GetCertificateLocalMachine. Chosen
                    // certificates are not cached.
                    return UserChooseCertificate(parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertCDA), parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertCDA));
                }
                return GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertCDA,
                    parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertCDA),
                    parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertCDA));
            }
            else
            {
                if (parametrosSAJService.Parametros.DeveSelecionarCertificadoPeticao())
                {
                    return UserChooseCertificate(parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertPeticao), parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertPeticao));
                }
                else
                {
                    return GetCertificateLocalMachine(parametrosSAJService.Parametros.NomeAmigavelCertPeticao,
                       parametrosSAJService.CertificadoStoreLocation(parametrosSAJService.Parametros.LocalArmazenamentoCertPeticao),
                       parametrosSAJService.CertificadoStoreName(parametrosSAJService.Parametros.NomeArmazenamentoCertPeticao));
                }
            }
        }

        public static X509Certificate2 UserChooseCertificate(StoreName storeName, StoreLocation storeLocation)
        {
            // Shows the selector modally and returns whatever certificate it holds once closed.
            // AssinarPdf treats null as no selection.
            using (var certificateSelector = new CertificateSelector(storeName, storeLocation))
            {
                certificateSelector.ShowDialog();
                return certificateSelector.Certificate;
            }
        }
    }
}
