/*
 * Opens an authenticated connection to a network share for the lifetime of a using block. The
 * constructor calls WNetAddConnection2 from mpr.dll and throws Win32Exception with the share and
 * the system message when the result is nonzero. Dispose cancels the connection only when
 * _compartilhamento was set. On platforms other than Win32NT the constructor returns at once, the
 * field stays null, and Dispose does nothing.
 */
using System;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Torravo.Susinc
{
    /// <summary>
    /// Conexão com um compartilhamento de rede usando as credenciais informadas; desconecta no Dispose.
    /// Fora do Windows o compartilhamento é uma pasta comum e não há logon.
    /// </summary>
    internal class NetConnection : IDisposable
    {
        /// <summary>
        /// The fields follow the native NETRESOURCE order and width. As a class it is passed to the
        /// native call by reference.
        /// </summary>
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
        private class NetResource
        {
            public int Scope;
            public int ResourceType = 1; // RESOURCETYPE_DISK
            public int DisplayType;
            public int Usage;
            public string LocalName;
            public string RemoteName;
            public string Comment;
            public string Provider;
        }

        [DllImport("mpr.dll", CharSet = CharSet.Unicode)]
        private static extern int WNetAddConnection2(NetResource netResource, string password, string username, int flags);

        [DllImport("mpr.dll", CharSet = CharSet.Unicode)]
        private static extern int WNetCancelConnection2(string name, int flags, bool force);

        private readonly string _compartilhamento;

        public NetConnection(string compartilhamento, string usuario, string senha)
        {
            if (Environment.OSVersion.Platform != PlatformID.Win32NT)
                return;
            // LocalName is left null, so no drive letter is mapped; only the remote share is
            // connected.
            var recurso = new NetResource { RemoteName = compartilhamento };
            // The native order is password before user name. Flags 0 means the connection is not
            // remembered in the user's profile.
            int resultado = WNetAddConnection2(recurso, senha, usuario, 0);
            if (resultado != 0)
                throw new Win32Exception(resultado, string.Format("Não foi possível conectar em {0}: {1}",
                    compartilhamento, new Win32Exception(resultado).Message));
            // Recorded only after a successful connect, so Dispose never cancels a connection this
            // object did not make.
            _compartilhamento = compartilhamento;
        }

        public void Dispose()
        {
            if (_compartilhamento != null)
                WNetCancelConnection2(_compartilhamento, 0, true);
        }
    }
}
