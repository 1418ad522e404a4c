/*
 * Tests business services and mappings: building one occurrence per certificate when a process is
 * filed, and reading OcorrenciaCertidao and TributoDebito rows whose nullable columns hold NULL.
 * The mapping tests create a temporary SQLite file with schema update from one mapping, write rows
 * through the session or with raw SQL on the native NHibernate session, read them back in a
 * transaction, then count with SQL that the nulls are still there.
 */
using System;
using System.IO;
using System.Linq;
using Foundation.Persistence;
using Foundation.Persistence.NHibernate;
using Foundation.Persistence.NHibernate.DatabaseConfiguration;
using IXRORA.Dominio;
using IXRORA.Negocio;
using Xunit;

namespace Tests.CS
{
    public class IXRORANegocioTests
    {
        [Fact]
        public void FilingRecordsOneConfirmedOccurrencePerCertificateWithTheDistribution()
        {
            var processo = new Processo { Codigo = 7, NumeroDistribuicao = "00012345620248260100", DataDistribuicao = new DateTime(2024, 3, 5) };
            var certidoes = new[] { new Certidao { Ano = 2023, NumeroCertidao = 10 }, new Certidao { Ano = 2024, NumeroCertidao = 11 } };

            // One occurrence per certificate in input order, all stamped with the same inclusion
            // moment and with the process's code, distribution number and year.
            var ocorrencias = new OcorrenciaCertidaoServico().GeraOcorrenciasProcessoAjuizado(processo, certidoes);

            Assert.Equal(new[] { "2023/10", "2024/11" }, ocorrencias.Select(x => x.AnoCertidao + "/" + x.NumeroCertidao));
            Assert.All(ocorrencias, x =>
            {
                Assert.Equal(3, x.Codigo);
                Assert.Equal("M", x.Movimento);
                Assert.Equal(7, x.CodigoProcesso);
                Assert.Equal(2024, x.AnoDistribuicao);
                Assert.Equal("00012345620248260100", x.NumeroDistribuicao);
                Assert.Equal(ocorrencias[0].DataInclusao, x.DataInclusao);
            });
            // The occurrences are told apart by inclusion moment and certificate, their key.
            Assert.NotEqual(ocorrencias[0], ocorrencias[1]);
            // No certificates give an empty result rather than an error.
            Assert.Empty(new OcorrenciaCertidaoServico().GeraOcorrenciasProcessoAjuizado(processo, new Certidao[0]));
        }

        [Fact]
        public void OccurrenceWithoutDistributionProcessOrDateIsReadAndKeepsItsNulls()
        {
            // funGravaOcorrenciaCertidao writes Null for a zero distribution year and process and for an empty date.
            var arquivo = Path.Combine(Path.GetTempPath(), "ocorrencia-" + Guid.NewGuid().ToString("N") + ".db");
            // EnableSchemaUpdate creates the table from the single mapping given in a fresh
            // temporary file, so the test needs no prepared database.
            var esquema = new NHibernatePersistenceSchema(DatabaseType.SqlLite, arquivo)
            {
                EnableSchemaUpdate = true,
                Mappings = new[] { new OcorrenciaCertidaoMapeamento().MappingProvider }
            };
            try
            {
                using (var sessao = (ITransactionalSession)esquema.CreateSession())
                {
                    using (var transacao = sessao.BeginTransaction())
                    {
                        // The row is first saved with every column filled; the three nullable
                        // columns are then cleared by raw SQL.
                        sessao.Save(new OcorrenciaCertidao { Codigo = 1, Descricao = "Certidão enviada", Movimento = "M", DataInclusao = new DateTime(2024, 3, 5, 10, 0, 0), AnoCertidao = 2023, NumeroCertidao = 10, AnoDistribuicao = 2024, CodigoProcesso = 7, DataOcorrencia = new DateTime(2024, 3, 5) });
                        transacao.Commit();
                    }
                    // The native NHibernate session is taken by reflection from a public
                    // NativeSession property of the session's runtime type, to run SQL outside the
                    // mapping.
                    var nativa = (NHibernate.ISession)sessao.GetType().GetProperty("NativeSession").GetValue(sessao);
                    nativa.CreateSQLQuery("UPDATE OcorrenciaCertidao SET anDistribuicao = NULL, cdProcesso = NULL, dtOcorrencia = NULL").ExecuteUpdate();
                    // Clear evicts the saved entity, so the next query loads the row from the
                    // database and not the cached object with its old values.
                    nativa.Clear();

                    using (var transacao = sessao.BeginTransaction())
                    {
                        var ocorrencia = sessao.CreateQuery<OcorrenciaCertidao>().Single();
                        Assert.Equal(10, ocorrencia.NumeroCertidao);
                        Assert.Equal("Certidão enviada", ocorrencia.Descricao);
                        Assert.Null(ocorrencia.AnoDistribuicao);
                        Assert.Null(ocorrencia.CodigoProcesso);
                        Assert.Null(ocorrencia.DataOcorrencia);
                        // Commit flushes the session, so a property the read had changed from null
                        // would be written back here, which the count below would catch.
                        transacao.Commit();
                    }
                    // Read and left as it was, the row keeps its nulls.
                    Assert.Equal(1L, Convert.ToInt64(nativa.CreateSQLQuery("SELECT COUNT(*) FROM OcorrenciaCertidao WHERE anDistribuicao IS NULL AND cdProcesso IS NULL AND dtOcorrencia IS NULL").UniqueResult()));
                }
            }
            finally
            {
                File.Delete(arquivo);
            }
        }

        [Fact]
        public void TaxRowWithoutSomeAmountsIsReadWithTheirNulls()
        {
            var arquivo = Path.Combine(Path.GetTempPath(), "tributo-" + Guid.NewGuid().ToString("N") + ".db");
            var esquema = new NHibernatePersistenceSchema(DatabaseType.SqlLite, arquivo)
            {
                EnableSchemaUpdate = true,
                Mappings = new[] { new TributoDebitoMapeamento().MappingProvider }
            };
            try
            {
                using (var sessao = (ITransactionalSession)esquema.CreateSession())
                {
                    var nativa = (NHibernate.ISession)sessao.GetType().GetProperty("NativeSession").GetValue(sessao);
                    // Inserting with raw SQL leaves vlJuro and vlUFIR out, so those columns are
                    // NULL when the row is read through the mapping.
                    nativa.CreateSQLQuery("INSERT INTO TributoDebito (nrCertidao, dtAnoCertidao, cdTributo, cdTipoCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, vlTributo) VALUES (10, 2023, 1, 1, 2022, 1, 0, 1, 150.5)").ExecuteUpdate();

                    using (var transacao = sessao.BeginTransaction())
                    {
                        var tributo = sessao.CreateQuery<TributoDebito>().Single();
                        Assert.Equal(150.5m, tributo.ValorTributo);
                        Assert.Null(tributo.ValorJuro);
                        Assert.Null(tributo.ValorUFIR);
                        // As above, committing flushes any change the read made before the count
                        // checks the nulls.
                        transacao.Commit();
                    }
                    // Read and left as it was, the row keeps its nulls.
                    Assert.Equal(1L, Convert.ToInt64(nativa.CreateSQLQuery("SELECT COUNT(*) FROM TributoDebito WHERE vlJuro IS NULL AND vlUFIR IS NULL").UniqueResult()));
                }
            }
            finally
            {
                File.Delete(arquivo);
            }
        }
    }
}
