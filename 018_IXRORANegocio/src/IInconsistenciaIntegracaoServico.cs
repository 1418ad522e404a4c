/*
 * Declares how a lawsuit's integration errors are stored and removed for one integration phase: by
 * lawsuit entity or by code, from webservice messages, from domain inconsistency records or from
 * one text message. Only the removal takes the caller's repository, so it runs inside the caller's
 * unit of work.
 */
using System.Collections.Generic;
using Foundation.Persistence;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Records and clears the integration errors of a lawsuit (implemented in 015, IXRORA.Core).
    /// </summary>
    public interface IInconsistenciaIntegracaoServico
    {
        /// <summary>
        /// The Processo overloads also take the XML that was sent, and those given a list of
        /// messages or records also take a document sequence.
        /// </summary>
        void SalvarInconsistencias(Processo processo, Mensagem[] mensagens, FaseIntegracao fase, int? numeroSeqDocProcesso = null, string xmlDadosEnvio = null);

        void SalvarInconsistencias(int codigoProcesso, Mensagem[] mensagens, FaseIntegracao fase);

        void SalvarInconsistencias(Processo processo, IEnumerable<InconsistenciaIntegracaoSAJ> inconsistencias, FaseIntegracao fase, int? numeroSeqDocProcesso = null, string xmlDadosEnvio = null);

        void SalvarInconsistencias(int codigoProcesso, IEnumerable<InconsistenciaIntegracaoSAJ> inconsistencias, FaseIntegracao fase);

        void SalvarInconsistencia(Processo processo, string mensagem, FaseIntegracao fase, string xmlDadosEnvio = null);

        void RemoverInsconsistenciasPeloProcesso(int codigoProcesso, FaseIntegracao fase, IRepository repository, int? numeroSequenciaDocProcesso = null);
    }
}
