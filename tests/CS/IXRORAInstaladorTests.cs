/*
 * Installs and uninstalls the communication service into a registry path unique to each run,
 * checking that the key appears and then disappears, and that a second uninstall does not throw
 * but is reported through ControleServico.Servico as a cancelled installation with an error.
 */
using System;
using System.ComponentModel;
using System.Linq;
using IXRORA.Instalador.Servicos;
using Microsoft.Win32;
using Xunit;

namespace Tests.CS
{
    public class IXRORAInstaladorTests
    {
        [Fact]
        public void InstallRecordsTheServiceInTheRegistryAndUninstallRemovesItOrReportsTheFailure()
        {
            var servico = ControleServico.Servico;
            // The GUID suffix keeps each run's key apart from a real installation and from other
            // runs.
            var configuracao = new ConfiguracaoDeInstalacaoComunicacao { CaminhoRegistro = servico.CaminhoDoRegistro + "Teste" + Guid.NewGuid().ToString("N") };
            var etapas = new System.Collections.Generic.List<string>();
            var worker = new BackgroundWorker { WorkerReportsProgress = true };
            worker.ProgressChanged += (sender, e) => etapas.Add(e.ProgressPercentage + " " + e.UserState);

            new InstalandoServico().Instalar(configuracao, worker);
            // InstalacaoCancelada and Erro are read from the controller object taken at the start,
            // so each check reads the outcome of the call just before it.
            Assert.False(servico.InstalacaoCancelada);
            using (var chave = Registry.LocalMachine.OpenSubKey(configuracao.CaminhoRegistro))
                Assert.NotNull(chave);

            new InstalandoServico().Desinstalar(configuracao, worker);
            Assert.False(servico.InstalacaoCancelada);
            Assert.Null(Registry.LocalMachine.OpenSubKey(configuracao.CaminhoRegistro));

            // Nothing left to remove: the failure is reported through the controller, not thrown.
            new InstalandoServico().Desinstalar(configuracao, worker);
            Assert.True(servico.InstalacaoCancelada);
            Assert.NotNull(servico.Erro);
        }
    }
}
