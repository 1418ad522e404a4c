/*
 * Holds the updater's settings in one cached instance per process. Carregar reads
 * Util.Configuracao through ArquivoXml the first time, or whenever recarregar is true, and keeps
 * the result in s_atual. Salvar writes every property back to the same file. Senha and
 * SenhaServidor stay as plain text in memory, and only the X properties pass through Criptografia,
 * so those are the names used in the file. Salvar does not touch s_atual, so a caller holding
 * another instance must call Carregar(true) to see what was saved.
 */
using System;
using System.IO;

namespace Torravo.Susinc
{
    /// <summary>
    /// Configuração do atualizador, gravada em Configuracao.xml (Util.Configuracao); as senhas ficam criptografadas
    /// </summary>
    internal class Configuracao
    {
        private const string ChaveCriptografia = "SUSINC";

        /// <summary>
        /// Shared by every caller of Carregar. A reload replaces the reference, and instances
        /// handed out earlier keep their old values.
        /// </summary>
        private static Configuracao s_atual;

        public ModoOperacao Modo { get; set; }
        public string Usuario { get; set; } = "";
        public string Senha { get; set; } = "";
        public string PastaLocal { get; set; } = "";
        public string PastaServidor { get; set; } = "";
        public string PastaInstaladores { get; set; } = "";
        public bool Autenticar { get; set; }
        public string UsuarioServidor { get; set; } = "";
        public string SenhaServidor { get; set; } = "";
        /// <summary>
        /// Arquivos e pastas ignorados na sincronia, separados por ";"
        /// </summary>
        public string Ignorar { get; set; } = "";
        public bool ExcluirAntigos { get; set; }

        /// <summary>
        /// Senha do usuário administrador criptografada
        /// </summary>
        public string SenhaX
        {
            // Encrypts again on every read. Only Salvar reads this property.
            get { return Criptografia.Criptografar(Senha, ChaveCriptografia); }
            // The stored form is decrypted straight into Senha, so the rest of the code only ever
            // sees the plain value.
            set { Senha = Criptografia.Descriptografar(value, ChaveCriptografia); }
        }

        /// <summary>
        /// Senha do usuário do compartilhamento criptografada
        /// </summary>
        public string SenhaServidorX
        {
            get { return Criptografia.Criptografar(SenhaServidor, ChaveCriptografia); }
            set { SenhaServidor = Criptografia.Descriptografar(value, ChaveCriptografia); }
        }

        /// <summary>
        /// Configuração já carregada neste processo (lida do arquivo na primeira vez)
        /// </summary>
        public static Configuracao Carregar()
        {
            return Carregar(false);
        }

        /// <summary>
        /// Carrega a configuração
        /// </summary>
        /// <param name="recarregar">True lê o arquivo de novo mesmo que a configuração já tenha sido carregada</param>
        public static Configuracao Carregar(bool recarregar)
        {
            if (s_atual == null || recarregar)
            {
                // When the file does not exist, null is passed instead of the path.
                var arquivo = new ArquivoXml(File.Exists(Util.Configuracao) ? Util.Configuracao : null);
                arquivo.Selecionar("Configuracao");
                var conf = new Configuracao();
                // Enum.Parse is case-sensitive and throws ArgumentException when the stored text
                // is not a ModoOperacao name. A missing entry falls back to "Normal".
                conf.Modo = (ModoOperacao)Enum.Parse(typeof(ModoOperacao), arquivo.Ler("Modo", ModoOperacao.Normal.ToString()));
                conf.Usuario = arquivo.Ler("Usuario", "");
                // Assigning through SenhaX decrypts the stored value into Senha.
                conf.SenhaX = arquivo.Ler("SenhaX", "");
                conf.PastaLocal = arquivo.Ler("PastaLocal", "");
                conf.PastaServidor = arquivo.Ler("PastaServidor", "");
                conf.PastaInstaladores = arquivo.Ler("PastaInstaladores", "");
                // bool.Parse accepts "true" or "false" in any case and throws FormatException for
                // anything else.
                conf.Autenticar = bool.Parse(arquivo.Ler("Autenticar", "false"));
                conf.UsuarioServidor = arquivo.Ler("UsuarioServidor", "");
                conf.SenhaServidorX = arquivo.Ler("SenhaServidorX", "");
                conf.Ignorar = arquivo.Ler("Ignorar", "");
                conf.ExcluirAntigos = bool.Parse(arquivo.Ler("ExcluirAntigos", "false"));
                // Cached only after every field has parsed, so a parse failure leaves the earlier
                // s_atual in place.
                s_atual = conf;
            }
            return s_atual;
        }

        /// <summary>
        /// Grava a configuração
        /// </summary>
        public void Salvar()
        {
            var arquivo = new ArquivoXml();
            arquivo.Atual = arquivo.Adicionar("Configuracao");
            arquivo.Adicionar("Modo", Modo.ToString());
            arquivo.Adicionar("Usuario", Usuario);
            // The SenhaX getter supplies the encrypted form here, not Senha.
            arquivo.Adicionar("SenhaX", SenhaX);
            arquivo.Adicionar("PastaLocal", PastaLocal);
            arquivo.Adicionar("PastaServidor", PastaServidor);
            arquivo.Adicionar("PastaInstaladores", PastaInstaladores);
            // Lowercase "true" or "false", which bool.Parse in Carregar reads back.
            arquivo.Adicionar("Autenticar", Autenticar.ToString().ToLower());
            arquivo.Adicionar("UsuarioServidor", UsuarioServidor);
            arquivo.Adicionar("SenhaServidorX", SenhaServidorX);
            arquivo.Adicionar("Ignorar", Ignorar);
            arquivo.Adicionar("ExcluirAntigos", ExcluirAntigos.ToString().ToLower());
            arquivo.Salvar(Util.Configuracao);
        }
    }
}
