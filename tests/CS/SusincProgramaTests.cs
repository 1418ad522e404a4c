/*
 * Runs the updater's command-line switches by calling its non-public Program.Main through
 * reflection. The results are checked through Configuracao.Carregar, the task scheduler library
 * and files on disk. A static constructor empties a temporary folder and points Util's private
 * data-folder field at it, so every test shares that folder and its configuration file. /c writes
 * settings, /s mirrors a server folder into the local one and runs installers, and /t copies
 * installers to the downloads folder. Settings that a /c call does not name stay as an earlier
 * call left them, so each test passes the switches it depends on.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using Microsoft.Win32.TaskScheduler;
using Torravo.Susinc;
using Xunit;

namespace Tests.CS
{
    /// <summary>
    /// The updater's switches through its own Main, in this process; its data folder (Configuracao.xml, the log) is moved
    /// to a temporary folder. One class, so the tests run one at a time (the settings are kept per process).
    /// </summary>
    public class SusincProgramaTests
    {
        /// <summary>
        /// A fixed name under the system temp folder; the static constructor deletes it first, so
        /// files left by an earlier run are discarded.
        /// </summary>
        private static readonly string s_dados = Path.Combine(Path.GetTempPath(), "susinc_testes");

        static SusincProgramaTests()
        {
            if (Directory.Exists(s_dados))
                Directory.Delete(s_dados, true);
            Directory.CreateDirectory(s_dados);
            // Sets the private static field through reflection before any test calls the updater,
            // so the configuration file and log land in s_dados. If the field is renamed, GetField
            // returns null and this line throws.
            typeof(Util).GetField("s_programDataDir", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, s_dados);
        }

        private static void Atualizador(params string[] args)
        {
            // Main takes one string[], so the arguments are wrapped in an object array for Invoke.
            // An exception thrown by Main arrives wrapped in a TargetInvocationException.
            typeof(Configuracao).Assembly.GetType("Torravo.Susinc.Program")
                .GetMethod("Main", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, new object[] { args });
        }

        private static string Pasta(params string[] partes)
        {
            // Each call creates the folder as well as returning its path, so nested calls such as
            // Pasta("espelho", "servidor", "SIS") build the tree step by step under
            // s_dados/pastas.
            string pasta = Path.Combine(new[] { s_dados, "pastas" }.Concat(partes).ToArray());
            Directory.CreateDirectory(pasta);
            return pasta;
        }

        [Fact]
        public void ConfiguraWritesSettingsThatLoadBack()
        {
            Atualizador("/c", "/modo:admin", "/usuario:adm", "/senha:s3nh@", "/pastalocal:C:\\TORRAVO", "/pastaservidor:\\\\srv\\torravo",
                "/pastainstaladores:\\\\srv\\kits", "/autenticar:true", "/usuarioservidor:DOM\\u", "/senhaservidor:p@ss", "/ignorar:a.ini;b.txt");

            Configuracao conf = Configuracao.Carregar(true);
            Assert.Equal(ModoOperacao.Admin, conf.Modo);
            Assert.Equal("adm", conf.Usuario);
            Assert.Equal("s3nh@", conf.Senha);
            Assert.Equal("C:\\TORRAVO", conf.PastaLocal);
            Assert.Equal("\\\\srv\\torravo", conf.PastaServidor);
            Assert.Equal("\\\\srv\\kits", conf.PastaInstaladores);
            Assert.True(conf.Autenticar);
            Assert.Equal("DOM\\u", conf.UsuarioServidor);
            Assert.Equal("p@ss", conf.SenhaServidor);
            Assert.Equal("a.ini;b.txt", conf.Ignorar);
            // The loaded value matches the password as given, but the file written by /c must not
            // contain it as plain text.
            Assert.DoesNotContain("s3nh@", File.ReadAllText(Util.Configuracao));
        }

        [Fact]
        public void ConfiguraTakesEncryptedPasswordsAndKeepsWhatItIsNotGiven()
        {
            Atualizador("/c", "/modo:normal", "/usuario:adm", "/senha:um", "/senhaservidor:dois", "/autenticar:false");
            // SenhaX and SenhaServidorX are the stored encrypted forms of the two passwords. They
            // are fed back below through /senhax and /senhaservidorx.
            string senhaX = Configuracao.Carregar(true).SenhaX;
            string senhaServidorX = Configuracao.Carregar(true).SenhaServidorX;

            // An empty /senha clears the password. The unknown /modo value leaves the mode Normal,
            // as the last assertion shows.
            Atualizador("/c", "/senha:", "/senhaservidor:", "/modo:outro");
            Assert.Equal("", Configuracao.Carregar(true).Senha);
            // The encrypted values are passed crosswise, so each password ends up in the other
            // setting: Senha becomes dois and SenhaServidor becomes um. This also shows that both
            // use the same encryption.
            Atualizador("/c", "/senhax:" + senhaServidorX, "/senhaservidorx:" + senhaX);

            Configuracao conf = Configuracao.Carregar(true);
            Assert.Equal("dois", conf.Senha);
            Assert.Equal("um", conf.SenhaServidor);
            Assert.Equal(ModoOperacao.Normal, conf.Modo);
            // Usuario and Autenticar still hold the values from the first run, because the later
            // /c calls did not name them.
            Assert.Equal("adm", conf.Usuario);
            Assert.False(conf.Autenticar);
        }

        [Fact]
        public void ConfiguraStartsAnEmptyConfigurationWhenTheFileIsCorrupt()
        {
            // Writes a file cut off mid-tag, so it is not well-formed XML.
            File.WriteAllText(Util.Configuracao, "<?xml version=\"1.0\" encoding=\"utf-8\"?>\r\n<Configuracao><Modo>Admin</Mo");
            // Read as a new run of the updater reads it (the settings are kept per process).
            Assert.Equal("", Configuracao.Carregar(true).Usuario);

            // /c on the corrupt file starts from empty settings and writes a file that loads back
            // with the given user.
            Atualizador("/c", "/usuario:adm");
            Assert.Equal("adm", Configuracao.Carregar(true).Usuario);
        }

        [Fact]
        public void ConfiguraSchedulesTheSyncAndAnUnreadableHourRemovesIt()
        {
            try
            {
                // The hour 08:30 with the days seg and qua becomes a weekly trigger on Monday and
                // Wednesday. The task is looked up by its fixed name, and its action passes /nulo.
                Atualizador("/c", "/agendar:08:30,seg,qua");
                Agendamento ag = Agendamento.Criar();
                Assert.True(ag.Existe(TipoAgendamento.Execucao));
                Assert.Equal(new TimeSpan(8, 30, 0), ag.HoraAgendada(TipoAgendamento.Execucao).TimeOfDay);
                var tarefa = new TaskService().GetTask("TORRAVO Atualizador - Execucao").Definition;
                Assert.Equal(DaysOfTheWeek.Monday | DaysOfTheWeek.Wednesday, ((WeeklyTrigger)tarefa.Triggers[0]).DaysOfWeek);
                Assert.Equal("/nulo", ((ExecAction)tarefa.Actions[0]).Arguments);

                // Without a day list the trigger covers every day, and this second /agendar
                // replaces the earlier days.
                Atualizador("/c", "/agendar:07:00");
                tarefa = new TaskService().GetTask("TORRAVO Atualizador - Execucao").Definition;
                Assert.Equal(DaysOfTheWeek.AllDays, ((WeeklyTrigger)tarefa.Triggers[0]).DaysOfWeek);
            }
            finally
            {
                // An hour that cannot be read removes the task. It runs in finally so that a
                // failed assertion leaves no scheduled task behind.
                Atualizador("/c", "/agendar:xx");
            }
            Assert.False(Agendamento.Criar().Existe(TipoAgendamento.Execucao));
        }

        [Fact]
        public void SincronizaMirrorsTheServerFolderIntoTheLocalOne()
        {
            string servidor = Pasta("espelho", "servidor");
            string local = Pasta("espelho", "local");
            // Only SIS exists locally. The assertions show that SIS is mirrored with its
            // subfolder, while OUTRO, which has no local counterpart, is not created.
            Directory.CreateDirectory(Path.Combine(local, "SIS"));
            File.WriteAllText(Path.Combine(Pasta("espelho", "servidor", "SIS"), "a.txt"), "um");
            File.WriteAllText(Path.Combine(Pasta("espelho", "servidor", "SIS", "sub"), "b.txt"), "dois");
            File.WriteAllText(Path.Combine(Pasta("espelho", "servidor", "OUTRO"), "c.txt"), "tres");

            // The empty /pastainstaladores and /ignorar clear values that an earlier test may have
            // left in the shared configuration.
            Atualizador("/c", "/pastalocal:" + local, "/pastaservidor:" + servidor, "/pastainstaladores:", "/autenticar:false", "/ignorar:");
            Atualizador("/s");

            Assert.Equal("um", File.ReadAllText(Path.Combine(local, "SIS", "a.txt")));
            Assert.Equal("dois", File.ReadAllText(Path.Combine(local, "SIS", "sub", "b.txt")));
            Assert.False(Directory.Exists(Path.Combine(local, "OUTRO")));
        }

        [Fact]
        public void SincronizaReplacesChangedFilesAndLeavesIgnoredOnesThatExist()
        {
            string servidor = Pasta("regras", "servidor");
            string local = Pasta("regras", "local");
            string srv = Pasta("regras", "servidor", "SIS");
            string loc = Pasta("regras", "local", "SIS");
            // nome.ini, caminho.ini and mudou.txt exist on both sides, novo.ini only on the
            // server, and so_local.txt only locally.
            foreach (string nome in new[] { "nome.ini", "caminho.ini", "novo.ini", "mudou.txt" })
                File.WriteAllText(Path.Combine(srv, nome), "do servidor");
            foreach (string nome in new[] { "nome.ini", "caminho.ini", "mudou.txt", "so_local.txt" })
                File.WriteAllText(Path.Combine(loc, nome), "local");

            // The ignore list mixes a name in capitals, a full local path after a space, and a
            // file that is not local yet. The results show that names match regardless of case,
            // the space is dropped, full paths match, and an ignored file missing locally is still
            // copied.
            Atualizador("/c", "/pastalocal:" + local, "/pastaservidor:" + servidor, "/pastainstaladores:", "/autenticar:false",
                "/ignorar:NOME.INI; " + Path.Combine(loc, "caminho.ini") + ";novo.ini");
            Atualizador("/s");

            Assert.Equal("local", File.ReadAllText(Path.Combine(loc, "nome.ini")));
            Assert.Equal("local", File.ReadAllText(Path.Combine(loc, "caminho.ini")));
            Assert.Equal("do servidor", File.ReadAllText(Path.Combine(loc, "novo.ini")));
            Assert.Equal("do servidor", File.ReadAllText(Path.Combine(loc, "mudou.txt")));
            // A file found only locally is left in place.
            Assert.Equal("local", File.ReadAllText(Path.Combine(loc, "so_local.txt")));
        }

        [Fact]
        public void SincronizaRunsAnInstallerNamedInCapitals()
        {
            string servidor = Pasta("instalador", "servidor");
            string instalador = Path.Combine(servidor, "SUREINST.EXE");
            // The installer is a shell script that writes its arguments to a file beside itself,
            // so the test can read back how it was started. chmod makes it executable, which needs
            // a Unix host.
            File.WriteAllText(instalador, "#!/bin/sh\necho \"$@\" > \"$0.txt\"\n");
            Process.Start("chmod", "+x " + instalador).WaitForExit();

            Atualizador("/c", "/pastalocal:" + Pasta("instalador", "local"), "/pastaservidor:" + servidor, "/pastainstaladores:",
                "/autenticar:false");
            Atualizador("/s");

            // echo ends its output with a newline, so "/S\n" means /S was the only argument.
            Assert.Equal("/S\n", File.ReadAllText(instalador + ".txt"));
        }

        [Fact]
        public void TransfereCopiesTheInstallersToTheDownloadsFolder()
        {
            string downloads = Pasta("transfere", "Downloads");
            // The downloads folder is read from user-dirs.dirs under XDG_CONFIG_HOME. The test
            // writes one that points XDG_DOWNLOAD_DIR at its own folder.
            File.WriteAllText(Path.Combine(Pasta("transfere", "config"), "user-dirs.dirs"), "XDG_DOWNLOAD_DIR=\"" + downloads + "\"\n");
            File.WriteAllText(Path.Combine(Pasta("transfere", "servidor", "SIS"), "COMPONENTES.EXE"), "kit");
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Pasta("transfere", "config"));
            try
            {
                // No downloads path is given to the updater, so /t can only find the target
                // through the XDG setting; the installer sits under SIS in the server folder.
                Atualizador("/c", "/pastaservidor:" + Pasta("transfere", "servidor"), "/pastainstaladores:", "/autenticar:false");
                Atualizador("/t");
            }
            finally
            {
                // Cleared in finally so that later tests in this process do not see the temporary
                // config folder.
                Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", null);
            }
            Assert.Equal("kit", File.ReadAllText(Path.Combine(downloads, "COMPONENTES.EXE")));
        }
    }
}
