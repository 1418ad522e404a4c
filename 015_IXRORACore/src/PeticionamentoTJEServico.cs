/*
 * Sends an electronic initial petition for a Processo to the court's intercommunication web
 * service and records the outcome locally. PeticionamentoInicial first checks that the process has
 * not already been filed. It then loads the people and certificates, validates them and creates an
 * Envio, and stops with stored inconsistencies if validation fails. Otherwise the Montar* helpers
 * build the request tree: a header with CDA parameters, subject and priority, signed documents,
 * and one polo per main party with its lawyers and related persons. AjuizarProcesso sends the
 * request. A rejected reply or any exception is saved as an inconsistency, with the request XML
 * when one was built. An accepted reply is persisted by TratarSucessoPetInicial in a single unit
 * of work.
 */
using IXRORA.Core.ServicoTJE;
using IXRORA.Dominio;
using IXRORA.Negocio;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using FluentNHibernate.Utils;
using Foundation.Core.Security;
using Foundation.Persistence;
using Foundation.Services;

using Foundation.Specification;

namespace IXRORA.Core
{
    /// <summary>
    /// Holds only the injected service references; every call builds its data fresh, and some
    /// services are resolved on demand through ServiceContext instead of the constructor.
    /// </summary>
    public class PeticionamentoTJEServico : IPeticionamentoTJEServico
    {
        private readonly IAndamentoServico _andamentoServico;
        private readonly IPessoaProcessoServico _pessoaProcessoServico;
        private readonly IEnvioServico _envioServico;
        private readonly IParametroSistemaServico _parametroSistemaServico;
        private readonly IProcessoServico _processoServico;
        private readonly IParametrosSAJServico _parametrosSAJServico;
        private readonly IDocumentoProcessoServico _documentoProcessoServico;
        private readonly IInconsistenciaIntegracaoServico _inconsistenciaIntegracaoServico;
        private readonly IDebitoCertidaoServico _debitoCertidaoServico;
        private readonly IFundamentoLegalTributoServico _fundamentoLegalTributoServico;
        private readonly IFundamentoLegalAcrescimoServico _fundamentoLegalAcrescimoServico;

        /// <summary>
        /// Stores each dependency as given with no null checks, so a missing service only fails
        /// when a method first uses it.
        /// </summary>
        public PeticionamentoTJEServico(IAndamentoServico andamentoServico, IPessoaProcessoServico pessoaProcessoServico, 
            IEnvioServico envioServico, IParametroSistemaServico parametroSistemaServico, 
            IProcessoServico processoServico, IParametrosSAJServico parametrosSAJServico,
            IDocumentoProcessoServico documentoProcessoServico, IInconsistenciaIntegracaoServico inconsistenciaIntegracaoServico,
            IDebitoCertidaoServico debitoCertidaoServico, IFundamentoLegalTributoServico fundamentoLegalTributoServico,
            IFundamentoLegalAcrescimoServico fundamentoLegalAcrescimoServico)
        {
            _andamentoServico = andamentoServico;
            _pessoaProcessoServico = pessoaProcessoServico;
            _envioServico = envioServico;
            _parametroSistemaServico = parametroSistemaServico;
            _processoServico = processoServico;
            _parametrosSAJServico = parametrosSAJServico;
            _documentoProcessoServico = documentoProcessoServico;
            _inconsistenciaIntegracaoServico = inconsistenciaIntegracaoServico;
            _debitoCertidaoServico = debitoCertidaoServico;
            _fundamentoLegalTributoServico = fundamentoLegalTributoServico;
            _fundamentoLegalAcrescimoServico = fundamentoLegalAcrescimoServico;
        }
       #region Provenientes do TJ

