using System;
using System.Linq;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public class EnvioServico : IEnvioServico
    {
        /// <summary>
        /// As the legacy RegistrarEnvio: one lawsuit sent under the given code, counting its
        /// certificates; the lawsuit takes the code.
        /// </summary>
        public void CriarEnvio(Processo processo, int codigoEnvio)
        {
            int quantidadeCertidoes;
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                quantidadeCertidoes = uow.CreateRepository().Query<Certidao>().Count(x => x.Processo.Codigo == processo.Codigo);
            }

            var envio = new Envio(codigoEnvio, processo.Codigo, processo.Codigo, DateTime.Now, quantidadeCertidoes, 1);
            Salvar(envio);

            processo.CodigoEnvio = envio.CodigoEnvio;
        }

        public void Salvar(Envio envio)
        {
            using (var uow = UnitOfWorkContext.CreateNew())
            {
                uow.CreateRepository().Save(envio);
                uow.Commit();
            }
        }
    }
}
