namespace IXRORA.Dominio
{
    /// <summary>
    /// Parametros Globais do Integração SAJ
    /// </summary>
    public class ParametrosSAJ
    {
        /// <summary>
        /// Indica se referida entidade utliza a integração SAJ.
        /// </summary>
        public virtual char UtilizarIntegracaoSAJ { get; set; }

        /// <summary>
        /// Endereço WS do SAJ
        /// </summary>
        public virtual string UrlSAJ { get; set; }

        /// <summary>
        /// Código da Fase que identifica o envio do pet. Inicial.
        /// </summary>
        public virtual int CodigoFasePeticaoInicial { get; set; }

        /// <summary>
        /// Localização do Certificado cujo será utilizado para Autenticação.
        /// </summary>
        public virtual string LocalArmazenamentoCertAutenticacao { get; set; }

        /// <summary>
        /// Localização e Nome do Certificado cujo será utilizado para Autenticação.
        /// </summary>
        public virtual string NomeArmazenamentoCertAutenticacao { get; set; }

        /// <summary>
        /// Nome amigavel que será utilizado para identificar o certificado para Autenticação. (Obrigatorio quanto de localização da uma exceção)
        /// </summary>
        public virtual string NomeAmigavelCertAutenticacao { get; set; }

        /// <summary>
        /// Localização do Certificado cujo será utilizado para Envio.
        /// </summary>
        public virtual string LocalArmazenamentoCertPeticao { get; set; }

        /// <summary>
        /// Localização e Nome do Certificado cujo será utilizado para Envio.
        /// </summary>
        public virtual string NomeArmazenamentoCertPeticao { get; set; }

        /// <summary>
        /// Nome amigavel que será utilizado para identificar o certificado para Peticação. (Obrigatorio quanto for utilizado a  localização)
        /// </summary>
        public virtual string NomeAmigavelCertPeticao { get; set; }

        /// <summary>
        /// Localização do Certificado cujo será utilizado para CDA.
        /// </summary>
        public virtual string LocalArmazenamentoCertCDA { get; set; }

        /// <summary>
        /// Localização e Nome do Certificado cujo será utilizado para CDA.
        /// </summary>
        public virtual string NomeArmazenamentoCertCDA { get; set; }

        /// <summary>
        /// Nome amigavel que será utilizado para identificar o certificado para CDA. (Obrigatorio quanto for utilizado a  localização)
        /// </summary>
        public virtual string NomeAmigavelCertCDA { get; set; }

        /// <summary>
        /// Indica se deve realizar a integração de forma automatica (via job)
        /// </summary>
        public virtual char IntegracaoAutomatica { get; set; }

        /// <summary>
        /// Código do Tipo de Documento da Petição Inicial
        /// </summary>
        public virtual int TipoDocPeticaoInicial { get; set; }

        /// <summary>
        /// Número da Sequência da última peticao Inicial enviada. (Vai substituir a SEQ_PETINI do TNT)
        /// </summary>
        public virtual int SequenciaPeticaoInicial { get; set; }

        /// <summary>
        /// Código do Tipo de Documento da Divida Ativa
        /// </summary>
        public virtual int TipoDocDividaAtiva { get; set; }

        /// <summary>
        /// Número da Sequência da última Divida Ativa enviada. (Vai substituir a SEQ_DIVIDA_ATIVA do TNT)
        /// </summary>
        public virtual int SequenciaDividaAtiva { get; set; }

        /// <summary>
        /// Código da Fase que identifica o envio do pet. Intermediaria.
        /// </summary>
        public virtual int CodigoFasePeticaoIntermediaria { get; set; }

        /// <summary>
        /// Código da Fase que identifica o envio da integração de intimação
        /// </summary>
        public virtual int CodigoFaseIntimacao { get; set; }

        /// <summary>
        /// Indica Se deve ser exibido ou escolhido o certificado antes da integração.
        /// </summary>
        public virtual char SelecionarCertificadoPeticao { get; set; }

        /// <summary>
        /// Indica Se deve ser exibido ou escolhido o certificado para CDA antes da integração.
        /// </summary>
        public virtual char SelecionarCertificadoCDA { get; set; }

        /// <summary>
        /// Code of the default attorney. Null means none is configured.
        /// </summary>
        public virtual int? ProcuradorPadrao { get; set; }

        public virtual int CodigoCompromisso { get; set; }

        /// <summary>
        /// Setting of the type TJEMotivoGRERJAusente.
        /// </summary>
        public virtual TJEMotivoGRERJAusente TJEMotivoGRERJAusente {get; set;}

        /// <summary>
        /// Método responsável pelo retorno se deve ou não realizar a integração.
        /// </summary>
        public virtual bool RealizarIntegracaoSAJ()
        {
            // Any value other than 'S', including lowercase 's' or a blank, turns the integration
            // off.
            return UtilizarIntegracaoSAJ == 'S';
        }

        public virtual bool RealizarIntegracaoAutomatica()
        {
            // Automatic integration is on only when the flag is exactly 'S'.
            return IntegracaoAutomatica == 'S';
        }

        /// <summary>
        /// Método responsável pelo retorno se deve ou não exibir o certificado do modulo de envio para exeucalção.
        /// </summary>
        public virtual bool DeveSelecionarCertificadoPeticao()
        {
            // Exact 'S' is required. Any other char skips choosing the certificate.
            return SelecionarCertificadoPeticao == 'S';
        }

        /// <summary>
        /// Método responsável pelo retorno se deve ou não exibir o certificado do modulo de CDA para execução.
        /// </summary>
        public virtual bool DeveSelecionarCertificadoCDA()
        {
            // Same rule as for petitions, applied to the CDA certificate.
            return SelecionarCertificadoCDA == 'S';
        }
    }
}
