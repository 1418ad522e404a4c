/*
 * Submits a case's initial petition and later intermediate petitions to the TJ's SAJ web service,
 * then records the outcome. Both public entry points follow the same path: check preconditions,
 * create an envio record, validate, build and sign the request XML, sign each PDF into a per-case
 * working folder, zip that folder and encode it as Base64, log on, call the service, and read the
 * reply that is extracted back into the same folder. If the first reply message has a nonzero
 * code, or any exception occurs, the problem is stored as integration inconsistencies and false is
 * returned. On success, the protocol data, a new andamento and the signed documents read back from
 * disk are saved in one unit of work. The working folder and zip are removed on the reply-error,
 * exception and success paths.
 */
#region

using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using Foundation.Core;
using Foundation.Persistence;
using Foundation.Services;
using Foundation.Specification;
using IXRORA.Core.ServicoSAJ;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;
using IXRORA.Negocio;
using Message = IXRORA.Dominio.SAJ.Webservice.Message;
using MessageBody = IXRORA.Dominio.SAJ.Webservice.MessageBodyPetIni;
using PetitionMsgbody = IXRORA.Dominio.SAJ.Webservice.PetDiversa;

#endregion

namespace IXRORA.Core
{
    public class PeticionamentoSAJServico : IPeticionamentoSAJServico
    {
        #region Campos / Construtor

        /// <summary>
        /// Name of the reply file inside the working folder. Its full path is skipped when signed
        /// files are read back, so every other file there must map to a sent document.
        /// </summary>
        private const string ARQUIVO_RESPOSTA_AJUIZAMENTO = "Resposta.xml";

        /// <summary>
        /// Collaborators injected once through the constructor. Several other services are resolved
        /// per call from ServiceContext instead.
        /// </summary>
        private IProcessoServico _processoServico;
        private IAndamentoServico _andamentoServico;
        private IParametroSistemaServico _parametroSistemaServico;
        private IEnvioServico _envioServico;
        private IPessoaProcessoServico _pessoaProcessoServico;
        private IParametrosSAJServico _parametroSAJServico;

        public PeticionamentoSAJServico(IProcessoServico processoServico, IAndamentoServico andamentoServico,
                                        IParametroSistemaServico parametroSistemaServico, IEnvioServico envioServico,
                                        IPessoaProcessoServico pessoaProcessoServico, IParametrosSAJServico parametrosSAJServico)
        {
            _processoServico = processoServico;
            _andamentoServico = andamentoServico;
            _parametroSistemaServico = parametroSistemaServico;
            _envioServico = envioServico;
            _pessoaProcessoServico = pessoaProcessoServico;
            _parametroSAJServico = parametrosSAJServico;
        }

        #endregion

        #region Métodos

