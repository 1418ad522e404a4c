/*
 * Looks up the debt record of a certificate, returning null when there is none and the first match
 * when there are several.
 */
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class DebitoCertidaoServico : IDebitoCertidaoServico
    {
        public DebitoCertidao ObterPelaCertidao(Certidao certidao)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<DebitoCertidao>()
                    .FirstOrDefault(x => x.Certidao == certidao);
            }
        }
    }
}
