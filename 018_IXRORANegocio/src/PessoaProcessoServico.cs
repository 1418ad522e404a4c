/*
 * Loads the people linked to a process, with their Pessoa and TJEManifestantes eager-loaded. The
 * list methods also fill each Pessoa's addresses through IEnderecoServico, sharing the same
 * repository. All work finishes inside one unit of work, so results are complete lists before it
 * is disposed.
 */
using System.Collections.Generic;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class PessoaProcessoServico : IPessoaProcessoServico
    {
        private IEnderecoServico _enderecoServico;

        public PessoaProcessoServico(IEnderecoServico enderecoServico)
        {
            _enderecoServico = enderecoServico;
        }

        public IEnumerable<PessoaProcesso> ObterTodosPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                var lista = repository.FetchStrategy<PessoaProcesso>()
                    .Fetch(x => x.Pessoa, x => x.FetchMany(y => y.TJEManifestantes))
                    .Affect(repository.Query<PessoaProcesso>())
                    .Where(x => x.CodigoProcesso == codigoProcesso).ToList();

                // Issues one extra query per person to attach its ParteProcesso, which stays null
                // when none exists.
                foreach (var pes in lista)
                {
                    pes.ParteProcesso = repository.Query<ParteProcesso>().FirstOrDefault(x => x.PessoaProcesso == pes);
                }
                // Must run while the unit of work is open, because the address service reuses this
                // repository.
                ObterEnderecos(lista, repository);
                return lista;
            }
        }

        public IEnumerable<PessoaProcesso> ObterAutorReuPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // Keeps only TipoPessoa values 1, 2, 14 or 15. Unlike ObterTodos, ParteProcesso is
                // not loaded.
                var lista = repository.FetchStrategy<PessoaProcesso>().Fetch(x => x.Pessoa, x => x.FetchMany(y => y.TJEManifestantes)).Affect(repository.Query<PessoaProcesso>())
                    .Where(x => x.CodigoProcesso == codigoProcesso && (x.TipoPessoa == 1 || x.TipoPessoa == 2 || x.TipoPessoa == 14 || x.TipoPessoa == 15)).ToList();
                ObterEnderecos(lista, repository);
                return lista;
            }
        }

        public PessoaProcesso ObterAutorPrincipalPeloCodigoProcesso(int codigoProcesso)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();

                // Returns the first person of type 1 or 14 flagged Principal "S", or null. No
                // addresses or manifestantes are loaded.
                return repository.FetchStrategy<PessoaProcesso>().Fetch(x => x.Pessoa).Affect(repository.Query<PessoaProcesso>())
                    .Where(x => x.CodigoProcesso == codigoProcesso && (x.TipoPessoa == 1 || x.TipoPessoa == 14) && x.Principal == "S").FirstOrDefault();
            }
        }

        private void ObterEnderecos(IList<PessoaProcesso> pessoas, IRepository repository)
        {
            foreach (var pessoaProcesso in pessoas)
            {
                // Replaces any Enderecos already on the Pessoa; a PessoaProcesso with a null
                // Pessoa would throw here.
                pessoaProcesso.Pessoa.Enderecos = _enderecoServico.ObterPelaPessoa(pessoaProcesso.Pessoa.Codigo, repository);
            }
        }
    }
}
