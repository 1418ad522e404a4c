/*
 * Finds a PessoaUsuario by person code, or through PessoaProcesso links by process code; each
 * method uses its own unit of work and returns the first match or null.
 */
using Foundation.Persistence;
using IXRORA.Dominio;
using System.Linq;

namespace IXRORA.Negocio
{

    public class PessoaUsuarioServico : IPessoaUsuarioServico
    {
        #region IPessoaUsuarioServico Members

        public PessoaUsuario ObterPelaPessoa(int codigoPessoa)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                return unitOfWork.CreateRepository().Query<PessoaUsuario>().FirstOrDefault(x => x.CodigoPessoa == codigoPessoa);
            }
        }

        public PessoaUsuario ObterResponsavelPeloProcesso(int codigoProcesso)
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                var repository = unitOfWork.CreateRepository();
                // Joins on CodigoPessoa and keeps only pairs for this process; with no ordering,
                // any linked user may be returned when several match.
                return repository.Query<PessoaUsuario>().Join(repository.Query<PessoaProcesso>(), pu => pu.CodigoPessoa, pepr => pepr.CodigoPessoa, (pu, pepr) => new {pu, pepr})
                    .Where(h => h.pepr.CodigoProcesso == codigoProcesso).Select(h => h.pu).FirstOrDefault();
            }
        }

        #endregion
    }
}