        /// <summary>
        /// Returns true only when the court accepted the petition and the result was saved. Every
        /// other path returns false, including exceptions, which are caught and stored as
        /// inconsistencies rather than rethrown.
        /// </summary>
        public bool PeticionamentoInicial(Processo processo)
        {
            // Declared outside the try so the catch block can serialize whatever request was
            // assembled before the failure; while it is still null, no XML is stored.
            ServicoTJE.tipoEntregarManifestacaoProcessual dados = null;
            try
            {
                var andamentoPeticionamentoInicial = _andamentoServico.ObterPeloTipoAtoEProcesso(processo.Codigo, TipoAto.PeticaoInicial);
                // Any joined process returned for this code with the "AN" argument blocks filing
                // in the guard below.
                var juntadas = ServiceContext.GetService<IProcessosJuntadosServico>().ObterTodosJuntadosPorCodigoProcesso(processo.Codigo, "AN");

                // Proceeds only when there is no initial-petition andamento, no distribution
                // number and no joined process, and either CodigoEnvio is 0 or RejeitadoTJ is
                // anything but 'N'. Example: CodigoEnvio 5 with RejeitadoTJ 'N' returns false,
                // while the same process with any other RejeitadoTJ value continues.
                if (!(andamentoPeticionamentoInicial == null && processo.NumeroDistribuicao == null && (processo.CodigoEnvio == 0 || processo.RejeitadoTJ != 'N') && !juntadas.Any()))
                    return false;

                var pessoas = _pessoaProcessoServico.ObterTodosPeloCodigoProcesso(processo.Codigo);
                var certidoes = ServiceContext.GetService<ICertidaoServico>().ObterPeloCodigoProcesso(processo.Codigo);

                var inconsistencias = new List<InconsistenciaIntegracaoSAJ>();

                ValidarProcessoPeticionamentoInicial(processo, pessoas, inconsistencias);
                // The envio is created after validation has run but before its result is checked,
                // so it is created even when the inconsistency branch below stops the flow.
                _envioServico.CriarEnvio(processo, _parametroSistemaServico.ObterCodigoEnvio());

                if (inconsistencias.Any())
                {
                    // Validation problems are stored under the PeticionamentoInicial phase and
                    // nothing is sent to the court.
                    _inconsistenciaIntegracaoServico.SalvarInconsistencias(processo, inconsistencias, FaseIntegracao.PeticionamentoInicial);
                    return false;
                }

                var documentos = _documentoProcessoServico.ObterPetInicialCDAPeloCodigoProcesso(processo.Codigo);
                dados = MontarEstruturaPetInicial(processo, pessoas, documentos, certidoes);

                var client = IntegracaoTJEClientHelper.ObterClient();

                // Communication errors come back from AjuizarProcesso as a new Exception and end
                // up in the catch block below.
                var retorno = AjuizarProcesso(dados, client);

                if (!retorno.sucesso)
                {
                    // A rejected reply stores the court's message, prefixed with "Retorno TJ:",
                    // together with the XML of the request that was sent.
                    _inconsistenciaIntegracaoServico.SalvarInconsistencia(processo, string.Format("Retorno TJ: {0}", retorno.mensagem), FaseIntegracao.PeticionamentoInicial, XmlHelper.GerarXml(dados));
                    return false;
                }

                // Persists the distribution data from the accepted reply; an exception thrown
                // while saving still leads to the catch block and a false result.
                TratarSucessoPetInicial(processo, retorno, null);
                return true;

            }
            catch (Exception e)
            {
                // Only the exception message is kept as the inconsistency text.
                var inconsistencias = new List<InconsistenciaIntegracaoSAJ>
                    {
                        new InconsistenciaIntegracaoSAJ {Mensagem = e.Message}
                    };

                _inconsistenciaIntegracaoServico.SalvarInconsistencias(processo, inconsistencias, FaseIntegracao.PeticionamentoInicial, null, dados == null ? null : XmlHelper.GerarXml(dados));
                return false;
            }

        }
   
        
        #endregion

        #region Métodos Auxiliares Peticionamento Inicial

        /// <summary>
        /// Logs the full exception text and rethrows a new Exception that carries only the original
        /// message, which PeticionamentoInicial then records.
        /// </summary>
        private static tipoEntregarManifestacaoProcessualResposta AjuizarProcesso(tipoEntregarManifestacaoProcessual dados, servicointercomunicacao222Client client)
        {
            try
            {
                return client.entregarManifestacaoProcessual(dados);
            }
            catch (Exception exception)
            {
                LogHelper.EscreverLogErro(string.Format("Falha na comunicação com TJE (Pet. Inicial) {0}", exception));
                throw new Exception(string.Format("Falha na comunicação com TJE: {0}", exception.Message));
            }
            
        }

