/*
 * Records integration status per Processo, one Integracao row per process. Every method uses the
 * caller's repository and never commits, so the caller owns the transaction and must commit it.
 * Each SalvarIntegracao method loads any existing row by process code, creates one if absent, sets
 * one status field and hands it to Salvar.
 */
using Foundation.Persistence;
using NHibernate.Criterion;
using NHibernate.Linq;
using IXRORA.Dominio;
using System.Linq;

namespace IXRORA.Negocio
{
    public class IntegracaoServico : IIntegracaoServico
    {
        public Integracao ObterPeloProcesso(int codigoProcesso, IRepository repository)
        {
            // Returns null when the process has no integration row yet.
            return repository.Query<Integracao>().Fetch(x => x.Processo).FirstOrDefault(x => x.Processo.Codigo == codigoProcesso);
        }

        public void SalvarIntegracaoPetInicial(Processo processo, StatusIntegracao status, IRepository repository)
        {
            var integracao = ObterPeloProcesso(processo.Codigo, repository);

            if (integracao == null)
                integracao = new Integracao { Processo = processo, StatusPetInicial = status };
            else
                integracao.StatusPetInicial = status;

            Salvar(integracao, repository);
        }

        public void SalvarIntegracaoPetIntermediaria(Processo processo, StatusIntegracao status, IRepository repository)
        {
            var integracao = ObterPeloProcesso(processo.Codigo, repository);

            // A new row takes the given status unchanged; the check below applies only to existing
            // rows.
            if (integracao == null)
                integracao = new Integracao { Processo = processo, StatusPetIntermediaria = status };
            else if (status == StatusIntegracao.Ausente)
                integracao.StatusPetIntermediaria = status;
            else
            {
                // With Erro, this looks for any intermediate petition of the process whose stored
                // status is not Ausente; with any other status, it looks for one stored as
                // Ausente. Status is compared as a short.
                var petIntermediaria = repository.Query<PetIntermediariaSAJ>().Fetch(x => x.DocumentoProcesso).FirstOrDefault(x => x.DocumentoProcesso.CodigoProcesso == processo.Codigo && ((status == StatusIntegracao.Erro && x.Status != (short)StatusIntegracao.Ausente) || (status != StatusIntegracao.Erro && x.Status == (short)StatusIntegracao.Ausente)));
                // A match overrides the requested status. For example, Erro on a process with a
                // petition stored as Erro is recorded as Ausente.
                integracao.StatusPetIntermediaria = petIntermediaria != null ? StatusIntegracao.Ausente : status;
            }

            Salvar(integracao, repository);
        }

        public void SalvarIntegracaoIntimacao(Processo processo, StatusIntegracao status, IRepository repository)
        {
            var integracao = ObterPeloProcesso(processo.Codigo, repository);

            if (integracao == null)
                integracao = new Integracao { Processo = processo, StatusIntimacao = status };
            else
                integracao.StatusIntimacao = status;

            Salvar(integracao, repository);
        }

        public void Salvar(Integracao integracao, IRepository repository)
        {
            // A Codigo of 0 marks an unsaved entity, so it is inserted; any other value is
            // updated.
            if (integracao.Codigo.Equals(0))
                repository.Save(integracao);
            else
                repository.Update(integracao);
        }
    }
}
