/*
 * Creates COM objects by ProgID through a JalbeniaComServer server and wraps them as Container or
 * connected Servico objects. Normally each instance owns its own server and releases it in
 * Dispose. After HabilitarModoDepuracao, all instances share one static server counted by
 * s_referencias. The constructor then enters s_lockObject and Dispose exits it, so the lock is
 * held for the instance's whole life and other threads wait until that instance is disposed.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading;

namespace Torravo.Integrador
{
    public sealed class Servidor : IDisposable
    {
        private static readonly object s_lockObject = new object();

        private const string dorsaBex_clsContainer = "dorsaBex.clsContainer";
        private const string dorsaBex_clsIntegrador = "dorsaBex.clsIntegrador";

        private static bool s_modoDepuracao;
        private static int s_referencias;
        private static JalbeniaComServer.Servidor s_servidor;
        private JalbeniaComServer.Servidor _servidor;
        public Servidor()
        {
            if (s_modoDepuracao)
            {
                // The lock is released in Dispose, not here; the monitor is reentrant, so the
                // owning thread can nest instances, and two of them raise the count to 2.
                Monitor.Enter(s_lockObject);

                if (s_servidor == null)
                {
                    s_servidor = new JalbeniaComServer.Servidor();
                }

                _servidor = s_servidor;
                s_referencias++;
            }
            else
            {
                _servidor = new JalbeniaComServer.Servidor();
            }
        }

        public T Criar<T>(string progId)
        {
            // The cast throws InvalidCastException if the created object is not a T.
            return (T)_servidor.CriaObjetoCOM(progId);
        }

        public Container CriarContainer()
        {
            return new Container(Criar<object>(dorsaBex_clsContainer));
        }

        public Servico CriarServico(string provedor, string caminho)
        {
            dynamic obj = Criar<object>(dorsaBex_clsIntegrador);

            if (!obj.Conecta(provedor, caminho, true))
            {
                // The error text is read before Liberar, since the COM object can no longer be
                // called after its final release.
                var msg = obj.DescricaoErro;
                Liberar(obj);
                throw new InvalidOperationException(msg);
            }

            return new Servico(obj);
        }

        public void Dispose()
        {
            if (s_modoDepuracao)
            {
                if (s_referencias > 0) { s_referencias--; }

                // Only the last disposal, when the count goes from 1 to 0, releases the shared
                // server.
                if (s_referencias == 0)
                {
                    _servidor = null;

                    if (s_servidor != null)
                    {
                        Liberar(s_servidor);
                        s_servidor = null;

                        // Forces a collection and waits for finalizers, so wrappers that are no
                        // longer referenced are finalized before the lock is released.
                        GC.Collect();
                        GC.WaitForPendingFinalizers();
                    }
                }

                Monitor.Exit(s_lockObject);
            }
            else
            {
                if (_servidor != null)
                {
                    Liberar(_servidor);
                    _servidor = null;
                }
            }
        }

        public static void HabilitarModoDepuracao()
        {
            s_modoDepuracao = true;
        }

        /// <summary>
        /// Drops all runtime references of a COM object at once; any other wrapper of the same object
        /// becomes unusable. A managed object has none to drop and is left to the garbage collector.
        /// </summary>
        public static int Liberar(object o)
        {
            return Marshal.IsComObject(o) ? Marshal.FinalReleaseComObject(o) : 0;
        }
    }
}