        /// <summary>
        /// Returns true only when the TJ accepted the case and the result was committed. It returns
        /// false when the case is already filed, validation fails, logon fails, the TJ rejects the
        /// case or any exception occurs.
        /// </summary>
        public bool PeticionamentoInicial(Processo processo)
        {
            // Resolved before the try so the catch block can record the exception through the same
            // service.
            var inconsistenciaServico = ServiceContext.GetService<IInconsistenciaIntegracaoServico>();

            // The working folder is BaseDirectory\Processos\<Codigo>. For example, case 123 uses
            // ...\Processos\123 and ...\Processos\123.zip beside it. Both paths are built before
            // the try so the catch can clean them up.
            var processoCaminho = AppDomain.CurrentDomain.BaseDirectory + @"Processos\" +
                                  processo.Codigo;

            var processoCaminhoZip = processoCaminho + ".zip";

            // Declared outside the try so the catch can attach the generated XML, when there is
            // one, to the recorded inconsistency.
            var processoXml = string.Empty;

            try
            {
                var andamentoAjuizado = _andamentoServico.ObterPeloTipoAtoEProcesso(processo.Codigo, TipoAto.AjuizamentoProcesso);

                var processosJuntados = ServiceContext.GetService<IProcessosJuntadosServico>().ObterTodosJuntadosPorCodigoProcesso(processo.Codigo, "AN");

                // Goes on only for a case not yet filed: no ajuizamento andamento, no distribution
                // number, nothing returned for joined cases with "AN", and either an envio code of
                // 0 or RejeitadoTJ other than 'N'. For example, CodigoEnvio 15 with RejeitadoTJ
                // 'N' skips the block and ends with false.
                if (andamentoAjuizado == null && processo.NumeroDistribuicao == null &&
                    (processo.CodigoEnvio == 0 || processo.RejeitadoTJ != 'N') && !processosJuntados.Any())
                {
                    var pessoas = _pessoaProcessoServico.ObterAutorReuPeloCodigoProcesso(processo.Codigo);

                    var certidoes = ServiceContext.GetService<ICertidaoServico>().ObterPeloProcesso(processo);

                    var inconsistencias = new List<InconsistenciaIntegracaoSAJ>();

                    // Validation only appends to the shared list; invalid data throws nothing
                    // here.
                    ValidarProcessoPeticionamentoInicial(processo, pessoas, certidoes, inconsistencias);

                    // The envio is created before the inconsistency check, so a new envio code is
                    // requested even when validation then fails. The XML and the logon below read
                    // processo.CodigoEnvio.Value.
                    _envioServico.CriarEnvio(processo, _parametroSistemaServico.ObterCodigoEnvio());

                    if (inconsistencias.Any())
                    {
                        inconsistenciaServico.SalvarInconsistencias(processo, inconsistencias,
                                                                    FaseIntegracao.PeticionamentoInicial);
                        return false;
                    }

                    // The XML is built only after validation passes. A null Orgao, Foro, Area,
                    // TipoAcao or Assunto along its navigation chain throws and ends in the catch.
                    processoXml = GerarXmlIntegracao(processo, pessoas, certidoes);

                    var documentosProcesso = ServiceContext.GetService<IDocumentoProcessoServico>()
                                                          .ObterPetInicialCDAPeloCodigoProcesso(processo.Codigo);

                    var processoDir = Directory.CreateDirectory(processoCaminho);

                    // Filled by AssinarDocumentosECompactar with NumeroSequencia mapped to the
                    // signed file path. It is used later to match files in the folder back to
                    // their documents.
                    var caminhoArquivos = new Dictionary<int, string>();
                    var processoZip = AssinarDocumentosECompactar(processo, documentosProcesso, processoCaminho,
                                                                  caminhoArquivos, processoCaminhoZip, processoDir);

                    // Logon uses the envio code created above. A false result ends the call with
                    // false.
                    if (!ServiceContext.GetService<IAutenticacaoServico>()
                                      .EfetuaLogon(processo.CodigoEnvio.Value, processo.Codigo, FaseIntegracao.PeticionamentoInicial))
                        return false;
                    
                    var client = IntegracaoClientHelper.ObterClient();
                    // Any communication failure comes back as a plain Exception carrying only the
                    // message, and the catch below records it.
                    var processoRespostaZip = AjuizarProcesso(processoXml, processoZip, client);

                    var pathArqResposta = processoCaminho + "\\" + ARQUIVO_RESPOSTA_AJUIZAMENTO;

                    // The folder was emptied after compaction, so the files read back below are
                    // those this step places there, together with the reply file at
                    // pathArqResposta.
                    var resposta = XmlHelper.ExtrairResposta<Message>(processoCaminho, processoCaminhoZip, processoRespostaZip, pathArqResposta);

                    // Only the first message decides the outcome, with code 0 meaning accepted. An
                    // empty message list throws an index error, which the catch records.
                    if (!resposta.MessageBody.Resposta.Mensagens[0].Codigo.Equals(0))
                    {
                        // Prefixes each TJ message in place so stored inconsistencies can be told
                        // apart from local validation errors.
                        foreach (
                            var mensagem in resposta.MessageBody.Resposta.Mensagens)
                            mensagem.Descricao = string.Format("Retorno TJ: {0}", mensagem.Descricao);

                        inconsistenciaServico.SalvarInconsistencias(processo, resposta.MessageBody.Resposta.Mensagens,
                                                                    FaseIntegracao.PeticionamentoInicial,
                                                                    xmlDadosEnvio: processoXml);
                        RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip);
                        return false;
                    }

                    // The TJ protocol becomes the distribution number, and DataHora is converted
                    // using the current culture. With NumeroDistribuicao set and RejeitadoTJ 'N',
                    // the entry gate blocks any later resubmission.
                    processo.NumeroDistribuicao = resposta.MessageBody.Resposta.Protocolo;
                    processo.DataDistribuicao = Convert.ToDateTime(resposta.MessageBody.Resposta.DataHora);
                    processo.RejeitadoTJ = 'N';

                    // Fase.Value below throws if the configured initial-petition phase is null;
                    // the catch then records that exception.
                    processo.Fase = ServiceContext.GetService<IParametrosSAJServico>().Parametros.CodigoFasePeticaoInicial;

                    // This andamento takes its dates from the local clock. The intermediate
                    // petition path uses the TJ's DataHora instead.
                    var andamento = new Andamento
                        {
                            CodigoProcesso = processo.Codigo,
                            NumeroSequencia = _andamentoServico.ObterProximaSequenciaPorProcesso(processo.Codigo),
                            Descricao = "Peticionamento Inicial Eletrônico",
                            DataInicio = DateTime.Now,
                            DataUltimoMovimento = DateTime.Now,
                            TipoAto = TipoAto.AjuizamentoProcesso,
                            CodigoFase = processo.Fase.Value
                        };

                    var ocorrenciaCertidao = ServiceContext.GetService<IOcorrenciaCertidaoServico>().GeraOcorrenciasProcessoAjuizado(processo, certidoes);

                    // Replaces each document's bytes with the file now on disk. A path missing
                    // from the map makes First throw, so nothing is committed and the catch
                    // records the error.
                    foreach (var arquivo in processoDir.GetFiles())
                    {
                        if (arquivo.FullName != pathArqResposta)
                        {
                            var numeroSequencia = caminhoArquivos.First(x => x.Value == arquivo.FullName).Key;
                            documentosProcesso.First(x => x.NumeroSequencia == numeroSequencia).Arquivo =
                                File.ReadAllBytes(arquivo.FullName);
                        }
                    }

                    // Removing earlier initial-petition inconsistencies and saving the case,
                    // andamento, documents and ocorrencias share one repository, so they commit
                    // together or not at all.
                    using (var unitOfWork = UnitOfWorkContext.CreateNew())
                    {
                        var repositorio = unitOfWork.CreateRepository();

                        inconsistenciaServico.RemoverInsconsistenciasPeloProcesso(processo.Codigo,
                                                                                  FaseIntegracao.PeticionamentoInicial, repositorio);

                        _processoServico.SalvarProcessoAjuizado(processo, andamento, documentosProcesso,
                                                                ocorrenciaCertidao, repositorio);
                        unitOfWork.Commit();
                    }
                    // Files are removed only after the commit succeeds.
                    RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip);

                    return true;
                }
            }
            catch (Exception e)
            {
                // Any exception becomes a single inconsistency carrying its message.
                var inconsistencia = new List<InconsistenciaIntegracaoSAJ>
                    {
                        new InconsistenciaIntegracaoSAJ { Mensagem = e.Message }
                    };

                // The XML is attached only when it was generated before the failure.
                inconsistenciaServico.SalvarInconsistencias(processo, inconsistencia,
                                                            FaseIntegracao.PeticionamentoInicial,
                                                            xmlDadosEnvio: String.IsNullOrWhiteSpace(processoXml)
                                                                               ? null
                                                                               : processoXml);

                RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip);
                return false;
            }

            // Reached only when the entry gate condition is false.
            return false;
        }

        /// <summary>
        /// Efetua a chamada ao serviço de ajuizamento e devolve a resposta
        /// </summary>
        /// <param name="processoXml"></param>
        /// <param name="zipEncoded"></param>
        /// <param name="client"></param>
        /// <returns></returns>
        private string AjuizarProcesso(string processoXml, string zipEncoded, ServicoPJPortTypeClient client)
        {
            // Logs the full exception and rethrows a new Exception that carries only the original
            // message. The original exception is not attached as an inner exception.
            try
            {
                return client.ajuizar(processoXml, zipEncoded);
            }
            catch (Exception e)
            {
                LogHelper.EscreverLogErro(String.Format("Falha na comunicação com SAJ (Pet. Inicial) {0}", e));
                throw new Exception(String.Format("Falha na comunicação com SAJ: {0}", e.Message));
            }
        }

        /// <summary>
        /// Realiza o peticionamento intermediario referente a Petição Intermediária
        /// </summary>
        /// <param name="peticao"></param>
        public bool PeticionamentoIntermediario(PetIntermediariaSAJ peticao)
        {
            // Thrown before the try, so a null petition propagates to the caller instead of being
            // recorded.
            if (peticao == null)
                throw new ArgumentNullException("Informe a petição intermediária");

            // Stays null until loaded from the petition; the catch passes whatever value it holds
            // by then.
            Processo processo = null;
            // The working folder is BaseDirectory\Peticoes\<peticao.Codigo>, with the zip beside
            // it.
            var processoCaminho = AppDomain.CurrentDomain.BaseDirectory + @"Peticoes\" + peticao.Codigo;
            var processoCaminhoZip = processoCaminho + ".zip";

            var peticaoIntermediariaXml = String.Empty;

            try
            {
                processo = peticao.DocumentoProcesso.Processo;
                // A case not yet distributed, or a petition already marked Enviado, returns false
                // with nothing recorded.
                if (processo.NumeroDistribuicao == null || peticao.Status == (int) PeticaoIntermediariaStatus.Enviado)
                    return false;
                
                // Sets processo.CodigoEnvio and peticao.Envio before validation. The XML Code and
                // the logon both read them later.
                CriarEnvio(processo, peticao);

                var inconsistencias = new List<InconsistenciaIntegracaoSAJ>();

                // At most one of these two messages is added, because Foro is checked only when
                // Orgao exists.
                if (processo.Orgao == null)
                {
                    inconsistencias.Add(new InconsistenciaIntegracaoSAJ
                        {
                            Mensagem = "Deve ser informado o Órgão do processo"
                        });
                }

                else if (processo.Orgao.Foro == null)
                {
                    inconsistencias.Add(new InconsistenciaIntegracaoSAJ
                        {
                            Mensagem = "Deve ser informado o Código TJ equivalente ao Órgão"
                        });
                }


                if (inconsistencias.Any())
                {
                    // This overload stores the messages and marks the petition Erro. No files
                    // exist yet at this point.
                    TratarErro(peticao, processo, inconsistencias, null);
                    return false;
                }

                var anexos = ServiceContext.GetService<IDocumentoProcessoServico>()
                                          .ObterAnexosPetIntermediariaPeloCodigo(peticao.Codigo);

                var autorPrincipal = _pessoaProcessoServico.ObterAutorPrincipalPeloCodigoProcesso(processo.Codigo);

                // The XML is built before the main document is added to anexos. Its Documentos
                // list therefore holds only the attachments, while the main file is named in
                // NomePeticao.
                peticaoIntermediariaXml = GerarXmlPetDiversa(processo, peticao, autorPrincipal, anexos);

                var processoDir = Directory.CreateDirectory(processoCaminho);

                var caminhoArquivos = new Dictionary<int, string>();

                // The zip holds the main petition document plus every attachment.
                anexos.Add(peticao.DocumentoProcesso);

                var processoZip = AssinarDocumentosECompactar(processo, anexos, processoCaminho,
                                                              caminhoArquivos, processoCaminhoZip, processoDir);

                if (!ServiceContext.GetService<IAutenticacaoServico>()
                    .EfetuaLogon(processo.CodigoEnvio.Value,processo.Codigo, FaseIntegracao.PeticionamentoIntermediario))
                    return false;

                var client = IntegracaoClientHelper.ObterClient();

                var processoRespostaZip = RealizarPeticionamentoIntermediario(peticaoIntermediariaXml,
                                                                          processoZip, client);

                var pathArqResposta = processoCaminho + "\\" + ARQUIVO_RESPOSTA_AJUIZAMENTO;

                var resposta = XmlHelper.ExtrairResposta<Message>(processoCaminho, processoCaminhoZip,
                                                               processoRespostaZip,
                                                               pathArqResposta);

                // As in the initial flow, only the first message's code decides the outcome.
                if (!resposta.MessageBody.Resposta.Mensagens[0].Codigo.Equals(0))
                {
                    // This overload prefixes the TJ messages, stores them, marks the petition Erro
                    // and removes the working files.
                    TratarErro(peticao, processo, processoCaminho, processoCaminhoZip, resposta, peticaoIntermediariaXml);
                    return false;
                }

                // The andamento description is the TJ protocol, and both dates are parsed from the
                // TJ's DataHora with DateTime.Parse.
                var andamento = new Andamento
                    {
                        CodigoProcesso = processo.Codigo,
                        NumeroSequencia = _andamentoServico.ObterProximaSequenciaPorProcesso(processo.Codigo),
                        Descricao = resposta.MessageBody.Resposta.Protocolo,
                        DataInicio = DateTime.Parse(resposta.MessageBody.Resposta.DataHora),
                        DataUltimoMovimento = DateTime.Parse(resposta.MessageBody.Resposta.DataHora),
                        TipoAto = TipoAto.PeticionamentoIntermediario,
                        CodigoFase =  ServiceContext.GetService<IParametrosSAJServico>().Parametros.CodigoFasePeticaoIntermediaria
                    };

                // Because anexos now includes the main document, its bytes are also replaced by
                // the file read back. An unmatched path makes First throw into the catch.
                foreach (var arquivo in processoDir.GetFiles())
                {
                    if (arquivo.FullName != pathArqResposta)
                    {
                        var numeroSequencia = (caminhoArquivos.First(x => x.Value == arquivo.FullName).Key);
                        anexos.First(x => x.NumeroSequencia == numeroSequencia).Arquivo =
                            File.ReadAllBytes(arquivo.FullName);
                    }
                }
                // TratarSucesso saves through this repository and deletes the working files before
                // Commit runs.
                using (var unitOfWork = UnitOfWorkContext.CreateNew())
                {
                    var repositorio = unitOfWork.CreateRepository();

                    TratarSucesso(peticao, resposta, processo, anexos, processoCaminho, processoCaminhoZip, andamento, repositorio);

                    unitOfWork.Commit();
                }

                return true;

            }
            catch(Exception e)
            {
                var inconsistencia = new List<InconsistenciaIntegracaoSAJ>
                    {
                        new InconsistenciaIntegracaoSAJ { Mensagem = e.Message }
                    };

                // Records the exception message against this petition's document and marks the
                // petition Erro.
                TratarErro(peticao, processo, inconsistencia,
                           String.IsNullOrWhiteSpace(peticaoIntermediariaXml) ? null : peticaoIntermediariaXml);

                // Cleanup is needed here because the static TratarErro overload never touches
                // files.
                RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip);

                return false;
            }
        }
        
        /// <summary>
        /// Efetua a chamada ao serviço de peticionamento intermediario e devolve a resposta
        /// </summary>
        /// <param name="peticaoXml"></param>
        /// <param name="zipEncoded"></param>
        /// <param name="client"></param>
        /// <returns></returns>
        private string RealizarPeticionamentoIntermediario(string peticaoXml, string zipEncoded, ServicoPJPortTypeClient client)
        {
            // Same wrapping as AjuizarProcesso: the full exception is logged and only its message
            // is rethrown.
            try
            {
                return client.peticionarIntermediariaDiversa(peticaoXml, zipEncoded);
            }
            catch (Exception e)
            {
                LogHelper.EscreverLogErro(String.Format("Falha na comunicação com SAJ (Pet. Intermediaria) {0}", e));
                throw new Exception(String.Format("Falha na comunicação com SAJ: {0}", e.Message));
            }
        }

        #region Métodos Compartilhados
       
        /// <summary>
        /// Assina cada documento de acordo com seu tipo e compacta em formato zip para envio ao TJ
        /// </summary>
        /// <param name="processo"></param>
        /// <param name="documentos"></param>
        /// <param name="processoCaminho"></param>
        /// <param name="caminhoArquivos"></param>
        /// <param name="processoCaminhoZip"></param>
        /// <param name="processoDir"></param>
        /// <returns></returns>
        private string AssinarDocumentosECompactar(Processo processo, IEnumerable<DocumentoProcesso> documentos,
                                                   string processoCaminho,
                                                   Dictionary<int, string> caminhoArquivos, string processoCaminhoZip,
                                                   DirectoryInfo processoDir)
        {
            // Fetched once; its Nome goes into every signature made in this call.
            var municipio = _parametroSistemaServico.ObterMunicipio();

            foreach (var documento in documentos)
            {
                // The file name depends on the document type: CDA and initial petition use names
                // derived from the case, and any other type uses the document's own
                // intermediate-petition name.
                var arquivo = processoCaminho + "\\";
                if (documento.TipoDocumento.Equals(TipoDocumento.CertidaoDivida))
                    arquivo += processo.NomeArquivoCDA();

                else if (documento.TipoDocumento.Equals(TipoDocumento.PeticaoInicial))
                    arquivo += processo.NomeArquivoPeticaoInicial();
                else
                    arquivo += documento.NomeArquivoPeticaoIntermediaria();
                
                
                // Dictionary.Add throws on a repeated NumeroSequencia, so sequences must be unique
                // among the documents passed in.
                caminhoArquivos.Add(documento.NumeroSequencia, arquivo);

                // The signing helper receives the stored bytes and the target path. The compaction
                // below packs whatever the folder then holds.
                CertificateHelper.AssinarPdf(documento.Arquivo, arquivo, "Peticionamento eletrônico",
                                             "Procuradoria Geral do Municipio", municipio.Nome,
                                             documento.TipoDocumento,false);

            }

            // ZipFile.CreateFromDirectory throws if the zip file already exists, so a leftover zip
            // from an earlier run makes this call fail.
            ZipFile.CreateFromDirectory(processoCaminho, processoCaminhoZip);

            // This Base64 string is the payload sent to the service together with the signed XML.
            var processoZip = Cryptography.EncodeFileToBase64(processoCaminhoZip);

            // The directory is kept but emptied, and the zip file is deleted. Later steps expect
            // the folder to hold only what the reply extraction puts there.
            foreach (var f in processoDir.GetFiles())
                f.Delete();

            File.Delete(processoCaminhoZip);

            return processoZip;
        }

        /// <summary>
        /// Remove arquivos do processo de ajuizamento do filesystem
        /// </summary>
        /// <param name="processoCaminho"></param>
        /// <param name="processoCaminhoZip"></param>
        private void RemoverArquivosAjuizamento(string processoCaminho, string processoCaminhoZip)
        {
            // Deletes the folder recursively when present. File.Delete does not throw for a
            // missing file, so calling this after the zip was already deleted does not fail for
            // that reason.
            if (Directory.Exists(processoCaminho))
                Directory.Delete(processoCaminho, true);
            File.Delete(processoCaminhoZip);
        }

        #endregion

        #region Métodos Petição Inicial

        /// <summary>
        /// Valida um processo antes do envio de peticionamento inicial, valida também pessoas e suas endereços, e as certidões
        /// </summary>
        /// <param name="processo"></param>
        /// <param name="pessoas"></param>
        /// <param name="certidoes"></param>
        /// <param name="inconsistencias"></param>
        private void ValidarProcessoPeticionamentoInicial(Processo processo, IEnumerable<PessoaProcesso> pessoas,
                                                          IEnumerable<Certidao> certidoes,
                                                          IList<InconsistenciaIntegracaoSAJ> inconsistencias)
        {
            // Each specification is configured once and then reused. Every validation result is
            // converted and appended to the same list, so one call can report problems from the
            // case, every party, every address and every certificate.
            var especificacao = new ProcessoSAJEspecificacao();
            especificacao.Configure();
            especificacao.Validate(processo)
                         .EntityValidationToInconsistenciaIntegracao(processo, inconsistencias);

            var pessoaEspecificacao = new PessoaSAJEspecificacao();
            pessoaEspecificacao.Configure();

            var enderecoEspecificacao = new EnderecoSAJEspecificacao();
            enderecoEspecificacao.Configure();

            foreach (var pessoaProcessoCorrente in pessoas)
            {
                pessoaEspecificacao.Validate(pessoaProcessoCorrente.Pessoa)
                                   .EntityValidationToInconsistenciaIntegracao(processo, inconsistencias);

                foreach (var endereco in pessoaProcessoCorrente.Pessoa.Enderecos)
                {
                    enderecoEspecificacao.Validate(endereco)
                                         .EntityValidationToInconsistenciaIntegracao(processo, inconsistencias);
                }
            }

            var certidaoEspecificacao = new CertidaoSAJEspecificacao();
            certidaoEspecificacao.Configure();

            foreach (var certidao in certidoes)
            {
                certidaoEspecificacao.Validate(certidao)
                                     .EntityValidationToInconsistenciaIntegracao(processo, inconsistencias);
            }
        }

        /// <summary>
        /// Gera o xml de integração de acordo com o processo e as pessoas passados
        /// </summary>
        /// <param name="processo"></param>
        /// <param name="pessoas"></param>
        /// <param name="certidoes"></param>
        /// <returns></returns>
        private string GerarXmlIntegracao(Processo processo, IEnumerable<PessoaProcesso> pessoas,
                                          IEnumerable<Certidao> certidoes)
        {
            // Values are sent without formatting. A null anywhere along these navigation chains
            // throws a NullReferenceException, which the caller's catch records.
            var processoEnvioSAJ = new ProcessoWS
                {
                    Foro = processo.Orgao.Foro.Codigo,
                    ValorCausa = processo.ValorCausa.ConverterParaStringSemFormatacao(),
                    NomePeticaoInicial = processo.NomeArquivoPeticaoInicial(),
                    Competencia = processo.Area.Competencia.Codigo,
                    Classe = processo.TipoAcao.Classe.Codigo,
                    AssuntoPrincipal = processo.Assunto.AssuntoSAJ.Codigo,
                    Partes = new PartesAtivasPassivas()
                };

            // Only principal parties are added, split into active and passive sides.
            MontarEstruturaPartesAtivasEPassivas(processoEnvioSAJ, pessoas);

            MontarEstruturaCDAs(processoEnvioSAJ, certidoes, processo.NomeArquivoCDA());

            // Code carries the envio code created earlier; Date is the local time at which the XML
            // is built.
            var ajuizamentoSAJ = new Ajuizamento
                {
                    MessageId = new MessageId
                        {
                            ServiceId = "Ajuizamento",
                            Version = "1.0",
                            MsgDesc = "Ajuizamento",
                            Code = processo.CodigoEnvio.Value,
                            FromAddress = "PGE",
                            ToAddress = "TJ",
                            Date = DateTime.Now
                        },
                    MessageBody = new MessageBody
                        {
                            Processo = processoEnvioSAJ
                        }
                };

            // The serialized message is passed to the signing helper together with the element
            // name "MessageBody".
            return CertificateHelper.AssinarXml(XmlHelper.GerarXml(ajuizamentoSAJ), "MessageBody");
        }

        /// <summary>
        /// Monta a estrutura de pessoas passivas e ativas e adiciona à estrutura de processo que será enviada ao TJ
        /// Critério para determinar passiva ou ativa é o tipo de pessoa
        /// </summary>
        /// <param name="processoWs"></param>
        /// <param name="pessoas"></param>
        private void MontarEstruturaPartesAtivasEPassivas(ProcessoWS processoWs, IEnumerable<PessoaProcesso> pessoas)
        {
            // Numbers parties across both sides in visit order. For example, a principal author
            // then a principal defendant become parties 1 and 2.
            var codigo = 1;

            foreach (var itemAtual in pessoas)
            {
                // Parties that are not principal are skipped and consume no number.
                if (itemAtual.EhPrincipal())
                {
                    var pessoa = new PessoaWS
                    (itemAtual.Pessoa.Nome, itemAtual.Pessoa.Genero(), itemAtual.Pessoa.TipoPessoa());

                    // Only the first address is sent; a party with no address makes First throw.
                    var endereco = itemAtual.Pessoa.Enderecos.First();

                    var pessoaWs = pessoa;
                    var enderecoWs = new EnderecoWS
                        {
                            Logradouro = endereco.LocalExtra == "S" ? endereco.NomeLogradouro : endereco.Logradouro.Nome,
                            Numero = endereco.NumeroImovel,
                            Bairro = endereco.Bairro,
                            CEP = endereco.CEP == null ? null : endereco.CEP.ToString(),
                            Complemento = endereco.Complemento,
                            Municipio = endereco.Municipio.Nome,
                            UF = endereco.Municipio.UnidadeFederacao.Sigla
                        };
                    // pessoaWs and pessoa are the same object, so the address is set on the party
                    // sent below.
                    pessoaWs.Endereco = enderecoWs;

                    // A document is attached only when CpfCnpj is positive and the nature field is
                    // not blank. 'F' means CPF, and any other value means CNPJ.
                    if (itemAtual.Pessoa.CpfCnpj > 0)
                    {
                        if (!string.IsNullOrWhiteSpace(itemAtual.Pessoa.NaturezaJuridica.ToString()))
                        {
                            pessoa.Documento = new DocumentoWS()
                            {
                                Numero = itemAtual.Pessoa.CpfCnpj.ConverterCpfCnpjParaStringFormatado(itemAtual.Pessoa.NaturezaJuridica),
                                Tipo = itemAtual.Pessoa.NaturezaJuridica == 'F' ? "CPF" : "CNPJ"
                            };
                        }
                    }

                    // The number is consumed before the side check. A principal party whose type
                    // is none of the four listed still uses a number but is added to neither list.
                    var parte = new Parte(codigo++, pessoa);

                    if (itemAtual.TipoPessoa == (int) TipoPessoaProcesso.Autor ||
                        itemAtual.TipoPessoa == (int) TipoPessoaProcesso.Exequente)
                        processoWs.Partes.PartesAtivas.Add(parte);

                    else if (itemAtual.TipoPessoa == (int) TipoPessoaProcesso.Reu ||
                             itemAtual.TipoPessoa == (int) TipoPessoaProcesso.Executado)
                        processoWs.Partes.PartesPassivas.Add(parte);
                }
            }
        }

        /// <summary>
        /// Monta a estrutura de Cda, CDA que será enviada ao TJ.
        /// E adiciona à certidão um TdiWs (Termo de Inscrição) para a Cda que esteja montando
        /// </summary>
        /// <param name="processoWs"></param>
        /// <param name="certidoes"></param>
        /// <param name="nomeArquivoCDA"></param>
        private void MontarEstruturaCDAs(ProcessoWS processoWs, IEnumerable<Certidao> certidoes,
                                         string nomeArquivoCDA)
        {
            foreach (var certidao in certidoes)
            {
                // Original and updated amounts come from the debt service, one lookup per
                // certificate.
                var valoresCertidao =
                    ServiceContext.GetService<ITributoDebitoServico>().ObterValoresCertidao(certidao);
                // Every CDA entry refers to the same file name, the single CDA file produced for
                // the case.
                var cda = new CDA(certidao.NumeroCertidao, certidao.DataEmissao,
                                  valoresCertidao.ValorOriginal.ConverterParaStringSemFormatacao(),
                                  valoresCertidao.ValorAtualizado.ConverterParaStringSemFormatacao(),
                                  nomeArquivoCDA);

                // The inscription term reuses the number, date and value already stored on this
                // CDA object.
                cda.AdicionarTermoInscricao(cda.Numero, cda.DataAtualizacaoNonSerialize, cda.Valor);

                processoWs.CDAs.Add(cda);
            }
        }

        #endregion

        #region Métodos Petição Intermediária

        /// <summary>
        /// Cria um envio para inserir posteriormente os dados da Petição Intermediária
        /// </summary>
        /// <param name="processo"></param>
        /// <param name="peticao"></param>
        private void CriarEnvio(Processo processo, PetIntermediariaSAJ peticao)
        {
            // Each call takes a new envio code and saves the record immediately, outside any unit
            // of work.
            var idEnvio = _parametroSistemaServico.ObterCodigoEnvio();
            var envio = new Envio(idEnvio, processo.Codigo, processo.Codigo,
                                  DateTime.Now, 0, 1);

            _envioServico.Salvar(envio);

            // The XML MessageId Code and the logon later read these values from the case and the
            // petition.
            processo.CodigoEnvio = envio.CodigoEnvio;
            peticao.Envio = envio;
        }

        /// <summary>
        /// Trata o erro após a execução da integração (Salva o erro e atualiza o status da Pet. Intermediária)
        /// </summary>
        /// <param name="peticao"></param>
        /// <param name="processo"></param>
        /// <param name="inconsistencias"></param>
        /// <param name="xmlDadosEnvio"></param>
        private static void TratarErro(PetIntermediariaSAJ peticao, Processo processo,
                                       List<InconsistenciaIntegracaoSAJ> inconsistencias, string xmlDadosEnvio)
        {
            // Saved outside any unit of work and tied to the petition's main document sequence, so
            // errors stay linked to this petition. This overload removes no files.
            ServiceContext.GetService<IInconsistenciaIntegracaoServico>()
                      .SalvarInconsistencias(processo, inconsistencias, FaseIntegracao.PeticionamentoIntermediario,
                                             peticao.DocumentoProcesso.NumeroSequencia, xmlDadosEnvio);

            peticao.Status = (int) PeticaoIntermediariaStatus.Erro;
            ServiceContext.GetService<IPeticionamentoIntermediarioServico>().Salvar(peticao);
        }

        /// <summary>
        /// Gera o xml para envio de peticionamento intermediario de acordo com os dados de Processo e a Peticao Intermediaria
        /// </summary>
        /// <param name="processo"></param>
        /// <param name="petIntermediaria"></param>
        /// <param name="autorPrincipal"></param>
        /// <returns></returns>
        private string GerarXmlPetDiversa(Processo processo, PetIntermediariaSAJ petIntermediaria, PessoaProcesso autorPrincipal, IEnumerable<DocumentoProcesso> documentosAnexos)
        {
            // Processo is the distribution number, which the caller has already checked is not
            // null.
            var processoWS = new PeticaoWS
                {
                    Foro = processo.Orgao.Foro.Codigo,
                    NomePeticao = petIntermediaria.DocumentoProcesso.NomeArquivoPeticaoIntermediaria(),
                    Processo = processo.NumeroDistribuicao,
                    Tipo = petIntermediaria.TipoDiversa.Codigo
                };

            // The requester's name is null when the case has no principal author.
            var partesWS = new PartesWS
                {                    
                    Parte = new ParteWS
                        {
                            Tipo = "Solicitante",
                            Nome = autorPrincipal != null  ? autorPrincipal.Pessoa.Nome : null
                        }
                };

            // One entry per attachment, typed by its SAJ document type code.
            var documentos = new List<IXRORA.Dominio.SAJ.Webservice.Documento>();
            foreach (var documentoAnexo in documentosAnexos)
            {
                var documento = new IXRORA.Dominio.SAJ.Webservice.Documento
                    {
                        Nome = documentoAnexo.NomeArquivoPeticaoIntermediaria(),
                        Tipo = documentoAnexo.TipoDocumentoSAJ.Codigo
                    };

                documentos.Add(documento);
            }

            // Code carries the envio code that CriarEnvio has just set on the case.
            var peticionamentoSAJ = new PetitionMsgbody
                {
                    MessageId = new MessageId
                        {
                            ServiceId = "PetDiversa",
                            Version = "1.0",
                            MsgDesc = "Peticionamento de Intermediárias Diversas",
                            Code = processo.CodigoEnvio.Value,
                            FromAddress = "PGE",
                            ToAddress = "TJ",
                            Date = DateTime.Now
                        },
                    MessageBody = new MessageBodyPetInter
                        {
                            Peticao = processoWS,
                            Partes = partesWS,
                            Documentos = documentos.Any() ? documentos : null
                        }
                };

            return CertificateHelper.AssinarXml(XmlHelper.GerarXml(peticionamentoSAJ), "MessageBody");
        }

        /// <summary>
        /// Trata o erro após a execução da integração (Salva o erro e atualiza o status da Pet. Intermediária
        /// </summary>
        /// <param name="peticao"></param>
        /// <param name="processo"></param>
        /// <param name="peticaoCaminho"></param>
        /// <param name="peticaoCaminhoZip"></param>
        /// <param name="resposta"></param>
        /// <param name="xmlDadosEnvio"></param>
        private void TratarErro(PetIntermediariaSAJ peticao, Processo processo, string peticaoCaminho, string peticaoCaminhoZip, Message resposta, string xmlDadosEnvio)
        {
            // Mutates the reply messages in place before they are stored.
            foreach (
                            var mensagem in resposta.MessageBody.Resposta.Mensagens)
                mensagem.Descricao = string.Format("Retorno TJ: {0}", mensagem.Descricao);

            ServiceContext.GetService<IInconsistenciaIntegracaoServico>()
                          .SalvarInconsistencias(processo, resposta.MessageBody.Resposta.Mensagens,
                                                 FaseIntegracao.PeticionamentoIntermediario, peticao.DocumentoProcesso.NumeroSequencia, xmlDadosEnvio);

            // The status and the removal of files happen after the inconsistencies are saved; none
            // of this runs inside a unit of work.
            peticao.Status = (int)PeticaoIntermediariaStatus.Erro;
            ServiceContext.GetService<IPeticionamentoIntermediarioServico>().Salvar(peticao);
            RemoverArquivosAjuizamento(peticaoCaminho, peticaoCaminhoZip);
        }


        /// <summary>
        /// Trata o sucesso após a execução da integração (Atualiza os registros necessários para permitir reutilização da Pet. Intermediária)
        /// </summary>
        /// <param name="peticao"></param>
        /// <param name="resposta"></param>
        /// <param name="processo"></param>
        /// <param name="documentos"></param>
        /// <param name="peticaoCaminho"></param>
        /// <param name="peticaoCaminhoZip"></param>
        /// <param name="andamento"></param>
        /// <param name="repository"></param>
        private void TratarSucesso(PetIntermediariaSAJ peticao, Message resposta, Processo processo,
                                   IList<DocumentoProcesso> documentos, string peticaoCaminho, string peticaoCaminhoZip,
                                   Andamento andamento, IRepository repository)
        {
            // Only inconsistencies for this document's sequence are removed, through the caller's
            // repository, so they commit with the rest.
            ServiceContext.GetService<IInconsistenciaIntegracaoServico>()
                          .RemoverInsconsistenciasPeloProcesso(processo.Codigo,
                                                               FaseIntegracao.PeticionamentoIntermediario, repository, peticao.DocumentoProcesso.NumeroSequencia);

            // Status Enviado makes any later PeticionamentoIntermediario call for this petition
            // return false early.
            peticao.Status = (int) PeticaoIntermediariaStatus.Enviado;
            peticao.DataHoraProtocolo = DateTime.Parse(resposta.MessageBody.Resposta.DataHora);
            peticao.Protocolo = resposta.MessageBody.Resposta.Protocolo;

            // Saves the petition, andamento and documents through the same repository; the caller
            // commits afterwards.
            ServiceContext.GetService<IPeticionamentoIntermediarioServico>().Salvar(peticao, processo, andamento, documentos, repository);

            // Files are deleted before the caller's Commit. If the commit then fails, the catch
            // records the error with the files already gone.
            RemoverArquivosAjuizamento(peticaoCaminho, peticaoCaminhoZip);
        }
        #endregion

        #endregion
    }
}