        /// <summary>
        /// Copies the distribution number and date from the reply onto the process, clears the
        /// rejection flag and sets the initial-petition phase. It then builds a new andamento and a
        /// receipt document and saves them in one unit of work.
        /// </summary>
        private void TratarSucessoPetInicial(Processo processo, tipoEntregarManifestacaoProcessualResposta retorno, IEnumerable<DocumentoProcesso> documentos)
        {
            // First throws InvalidOperationException when the reply has no NUMERO_PROCESSO
            // parameter, leaving the process unsaved.
            processo.NumeroDistribuicao = retorno.parametro.First(x => x.nome == "NUMERO_PROCESSO").valor;
            // dataOperacao must match the yyyyMMddHHmmss pattern exactly, otherwise ParseExact
            // throws FormatException before anything is written.
            processo.DataDistribuicao = DateTime.ParseExact(retorno.dataOperacao, "yyyyMMddHHmmss", CultureInfo.InvariantCulture);
            processo.RejeitadoTJ = 'N';
            // Fase has to be set here because the andamento below reads processo.Fase.Value; a
            // null configured phase would throw at that point.
            processo.Fase = _parametrosSAJServico.Parametros.CodigoFasePeticaoInicial;

            var andamentoPetInicial = new Andamento
            {
                CodigoProcesso = processo.Codigo,
                NumeroSequencia = _andamentoServico.ObterProximaSequenciaPorProcesso(processo.Codigo),
                Descricao = "Peticionamento Inicial Eletrônico",
                DataInicio = DateTime.Now,
                DataUltimoMovimento = DateTime.Now,
                TipoAto = TipoAto.PeticaoInicial,
                CodigoFase = processo.Fase.Value
            };

            // The receipt bytes returned by the court become the stored file of a new process
            // document with the next sequence number.
            var documentoProcessoPetInicial = new DocumentoProcesso
            {
                CodigoProcesso = processo.Codigo,
                NumeroSequencia = _documentoProcessoServico.ObterProximaSequenciaPeloProcesso(processo.Codigo),
                Descricao = "Recibo de entrega da manifestação processual",
                DataGravacao = DateTime.Now,
                Arquivo = retorno.recibo
            };

            var certidoes = ServiceContext.GetService<ICertidaoServico>().ObterPeloProcesso(processo);
            // Occurrences for the filed process are generated before the unit of work and handed
            // to SalvarProcessoAjuizado so they are saved with the process.
            var ocorrenciaCertidaos = ServiceContext.GetService<IOcorrenciaCertidaoServico>().GeraOcorrenciasProcessoAjuizado(processo, certidoes);
            // All three writes share the same repository, and Commit is reached only after each of
            // them has returned.
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                var repository = unitOfWork.CreateRepository();
                // Earlier initial-petition inconsistencies for this process are cleared in the
                // same transaction that records the success.
                _inconsistenciaIntegracaoServico.RemoverInsconsistenciasPeloProcesso(processo.Codigo, FaseIntegracao.PeticionamentoInicial, repository);
                _processoServico.SalvarProcessoAjuizado(processo, andamentoPetInicial, new List<DocumentoProcesso>(), ocorrenciaCertidaos, repository);
                _documentoProcessoServico.Salvar(documentoProcessoPetInicial, repository);
                unitOfWork.Commit();
            }
            
        }

        /// <summary>
        /// Appends to the caller's list instead of returning a result: entity validation messages
        /// come first, then the manifestante check.
        /// </summary>
        private void ValidarProcessoPeticionamentoInicial(Processo processo, IEnumerable<PessoaProcesso> pessoas, List<InconsistenciaIntegracaoSAJ> inconsistencias)
        {
           // Configure must run before Validate so the specification has its rules loaded.
           var validacao = new ProcessoTJEEspecificacao();
           validacao.Configure();
           EntityValidationHelper.EntityValidationToInconsistenciaIntegracao(processo, validacao.Validate(processo), inconsistencias);

            // Uses the first PessoaProcesso whose Cliente is "S" and requires its Pessoa to have
            // at least one TJEManifestantes entry, since MontarEstruturaPetInicial sends the first
            // one's credentials.
            if (!pessoas.FirstOrDefault(x => x.Cliente == "S").Pessoa.TJEManifestantes.Any())
                inconsistencias.Add(new InconsistenciaIntegracaoSAJ { Mensagem = "Deve ser informado o manifestante do processo.", Processo = processo });

        }

