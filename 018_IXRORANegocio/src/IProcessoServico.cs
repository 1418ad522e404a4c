using System.Collections.Generic;
using Foundation.Persistence;
using IXRORA.Dominio;
using IXRORA.Dominio.SAJ.Webservice;

namespace IXRORA.Negocio
{
    /// <summary>
    /// The lawsuit service of the NHibernate domain, as 015 (IXRORA.Core) calls it; the VB
    /// IProcessoServico of IXRORA.Negocio.VB serves the legacy screens.
    /// </summary>
    public interface IProcessoServico
    {
        Processo ObterPeloCodigo(int codigoProcesso);

        Processo ObterPeloNumeroDistribuicao(string numeroDistribuicao);

        void SalvarIntimacao(Processo processo, IntimacaoResposta intimacao, byte[] ciencia, IRepository repository);

        void SalvarProcessoAjuizado(Processo processo, Andamento andamento, IEnumerable<DocumentoProcesso> documentos,
            IEnumerable<OcorrenciaCertidao> ocorrencias, IRepository repository);
    }
}
