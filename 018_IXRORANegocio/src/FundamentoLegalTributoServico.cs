using System;
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class FundamentoLegalTributoServico : IFundamentoLegalTributoServico
    {
        /// <summary>
        /// The tax's legal basis in force for the registration date: as FundamentoLegalAcrescimo,
        /// one whose LancamentoAte falls on or after it, the earliest such; null when none does.
        /// </summary>
        public FundamentoLegalTributo ObterPeloTributoETipoCadastro(int codigoTributo, int codigoTipoCadastro, DateTime dataInscricaoDebito)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<FundamentoLegalTributo>()
                    .Fetch(x => x.Tributo)
                    .Where(x => x.Tributo.CodigoTributo == codigoTributo && x.Tributo.CodigoTipoCadastro == codigoTipoCadastro &&
                                x.LancamentoAte >= dataInscricaoDebito.Date)
                    .OrderBy(x => x.LancamentoAte)
                    .ToList().FirstOrDefault();
            }
        }

        /// <summary>
        /// One legal basis per tax of the certificate's debts, for the debt's registration date;
        /// taxes without one are left out.
        /// </summary>
        public IList<FundamentoLegalTributo> ObterPelaCertidaoEDebito(Certidao certidao, DebitoCertidao debito)
        {
            List<TributoDebito> tributos;
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                tributos = uow.CreateRepository().Query<TributoDebito>()
                    .Where(x => x.NumeroCertidao == certidao.NumeroCertidao && x.AnoCertidao == certidao.Ano).ToList();
            }

            return tributos.Select(x => new { x.CodigoTributo, x.TipoCadastro }).Distinct()
                .Select(x => ObterPeloTributoETipoCadastro(x.CodigoTributo, x.TipoCadastro, debito.DataInscricao))
                .Where(x => x != null).ToList();
        }
    }
}
