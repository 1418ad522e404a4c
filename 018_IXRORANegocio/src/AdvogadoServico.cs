using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// C# counterpart of the VB AdvogadoServico, over the NHibernate domain.
    /// </summary>
    public class AdvogadoServico : IAdvogadoServico
    {
        /// <summary>
        /// Null when the person has no Advogado row.
        /// </summary>
        public Advogado ObterPelaPessoa(int codigoPessoa)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                return uow.CreateRepository().Query<Advogado>().FirstOrDefault(x => x.Pessoa.Codigo == codigoPessoa);
            }
        }
    }
}
