/*
 * Polls the court's communication webservice for pending intimations and confirms each one in turn
 * until the court reports none left. ConsultaCienciaIntimacao logs on, sends a signed request and
 * unpacks the reply into a working folder under the application base directory. For each
 * intimation it finds the matching process, signs the ciência PDF, saves the intimation in a unit
 * of work and sends back a zipped confirmation, and the reply to that confirmation carries the
 * next intimation. The zip path and working folder are shared with GerarArquivoCompactado and
 * RemoverArquivosEPasta, which clear them before the first request, on the final reply and when a
 * confirmation is refused.
 */
using FluentNHibernate.Conventions;
using Foundation.Persistence;
using Foundation.Services;
using IXRORA.Core.ServicoSAJ;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;
using IXRORA.Negocio;
using System;
using System.IO;
using System.IO.Compression;

namespace IXRORA.Core
{
    public class IntimacaoServico : IIntimacaoServico
    {
        private const string ARQUIVO_RESPOSTA_INTIMACAO = "Resposta.xml";
        private const string ARQUIVO_CIENCIA = "Ciencia.pdf";

        /// <summary>
        /// Paths are fixed in the constructor. The folder holds the files unpacked from each reply,
        /// including Ciencia.pdf and the response XML.
        /// </summary>
        private string _caminhoZip, _caminhoIntimacao, _caminhoCiencia, _caminhoResposta;

        public IntimacaoServico()
        {
            _caminhoZip = AppDomain.CurrentDomain.BaseDirectory + "Intimacao.zip";
            _caminhoIntimacao = AppDomain.CurrentDomain.BaseDirectory + "Intimacao";
            _caminhoCiencia = _caminhoIntimacao + @"\Ciencia.pdf";
            _caminhoResposta = _caminhoIntimacao + @"\" + ARQUIVO_RESPOSTA_INTIMACAO;
        }
        