        /// <summary>
        /// Builds the request object first and fills cabecalho.polo at the end, once every party
        /// has been converted.
        /// </summary>
        private tipoEntregarManifestacaoProcessual MontarEstruturaPetInicial(Processo processo, IEnumerable<PessoaProcesso> pessoas,
            IEnumerable<DocumentoProcesso> documentos, IEnumerable<Certidao> certidoes)
        {

            var cabecalho = new tipoCabecalhoProcesso
                {
                    numero = "00000000000000000000",
                    competencia = processo.Area.Competencia.Codigo,
                    competenciaSpecified = true,
                    codigoLocalidade = processo.Orgao.Foro.Codigo.ToString(),
                    nivelSigilo = processo.NivelSigilo == null ? 0 : processo.NivelSigilo.TJENivelSigilo.Codigo,
                    prioridade = MontarEstruturaPrioridade(processo.Prioridade),
                    valorCausa = Convert.ToDouble(processo.ValorCausa),
                    valorCausaSpecified = true,
                    assunto = MontarEstruturaAssuntosTJE(processo),
                    classeProcessual = 1116,
                    outroParametro = MontarEstruturaDadosCDA(certidoes)
                };

            var pessoaDependencia = pessoas.FirstOrDefault(x => x.Cliente == "S");

            var dados = new tipoEntregarManifestacaoProcessual
                        {
                            idManifestante = pessoaDependencia.Pessoa.TJEManifestantes.First().Identificador,
                            senhaManifestante = CriptografiaTORRAVO.Descriptografar(pessoaDependencia.Pessoa.TJEManifestantes.First().Senha, "CHAVE_CRIPTOGRAFIA"),
                            Item = cabecalho,
                            documento = MontarEstruturaDocumentosTJE(documentos),
                            parametros = new[]
                                {
                                    new tipoParametro
                                        {
                                            // The only request-level parameter; its value comes
                                            // from the configured TJEMotivoGRERJAusente code.
                                            nome = "MOTIVO_GRERJ_AUSENTE",
                                            valor = _parametrosSAJServico.Parametros.TJEMotivoGRERJAusente.Codigo
                                           
                                        }
                                },
                                dataEnvio = DateTime.Now.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture)
                        };

            var polos = new List<tipoPoloProcessual>();

            // Only TipoPessoa codes 1, 2, 14 and 15 become parties; DefinePolo maps 1 and 14 to AT
            // and 2 and 15 to PA.
            var pessoasRelacionadas = pessoas.Where(x => x.TipoPessoa == 1 || x.TipoPessoa == 2 || x.TipoPessoa == 14 || x.TipoPessoa == 15);

            foreach (var pessoaProcesso in pessoasRelacionadas)
            {
                var tipoPolo = new tipoPoloProcessual();
                DefinePolo(tipoPolo, pessoaProcesso.TipoPessoa);
                var pessoa = MontarEstruturaPessoaTJE(pessoaProcesso);
                var parte = new tipoParte
                                {
                                    assistenciaJudiciaria = pessoaProcesso.ParteProcesso == null ? false : pessoaProcesso.ParteProcesso.AssistenciaJudiciaria,
                                    assistenciaJudiciariaSpecified = true,
                                    intimacaoPendente = pessoaProcesso.ParteProcesso != null && pessoaProcesso.ParteProcesso.IntimacaoPendente ? 1 : 0,
                                    intimacaoPendenteSpecified = true,
                                    Item = pessoa,
                                    advogado = MontarEstruturaAdvogadosTJE(pessoas, tipoPolo),
                                    pessoaProcessualRelacionada = MontarEstruturaPessoaProcessualRelacionada(pessoas, tipoPolo)
                                };

                tipoPolo.parte = new[] { parte };

                polos.Add(tipoPolo);
            }

            // cabecalho is already referenced by dados.Item, so assigning the polos here completes
            // the request that is returned.
            cabecalho.polo = polos.ToArray();

