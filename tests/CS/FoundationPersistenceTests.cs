/*
 * The Foundation framework starts once per test collection through FoundationPlatformFixture:
 * settings first, then the framework assemblies, then the platform run with the test's own
 * modules. The tests then reach persistence, validation and services only through the static
 * contexts that startup fills: UnitOfWorkContext, RepositoryContext and ServiceContext. Every test
 * in the "Foundation platform" collection shares one platform and one SQLite file, so they run one
 * after another and each must tolerate rows left by the others. The modules nested in the fixture
 * supply the entities, the custom table mapping, the validation rules and the service bindings
 * that the tests check.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Foundation.Bootstrap;
using Foundation.Configuration;
using Foundation.Core;
using Foundation.Metadata.Entities.Persistence;
using Foundation.Persistence;
using Foundation.Persistence.Metadata;
using Foundation.Persistence.NHibernate;
using Foundation.Persistence.NHibernate.DatabaseConfiguration;
using Foundation.Persistence.NHibernate.Mapping.CustomMapping;
using Foundation.Persistence.Specification;
using Foundation.Services;
using Foundation.Specification;
using Foundation.Specification.Extensions;
using Foundation.Specification.Metadata;
using Xunit;

namespace Tests.CS
{
    /// <summary>
    /// The Foundation as a host starts it: DefaultModuleLoader loads the framework's assemblies from
    /// the folder of Foundation.Bootstrap.dll, and the platform starts their modules with the
    /// application's own (here a SQLite file through the framework's SQLite configuration).
    /// </summary>
    public class FoundationPlatformFixture : IDisposable
    {
        /// <summary>
        /// The field is static so the nested FoundationSettings, which has no link to the fixture
        /// instance, can return it as the connection string. It is set before the settings are
        /// built and the platform starts.
        /// </summary>
        public static string DatabaseFile;

        public FoundationPlatformFixture()
        {
            DatabaseFile = Path.Combine(Path.GetTempPath(), "foundation-" + Guid.NewGuid().ToString("N") + ".db");
            // The constructed Settings is not kept, yet BancoDeDados later reads the connection
            // string through Settings.Instance.Database, so the constructor has to publish itself.
            // A single FoundationSettings type fills every configuration role it implements.
            new Settings(new FoundationSettings(), false, new FoundationSettings(), new FoundationSettings());

            var loader = new DefaultModuleLoader(new AssemblyLoader());
            loader.EnablePersistence();
            // Both features are enabled before Load, which returns the framework assemblies that
            // become type sources.
            loader.EnableSpecification();
            var typeSources = loader.Load().Select(a => (ITypeSource)new AssemblyTypeSource(a)).ToList();
            // The application's types are added after the framework's, so the platform sees both
            // sets in a single Run.
            typeSources.Add(new FoundationApplication());

            // Run has to finish before any test touches the contexts. The collection fixture
            // guarantees this by running it once, ahead of the first test.
            new Platform().Run(typeSources);
        }

        public void Dispose()
        {
            // Only the SQLite file is removed. The PostgreSQL test's rows stay on that server.
            File.Delete(DatabaseFile);
        }

        private class FoundationSettings : IDatabaseConfiguration, IExecutionContextConfiguration, IMessagingQueueConfiguration
        {
            public string Connection { get { return "Foundation"; } }
            public int DatabaseType { get { return 0; } }
            public string ConnectionString { get { return DatabaseFile; } }
            public Type StorerFactoryType { get { return null; } }
            public string QueueName { get { return null; } }
            public string HostName { get { return null; } }
            public string TransportType { get { return null; } }
            public string Domain { get { return null; } }
            public bool Multicast { get { return false; } }
            public string User { get { return null; } }
            public string Password { get { return null; } }
        }

        // The application's modules, public as the platform wants them, nested here so that only
        // this type source offers them.
        private class FoundationApplication : ITypeSource
        {
            public Type[] GetTypes()
            {
                // These five types are the only application modules the platform receives.
                return new[] { typeof(Modules.BancoDeDados), typeof(Modules.Entidades), typeof(Modules.Especificacoes), typeof(Modules.ServicosDeContribuinte), typeof(Modules.ServicosDeCalculo) };
            }
        }

        private static class Modules
        {
            public class BancoDeDados : NHibernatePersistenceConfigurationBootstrap
            {
                protected override PersistenceSchema CreatePersistenceSchema()
                {
                    // EnableSchemaUpdate makes the tables come from the mappings at startup, so
                    // the tests never create them. The connection string read back here is the
                    // temp file path chosen by the fixture.
                    return new NHibernatePersistenceSchema(DatabaseType.SqlLite, Settings.Instance.Database.ConnectionString)
                    {
                        DefaultTransactional = true,
                        EnableSchemaUpdate = true
                    };
                }
            }

            public class Entidades : EntityPersistenceModule
            {
                public override void LoadStructures()
                {
                    // Only the taxpayer entity uses the custom map. The other two go through the
                    // framework's default mapping.
                    Define<FoundationContribuinte>().Mapping(x => x.UseCustomMapping<FoundationContribuinteMapeamento>());
                    Define<FoundationMetadadosDoBanco>();
                    Define<FoundationAudiencia>();
                }
            }

            public class Especificacoes : SpecificationModule
            {
                public override void LoadSpecifications()
                {
                    // AtAdd ties each rule to adding an entity, which is why Save on a new entity
                    // is what fails validation.
                    Over<FoundationContribuinte>().Apply<FoundationContribuinteEspecificacao>().AtAdd();
                    Over<FoundationAudiencia>().Apply<FoundationAudienciaEspecificacao>().AtAdd();
                }
            }

            public class ServicosDeContribuinte : BusinessModule
            {
                public override void LoadBusinessComponents()
                {
                    // This service and the calculation service are bound in different modules.
                    // ServiceContext must still resolve the constructor's
                    // IFoundationCalculoServico parameter from the other module's binding.
                    Bind<IFoundationContribuinteServico>().ToClass<FoundationContribuinteServico>();
                }
            }

            public class ServicosDeCalculo : BusinessModule
            {
                public override void LoadBusinessComponents()
                {
                    Bind<IFoundationCalculoServico>().ToClass<FoundationCalculoServico>();
                }
            }
        }
    }

    /// <summary>
    /// The properties are virtual because NHibernate builds proxies that override them.
    /// </summary>
    public class FoundationContribuinte : EntityBase
    {
        public virtual string Nome { get; set; }
        public virtual decimal Divida { get; set; }
        public virtual DateTime Inscricao { get; set; }
    }

    public class FoundationMetadadosDoBanco : EntityBase, IDatabaseMetadata
    {
        public virtual string Version { get; set; }
    }

    public class FoundationAudiencia : EntityBase
    {
        public virtual DateTime Data { get; set; }
    }

    public class FoundationContribuinteMapeamento : CustomMap<FoundationContribuinte>
    {
        public FoundationContribuinteMapeamento()
        {
            Table("Contribuinte");
            // The native generator lets the database pick the key per dialect. Either way, the ID
            // is filled in by the time the save is committed.
            Id(x => x.ID, "cdContribuinte").GeneratedBy.Native();
            Map(x => x.Nome).Column("nmContribuinte");
            Map(x => x.Divida).Column("vlDivida");
            Map(x => x.Inscricao).Column("dtInscricao");
        }
    }

    public class FoundationContribuinteEspecificacao : EntitySpecification<FoundationContribuinte>
    {
        protected override void SetupSpecification()
        {
            // A name made only of whitespace, such as " ", fails this rule as well as null does.
            Setup(x => x.Nome).NotNullOrWhiteSpace().WithMessage("Nome do contribuinte deve ser informado");
        }
    }

    public class FoundationAudienciaEspecificacao : EntitySpecification<FoundationAudiencia>
    {
        protected override void SetupSpecification()
        {
            // Days precision drops the time of day when the entity is stored, so 15:09:26 on a
            // date is saved as midnight.
            Setup(x => x.Data).Precision(DateTimePrecision.Days);
        }
    }

    public interface IFoundationCalculoServico
    {
        decimal Corrigir(decimal valor);
    }

    public class FoundationCalculoServico : IFoundationCalculoServico
    {
        public decimal Corrigir(decimal valor)
        {
            // The correction adds 10%, so 100 becomes 110.
            return valor * 1.1m;
        }
    }

    public interface IFoundationContribuinteServico
    {
        IFoundationCalculoServico Calculo { get; }
    }

    public class FoundationContribuinteServico : IFoundationContribuinteServico
    {
        public FoundationContribuinteServico(IFoundationCalculoServico calculo)
        {
            Calculo = calculo;
        }

        public IFoundationCalculoServico Calculo { get; private set; }
    }

    /// <summary>
    /// xUnit builds one fixture for every test class in this collection and does not run those
    /// tests in parallel.
    /// </summary>
    [CollectionDefinition("Foundation platform")]
    public class FoundationPlatformCollection : ICollectionFixture<FoundationPlatformFixture>
    {
    }

    [Collection("Foundation platform")]
    public class FoundationPersistenceTests
    {
        [Fact]
        public void UnitOfWorkSavesAnEntityThroughNHibernateOnSQLiteAndReadsItBack()
        {
            // The 535 milliseconds make the later equality check also prove that the stored date
            // keeps its milliseconds.
            var inscricao = new DateTime(2019, 3, 14, 15, 9, 26, 535);
            long id;
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                var contribuinte = new FoundationContribuinte { Nome = "Maria da Silva", Divida = 1234.56m, Inscricao = inscricao };
                unitOfWork.CreateRepository().Save(contribuinte);
                unitOfWork.Commit();
                // The ID is read after Commit, by which time the native generator has assigned it.
                id = contribuinte.ID;
            }
            Assert.True(id > 0);

            // An entity defined without a custom mapping goes through the framework's own mapping.
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                unitOfWork.CreateRepository().Save(new FoundationMetadadosDoBanco { Version = "1.0.3" });
                unitOfWork.Commit();
            }

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                unitOfWork.CreateRepository().Save(new FoundationContribuinte { Nome = "Desfeito", Inscricao = inscricao });
                // Rolling back discards the save, so no row named "Desfeito" may exist afterwards.
                unitOfWork.Rollback();
            }

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // A fresh unit of work makes these reads come from the database rather than from
                // the cache of the session that saved the entity.
                var lido = unitOfWork.CreateRepository().Query<FoundationContribuinte>().Single(x => x.ID == id);
                Assert.Equal("Maria da Silva", lido.Nome);
                Assert.Equal(1234.56m, lido.Divida);
                Assert.Equal(inscricao, lido.Inscricao);
                Assert.False(unitOfWork.CreateRepository().Query<FoundationContribuinte>().Any(x => x.Nome == "Desfeito"));
                // Single() holds only while this test is the only one that saves this entity into
                // the shared database.
                Assert.Equal("1.0.3", unitOfWork.CreateRepository().Query<FoundationMetadadosDoBanco>().Single().Version);
            }
        }

        [Fact]
        public void DateWhoseSpecificationKeepsDaysIsStoredWithoutItsTime()
        {
            long id;
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                var audiencia = new FoundationAudiencia { Data = new DateTime(2019, 3, 14, 15, 9, 26) };
                unitOfWork.CreateRepository().Save(audiencia);
                unitOfWork.Commit();
                id = audiencia.ID;
            }

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // Saved at 15:09:26, the date comes back with no time of day.
                Assert.Equal(new DateTime(2019, 3, 14), unitOfWork.CreateRepository().Query<FoundationAudiencia>().Single(x => x.ID == id).Data);
            }
        }

        /// <summary>
        /// This test needs a reachable PostgreSQL server. When POSTGRESQL_PORT is unset, it tries
        /// port 15432.
        /// </summary>
        [Fact]
        public void SchemaOnPostgreSqlCreatesTheEntitiesDatabaseSchemaAndSavesInIt()
        {
            // The application's mappings on the PostgreSQL server that CI starts (port in POSTGRESQL_PORT).
            var postgre = new NHibernatePersistenceSchema(DatabaseType.PostgreSql,
                "Host=127.0.0.1;Port=" + (Environment.GetEnvironmentVariable("POSTGRESQL_PORT") ?? "15432") + ";Username=postgres;Database=postgres")
            {
                EnableSchemaUpdate = true,
                Mappings = RepositoryContext.GetPersistenceSchemas().OfType<NHibernatePersistenceSchema>().Single().Mappings
            };
            long id;
            // Building the UnitOfWork directly on this schema bypasses UnitOfWorkContext, whose
            // default is the SQLite file.
            using (IUnitOfWork unitOfWork = new UnitOfWork(postgre))
            {
                // The date has no time of day, so the Days precision rule has nothing to remove
                // and the value must come back equal.
                var audiencia = new FoundationAudiencia { Data = new DateTime(2020, 1, 2) };
                unitOfWork.CreateRepository().Save(audiencia);
                unitOfWork.Commit();
                id = audiencia.ID;
            }

            using (IUnitOfWork unitOfWork = new UnitOfWork(postgre))
            {
                Assert.Equal(new DateTime(2020, 1, 2), unitOfWork.CreateRepository().Query<FoundationAudiencia>().Single(x => x.ID == id).Data);
            }
        }

        [Fact]
        public void RepositoryRefusesToSaveAnEntityThatBreaksItsSpecification()
        {
            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // The validation rule fires inside Save, so the exception comes before anything is
                // committed.
                var erro = Assert.Throws<SpecificationValidationException>(() => unitOfWork.CreateRepository().Save(new FoundationContribuinte { Nome = " ", Inscricao = DateTime.Today }));
                Assert.Contains("Nome do contribuinte deve ser informado", erro.Message);
                Assert.False(erro.ValidationSummary.Passed);
            }

            using (IUnitOfWork unitOfWork = UnitOfWorkContext.CreateNew())
            {
                // A separate unit of work confirms that the refused entity never reached the
                // database.
                Assert.False(unitOfWork.CreateRepository().Query<FoundationContribuinte>().Any(x => x.Nome == " "));
            }
        }

        [Fact]
        public void XmlValueChangedInPlaceNoLongerEqualsTheSnapshotTakenAtLoad()
        {
            // NHibernate keeps DeepCopy's result as the loaded state and compares it with the value at flush.
            var tipo = new Foundation.Persistence.NHibernate.CustomDataTypes.XmlContentUserType();
            var valor = new Foundation.Core.DataType.XmlContent { Content = "<Certidao><Numero>1</Numero></Certidao>" };
            // The copy must be independent of the value. If DeepCopy returned the same instance,
            // changing valor would change carregado too, and Equals would hide the change.
            var carregado = tipo.DeepCopy(valor);
            valor.Content = "<Certidao><Numero>2</Numero></Certidao>";
            Assert.False(tipo.Equals(carregado, valor));
        }

        [Fact]
        public void XmlValueLeftNullEqualsTheNullSnapshotTakenAtLoad()
        {
            // An entity whose XML property stays null is not dirty at flush, so it is not updated for nothing.
            var tipo = new Foundation.Persistence.NHibernate.CustomDataTypes.XmlContentUserType();
            Assert.True(tipo.Equals(tipo.DeepCopy(null), null));
        }

        [Fact]
        public void ServiceContextBuildsServicesWithTheirDependenciesFromAnyModule()
        {
            var servico = ServiceContext.GetService<IFoundationContribuinteServico>();
            Assert.IsType<FoundationContribuinteServico>(servico);
            // The calculation service injected into FoundationContribuinteServico corrects 100 to
            // 110.
            Assert.Equal(110m, servico.Calculo.Corrigir(100m));

            // An interface with no binding gives ArgumentException. A concrete class that is only
            // bound behind its interface gives InvalidOperationException, because services are
            // resolved by the type they were bound as.
            Assert.Throws<ArgumentException>(() => ServiceContext.GetService<IDisposable>());
            Assert.Throws<InvalidOperationException>(() => ServiceContext.GetService<FoundationCalculoServico>());
        }
    }
}
