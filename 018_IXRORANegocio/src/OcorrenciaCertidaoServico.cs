using System;
using System.Collections.Generic;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class OcorrenciaCertidaoServico : IOcorrenciaCertidaoServico
    {
        /// <summary>
        /// One occurrence 3 ("confirmed filing", movement M) per certificate, all stamped with the
        /// same moment and the lawsuit's distribution, as the legacy filing records them.
        /// </summary>
        public IList<OcorrenciaCertidao> GeraOcorrenciasProcessoAjuizado(Processo processo, IEnumerable<Certidao> certidoes)
        {
            var ocorrencias = new List<OcorrenciaCertidao>();
            var agora = DateTime.Now;

            foreach (var certidao in certidoes)
            {
                ocorrencias.Add(new OcorrenciaCertidao
                {
                    Codigo = 3,
                    DataInclusao = agora,
                    AnoCertidao = certidao.Ano,
                    NumeroCertidao = certidao.NumeroCertidao,
                    AnoDistribuicao = processo.DataDistribuicao.Value.Year,
                    CodigoProcesso = processo.Codigo,
                    DataOcorrencia = agora,
                    NumeroDistribuicao = processo.NumeroDistribuicao,
                    Descricao = "Confirmado processo de ajuizamento da Certidão",
                    Movimento = "M"
                });
            }

            return ocorrencias;
        }
    }
}
