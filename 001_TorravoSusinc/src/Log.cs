/*
 * Appends timestamped lines to susinc_log.txt under Util.ProgramDataDir. The static constructor
 * runs once, before the first use, and trims the file when it is larger than 1 MiB. Each Print
 * call opens, appends to and closes the file.
 */
using System;
using System.Linq;
using System.IO;

namespace Torravo.Susinc
{
    class Log
    {
        /// <summary>
        /// Nome do arquivo de log.
        /// </summary>
        private static string _fileName;

        /// <summary>
        /// Cria o construtor estático
        /// </summary>
        static Log()
        {
            _fileName = Path.Combine(Util.ProgramDataDir, "susinc_log.txt");
            var fileInfo = new FileInfo(_fileName);
            if (fileInfo.Exists && fileInfo.Length > (1024 * 1024))
            {
                var lines = File.ReadAllLines(_fileName);
                // Keeps the later half of the lines. For example, a file of 10,001 lines gives
                // middle = 5000, so the last 5001 lines remain.
                var middle = lines.Length / 2;
                File.WriteAllLines(_fileName, lines.Skip(middle).ToArray());
            }
        }

        /// <summary>
        /// Nome do arquivo de log.
        /// </summary>
        public static string FileName
        {
            get { return _fileName; }
        }

        public static void Print(string msg)
        {
            // DateTime.Now is formatted with the current culture, and every entry ends with CRLF.
            var texto = string.Format("{0} - {1}\r\n", DateTime.Now, msg);
            File.AppendAllText(FileName, texto);
        }

        public static void Print(string fmt, params object[] args)
        {
            Print(string.Format(fmt, args));
        }
    }
}
