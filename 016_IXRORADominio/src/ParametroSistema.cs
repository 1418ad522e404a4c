using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Parametros Globais do Sistema
    /// </summary>
    public class ParametroSistema : EntityBase
    {
        /// <summary>
        /// Código da Área de Execucão Fiscal
        /// </summary>
        public virtual short CodigoAreaExecucaoFiscal { get; set; }

        /// <summary>
        /// Código do próximo processo
        /// </summary>
        public virtual int? CodigoProximoProcesso { get; set; }

        /// <summary>
        /// Código do próximo envio
        /// </summary>
        public virtual int? CodigoProximoEnvio { get; set; }
        /// <summary>
        /// Recupera ou atribui o codigo do municipio que é o padrao do municipio no sistema.
        /// </summary>
        public virtual int? CodigoMunicipioPadrao { get; set; }
        /// <summary>
        /// Recupera ou atribui o cadastro do municipio que é o padrao do municipio no sistema.
        /// </summary>
        public virtual Municipio MunicipioPadrao { get; set; }
    }
}
