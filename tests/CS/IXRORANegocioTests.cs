using System;
using System.Linq;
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
            Assert.Empty(new OcorrenciaCertidaoServico().GeraOcorrenciasProcessoAjuizado(processo, new Certidao[0]));
        }
    }
}
