/*
 * Checks the integration server wrapper in two ways. A container it creates stores field values
 * through the indexer and AsString and returns them unchanged. CriarServico reports a failed
 * connection as an InvalidOperationException that carries the integrator's error text. Both tests
 * dispose the server and the container with using blocks.
 */
using System;
using Torravo.Integrador;
using Xunit;

namespace Tests.CS
{
    /// <summary>
    /// 023's Servidor as 022's "Publicar no TB" uses it: containers and the integrator are
    /// LannoLia's dorsaBex.clsContainer and dorsaBex.clsIntegrador, created by ProgId.
    /// </summary>
    public class IntegradorTests
    {
        [Fact]
        public void CriarContainerGivesADorsaBexContainerWhoseFieldsKeepTheirValues()
        {
            using (var servidor = new Servidor())
            using (var dados = servidor.CriarContainer())
            {
                dados["Operacao"].AsString = "PublicaDocumento";
                dados["Tipo"].AsString = "PDF";
                Assert.Equal("PublicaDocumento", dados["Operacao"].AsString);
                Assert.Equal("PDF", dados["Tipo"].AsString);
            }
        }

        [Fact]
        public void CriarServicoThrowsTheIntegratorsDescricaoErroWhenItCannotConnect()
        {
            using (var servidor = new Servidor())
            {
                // An empty connection string and one that names only a server give different
                // messages, so these two checks tell the failure points apart. Each message is
                // compared word for word, so any change in the integrator's wording fails the
                // test.
                var vazia = Assert.Throws<InvalidOperationException>(() => servidor.CriarServico("TB", ""));
                Assert.Equal("A configuração da conexão ao banco de dados está vazia ou inválida.", vazia.Message);

                var semServico = Assert.Throws<InvalidOperationException>(() => servidor.CriarServico("TB", "Server=127.0.0.1"));
                Assert.Equal("Não foi possível criar o objeto JalbeniaTB.TBServico.", semServico.Message);
            }
        }
    }
}
