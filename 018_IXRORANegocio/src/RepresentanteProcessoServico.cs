using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// C# counterpart of the VB RepresentanteProcessoServico, over the NHibernate domain.
    /// </summary>
    public class RepresentanteProcessoServico : IRepresentanteProcessoServico
    {
        /// <summary>
        /// Null when the person represents no party of the lawsuit.
        /// </summary>
        public RepresentanteProcesso ObterPelaPessoaEProcesso(int codigoPessoa, int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<RepresentanteProcesso>()
                    .FirstOrDefault(x => x.PessoaProcesso.CodigoPessoa == codigoPessoa && x.PessoaProcesso.CodigoProcesso == codigoProcesso);
            }
        }
    }
}
