/*
 * Configures NHibernate once for a set of entity mappings and hands out wrapped sessions. The
 * first call to Configure, from either CreateSession or the Configuration property, runs under a
 * lock. On PostgreSQL it first creates the database schemas that the mapped entities need. It then
 * builds the Fluent configuration from each mapping's native ClassMap with naming, lazy-load and
 * dynamic-update conventions, optional audit setup, the database-specific exception converter and
 * a decimal avg, and builds the session factory. After that it may check the stored database
 * version and update the schema. Sessions are opened with refresh caching and commit-time
 * flushing.
 */
using System;
using System.Collections.Generic;

using NHibernate;
using NHibernate.Cfg;
using NHibernate.Dialect.Function;

using FluentNHibernate;

using Foundation.Metadata;
using Foundation.Persistence.Mapping;
using Foundation.Core.Security;
using Foundation.Core.Utilities;
using Foundation.Metadata.Entities.Configuration;
using Foundation.Metadata.Entities;

using Foundation.Persistence.NHibernate.Mapping;
using Foundation.Persistence.NHibernate.DatabaseConfiguration;

using Foundation.Persistence;
using Foundation.Services;
using Foundation.Persistence.Metadata;

using System.Linq;

using System.Data.Common;

namespace Foundation.Persistence.NHibernate
{
    public class NHibernatePersistenceSchema : PersistenceSchema
    {
        #region Fields

        /// <summary>
        /// _configuration and _sessionFactory stay null until the first Configure builds them.
        /// _configured guards that one-time setup.
        /// </summary>
        private Configuration _configuration;
        private ISessionFactory _sessionFactory;
        private bool _configured;
        private readonly string _connectionString;

        private readonly IDatabaseConfiguration _databaseConfiguration;
        private DatabaseType _databaseType;

        private readonly object _syncRoot = new object();

        #endregion

        #region Constructors

        public NHibernatePersistenceSchema(DatabaseType databaseType, string connectionString)
        {
            _databaseType = databaseType;
            // A null or empty connection string raises ArgumentNullException. The database type
            // has already been stored by then.
            Contract.Requires<ArgumentNullException>(!string.IsNullOrEmpty(connectionString), "connectionString");

            this.MappingKind = "NHibernatePersistence";
            this.Name = string.Empty;
            _connectionString = connectionString;
            // The database-specific configuration object is chosen once here from the database
            // type. It supplies the connection setup, the exception converter and the extra schema
            // update commands.
            _databaseConfiguration = DatabaseConfigurationFactory.Create(databaseType);
        }

        #endregion

        #region Properties

        internal Configuration Configuration
        {
            get
            {
                // Reading this property runs the full one-time setup, including the session
                // factory build and the database checks.
                this.Configure();

                return _configuration;
            }
        }

        /// <summary>
        /// These flags, like EnableAudit and EnableSchemaUpdate below, are read only during the
        /// first successful Configure. They must be set before the first session or Configuration
        /// access.
        /// </summary>
        public bool ValidateDatabaseVersion { get; set; }

        public bool EnableAudit { get; set; }

        public bool EnableSchemaUpdate { get; set; }

        #endregion

        #region Other Methods

