/*
 * Runs as a launcher for report objects that it loads by reflection from the interop assembly
 * beside the executable. With exactly one argument it opens the standalone designer window. With
 * five or more arguments it decrypts prefixed switches, sets up a report configuration, and then
 * either shows the report or exports it to a file. With any other argument count it does nothing
 * and exits. Any failure ends the process with exit code 1, after writing the error to a file or
 * showing a message box.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.IO;
using System.Linq;
using System.Text;

namespace Torravo.DevReport.Executor
{
    /// <summary>
    /// Executor de relatórios.
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Key passed to every Criptografia.Descriptografar call, so each switch value is expected
        /// to be encrypted with it.
        /// </summary>
        const string ChaveCriptografia = "DevReport";

        /// <summary>
        /// Função principal.
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            if (args.Length == 1)
            {
                StandaloneDesigner(args[0]);
                return;
            }
            // Only the argument count is checked here, so any switch may still be absent and its
            // variable then stays empty.
            if (args.Length >= 5)
            {
                String arqApp = String.Empty;
                String variaveis = String.Empty;
                String conexoes = String.Empty;
                String arquivoSaida = String.Empty;
                String formato = String.Empty;
                String parStr = String.Empty;
                String erroNovaInstancia = String.Empty;

                try
                {
                    foreach (String arg in args)
                    {
                        // Each switch is identified by its first five characters, and unknown
                        // prefixes are ignored. An argument shorter than five characters makes
                        // Substring throw, and the catch below handles it. If a prefix repeats,
                        // its last occurrence wins.
                        switch (arg.Substring(0, 5))
                        {
                            case "/mrt:":
                                // The second argument of Descriptografar is true only for /var:
                                // and /cnn:, whose decrypted values are wrapped in brackets.
                                arqApp = Descriptografar(arg, false);
                                break;
                            case "/var:":
                                variaveis = Descriptografar(arg, true);
                                break;
                            case "/cnn:":
                                conexoes = Descriptografar(arg, true);
                                break;
                            case "/out:":
                                arquivoSaida = Descriptografar(arg, false);
                                break;
                            case "/fmt:":
                                formato = Descriptografar(arg, false);
                                break;
                            case "/par:":
                                parStr = Descriptografar(arg, false);
                                break;
                            case "/err:":
                                erroNovaInstancia = Descriptografar(arg, false);
                                break;
                        }
                    }
                    dynamic rpt = CreateObject("Torravo.DevReport.Interop.ReportConfig");
                    dynamic rptService = CreateObject("Torravo.DevReport.Interop.ReportService");
                    rpt.FileName = arqApp;
                    rpt.Parameters = parStr;
                    foreach (KeyValuePair<String, String> variavel in ParaLista(variaveis))
                        rpt.SetVariable(variavel.Key, variavel.Value);
                    foreach (KeyValuePair<String, String> conexao in ParaLista(conexoes))
                        rpt.AddConnection(conexao.Key, conexao.Value);
                    // If no /out: switch is given, the report is displayed; otherwise it is
                    // exported to that path, with the /fmt: value passed as given.
                    if (String.IsNullOrEmpty(arquivoSaida))
                        rptService.ShowReport(rpt);
                    else
                        rptService.ExportReport(rpt, arquivoSaida, formato);
                }
                catch (Exception ex)
                {
                    // An /err: path is decrypted only if its switch came before the failing
                    // argument. Otherwise the error is shown in a message box.
                    if (!String.IsNullOrEmpty(erroNovaInstancia))
                        File.WriteAllText(erroNovaInstancia, ex.ToString(), Encoding.Default);
                    else
                        MessageBox.Show("Erro ao executar o relatório: " + ex.Message);
                    Environment.ExitCode = 1; Environment.Exit(1);
                }
            }
        }

        private static Object CreateObject(String progId)
        {
            // No COM registry under Mono: the class is the one of Torravo.DevReport.Interop.dll (beside this program) marked with the ProgId.
            var interop = System.Reflection.Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Torravo.DevReport.Interop.dll"));
            // Chooses the first exported type whose ProgId attribute equals progId. If none
            // matches, First throws and the caller's catch handles it. The assembly is loaded
            // again on every call.
            return Activator.CreateInstance(interop.GetExportedTypes().First(t => t.GetCustomAttributes(typeof(System.Runtime.InteropServices.ProgIdAttribute), false)
                .Cast<System.Runtime.InteropServices.ProgIdAttribute>().Any(a => a.Value == progId)));
        }

        private static String Descriptografar(String texto, Boolean encapsulado)
        {
            // Drops the five-character switch prefix before decrypting the rest.
            String res = Criptografia.Descriptografar(texto.Substring(5), ChaveCriptografia);
            if (encapsulado)
                res = res.Trim('[', ']');
            return res;
        }

        private static List<KeyValuePair<String, String>> ParaLista(String texto)
        {
            List<KeyValuePair<String, String>> lista = new List<KeyValuePair<String, String>>();
            // Items are separated by '§', and empty items are dropped, so an empty string produces
            // an empty list.
            foreach (String item in texto.Split(new Char[] { '§' }, StringSplitOptions.RemoveEmptyEntries))
            {
                // Splits only at the first '¬': "c¬d¬e" gives key "c" and value "d¬e". An item
                // with no '¬' is skipped silently. Duplicate keys are kept because the result is a
                // list.
                string[] itemSplit = item.Split(new Char[] { '¬' }, 2);
                if (itemSplit.Length == 2)
                    lista.Add(new KeyValuePair<String, String>(itemSplit[0], itemSplit[1]));
            }
            return lista;
        }

        /// <summary>
        /// Exibe o desenhador de relatórios.
        /// </summary>
        /// <param name="args">Argumentos.</param>
        static void StandaloneDesigner(String args)
        {
            try
            {
                // The single argument is a list of "key:base64" pairs separated by '@'.
                Dictionary<String, String> dicArgs = FormatArgs(args.Split('@'));
                dynamic rptWindow = CreateObject("Torravo.DevReport.Interop.ReportWindow");
                // Indexing the dictionary throws KeyNotFoundException for any missing key, so
                // every key used below is required.
                rptWindow.System = dicArgs["sis"];
                rptWindow.Connection = dicArgs["cnp"];
                rptWindow.IsClient = Convert.ToBoolean(dicArgs["cli"]);
                rptWindow.UserCode = Int32.Parse(dicArgs["cdu"]);
                rptWindow.SerialNumber = dicArgs["ser"];
                rptWindow.AddSystemVariable("PRONIMcdUsuarioSistema", dicArgs["cdu"]);
                rptWindow.AddSystemVariable("PRONIMnmUsuarioSistema", dicArgs["nmu"]);
                rptWindow.AddSystemVariable("PRONIMnmUsuarioSistemaCompleto", dicArgs["nmc"]);
                rptWindow.AddSystemVariable("PRONIMnmSistema", dicArgs["nms"]);
                rptWindow.AddSystemVariable("PRONIMnmCliente", dicArgs["cln"]);
                rptWindow.AddSystemVariable("TORRAVOVersaoSistema", dicArgs["vsi"]);
                rptWindow.AddSystemVariable("TORRAVOVersaoRotinas", dicArgs["vro"]);
                rptWindow.AddSystemVariable("TORRAVOVersaoRelease", dicArgs["vre"]);
                rptWindow.AddSystemVariable("TORRAVOVersaoSistemaCompleto", dicArgs["vco"]);
                // Each "ckN" key is paired with a "cvN" key that has the same suffix, for example
                // ck1 with cv1. A missing partner throws.
                foreach (String cnk in dicArgs.Keys.Where(key => key.StartsWith("ck")))
                    rptWindow.AddConnection(dicArgs[cnk], dicArgs["cv" + cnk.Substring(2)]);
                rptWindow.Show();
                // Ends the process once Show returns.
                Environment.Exit(0);
            }
            catch (Exception ex)
            {
                MessageBox.Show("Erro de execução: " + ex.Message);
                Environment.ExitCode = 1; Environment.Exit(1);
            }
        }

        static string DecodeParameter(string parameter)
        {
            // Throws FormatException for text that is not valid Base64.
            byte[] bytes = Convert.FromBase64String(parameter);
            return Encoding.Default.GetString(bytes);
        }

        static Dictionary<String, String> FormatArgs(String[] args)
        {
            Dictionary<String, String> dic = new Dictionary<String, String>();
            foreach (String arg in args)
                if (!String.IsNullOrWhiteSpace(arg))
                {
                    String[] argPart = arg.Split(':');
                    // Only the part before the first ':' and the part after it are used. A pair
                    // without ':' throws IndexOutOfRangeException, and Add throws on a repeated
                    // key.
                    dic.Add(argPart[0], DecodeParameter(argPart[1]));
                }
            return dic;
        }
    }
}
