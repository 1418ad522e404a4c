/*
 * Persists intermediate petitions and loads one together with the document and process data needed
 * to file it. One Salvar writes into a repository the caller owns and leaves the commit to that
 * caller, while the other Salvar and ObterPeloCodigo each open and close their own unit of work.
 */
using IXRORA.Dominio;
using IXRORA.Negocio;
using System.Collections.Generic;
using Foundation.Persistence;
using System.Linq;
using Foundation.Services;
namespace IXRORA.Core
{
    public class PeticionamentoIntermediarioServico : IPeticionamentoIntermediarioServico
    {
        /// <summary>
        /// Updates the petition, process and documents, adds the new andamento, and marks the
        /// process's intermediate-petition integration as Sucesso. All of this goes into the
        /// caller's repository so it commits or rolls back together.
        /// </summary>
        public void Salvar(PetIntermediariaSAJ peticao, Processo processo, Andamento andamento, IEnumerable<DocumentoProcesso> documentos, IRepository repository)
        {
            repository.Update(peticao);
            repository.Save(andamento);
            repository.Update(processo);
            foreach (var doc in documentos)
            {
                repository.Update(doc);                
            }
            ServiceContext.GetService<IIntegracaoServico>().SalvarIntegracaoPetIntermediaria(processo, StatusIntegracao.Sucesso, repository);
        }

        public void Salvar(PetIntermediariaSAJ peticao)
        {
            using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                repository.Update(peticao);

                uow.Commit();
            }
        }

        public PetIntermediariaSAJ ObterPeloCodigo(long codigoPeticao)
        {
            using (IUnitOfWork uow = UnitOfWorkContext.CreateNew())
            {
                var repository = uow.CreateRepository();
                // Returns null when no petition has this code.
                var peticao = repository.FetchStrategy<PetIntermediariaSAJ>().Fetch(x => x.DocumentoProcesso).Affect(repository.Query<PetIntermediariaSAJ>()).FirstOrDefault(x => x.Codigo == codigoPeticao);
                if (peticao != null && peticao.DocumentoProcesso != null)
                {
                    // Attaches the process with its Orgao loaded. First throws if CodigoProcesso
                    // matches no process.
                    peticao.DocumentoProcesso.Processo = repository.FetchStrategy<Processo>().Fetch(x => x.Orgao).Affect(repository.Query<Processo>()).First(x => x.Codigo == peticao.DocumentoProcesso.CodigoProcesso);
                }
                return peticao;
            }
        }
    }
}
