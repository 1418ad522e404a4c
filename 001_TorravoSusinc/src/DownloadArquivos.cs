using System;
using System.IO;
using System.Linq;

namespace Torravo.Susinc
{
    /// <summary>
    /// Transfere os instaladores do servidor para a pasta de downloads da estação
    /// </summary>
    internal static class DownloadArquivos
    {
        /// <param name="conf">Configuração com as pastas e as credenciais do servidor</param>
        /// <param name="aviso">Recebe o nome de cada arquivo transferido (pode ser null)</param>
        public static void Iniciar(Configuracao conf, Action<string> aviso)
        {
            // Como na sincronia, os instaladores vêm da pasta de instaladores ou, sem ela, da pasta do servidor
            string origem = string.IsNullOrEmpty(conf.PastaInstaladores) ? conf.PastaServidor : conf.PastaInstaladores;
            if (string.IsNullOrEmpty(origem))
                return;

            using (conf.Autenticar ? new NetConnection(conf.PastaServidor, conf.UsuarioServidor, conf.SenhaServidor) : null)
            {
                if (!Directory.Exists(origem))
                    return;

                foreach (FileInfo info in new DirectoryInfo(origem).EnumerateFiles("*", SearchOption.AllDirectories)
                    .Where(f => f.Extension.Equals(".exe", StringComparison.OrdinalIgnoreCase)))
                {
                    FileInfo dest = new FileInfo(Path.Combine(Util.DownloadsDir, info.Name));
                    if (dest.Exists && dest.LastWriteTime == info.LastWriteTime && dest.Length == info.Length)
                        continue;
                    Log.Print("    Transferindo {0}", info.FullName);
                    if (aviso != null)
                        aviso(info.Name);
                    info.CopyTo(dest.FullName, true);
                }
            }
        }
    }
}
