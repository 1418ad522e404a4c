using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class EnderecoServico : IEnderecoServico
    {
        /// <summary>
        /// The municipality and its state come with each address, since the petitions read them
        /// after the caller's unit of work is closed.
        /// </summary>
        public IEnumerable<Endereco> ObterPelaPessoa(int codigoPessoa, IRepository repository)
        {
            return repository.Query<Endereco>()
                .Fetch(x => x.Municipio).ThenFetch(x => x.UnidadeFederacao)
                .Where(x => x.CodigoPessoa == codigoPessoa).ToList();
        }
    }
}
