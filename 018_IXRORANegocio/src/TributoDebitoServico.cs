/*
 * Sums the TributoDebito rows of one certificate, matched by number and year, into a
 * DTOValoresCertidao whose year and number are copied from the certificate.
 */
using Foundation.Persistence;
using IXRORA.Dominio;
using System.Linq;

namespace IXRORA.Negocio
{
    public class TributoDebitoServico : ITributoDebitoServico
    {
        #region ITributoDebitoServico Members

        public DTOValoresCertidao ObterValoresCertidao(Certidao certidao)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // The filter fixes AnoCertidao, so GroupBy yields at most one group and the sums
                // run inside the query; First throws when no debit matches, and ?? 0 turns a null
                // sum into 0.
                return unitOfWork.CreateRepository().Query<TributoDebito>()
                      .Where(tributos => tributos.NumeroCertidao == certidao.NumeroCertidao && tributos.AnoCertidao == certidao.Ano)
                      .GroupBy(tributos => tributos.AnoCertidao)
                      .Select(g => new DTOValoresCertidao
                                        {
                                            AnoCertidao = certidao.Ano,
                                            NumeroCertidao = certidao.NumeroCertidao,
                                            ValorOriginal = g.Sum(x => x.ValorTributoOriginal) ?? 0,
                                            ValorAtualizado = g.Sum(x => x.ValorTributo) ?? 0,
                                            ValorUFIR = g.Sum(x => x.ValorUFIR) ?? 0
                                        }).First();
            }
        }

        #endregion
    }
}
