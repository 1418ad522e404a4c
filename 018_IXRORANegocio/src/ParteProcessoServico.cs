/*
 * Looks up the ParteProcesso row of one lawsuit party, in a unit of work of its own.
 */
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class ParteProcessoServico : IParteProcessoServico
    {
        /// <summary>
        /// Null when the party has no ParteProcesso row.
        /// </summary>
        public ParteProcesso ObterPorPessoaProcesso(PessoaProcesso pessoaProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                // The party entity itself is compared, not a code taken from it.
                return uow.CreateRepository().Query<ParteProcesso>().FirstOrDefault(x => x.PessoaProcesso == pessoaProcesso);
            }
        }
    }
}
