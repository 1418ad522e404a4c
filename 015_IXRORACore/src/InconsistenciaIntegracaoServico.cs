/*
 * Records integration failures for a process in the database and marks the process as failed for
 * the given phase. Each recording overload opens its own unit of work and first deletes the
 * inconsistencies already stored for the same process, phase and document sequence number. It then
 * saves the new ones, flags the process as rejected when the phase is the initial petition,
 * updates the process, sets the integration status to Falhou and commits. Commit comes last, so an
 * exception earlier, such as malformed XML in ConvertToXmlDocument, leaves the unit uncommitted.
 * The int overloads look the process up and do nothing when it is not found.
 */
using Foundation.Persistence;
using Foundation.Services;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;
using IXRORA.Negocio;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml;

namespace IXRORA.Core
{
    public class InconsistenciaIntegracaoServico : IInconsistenciaIntegracaoServico
    {
        /// <summary>
        /// This replaces rather than appends: two calls for the same process, phase and sequence
        /// number keep only the second call's messages. Three messages produce three rows, each
        /// with its own parsed copy of xmlDadosEnvio because the conversion runs inside the loop.
        /// </summary>
        public void SalvarInconsistencias(Processo processo, Mensagem[] mensagens, FaseIntegracao fase, int? numeroSeqDocProcesso = null, string xmlDadosEnvio = null)
        {            
            using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
            {
                var persistenceService = uow.CreateRepository();

                RemoverInsconsistenciasPeloProcesso(processo.Codigo, fase, persistenceService, numeroSeqDocProcesso);
                
                foreach (Mensagem mensagem in mensagens)
                {
                    var inconsistencia = persistenceService.Create<InconsistenciaIntegracaoSAJ>();
                    inconsistencia.CodigoEnvio = processo.CodigoEnvio;
                    inconsistencia.Processo = processo;
                    inconsistencia.CodigoErro = mensagem.Codigo;
                    inconsistencia.Mensagem = mensagem.Descricao;
                    inconsistencia.FaseIntegracao = fase.Descricao;
                    inconsistencia.NumeroSequenciaDocProcesso = numeroSeqDocProcesso;
                    inconsistencia.XMLDadosEnvio = ConvertToXmlDocument(xmlDadosEnvio);
                    persistenceService.Save(inconsistencia);
                }

                if (fase == FaseIntegracao.PeticionamentoInicial)
                {
                    processo.RejeitadoTJ = 'S';
                }

                // The process update and the status record go through the same repository, so they
                // are committed together with the inconsistencies.
                persistenceService.Update(processo);
                SalvarStatusIntegracaoSAJ(processo, fase, persistenceService);
                uow.Commit();
            }
        }

        /// <summary>
        /// No sequence number or XML is passed on, so removal targets inconsistencies stored with a
        /// null sequence number.
        /// </summary>
        public void SalvarInconsistencias(int codigoProcesso, Mensagem[] mensagens, FaseIntegracao fase)
        {
            var processo = ServiceContext.GetService<IProcessoServico>().ObterPeloCodigo(codigoProcesso);
            if (processo != null)
            {
                SalvarInconsistencias(processo, mensagens, fase);
            }
        }

        public void SalvarInconsistencias(Processo processo, IEnumerable<InconsistenciaIntegracaoSAJ> inconsistencias, FaseIntegracao fase, int? numeroSeqDocProcesso = null, string xmlDadosEnvio = null)
        {            
            using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
            {
                var persistenceService = uow.CreateRepository();

                RemoverInsconsistenciasPeloProcesso(processo.Codigo, fase, persistenceService, numeroSeqDocProcesso);

                foreach (InconsistenciaIntegracaoSAJ inconsistencia in inconsistencias)
                {
                    var inconsistenciaNova = persistenceService.Create<InconsistenciaIntegracaoSAJ>();
                    // The repository-created object is used only to obtain a new Codigo. The
                    // caller's objects are themselves modified and saved, keeping their own
                    // CodigoErro and Mensagem.
                    inconsistencia.Codigo = inconsistenciaNova.Codigo;
                    inconsistencia.CodigoEnvio = processo.CodigoEnvio;
                    inconsistencia.Processo = processo;
                    inconsistencia.FaseIntegracao = fase.Descricao;
                    inconsistencia.NumeroSequenciaDocProcesso = numeroSeqDocProcesso;
                    inconsistencia.XMLDadosEnvio = ConvertToXmlDocument(xmlDadosEnvio);
                    persistenceService.Save(inconsistencia);
                }

                if (fase == FaseIntegracao.PeticionamentoInicial)
                {
                    processo.RejeitadoTJ = 'S';
                }

                persistenceService.Update(processo);
                SalvarStatusIntegracaoSAJ(processo, fase, persistenceService);
                uow.Commit();
            }
        }

