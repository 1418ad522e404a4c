using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security.AccessControl;

namespace Torravo.Susinc
{
    /// <summary>
    /// Métodos utilitários para montagem dos caminhos absolutos da aplicação
    /// </summary>
    static class Util
    {

        [DllImport("shell32.dll", CharSet = CharSet.Unicode)]
        static extern int SHGetKnownFolderPath(
            [MarshalAs(UnmanagedType.LPStruct)] Guid rfid, uint dwFlags,
            IntPtr hToken, out string pszPath);

        /// <summary>
        /// Verificar se o caminho informado corresponde ao executável atual
        /// </summary>
        /// <param name="path">Caminho do arquivo</param>
        /// <returns>True se o caminho for o local em que este arquivo está rodando</returns>
        public static bool IsThisAssembly(string path)
        {
            if (s_selfLocation == null)
            {
                s_selfLocation = Assembly.GetExecutingAssembly().Location;
            }
            return s_selfLocation.Equals(path, StringComparison.OrdinalIgnoreCase);
        }

        static string s_downloadsDir;

        /// <summary>
        /// Diretório de download (Downloads no Windows >= Vista, Documents no Windows XP)
        /// </summary>
        public static string DownloadsDir
        {
            get
            {
                if (s_downloadsDir == null)
                {
                    if (Environment.OSVersion.Version.Major > 5)
                    {
                        string path;
                        SHGetKnownFolderPath
                            (new Guid("374DE290-123F-4565-9164-39C4925E467B"), 0, IntPtr.Zero, out path);
                        s_downloadsDir = path;
                    }
                    else
                    {
                        s_downloadsDir = Environment.GetFolderPath
                            (Environment.SpecialFolder.Personal);
                    }
                }
                return s_downloadsDir;
            }
        }

        static string s_programDataDir;
        /// <summary>
        /// Diretório base para armazenar artefatos do SUSINC
        /// </summary>
        public static string ProgramDataDir
        {
            get
            {
                if (s_programDataDir == null)
                {
                    s_programDataDir = Path.Combine(Environment.GetFolderPath
                        (Environment.SpecialFolder.CommonApplicationData), @"TORRAVO\SUSINC");
                    Directory.CreateDirectory(s_programDataDir);
                }
                return s_programDataDir;
            }
        }

        /// <summary>
        /// Verifica se o parametro contenha o local padrão onde o Atualizador será instalado
        /// </summary>
        /// <param name="local">Caminho do Atualizador.exe que esta rodando</param>
        public static bool LocalPadrao(string local)
        {
            string filePath = Path.Combine(
                Environment.GetFolderPath(Environment.Is64BitOperatingSystem ? Environment.SpecialFolder.ProgramFilesX86 : Environment.SpecialFolder.ProgramFiles),
                "TORRAVO", "Atualizador", "atualizador.exe");

            Uri uriLocal = new Uri(local);
            Uri uriLocalPadrao = new Uri(filePath, UriKind.RelativeOrAbsolute);

            return uriLocal == uriLocalPadrao;
        }

        public static string GetTempPath()
        {
            string path = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Temp");
            if (!Directory.Exists(path))
            {
                path = Path.GetDirectoryName(Path.GetTempPath());
            }
            return path;
        }

        public static void SetSecurity()
        {
            if (Environment.OSVersion.Platform != PlatformID.Win32NT) return; // ACLs do NTFS só existem no Windows
            DirectorySecurity dirSec = Directory.GetAccessControl(ProgramDataDir);
            FileSystemAccessRule dirRule = new FileSystemAccessRule(
                                    new System.Security.Principal.SecurityIdentifier(System.Security.Principal.WellKnownSidType.WorldSid, null),
                                    FileSystemRights.FullControl,
                                    InheritanceFlags.ContainerInherit | InheritanceFlags.ObjectInherit,
                                    PropagationFlags.NoPropagateInherit,
                                    AccessControlType.Allow);
            dirSec.AddAccessRule(dirRule);
            Directory.SetAccessControl(ProgramDataDir, dirSec);
        }


        static string s_configuracao;
        /// <summary>
        /// Caminho do arquivo de configuração
        /// </summary>
        public static string Configuracao
        {
            get
            {
                if (s_configuracao == null)
                {
                    s_configuracao = Path.Combine(ProgramDataDir, "Configuracao.xml");
                }
                return s_configuracao;
            }
        }

        static string s_instaladores;
        /// <summary>
        /// Caminho do arquivo contendo a lista de instaladores disponíveis
        /// </summary>
        public static string Instaladores
        {
            get
            {
                if (s_instaladores == null)
                {
                    s_instaladores = Path.Combine(ProgramDataDir, "Instaladores.xml");
                }
                return s_instaladores;
            }
        }

        static string s_selfLocation;
    }
}
