// Stand-in host of the IXRORA services: starts Foundation's Platform over the framework's assemblies (loaded by
// DefaultModuleLoader from this folder) and IXRORA.Dominio, IXRORA.Negocio and IXRORA.Core, with the database of the
// <foundation> section of IXRORAHost.exe.config, then loads an intermediate petition and its lawsuit through the 015
// service IPeticionamentoIntermediarioServico and prints them. With databaseType="1" (SqlLite) in that section the
// connection string is a SQLite file and the host's own SQLite bootstrap stands in for 018's ConfiguracaoBancoDados
// (SQL Server).
using System;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Configuration;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using Foundation.Persistence.NHibernate.DatabaseConfiguration;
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
            if (Settings.Instance.Database.DatabaseType == (int)DatabaseType.SqlLite)
                typeSources.Add(new TypeList(typeof(IXRORA.Negocio.ModuloComponentes).Assembly.GetTypes()
                    .Where(x => x != typeof(ConfiguracaoBancoDados)).Concat(new[] { typeof(BancoDeDadosSQLite) }).ToArray()));
            else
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

        private class TypeList : ITypeSource
        {
            private readonly Type[] _types;

            public TypeList(Type[] types)
            {
                _types = types;
            }

            public Type[] GetTypes()
            {
                return _types;
            }
        }

        public class BancoDeDadosSQLite : NHibernatePersistenceConfigurationBootstrap
        {
            protected override PersistenceSchema CreatePersistenceSchema()
            {
                return new NHibernatePersistenceSchema(DatabaseType.SqlLite, Settings.Instance.Database.ConnectionString)
                {
                    DefaultTransactional = true,
                    ValidateDatabaseVersion = false
                };
            }
        }
    }
}