            return dados;
        }

        /// <summary>
        /// Adds two parameters per certificate, DADOS_CDA and BASE_LEGAL, in certificate order, and
        /// returns null instead of an empty array when there are none.
        /// </summary>
        private tipoParametro[] MontarEstruturaDadosCDA(IEnumerable<Certidao> certidoes)
        {
            var parametros = new List<tipoParametro>();

            var _debitoTributoServico = ServiceContext.GetService<ITributoDebitoServico>();
            foreach (var certidao in certidoes)
            {
                var vlrs = _debitoTributoServico.ObterValoresCertidao(certidao);

                parametros.Add(new tipoParametro
                {
                    nome = "DADOS_CDA",
                    valor = string.Format("{0}_{1}_R$_{2}_{3}",
                            certidao.NumeroCertidao.ToString().PadLeft(6, '0'), certidao.Ano, vlrs.ValorAtualizado.ConverterParaStringComSeparadorDecimal(), vlrs.ValorUFIR.ConverterParaStringComSeparadorDecimal())
                });

                parametros.Add(new tipoParametro
                {
                    nome = "BASE_LEGAL",
                    valor = MontarBaseLegalCertidao(certidao)
                });

            }

            if (!parametros.Any())
                return null;

            return parametros.ToArray();

        }
        /// <summary>
        /// Writes one "Tributo description - fato gerador" line per tax fundamento, each ending
        /// with a newline, and then an optional acréscimos line. The result is an empty string when
        /// neither exists.
        /// </summary>
        private string MontarBaseLegalCertidao(Certidao certidao)
        {
            var debitoCertidao = _debitoCertidaoServico.ObterPelaCertidao(certidao);
            var fundamentosLegaisTributo = _fundamentoLegalTributoServico.ObterPelaCertidaoEDebito(certidao, debitoCertidao);

            var strFundamentoLegal = new StringBuilder();

            foreach (var fundamentoLegal in fundamentosLegaisTributo)
                strFundamentoLegal.AppendFormat("Tributo {0} - {1} {2}", fundamentoLegal.Tributo.Descricao, fundamentoLegal.FatoGerador, Environment.NewLine);

            // The acréscimo fundamento is looked up by the inscription date of the certificate's
            // debit; when none is found, the acréscimos line is omitted.
            var fundamentoLegalAcrescimo = _fundamentoLegalAcrescimoServico.ObterPelaDataInscricao(debitoCertidao.DataInscricao);

            if (fundamentoLegalAcrescimo != null)
                strFundamentoLegal.AppendFormat("Acréscimos - Correção: {0}, Multa: {1}, Juros: {2}", fundamentoLegalAcrescimo.FatoGeradorCorrecao, fundamentoLegalAcrescimo.FatoGeradorMulta, fundamentoLegalAcrescimo.FatoGeradorJuros);

            return strFundamentoLegal.ToString();
        }

        /// <summary>
        /// Each document is signed into a PDF, read back as content and then signed again at the
        /// XML level. The order matters: conteudo must be set before the XML signature is computed
        /// over it. Returns null when there are no documents.
        /// </summary>
        private tipoDocumento[] MontarEstruturaDocumentosTJE(IEnumerable<DocumentoProcesso> documentos)
        {
            var documentosTJE = new List<tipoDocumento>();

            var municipio =  _parametroSistemaServico.ObterMunicipio();

            foreach (var documento in documentos)
            {
                // Without a TipoDocumentoSAJ the CNJ type falls back to "58" and the local type to
                // "14"; with one, the CNJ code is used only when it has a value.
                var codigoTipoDocumentoCNJ = documento.TipoDocumentoSAJ == null ? (short?)null : documento.TipoDocumentoSAJ.CodigoTipoDocumentoCNJ;
                var documentoTJE = new tipoDocumento
                                       {
                                           idDocumento = documento.NumeroSequencia.ToString(),
                                           tipoDocumento1 = codigoTipoDocumentoCNJ.HasValue ? codigoTipoDocumentoCNJ.ToString() : "58",
                                           nivelSigilo = documento.NivelSigilo == null ? 0 : documento.NivelSigilo.TJENivelSigilo.Codigo,
                                           nivelSigiloSpecified = true,
                                           descricao = documento.Descricao,
                                           tipoDocumentoLocal = documento.TipoDocumentoSAJ != null ? documento.TipoDocumentoSAJ.Codigo.ToString() : "14",
                                       };

                // The folder under the application base directory is created on first use, and the
                // same documentoAssinado.pdf path is overwritten for every document and read back
                // right after signing.
                var caminhoPdf = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DocumentosAssinados");

                if (!Directory.Exists(caminhoPdf))
                {
                    Directory.CreateDirectory(caminhoPdf);
                }

                caminhoPdf = Path.Combine(caminhoPdf, "documentoAssinado.pdf");

                CertificateHelper.AssinarPdf(documento.Arquivo, caminhoPdf, "Peticionamento eletrônico", "Procuradoria Geral do Municipio", municipio.Nome, documento.TipoDocumento, false);

                documentoTJE.conteudo = File.ReadAllBytes(caminhoPdf);

                // The signature is computed over the serialized tipoDocumento while assinatura is
                // still unset, so it covers the identifiers, sigilo, description and the signed
                // PDF bytes.
                documentoTJE.assinatura = new[] { CertificateHelper.ComputarAssinaturaTJE(XmlHelper.GerarXml(documentoTJE)) };

                documentosTJE.Add(documentoTJE);
            }

            if (!documentosTJE.Any())
                return null;

            return documentosTJE.ToArray();
        }

        /// <summary>
        /// Sends a single principal subject built from the process subject's description and its
        /// AssuntoSAJ code and parent national code.
        /// </summary>
        private tipoAssuntoProcessual[] MontarEstruturaAssuntosTJE(Processo processo)
        {
            return new[]
                   {
                       new tipoAssuntoProcessual
                           {
                               principal = true,
                               Item = new tipoAssuntoLocal {codigoAssunto = processo.Assunto.AssuntoSAJ.Codigo, descricao = processo.Assunto.Descricao, codigoPaiNacional = processo.Assunto.AssuntoSAJ.CodigoAssuntoPaiNacional}
                           }
                   };
        }
        
        /// <summary>
        /// Polo AT takes persons with TipoPessoa 3, and any other polo, including an unset one,
        /// takes TipoPessoa 4. Each lawyer's OAB number comes from its Advogado record. intimacao
        /// is true only when a representante link exists and is marked preferential for intimation.
        /// Returns null when no lawyer matches.
        /// </summary>
        private tipoRepresentanteProcessual[] MontarEstruturaAdvogadosTJE(IEnumerable<PessoaProcesso> pessoasRelacionadas, tipoPoloProcessual polo)
        {
            int[] tiposPessoa;

            if (polo.polo == modalidadePoloProcessual.AT)
                tiposPessoa = new[] { 3 };
            else
                tiposPessoa = new[] { 4 };

            var _advogadoServico = ServiceContext.GetService<IAdvogadoServico>();
            var _representanteProcessoServico = ServiceContext.GetService<IRepresentanteProcessoServico>();

            var representantes = new List<tipoRepresentanteProcessual>();

            foreach (var pessoaProcesso in pessoasRelacionadas.Where(x => x.TipoPessoa.In(tiposPessoa)).ToList())
            {
                var advogado = _advogadoServico.ObterPelaPessoa(pessoaProcesso.Pessoa.Codigo);
                var representanteProcesso = _representanteProcessoServico.ObterPelaPessoaEProcesso(pessoaProcesso.CodigoPessoa, pessoaProcesso.CodigoProcesso);
                representantes.Add(new tipoRepresentanteProcessual
                {
                    nome = pessoaProcesso.Pessoa.Nome,
                    inscricao = advogado.NumeroOAB,
                    numeroDocumentoPrincipal = ConverteCpfCnpj(pessoaProcesso.Pessoa),
                    intimacao = representanteProcesso != null && representanteProcesso.PreferencialParaIntimacao,
                    tipoRepresentante = modalidadeRepresentanteProcessual.A,
                    endereco = MontarEstruturaEnderecoTJE(pessoaProcesso.Pessoa.Enderecos)
                });
            }

            if (!representantes.Any())
                return null;

            return representantes.ToArray();
        }

        /// <summary>
        /// The identity document is included only when NumeroIdentidade is non-empty.
        /// DataNascimento equal to DateTime.MinValue is treated as absent. NaturezaJuridica 'F'
        /// means fisica and anything else juridica, and only Nacionalidade 1 is sent as "BR".
        /// </summary>
        private tipoPessoa MontarEstruturaPessoaTJE(PessoaProcesso pessoa)
        {
            var documentos = new List<tipoDocumentoIdentificacao>();

            if (!string.IsNullOrEmpty(pessoa.Pessoa.NumeroIdentidade))
                documentos.Add(new tipoDocumentoIdentificacao
                {
                    codigoDocumento = pessoa.Pessoa.NumeroIdentidade,
                    emissorDocumento = pessoa.Pessoa.EstadoIdentidade,
                    tipoDocumento = modalidadeDocumentoIdentificador.CI,
                });

            var tipoPessoa = new tipoPessoa
                {
                    nome = pessoa.Pessoa.Nome,
                    sexo = DefineModalidadeGeneroPessoa(pessoa.Pessoa.Sexo),
                    dataNascimento = pessoa.Pessoa.DataNascimento.Equals(DateTime.MinValue) ? null : pessoa.Pessoa.DataNascimento.ToString("yyyyMMddHHmmss", CultureInfo.InvariantCulture),
                    nomeGenitor = pessoa.Pessoa.NomePai,
                    nomeGenitora = pessoa.Pessoa.NomeMae,
                    numeroDocumentoPrincipal = ConverteCpfCnpj(pessoa.Pessoa),
                    tipoPessoa1 = pessoa.Pessoa.NaturezaJuridica.Equals('F') ? tipoQualificacaoPessoa.fisica : tipoQualificacaoPessoa.juridica,
                    estadoNatural = pessoa.Pessoa.SiglaEstadoNatal,
                    nacionalidade = pessoa.Pessoa.Nacionalidade.Equals(1) ? "BR" : null,
                    documento = documentos.Any() ? documentos.ToArray() : null,
                    endereco = MontarEstruturaEnderecoTJE(pessoa.Pessoa.Enderecos)
                };

            return tipoPessoa;
        }

        /// <summary>
        /// A zero CpfCnpj gives an empty string. Otherwise 'J' persons are formatted to 14 digits
        /// and all others to 11. Example: 1234567 for a non-'J' person becomes "00001234567".
        /// </summary>
        private string ConverteCpfCnpj(Pessoa pessoa)
        {
            if (pessoa.CpfCnpj == decimal.Zero)
                return String.Empty;

            return !pessoa.NaturezaJuridica.Equals('J') ? pessoa.CpfCnpj.ToString("00000000000").PadLeft(11, '0') : pessoa.CpfCnpj.ToString("00000000000000").PadLeft(14, '0');
        }

        /// <summary>
        /// An address with a positive municipality code, a logradouro code and a segment number is
        /// sent in structured form from PosicaoLogradouro and Municipio. Any other address uses its
        /// free-text fields, without city or state. CEP is zero-padded to eight digits, so 12345
        /// becomes "00012345". Returns null for no addresses.
        /// </summary>
        private tipoEndereco[] MontarEstruturaEnderecoTJE(IEnumerable<Endereco> enderecos)
        {
            var enderecosTJE = new List<tipoEndereco>();

            foreach (var endereco in enderecos)
            {
                if (endereco.CodigoMunicipio > 0 && endereco.CodigoLogradouro != null && endereco.NumeroSegmento != null)
                {
                    enderecosTJE.Add(new tipoEndereco
                                         {
                                             logradouro = endereco.PosicaoLogradouro.Logradouro.Nome,
                                             cep = endereco.PosicaoLogradouro.CEP.ToString().PadLeft(8, '0'),
                                             bairro = endereco.PosicaoLogradouro.Bairro.Nome,
                                             cidade = endereco.Municipio.Nome,
                                             estado = endereco.Municipio.UnidadeFederacao.Sigla,
                                             pais = "BR"
                                         });
                }
                else
                {
                    enderecosTJE.Add(new tipoEndereco
                    {
                        logradouro = endereco.NomeLogradouro,
                        cep = endereco.CEP.ToString().PadLeft(8, '0'),
                        bairro = endereco.Bairro,
                        pais = "BR"
                    });
                }
            }

            if (!enderecosTJE.Any())
                return null;

            return enderecosTJE.ToArray();
        }

        /// <summary>
        /// Maps polo AT to relationship 1 and PA to 2, and anything else to 0. It then keeps
        /// persons whose ParteProcesso has that relationship and whose TipoPessoa is 5, 6 or 10.
        /// Returns null when none match.
        /// </summary>
        public tipoParte[] MontarEstruturaPessoaProcessualRelacionada(IEnumerable<PessoaProcesso> pessoas, tipoPoloProcessual polo)
        {
            var pessoasRelacionadasTJE = new List<tipoParte>();

            var relacionamentoParte = 0;

            if (polo.polo.Equals(modalidadePoloProcessual.AT))
                relacionamentoParte = 1;
            else if (polo.polo.Equals(modalidadePoloProcessual.PA))
                relacionamentoParte = 2;
           
            foreach (var pessoa in pessoas.Where(x => x.ParteProcesso != null && x.ParteProcesso.RelacionamentoParte == relacionamentoParte && (x.TipoPessoa == 5 || x.TipoPessoa == 6 || x.TipoPessoa == 10)))
            {
                var pessoaTJE = MontarEstruturaPessoaTJE(pessoa);

                tipoParte ptr = new tipoParte
                                    {
                                        assistenciaJudiciaria = pessoa.ParteProcesso == null ? false : pessoa.ParteProcesso.AssistenciaJudiciaria,
                                        assistenciaJudiciariaSpecified = true,
                                        intimacaoPendente = pessoa.ParteProcesso != null && pessoa.ParteProcesso.IntimacaoPendente ? 1 : 0,
                                        intimacaoPendenteSpecified = true,
                                        Item = pessoaTJE
                                    };

                // Sets the relationship kind from TipoPessoa after the part is built, since the
                // part object itself holds no person type.
                DefineModalidadeRelacionamentoProcessual(ptr, pessoa);

                pessoasRelacionadasTJE.Add(ptr);
            }

            if (!pessoasRelacionadasTJE.Any())
                return null;

            return pessoasRelacionadasTJE.ToArray();
        }
        
        /// <summary>
        /// 'F' and 'M' map directly, and any other character, including blank, maps to D.
        /// </summary>
        private modalidadeGeneroPessoa DefineModalidadeGeneroPessoa(char sexo)
        {
            switch (sexo)
            {
                case 'F':
                    return modalidadeGeneroPessoa.F;
                case 'M':
                    return modalidadeGeneroPessoa.M;
                default:
                    return modalidadeGeneroPessoa.D;
            }
        }

        /// <summary>
        /// Other codes leave the polo object untouched, so its polo is not marked as specified.
        /// </summary>
        private void DefinePolo(tipoPoloProcessual polo, int tipoPessoa)
        {
            switch (tipoPessoa)
            {
                case 1:
                case 14:
                    polo.polo = modalidadePoloProcessual.AT;
                    polo.poloSpecified = true;
                    break;
                case 2:
                case 15:
                    polo.polo = modalidadePoloProcessual.PA;
                    polo.poloSpecified = true;
                    break;
            }
        }

        /// <summary>
        /// TipoPessoa 5 and 6 become TF and 10 becomes AT; any other code leaves the relationship
        /// unspecified.
        /// </summary>
        private void DefineModalidadeRelacionamentoProcessual(tipoParte parte, PessoaProcesso pessoa)
        {
            if (pessoa.TipoPessoa == 5 || pessoa.TipoPessoa == 6)
            {
                parte.relacionamentoProcessual = modalidadeRelacionamentoProcessual.TF;
                parte.relacionamentoProcessualSpecified = true;
            }
            else if(pessoa.TipoPessoa == 10)
            {
                parte.relacionamentoProcessual = modalidadeRelacionamentoProcessual.AT;
                parte.relacionamentoProcessualSpecified = true;
            }
            
        }

        /// <summary>
        /// Codes 1 to 4 each map to a single-label array, while null or any other value returns
        /// null so no priority is sent.
        /// </summary>
        private string[] MontarEstruturaPrioridade(byte? prioridade)
        {
            if (!prioridade.HasValue) return null;

            switch (prioridade.Value)
            {
                case 1:
                    return new[] {"IDOSO" };
                case 2:
                    return new[] {"RÉU PRESO"};
                case 3:
                    return new[] {"DEFICIENTE FÍSICO" };
                case 4:
                    return new[] {"ANTECIPACAO DE TUTELA" };
                default:
                    return null;
            }
        }
        #endregion
    }
}
