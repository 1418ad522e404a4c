using System;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class FundamentoLegalAcrescimoServico : IFundamentoLegalAcrescimoServico
    {
        public FundamentoLegalAcrescimo ObterPelaDataInscricao(DateTime debitoDataInscricao)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                // Returns the earliest record whose LancamentoAte falls on or after the registration
                // date, comparing dates only and ignoring time. Returns null when none qualifies.
                return repository.Query<FundamentoLegalAcrescimo>()
                    .Where(x => x.LancamentoAte.Date >= debitoDataInscricao.Date)
                    .OrderBy(x => x.LancamentoAte)
                    .FirstOrDefault();
            }
        }
    }
}
