/*
 * Data holder for the registry path, folder path, database connection fields, encrypted password
 * and polling interval moved between the setup form and saving.
 */
namespace IXRORA.Instalador.Servicos
{
    public class ConfiguracaoDeInstalacaoComunicacao
    {
        public string CaminhoRegistro { get; set; }

        public string CaminhoPC { get; set; }

        public string CaminhoBanco { get; set; }

        public string NomeBanco { get; set; }

        public string UsuarioBanco { get; set; }

        public string SenhaBanco { get; set; }

        public int IntervaloConsulta { get; set; }
    }
}