        protected virtual void Configure()
        {
            // Double-checked locking. The outer test skips the lock once setup is done, and the
            // inner test stops a thread that waited on the lock from configuring a second time.
            if (!_configured)
            {
                lock (_syncRoot)
                {
                    if (!_configured)
                    {
                        // Set by the ExposeConfiguration callback below and later passed to
                        // ApplyConfigurationToDatabase.
                        Configuration rawConfiguration = null;

                        // Caso o tipo do banco de dados seja PostgreSql, tenta criar o esquema relacionado.
                        if (_databaseType == DatabaseType.PostgreSql)
                        {
                            // Runs before the Fluent build and reads this.Mappings. Mappings must
                            // therefore be assigned before the first Configure on PostgreSQL.
                            this.CreateCustomSchemas();
                        }

                        // Configura classes de mapeamento.
                        _configuration = FluentNHibernate.Cfg.Fluently.Configure()
                            .Database(_databaseConfiguration.Configure(_connectionString))
                            .Mappings(map => 
                            {
                                // With no mappings assigned, no persistence model or conventions
                                // are registered at all.
                                if (this.Mappings != null)
                                {
                                    PersistenceModel persistenceModel = new PersistenceModel();
                                    if (this.EnableAudit)
                                    {
                                        // When auditing is on, the audit revision mapping is added
                                        // ahead of the entity mappings.
                                        persistenceModel.Add(Versioning.EnversFactory.GetRevisionMapping());
                                    }
                                    FluentNHibernate.IMappingProvider mapper;
                                    foreach(var fmp in this.Mappings)
                                    {
                                        // Each NativeMapping is the same ClassMap instance that
                                        // property mapping filled. A provider whose map was never
                                        // read creates an empty one here.
                                        mapper = (FluentNHibernate.IMappingProvider)fmp.NativeMapping;
                                        persistenceModel.Add(mapper);
                                    }

                                    // Configura o uso do modelo.
                                    map.UsePersistenceModel(persistenceModel);

                                    // Configura convenções.
                                    map.FluentMappings.Conventions.Add<Conventions.ForeignKeyConvention>();
                                    
                                    // PostgreSQL uses the convention that places tables in
                                    // schemas, matching the schemas made by CreateCustomSchemas.
                                    // Other databases use the plain table name convention.
                                    if (_databaseType == DatabaseType.PostgreSql)
                                    {
                                        map.FluentMappings.Conventions.Add<Conventions.TableSchemaNameConvention>();
                                    }
                                    else
                                    {
                                        map.FluentMappings.Conventions.Add<Conventions.TableNameConvention>();
                                    }
                                    map.FluentMappings.Conventions.Add<Conventions.ColumnNameConvention>();
                                    // Every class mapping is set to lazy loading and dynamic
                                    // update, so UPDATE statements include only the columns that
                                    // changed.
                                    map.FluentMappings.Conventions.Add<FluentNHibernate.Conventions.IClassConvention>(FluentNHibernate.Conventions.Helpers.LazyLoad.Always());
                                    map.FluentMappings.Conventions.Add<FluentNHibernate.Conventions.IClassConvention>(FluentNHibernate.Conventions.Helpers.DynamicUpdate.AlwaysTrue());
                                }
                            })                
                            .ExposeConfiguration(c => 
                            {
                                if (this.EnableAudit)
                                {
                                    // Audit setup needs both the mappings and the configuration
                                    // object, so it runs inside this callback before
                                    // BuildConfiguration returns.
                                    Versioning.EnversFactory.InitializeConfiguration(this.Mappings, c);
                                }
                                rawConfiguration = c;
                            })
                            .BuildConfiguration();

                        // The exception converter and the avg function are added before
                        // BuildSessionFactory, because the factory takes the settings present at
                        // that moment.
                        this.ApplySpecificException(_configuration);
                        _configuration.AddSqlFunction("avg", new CustomAggregateFunction());


                        // Constrói a fábrica de sessões.
                        _sessionFactory = _configuration.BuildSessionFactory();
                        // The flag is set after the version check and the schema update. If
                        // either of those throws, later calls configure again.
                        this.ApplyConfigurationToDatabase(rawConfiguration);
                        _configured = true;
                    }
                }
            }
        }

        #endregion

        #region IPersistenceSchema Members

        public override ISession CreateSession()
        {
            // The first call builds everything; later calls only open a session.
            this.Configure();

            // Abre a conexão e acessa a interface de sessão em 'NHibernate'.
            global::NHibernate.ISession nativeSession = _sessionFactory.OpenSession();
            // Refresh puts rows read from the database into the second-level cache without reading
            // from it. Commit flushes pending changes when a transaction commits.
            nativeSession.CacheMode = CacheMode.Refresh;
            nativeSession.FlushMode = FlushMode.Commit;
            // Cria (e inicializa) a sessão encapsulada em 'NHibernate'.
            NHibernateSession session = new NHibernateSession(nativeSession);
            this.OnSessionCreating(session);
            return session;
        } 
        #endregion

        private void ApplySpecificException(Configuration configuration)
        {
            // The converter is registered by its assembly-qualified type name, so NHibernate
            // creates its own instance of that type. The object returned here only supplies the
            // type.
            var exceptionConverter = _databaseConfiguration.GetSqlExceptionConverter();
            if (exceptionConverter != null)
            {
                configuration.SetProperty(global::NHibernate.Cfg.Environment.SqlExceptionConverter, exceptionConverter.GetType().AssemblyQualifiedName);
            }
        }

        private void ApplyConfigurationToDatabase(Configuration c)
        {
            // The version check runs before the schema update, so a rejected version stops
            // configuration before any schema change.
            if (ValidateDatabaseVersion)
            {
                this.VerifyDatabaseVersion();
            }

            if (EnableSchemaUpdate)
            {
                this.UpdateDatabaseSchema(c);
            }
        }

        private void UpdateDatabaseSchema(Configuration config)
        {
            global::NHibernate.Tool.hbm2ddl.SchemaUpdate su = new global::NHibernate.Tool.hbm2ddl.SchemaUpdate(config);

            // The database-specific configuration receives the SchemaUpdate before it executes.
            _databaseConfiguration.ExecuteUpdateSchemaCommands(su);
            // The first argument turns off script output and the second applies the changes to the
            // database.
            su.Execute(false, true);
        }

