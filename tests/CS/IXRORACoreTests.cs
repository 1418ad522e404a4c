/*
 * Tests the court-filing core: choosing between SAJ and TJE from the state of the default
 * municipality, building and enveloped-signing the SAJ filing XML, reading ICP-Brasil fields from
 * a certificate, stopping PDF signing when the certificate choice is cancelled, and closing the
 * court client after a batch. Small private classes supply the parameter services; where code
 * looks services up, they are registered as a ServiceFactory in OperationContext.Current and
 * removed with OperationContext.Reset. CertificadoDeTeste makes a fresh self-signed certificate
 * with its private key, so signing runs without any installed certificate.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography.Xml;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using Foundation.Core.Execution;
using Foundation.Services;
using IXRORA.Core;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;
using IXRORA.Negocio;
using Org.BouncyCastle.Asn1;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;
using Xunit;

namespace Tests.CS
{
    public class IXRORACoreTests
    {
        [Fact]
        public void PeticionamentoChoosesTheCourtSystemByTheStateOfTheDefaultMunicipality()
        {
            // With integration switched on ('S'), RJ maps to TJE while SP and AC map to SAJ.
            Assert.Equal(IntegracaoTipoSistema.TJE, NovoPeticionamento('S', "RJ").IntegracaoTipoSistema);
            Assert.Equal(IntegracaoTipoSistema.SAJ, NovoPeticionamento('S', "SP").IntegracaoTipoSistema);
            Assert.Equal(IntegracaoTipoSistema.SAJ, NovoPeticionamento('S', "AC").IntegracaoTipoSistema);

            // Reading the property throws for a state outside both groups, and with integration
            // off ('N') it throws even for SP, each case with its own message.
            var semSistema = Assert.Throws<Exception>(() => NovoPeticionamento('S', "MG").IntegracaoTipoSistema);
            Assert.Equal("Não foi possível determinar o sistema de integração a ser utilizado.", semSistema.Message);

            var desligado = Assert.Throws<Exception>(() => NovoPeticionamento('N', "SP").IntegracaoTipoSistema);
            Assert.Equal("Sistema não está configurado para utilizar peticionamento eletrônico.", desligado.Message);

            // An intermediate petition goes to SAJ only: a TJE state refuses it.
            var tje = Assert.Throws<Exception>(() => NovoPeticionamento('S', "RJ").PeticionamentoIntermediario(new PetIntermediariaSAJ()));
            Assert.Contains("petição intermediária", tje.Message);
            Assert.Throws<ArgumentNullException>(() => NovoPeticionamento('S', "SP").PeticionamentoInicial((Processo)null));
        }

        [Fact]
        public void SajFilingXmlIsSignedEnvelopedWithTheCertificateAndAnyChangeBreaksTheSignature()
        {
            var certificado = CertificadoDeTeste();
            // The message carries one process with a value, a generated file name and one passive
            // party with a CPF, whose rendered forms are checked in the XML below;
            // ConverterParaStringSemFormatacao writes 1500.5 with two decimals and no separator,
            // as 150050.
            var ajuizamento = new Ajuizamento
            {
                MessageId = new MessageId { ServiceId = "Ajuizamento", Version = "1.0", MsgDesc = "Ajuizamento", Code = 42, FromAddress = "PGE", ToAddress = "TJ", Date = new DateTime(2024, 3, 5, 10, 0, 0) },
                MessageBody = new MessageBodyPetIni
                {
                    Processo = new ProcessoWS
                    {
                        Foro = 100,
                        ValorCausa = 1500.5m.ConverterParaStringSemFormatacao(),
                        NomePeticaoInicial = new Processo { Codigo = 7, CodigoEnvio = 42 }.NomeArquivoPeticaoInicial(),
                        Competencia = 3,
                        Classe = 1116,
                        AssuntoPrincipal = 5955,
                        Partes = new PartesAtivasPassivas()
                    }
                }
            };
            ajuizamento.MessageBody.Processo.Partes.PartesPassivas.Add(new Parte(1, new PessoaWS("José da Conceição", "M", "Fisica")
            {
                Documento = new DocumentoWS { Tipo = "CPF", Numero = 12345678909m.ConverterCpfCnpjParaStringFormatado('F') }
            }));

            // GerarXml declares iso-8859-1 encoding; the file name comes out as PetIni7_42.pdf
            // from Codigo 7 and CodigoEnvio 42, and the CPF is written with dots and dash.
            var xml = XmlHelper.GerarXml(ajuizamento);
            Assert.StartsWith("<?xml version=\"1.0\" encoding=\"iso-8859-1\"?>", xml, StringComparison.OrdinalIgnoreCase);
            Assert.Contains("ValorCausa=\"150050\"", xml);
            Assert.Contains("NomePeticaoInicial=\"PetIni7_42.pdf\"", xml);
            Assert.Contains("123.456.789-09", xml);

            // The returned signature object's XML is imported and appended inside the root
            // element, which makes the signature enveloped in the very document it signs.
            var assinatura = CertificateHelper.ComputarAssinaturaXml(xml, certificado);

            // Whitespace is kept on load so the content canonicalized for verification is the same
            // the signature was computed over.
            var documento = new XmlDocument { PreserveWhitespace = true };
            documento.Load(xml.GetStream());
            documento.DocumentElement.AppendChild(documento.ImportNode(assinatura.GetXml(), true));
            Assert.True(Verifica(documento, certificado));
            // The signature's KeyInfo holds the signing certificate, base64-encoded, byte for
            // byte.
            Assert.Equal(certificado.RawData, Convert.FromBase64String(documento.GetElementsByTagName("X509Certificate", SignedXml.XmlDsigNamespaceUrl)[0].InnerText));

            // A clone with ValorCausa changed keeps the old signature, whose digest no longer
            // matches the content, so verification fails.
            var alterado = (XmlDocument)documento.Clone();
            alterado.SelectSingleNode("//Processo").Attributes["ValorCausa"].Value = "999999";
            Assert.False(Verifica(alterado, certificado));
        }

        [Fact]
        public void IcpBrasilDataOfTheCertificateGiveTheHolderAndCnpjWithZeroFieldsLeftEmpty()
        {
            // 3.4: birth 01/02/1980, CPF, NIS zero, RG, issuer; 3.3: CNPJ; 3.5: voter fields all zero.
            var certificado = CertificadoDeTeste(
                Tuple.Create("2.16.76.1.3.4", "01021980" + "12345678909" + "00000000000" + "000000012345678" + "SSPSP"),
                Tuple.Create("2.16.76.1.3.3", "12345678000195"),
                Tuple.Create("2.16.76.1.3.2", "MARIA RESPONSAVEL"),
                Tuple.Create("2.16.76.1.3.5", "000000000000" + "000" + "0000"));

            // ObterDados is expected to split the concatenated 2.16.76.1.3.4 text into birth date
            // (01021980 read as day, month, year), CPF, NIS, RG and issuing body, and to return
            // null for the all-zero NIS and voter fields.
            var dados = IcpBrasil.ObterDados(certificado);

            Assert.Equal("12345678000195", dados.Cnpj);
            Assert.Equal("MARIA RESPONSAVEL", dados.Responsavel);
            Assert.Equal("12345678909", dados.Titular.Cpf);
            Assert.Equal(new DateTime(1980, 2, 1), dados.Titular.DataNascimento);
            Assert.Null(dados.Titular.Nis);
            Assert.Equal("000000012345678", dados.Titular.Rg);
            Assert.Equal("SSPSP", dados.Titular.OrgaoExpedidorRg);
            Assert.Null(dados.Eleitor.NumeroTituloEleitor);
            Assert.Null(dados.Eleitor.Municipio);
            Assert.Null(dados.Nome);

            // A certificate without ICP-Brasil fields still yields empty holder and voter data.
            var semDados = IcpBrasil.ObterDados(CertificadoDeTeste());
            Assert.Null(semDados.Cnpj);
            Assert.NotNull(semDados.Titular);
            Assert.Null(semDados.Titular.Cpf);
        }

        [Fact]
        public void PdfSigningStopsWithAMessageWhenTheUserClosesTheCertificateChoiceWithoutOne()
        {
            // Certificate selection is switched on and the store is named by text, which
            // ParametrosSAJDeTeste parses into StoreName.My and StoreLocation.CurrentUser.
            var parametros = new ParametrosSAJDeTeste('S');
            parametros.Parametros.SelecionarCertificadoPeticao = 'S';
            parametros.Parametros.NomeArmazenamentoCertPeticao = "My";
            parametros.Parametros.LocalArmazenamentoCertPeticao = "CurrentUser";
            // Registers the factory in the current operation context, where GetService hands back
            // the parameter object; Reset in the finally block removes it again.
            OperationContext.Current.Set<ServiceFactory>(new ServicosDeTeste(parametros));

            // The user clicks Cancelar in the certificate choice and answers Yes (Enter) to the question that follows.
            var respondidas = new HashSet<Form>();
            // A Windows Forms timer ticks on the UI message loop, which a modal dialog keeps
            // pumping, so its ticks still run while a dialog is open.
            var relogio = new Timer { Interval = 200 };
            relogio.Tick += (sender, e) =>
            {
                // Each visible modal form is answered once: one with a Cancelar button gets a
                // click on that button, any other gets the Return key.
                var janela = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal && f.Visible && !respondidas.Contains(f));
                if (janela == null) return;
                respondidas.Add(janela);
                var cancelar = janela.Controls.OfType<Button>().FirstOrDefault(b => b.Text == "Cancelar");
                var acao = cancelar != null ? "mousemove --window " + cancelar.Handle.ToInt64() + " 10 10 click 1" : "key Return";
                // The external xdotool process waits half a second, focuses the window by its
                // native handle and then acts; Dispose only frees the Process object and does not
                // wait for it.
                Process.Start(new ProcessStartInfo("xdotool", "sleep 0.5 windowfocus --sync " + janela.Handle.ToInt64() + " " + acao) { UseShellExecute = false }).Dispose();
            };
            var saida = Path.Combine(Path.GetTempPath(), "assinado-" + Guid.NewGuid().ToString("N") + ".pdf");
            relogio.Start();
            try
            {
                // Empty PDF bytes are enough, since the call is expected to stop at the
                // certificate choice with this message; exactly two dialogs, the choice and the
                // question, must have been answered, and no output file written.
                var erro = Assert.Throws<Exception>(() => CertificateHelper.AssinarPdf(new byte[0], saida, "Peticionamento eletrônico", "Procuradoria", "Município", TipoDocumento.PeticaoInicial));
                Assert.Equal("Nenhum certificado digital foi selecionado para assinar o documento.", erro.Message);
                Assert.Equal(2, respondidas.Count);
                Assert.False(File.Exists(saida));
            }
            finally
            {
                relogio.Dispose();
                OperationContext.Reset();
            }
        }

        [Fact]
        public void BatchOfInitialPetitionsClosesTheCourtClientWhenItEnds()
        {
            var parametros = new ParametrosSAJDeTeste('S');
            parametros.Parametros.UrlSAJ = "http://127.0.0.1:9/saj";
            OperationContext.Current.Set<ServiceFactory>(new ServicosDeTeste(parametros));
            try
            {
                var cliente = IntegracaoClientHelper.ObterClient();
                // An empty batch returns 0, and the client obtained before it must be Closed
                // afterwards, so the batch closes that client even with nothing to send.
                Assert.Equal(0, new PeticionamentoServico(null, new ParametroSistemaDeTeste("SP"), parametros).PeticionamentoInicial(new string[0]));
                Assert.Equal(System.ServiceModel.CommunicationState.Closed, cliente.State);
            }
            finally
            {
                OperationContext.Reset();
            }
        }

        private static bool Verifica(XmlDocument documento, X509Certificate2 certificado)
        {
            // Loads the first XML-DSig Signature element and checks it with the given certificate;
            // passing true checks the signature only and skips certificate chain validation.
            var verificador = new SignedXml(documento);
            verificador.LoadXml((XmlElement)documento.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)[0]);
            return verificador.CheckSignature(certificado, true);
        }

        private static PeticionamentoServico NovoPeticionamento(char utilizarIntegracao, string uf)
        {
            return new PeticionamentoServico(null, new ParametroSistemaDeTeste(uf), new ParametrosSAJDeTeste(utilizarIntegracao));
        }

        /// <summary>
        /// A self-signed RSA certificate with its private key, made here, with the given ICP-Brasil
        /// otherName fields (OID, text) in its subject alternative name.
        /// </summary>
        internal static X509Certificate2 CertificadoDeTeste(params Tuple<string, string>[] outrosNomes)
        {
            var geradorChaves = new RsaKeyPairGenerator();
            geradorChaves.Init(new KeyGenerationParameters(new SecureRandom(), 1024));
            AsymmetricCipherKeyPair chaves = geradorChaves.GenerateKeyPair();

            var nome = new X509Name("CN=PROCURADORIA GERAL DO MUNICIPIO TESTE");
            var gerador = new X509V3CertificateGenerator();
            gerador.SetSerialNumber(BigInteger.ValueOf(DateTime.Now.Ticks));
            gerador.SetIssuerDN(nome);
            gerador.SetSubjectDN(nome);
            // Validity runs from one day before to one day after now, in UTC, so the certificate
            // is current while the test uses it.
            gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            gerador.SetNotAfter(DateTime.UtcNow.AddDays(1));
            gerador.SetPublicKey(chaves.Public);
            if (outrosNomes.Length > 0)
            {
                // Each tuple becomes an otherName in the subject alternative name: a sequence of
                // the OID and an explicitly tagged [0] octet string holding the ASCII text.
                gerador.AddExtension(X509Extensions.SubjectAlternativeName, false, new GeneralNames(outrosNomes.Select(x =>
                    new GeneralName(GeneralName.OtherName, new DerSequence(new DerObjectIdentifier(x.Item1),
                        new DerTaggedObject(true, 0, new DerOctetString(Encoding.ASCII.GetBytes(x.Item2))))))
                    .ToArray()));
            }
            var certificado = gerador.Generate(new Asn1SignatureFactory("SHA256WITHRSA", chaves.Private));

            // Key and certificate pass through an in-memory PKCS#12 file so the resulting
            // X509Certificate2 carries the private key for signing; Exportable lets that key be
            // exported.
            var pkcs12 = new Pkcs12StoreBuilder().Build();
            pkcs12.SetKeyEntry("teste", new AsymmetricKeyEntry(chaves.Private), new[] { new X509CertificateEntry(certificado) });
            using (var pfx = new MemoryStream())
            {
                pkcs12.Save(pfx, "teste".ToCharArray(), new SecureRandom());
                return new X509Certificate2(pfx.ToArray(), "teste", X509KeyStorageFlags.Exportable);
            }
        }

        /// <summary>
        /// Supplies a municipality whose state abbreviation is the given UF, which drives the
        /// court-system choice, and a fixed send code of 1.
        /// </summary>
        private class ParametroSistemaDeTeste : IParametroSistemaServico
        {
            private readonly string _uf;

            public ParametroSistemaDeTeste(string uf)
            {
                _uf = uf;
            }

            public int ObterCodigoEnvio()
            {
                return 1;
            }

            public Municipio ObterMunicipio()
            {
                return new Municipio { Nome = "Município", UnidadeFederacao = new UnidadeFederacao { Sigla = _uf } };
            }
        }

        private class ServicosDeTeste : ServiceFactory
        {
            private readonly object _servico;

            public ServicosDeTeste(object servico)
            {
                _servico = servico;
            }

            /// <summary>
            /// Returns the one object it holds for any requested type; the cast throws
            /// InvalidCastException when the requested service is of another type.
            /// </summary>
            public override TService GetService<TService>()
            {
                return (TService)_servico;
            }
        }

        /// <summary>
        /// Obter returns the same ParametrosSAJ instance exposed as Parametros, so settings changed
        /// on it after construction are the ones the code reads.
        /// </summary>
        private class ParametrosSAJDeTeste : IParametrosSAJServico
        {
            public ParametrosSAJDeTeste(char utilizarIntegracao)
            {
                Parametros = new ParametrosSAJ { UtilizarIntegracaoSAJ = utilizarIntegracao };
            }

            public ParametrosSAJ Parametros { get; private set; }

            public ParametrosSAJ Obter()
            {
                return Parametros;
            }

            public StoreLocation CertificadoStoreLocation(string storeLocation)
            {
                // Enum.Parse here is case-sensitive and throws ArgumentException for a name that
                // is not a member.
                return (StoreLocation)Enum.Parse(typeof(StoreLocation), storeLocation);
            }

            public StoreName CertificadoStoreName(string storeName)
            {
                return (StoreName)Enum.Parse(typeof(StoreName), storeName);
            }
        }
    }
}
