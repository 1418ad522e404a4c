/*
 * Appends error entries, each timestamped and framed by asterisk lines, to a file in the
 * application's base directory.
 */
using System;
using System.IO;

namespace IXRORA.Core
{
    public class LogHelper
    {
        public static void EscreverLogErro(string erro)
        {
            EscreverLogErro(erro, "erros.log");
        }

        public static void EscreverLogErro(string erro, string nomeArquivo)
        {
            // The file is created when it does not exist. The '/' in the format is replaced by the
            // current culture's date separator.
            File.AppendAllLines(AppDomain.CurrentDomain.BaseDirectory + nomeArquivo, new[]
            {
                "*************************",
                DateTime.Now.ToString("dd/MM/yyyy HH:mm:ss"),
                erro,
                "*************************"
            });
        }
    }
}
