/*
 * Wraps a connected integrator COM object: Executar forwards a command with the COM objects of two
 * Container values, and Dispose disconnects it and then releases it.
 */
using System;

namespace Torravo.Integrador
{
    public sealed class Servico : IDisposable
    {
        private dynamic _obj;

        internal Servico(dynamic obj)
        {
            _obj = obj;
        }

        public void Dispose()
        {
            if (_obj != null)
            {
                _obj.Desconecta();
                Servidor.Liberar(_obj);
                // Nulling the field makes a second Dispose do nothing.
                _obj = null;
            }
        }

        public bool Executar(string comando, Container dados, Container retorno)
        {
            return _obj.Executa2(comando, dados.ComObject, retorno.ComObject);
        }
    }
}