        public void ConsultaCienciaIntimacao()
        {
            // Clears leftovers from an earlier run so the first reply unpacks into an empty
            // folder.
            RemoverArquivosEPasta();

            // If logon fails, nothing else happens and the method returns without error.
            if (ServiceContext.GetService<IAutenticacaoServico>().EfetuaLogon(1L, null, null))
            {
                using (var client = IntegracaoClientHelper.ObterClient())
                {
                    var parametroServico = ServiceContext.GetService<IParametroSistemaServico>();
                    var processoServico = ServiceContext.GetService<IProcessoServico>();
                    var intimacao = new Intimacao()
                    {
                        MessageId = new MessageId()
                        {
                            ServiceId = "SolicitacaoIntimacaoCiencia",
                            Version = "1.0",
                            MsgDesc = "Solicitação de intimação confirmando anterior",
                            Code = (long)parametroServico.ObterCodigoEnvio(),
                            FromAddress = "PGE",
                            ToAddress = "TJ",
                            Date = DateTime.Now
                        },
                        MessageBody = new MessageBodyIntimacao()
                    };

                    // Only the MessageBody element is signed. The first request has an empty body
                    // and an empty attachment string, and asks for the next pending intimation.
                    var xmlAssinado = CertificateHelper.AssinarXml(XmlHelper.GerarXml(intimacao), "MessageBody");
                    var resultado = client.SolicitacaoIntimacaoCiencia(xmlAssinado, String.Empty);

                    var intimacaoRetorno = XmlHelper.ExtrairResposta<IntimacaoResposta>(_caminhoIntimacao, _caminhoZip, resultado, _caminhoResposta);

                    // Each pass handles one intimation. The loop ends only by returning on a code
                    // 0 message or by throwing, and the reply to each confirmation becomes the
                    // next intimation to process.
                    while (true)
                    {
                        // A Mensagem in the reply means no intimation came back: code 0 ends the
                        // run with cleanup, and any other code is raised as an error.
                        if (intimacaoRetorno.MessageBody.Resposta.Mensagem != null)
                        {
                            if (intimacaoRetorno.MessageBody.Resposta.Mensagem.Codigo.Equals(0))
                            {
                                RemoverArquivosEPasta();
                                return;
                            }
                            throw new Exception(String.Format("Mensagem de retorno do sistema de comunicação do TJ:{0}{1} - {2}", Environment.NewLine, intimacaoRetorno.MessageBody.Resposta.Mensagem.Codigo, intimacaoRetorno.MessageBody.Resposta.Mensagem.Descricao));
                        }
                        var municipio = parametroServico.ObterMunicipio();
                        if (String.IsNullOrWhiteSpace(intimacaoRetorno.MessageBody.Resposta.NumeroProcesso))
                        {
                            throw new Exception("Número de distribuição do processo não enviado pelo sistema de comunicação do Tgalnovio de Justiça.");
                        }
                        Processo processo = processoServico.ObterPeloNumeroDistribuicao(intimacaoRetorno.MessageBody.Resposta.NumeroProcesso.RemoveSpecialCharacters());
                         
                        if (processo == null)
                        {
                            // An agenda entry is recorded for the unknown process before the error
                            // stops the run.
                            ServiceContext.GetService<IAgendaServico>().CriarCompromissoParaProcessoInexistente(intimacaoRetorno);
                            throw new Exception(String.Format("Processo {0} não encontrado no sistema.", intimacaoRetorno.MessageBody.Resposta.NumeroProcesso.RemoveSpecialCharacters()));
                        }
                                                
                        // Signs Ciencia.pdf in place, so the bytes saved and zipped below are the
                        // signed file.
                        CertificateHelper.AssinarPdf(System.IO.File.ReadAllBytes(_caminhoCiencia), _caminhoCiencia, "Ciência Intimação", "Procuradoria Geral do Municipio", municipio.Nome, TipoDocumento.DocumentoAssinavelSAP, false);
                        
                        var confirmacaoRecebimento = new ConfirmacaoRecebimento()
                        {
                            CodigoAto = Convert.ToInt32(intimacaoRetorno.MessageBody.Resposta.CodigoAto)
                        };

                        // The request object is reused: a fresh send code and date, plus the
                        // confirmation, turn it into the confirmation message, which is signed
                        // again below.
                        intimacao.MessageId.Code = (long)parametroServico.ObterCodigoEnvio();
                        intimacao.MessageId.Date = DateTime.Now;
                        intimacao.MessageBody.ConfirmacaoRecebimento = confirmacaoRecebimento;

                        xmlAssinado = CertificateHelper.AssinarXml(XmlHelper.GerarXml(intimacao), "MessageBody");

                        // Saving and sending share this unit of work. It commits only when the
                        // confirmation reply has no message or a code 0 message, and it rolls back
                        // on any other code.
                        using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
                        {
                            var repositorio = uow.CreateRepository();
                            processoServico.SalvarIntimacao(processo, intimacaoRetorno, System.IO.File.ReadAllBytes(_caminhoCiencia), repositorio);

                            intimacaoRetorno = null;
                            // Zips the working folder and then deletes it, so the folder's next
                            // contents come from the ExtrairResposta call on the confirmation
                            // reply.
                            string arquivoCompactado = GerarArquivoCompactado();
                            resultado = client.SolicitacaoIntimacaoCiencia(xmlAssinado, arquivoCompactado);
                            intimacaoRetorno = XmlHelper.ExtrairResposta<IntimacaoResposta>(_caminhoIntimacao, _caminhoZip, resultado, _caminhoResposta);

                            if (intimacaoRetorno.MessageBody.Resposta.Mensagem != null)
                            {
                                if (!intimacaoRetorno.MessageBody.Resposta.Mensagem.Codigo.Equals(0))
                                {
                                    uow.Rollback();
                                    RemoverArquivosEPasta();
                                    throw new Exception(String.Format("Mensagem de retorno do sistema de comunicação do TJ:{0}{1} - {2}", Environment.NewLine, intimacaoRetorno.MessageBody.Resposta.Mensagem.Codigo, intimacaoRetorno.MessageBody.Resposta.Mensagem.Descricao));
                                }
                            }

                            uow.Commit();
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds the attachment for a confirmation. The reply XML and Teor.zip are removed first,
        /// so the zip carries the rest of the folder, such as the signed Ciencia.pdf. The zip is
        /// then Base64-encoded, and both zip and folder are deleted. File.Delete does not fail when
        /// a file is absent.
        /// </summary>
        private String GerarArquivoCompactado()
        {
            System.IO.File.Delete(_caminhoZip);
            System.IO.File.Delete(_caminhoResposta);
            System.IO.File.Delete(_caminhoIntimacao + @"\Teor.zip");
            ZipFile.CreateFromDirectory(_caminhoIntimacao, _caminhoZip);
            string arquivo = Cryptography.EncodeFileToBase64(_caminhoZip);
            System.IO.File.Delete(_caminhoZip);
            System.IO.Directory.Delete(_caminhoIntimacao, true);
            return arquivo;
        }

        /// <summary>
        /// Checks that each path exists first, so it can run when nothing is left from a previous
        /// call.
        /// </summary>
        private void RemoverArquivosEPasta()
        {
            if (System.IO.File.Exists(_caminhoZip))
            {
                System.IO.File.Delete(_caminhoZip);
            }
                        
            if (System.IO.Directory.Exists(_caminhoIntimacao))
            {
                System.IO.Directory.Delete(_caminhoIntimacao, true);
            }
        }
    }
}