        private void VerifyDatabaseVersion()
        {
            // The system version comes from the metadata service. The stored version comes from
            // the single row of the entity type that declares the IDatabaseMetadata bounded
            // context.
            IDatabaseMetadataService metadataService = ServiceContext.GetService<IDatabaseMetadataService>();
            string systemVersion = metadataService.GetSystemVersion();
            // First throws if no entity declares that bounded context.
            Type databaseMetadataType = MetadataContext.Entities.First(x => x.BoundedContexts.Contains(typeof(IDatabaseMetadata))).EntityType;
            using (global::NHibernate.ISession currentSession = _sessionFactory.OpenSession())
            {
            IDatabaseMetadata metadata = null;
            try
            {
                // A GenericADOException from this query leaves metadata null, so the version
                // comparison is skipped entirely.
                metadata = currentSession.CreateCriteria(databaseMetadataType).UniqueResult() as IDatabaseMetadata;
            }
            catch (global::NHibernate.Exceptions.GenericADOException)
            {
                // Apenas ignora exceções.
            }
            if (metadata != null)
            {
                // The stored version is kept encrypted. It is decrypted to compare and encrypted
                // again when written back.
                string currentDatabaseVersion = CryptographyHelper.Decrypt(metadata.Version);

                // Both versions are compared component by component as numbers when both parse,
                // otherwise as text ignoring case.
                int versionComparison = CompareVersions(systemVersion, currentDatabaseVersion);
                // Caso a versão do sistema seja anterior a versão do banco de dados (mesmo que de build).
                if (versionComparison < 0)
                {
                    string message = string.Format("Não é possível carregar o sistema devido à inconsistência de versão. Versão do sistema: {0}. Versão do banco de dados: {1}", systemVersion, currentDatabaseVersion);
                    throw new InvalidOperationException(message);
                }
                // Caso a versão do sistema seja mais nova (há atualização).
                if (versionComparison > 0)
                {
                    metadata.Version = CryptographyHelper.Encrypt(systemVersion);
                    object convertedMetadata = Convert.ChangeType(metadata, databaseMetadataType);

                    currentSession.SaveOrUpdate(convertedMetadata);
                    // Flushed explicitly because no transaction is opened on this session.
                    currentSession.Flush();
                }
            }
            }
        }

        /// <summary>
        /// Example: "1.10.0" against "1.9.3" parses on both sides, and minor 10 &gt; 9 gives a
        /// positive result, where text order would put "1.10.0" first. If either string fails to
        /// parse, such as "1.2-beta", the strings are compared as text instead.
        /// </summary>
        private static int CompareVersions(string systemVersion, string databaseVersion)
        {
            Version system;
            Version database;
            if (Version.TryParse(systemVersion, out system) && Version.TryParse(databaseVersion, out database))
            {
                return system.CompareTo(database);
            }
            return string.Compare(systemVersion, databaseVersion, StringComparison.InvariantCultureIgnoreCase);
        }

        private void CreateCustomSchemas()
        {
            // Only entity definitions whose type is among these mappings contribute schemas. Names
            // are lower-cased and duplicates removed, so "Sales" and "sales" give one schema.
            IEnumerable<Type> mappingTypes = this.Mappings.Select(x => x.PersistentType);

            IEnumerable<string> schemasToCreate = 
                (from entitiyDefinition in MetadataContext.Entities
                 where mappingTypes.Contains(entitiyDefinition.EntityType)
                 select entitiyDefinition.DatabaseSchema.ToLower()).Distinct();

            // NHibernate's PostgreSQL driver gives the connection from the same client that the
            // configuration uses.
            using (DbConnection connection = new global::NHibernate.Driver.NpgsqlDriver().CreateConnection())
            {
                connection.ConnectionString = _connectionString;
                connection.Open();
                using (DbTransaction transaction = connection.BeginTransaction())
                {
                    try
                    {
                        DbCommand command;
                        foreach (string schema in schemasToCreate)
                        {
                            command = connection.CreateCommand();
                            command.Transaction = transaction;
                            // The schema name is passed as a parameter and quoted with format's %I,
                            // and the schema is created only if it does not exist yet.
                            command.CommandText = "select format('create schema if not exists %I', @schema)";
                            DbParameter parameter = command.CreateParameter();
                            parameter.ParameterName = "@schema";
                            parameter.Value = schema;
                            command.Parameters.Add(parameter);
                            // The first query returns the CREATE SCHEMA text with the name already
                            // quoted. That text becomes the command itself and runs with its
                            // parameters removed.
                            command.CommandText = (string)command.ExecuteScalar();
                            command.Parameters.Clear();
                            command.ExecuteNonQuery();
                        }
                        // All schemas are created in one transaction. On any failure every
                        // creation in this call is rolled back, and the exception is not rethrown,
                        // so configuration continues.
                        transaction.Commit();   
                    }
                    catch
                    {
                        transaction.Rollback();
                    }
                }
            }
        }

        /// <summary>
        /// Registered under "avg" in Configure, so average queries are typed as decimal whatever
        /// the column type is. The false base argument means avg(*) is not accepted.
        /// </summary>
        public class CustomAggregateFunction : ClassicAggregateFunction
        {
            public const string FunctionKind = "avg";

            public CustomAggregateFunction() : base("avg", false) { }

            public override global::NHibernate.Type.IType ReturnType(global::NHibernate.Type.IType columnType, global::NHibernate.Engine.IMapping mapping)
            {
                Contract.Requires<ArgumentNullException>(columnType != null);

                return global::NHibernate.NHibernateUtil.Decimal;
            }
        }
    }
}