        public void SalvarInconsistencias(int codigoProcesso, IEnumerable<InconsistenciaIntegracaoSAJ> inconsistencias, FaseIntegracao fase)
        {
            var processo = ServiceContext.GetService<IProcessoServico>().ObterPeloCodigo(codigoProcesso);
            if (processo != null)
            {
                SalvarInconsistencias(processo, inconsistencias, fase);
            }
        }

        /// <summary>
        /// Stores a single message with no error code or sequence number, using a directly
        /// constructed entity instead of one created by the repository.
        /// </summary>
        public void SalvarInconsistencia(Processo processo, string mensagem, FaseIntegracao fase, string xmlDadosEnvio = null)
        {
            using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
            {                
                var persistenceService = uow.CreateRepository();

                RemoverInsconsistenciasPeloProcesso(processo.Codigo, fase, persistenceService);

                var inconsistencia = new InconsistenciaIntegracaoSAJ();
                inconsistencia.CodigoEnvio = processo.CodigoEnvio;
                inconsistencia.Processo = processo;
                inconsistencia.Mensagem = mensagem;
                inconsistencia.FaseIntegracao = fase.Descricao;
                inconsistencia.XMLDadosEnvio = ConvertToXmlDocument(xmlDadosEnvio);
                persistenceService.Save(inconsistencia);

                if (fase == FaseIntegracao.PeticionamentoInicial)
                {
                    processo.RejeitadoTJ = 'S';
                }

                persistenceService.Update(processo);
                SalvarStatusIntegracaoSAJ(processo, fase, persistenceService);
                uow.Commit();
            }
        }

        public void RemoverInsconsistenciasPeloProcesso(int codigoProcesso, FaseIntegracao fase, IRepository repository, int? numeroSequenciaDocProcesso = null)
        {
            // ToList materializes the matches before any Remove call, so deletions do not happen
            // while the query is still being enumerated.
            foreach (var inconsistencia in repository.Query<InconsistenciaIntegracaoSAJ>()
                               .Where(x => x.Processo.Codigo == codigoProcesso &&
                                           x.FaseIntegracao == fase.Descricao &&
                                           x.NumeroSequenciaDocProcesso == numeroSequenciaDocProcesso)
                               .ToList())
            {
                repository.Remove(inconsistencia);
            }
        }

        private void SalvarStatusIntegracaoSAJ(Processo processo, FaseIntegracao fase, IRepository repository)
        {
            var integracaoService = ServiceContext.GetService<IIntegracaoServico>();
            // Any phase other than the initial petition is recorded as an intermediate petition
            // failure.
            if (fase.Equals(FaseIntegracao.PeticionamentoInicial))
            {
                integracaoService.SalvarIntegracaoPetInicial(processo, StatusIntegracao.Falhou, repository);
            }
            else
            {
                integracaoService.SalvarIntegracaoPetIntermediaria(processo, StatusIntegracao.Falhou, repository);
            }
        }

        private XmlDocument ConvertToXmlDocument(string xml)
        {
            // Null, empty or whitespace input stores no XML on the record.
            if (string.IsNullOrWhiteSpace(xml))
            {
                return null;
            }

            var xmlDoc = new XmlDocument();
            // With no resolver, external DTDs and entities referenced by the text are not fetched
            // while loading.
            xmlDoc.XmlResolver = null;
            xmlDoc.LoadXml(xml);

            // The XML declaration node is dropped so the stored document holds only the content
            // elements.
            foreach (XmlNode node in xmlDoc)
            {
                if (node.NodeType == XmlNodeType.XmlDeclaration)
                {
                    xmlDoc.RemoveChild(node);
                }
            }

            return xmlDoc;
        }
    }
}
