/*
 * Exposes one lazily created ControleServico, built under the shared lock on first access so
 * concurrent callers get the same instance.
 */
namespace IXRORA.Instalador.Servicos
{
    public class ControleServico : ControleContextoServico
    {
        private static ControleServico _servico;

        public static ControleServico Servico
        {
            get
            {
                lock (_lock)
                {
                    if (_servico == null)

                        _servico = new ControleServico();

                    return _servico;
                }
            }
        }
    }
}
