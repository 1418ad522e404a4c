// Stand-in host of the IXRORA services: starts Foundation's Platform over the framework's assemblies (loaded by
// DefaultModuleLoader from this folder) and IXRORA.Dominio, IXRORA.Negocio and IXRORA.Core, with the database of the
// <foundation> section of IXRORAHost.exe.config (the SQL Server stand-in, opened by 018's ConfiguracaoBancoDados),
// then loads an intermediate petition and its lawsuit through the 015 service IPeticionamentoIntermediarioServico
// and prints them.
using System;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Services;
using IXRORA.Negocio;

namespace IXRORAHost
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.Error.WriteLine("uso: IXRORAHost.exe <cdPetIntermediariaSAJ>");
                return 2;
            }

            var loader = new DefaultModuleLoader(new AssemblyLoader());
            loader.EnablePersistence();
            loader.EnableSpecification();
            var typeSources = loader.Load().Select(a => (ITypeSource)new AssemblyTypeSource(a)).ToList();
            typeSources.Add(new AssemblyTypeSource(typeof(IXRORA.Dominio.Processo).Assembly));
            typeSources.Add(new AssemblyTypeSource(typeof(IXRORA.Negocio.ModuloComponentes).Assembly));
            typeSources.Add(new AssemblyTypeSource(typeof(IXRORA.Core.ModuloComponentes).Assembly));
            new Platform().Run(typeSources);

            var peticao = ServiceContext.GetService<IPeticionamentoIntermediarioServico>().ObterPeloCodigo(long.Parse(args[0]));
            if (peticao == null)
            {
                Console.WriteLine("Petição intermediária {0} não encontrada.", args[0]);
                return 1;
            }

            Console.WriteLine("Petição intermediária {0}: situação {1}, protocolo {2}", peticao.Codigo, peticao.Status, peticao.Protocolo ?? "-");
            var documento = peticao.DocumentoProcesso;
            if (documento != null)
            {
                var processo = documento.Processo;
                Console.WriteLine("Documento {0}/{1}: {2} ({3})", documento.CodigoProcesso, documento.NumeroSequencia, documento.Descricao, documento.NomeArquivoPeticaoIntermediaria());
                Console.WriteLine("Processo {0}: distribuição {1}, valor da causa {2:N2}, órgão {3}", processo.Codigo,
                    processo.NumeroDistribuicao ?? "-", processo.ValorCausa, processo.Orgao == null ? "-" : processo.Orgao.Descricao);
            }
            return 0;
        }
    }
}
