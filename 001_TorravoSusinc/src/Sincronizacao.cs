using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;

namespace Torravo.Susinc
{
    internal static class Sincronizacao
    {
        /// <summary>
        /// Retorna true se os diretórios foram sincronizados sem erros
        /// </summary>
        /// <returns></returns>
        public static bool Sincroniza()
        {
            bool sincronizado = true;
            Configuracao config = Configuracao.Carregar();

            // Separa os arquivos e pastas ignorados em um array de literais
            string[] ignorados = config.Ignorar.Split(new char[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Where(i => !string.IsNullOrWhiteSpace(i)).Select(i => i.Trim()).ToArray();

            // Ignora caso o diretório local não esteja configurado
            if (string.IsNullOrEmpty(config.PastaLocal))
                return sincronizado;

            // Ignora caso o diretório local não exista
            if (!Directory.Exists(config.PastaLocal))
                return sincronizado;

            // Ignora caso o diretório do servidor não esteja configurado
            if (string.IsNullOrEmpty(config.PastaServidor))
                return sincronizado;

            // Conecta no servidor caso a autenticação esteja ativa
            using (ConectaServidor(config))
            {
                // Ignora caso o diretório do servidor não exista
                if (!Directory.Exists(config.PastaServidor))
                    return sincronizado;

                // Sincroniza as pastas de aplicativos
                foreach (string destino in Directory.EnumerateDirectories(config.PastaLocal))
                {
                    string origem = Path.Combine(config.PastaServidor, Path.GetFileName(destino));

                    if (!SincronizaDiretorio(origem, destino, ignorados))
                        sincronizado = false;
                }

                // Sincroniza os atualizadores
                bool kits = !string.IsNullOrEmpty(config.PastaInstaladores);
                string pastaPesquisa = kits ? config.PastaInstaladores : config.PastaServidor;

                SincronizaInstaladores(config.PastaLocal, pastaPesquisa, kits, config.ExcluirAntigos);
            }

            return sincronizado;
        }

        private static NetConnection ConectaServidor(Configuracao config)
        {
            NetConnection conexao = null;

            if (config.Autenticar)
            {
                try
                {
                    conexao = new NetConnection(config.PastaServidor, config.UsuarioServidor, config.SenhaServidor);
                }
                catch (Exception ex)
                {
                    Log.Print(ex.Message);
                }
            }

            return conexao;
        }

        private static bool SincronizaDiretorio(string origem, string destino, string[] ignorados)
        {
            bool sincronizado = true;

            if (!Directory.Exists(origem))
                return sincronizado;

            // Cria o diretório de destino, se necessário
            if (!Directory.Exists(destino))
                Directory.CreateDirectory(destino);

            DirectoryInfo dir = new DirectoryInfo(origem);
            DirectoryInfo[] dirs = dir.GetDirectories();

            foreach (FileInfo info in dir.EnumerateFiles())
            {
                string caminho = Path.Combine(destino, info.Name);
                FileInfo dest = new FileInfo(caminho);

                if (!dest.Exists || !Ignorado(ignorados, dest) && (dest.LastWriteTime != info.LastWriteTime || dest.Length != info.Length) && !Util.IsThisAssembly(caminho))
                {
                    if (!CopiaArquivo(info.FullName, dest.FullName))
                        sincronizado = false;
                }
            }

            foreach (DirectoryInfo d in dirs)
            {
                string newDestino = Path.Combine(destino, d.Name);

                if (!SincronizaDiretorio(d.FullName, newDestino, ignorados))
                    sincronizado = false;
                
            }

            return sincronizado;
        }

        private static bool Ignorado(string[] ignorados, FileInfo info)
        {
            // Não tem literais de ignorar
            if (ignorados.Length == 0)
                return false;

            // Percorre os literais para verificar se o arquivo pode ser ignorado
            foreach (string literal in ignorados)
            {
                // Se o literal for um caminho completo, usa o endereço completo, caso contrário usa o nome do arquivo apenas
                string valor = (Path.IsPathRooted(literal)) ? info.FullName : info.Name;

                // Encerra caso tenha encontrado uma correspondência
                if (string.Equals(literal, valor, StringComparison.OrdinalIgnoreCase))
                    return true;
            }

            return false;
        }

        /// <summary>
        /// Copia o arquivo. Retorna true caso tenha sido copiado corretamente
        /// </summary>
        /// <param name="origem"></param>
        /// <param name="destino"></param>
        private static bool CopiaArquivo(string origem, string destino)
        {
            try
            {
                File.Copy(origem, destino, true);
                return true;
            }
            catch (Exception ex)
            {
                Log.Print("Não foi possível copiar o arquivo {0}. Mensagem: {1}.", origem, ex.Message);
                return false;
            }
        }

        private static void SincronizaInstaladores(string pastaLocal, string pastaPesquisa, bool kits, bool excluirAntigos)
        {
            DateTime dataCorte = DateTime.Today.AddDays(-30);

            Instaladores instaladores = Instaladores.Carregar();
            
            // Se o atualizador for caseiro, a lista de pastas de busca é uma lista contendo apenas o servidor
            // Caso o atualizador seja do pesquisa, a lista de pastas é todas as subpastas da pasta local

            IEnumerable<string> pastasPesquisa;

            if (kits)
                pastasPesquisa = Directory.EnumerateDirectories(pastaLocal);
            else
                pastasPesquisa = new List<string>() { pastaPesquisa };
            
            foreach (string pesquisa in pastasPesquisa)
            {
                // A pasta de origem é a pasta do servidor correspondente à pasta de pesquisa caso o atualizador seja do pesquisa
                // Caso caseiro, a pasta de origem é a própria pesquisa
                
                string origem = (kits) ? Path.Combine(pastaPesquisa, Path.GetFileName(pesquisa)) : pesquisa;

                if (Directory.Exists(origem))
                {
                    DirectoryInfo dir = new DirectoryInfo(origem);
                    FileInfo[] files = dir.EnumerateFiles("*", SearchOption.AllDirectories)
                        .Where(f => f.Extension.Equals(".exe", StringComparison.OrdinalIgnoreCase)).OrderByDescending(f => f.LastWriteTime).ToArray();

                    foreach (FileInfo info in files)
                    {
                        Instalador instalador;

                        if (!instaladores.Lista.TryGetValue(info.Name.ToUpper(), out instalador) && kits)
                        {
                            instalador = new Instalador(info.Name, DateTime.MinValue);
                            instaladores.Lista.Add(info.Name.ToUpper(), instalador);
                        }

                        if (instalador != null && instalador.Data < info.LastWriteTime)
                        {
                            instalador.Data = info.LastWriteTime;
                            instalador.Caminho = info.FullName;
                        }
                        else if (kits && excluirAntigos && info.LastWriteTime < dataCorte)
                        {
                            // Exclui aplicativos muito antigos para evitar updates perdidos

                            try
                            {
                                File.Delete(info.FullName);
                            }
                            catch { }
                        }

                    }
                }
            }

            Instalador[] lista = instaladores.Lista.Values.Where(i => !string.IsNullOrEmpty(i.Caminho)).ToArray();

            if (lista.Length != 0)
            {
                foreach (Instalador item in lista)
                {
                    ProcessStartInfo psi = new ProcessStartInfo()
                    {
                        FileName = item.Caminho,
                        Arguments = "/S",
                        CreateNoWindow = true,
                        ErrorDialog = false,
                        UseShellExecute = true
                    };

                    using (Process prs = Process.Start(psi))
                    {
                        prs.WaitForExit();
                    }
                }

                instaladores.Salvar();
            }
        }
    }
}
