#region Imports

using System.Collections.Generic;
using Foundation.Persistence;
using IXRORA.Dominio;

#endregion

namespace IXRORA.Negocio
{
    /// <summary>
    /// Service for case documents. It covers the initial petition and certificate files,
    /// intermediate petition attachments, and per-case sequence numbering.
    /// </summary>
    public interface IDocumentoProcessoServico
    {
        #region Methods

        #region Public Methods

        /// <summary>Retorna a lista de documentos de um Código de Processo</summary>
        /// <param name="codigoProcesso">Código do processo</param>
        /// <returns>Lista de documentos encontrados</returns>
        IEnumerable<DocumentoProcesso> ObterPeloCodigoProcesso(int codigoProcesso);

        /// <summary>Retorna a lista de Documentos relacionado a petição Inicial e CDA do processo</summary>
        /// <param name="codigoProcesso">Codigo do processo:</param>
        /// <returns>Lista de documentos filtrando pelo codigoProcesso e petição intermediaria</returns>
        IEnumerable<DocumentoProcesso> ObterPetInicialCDAPeloCodigoProcesso(int codigoProcesso);

        /// <summary>Retorna a lista de documentos das intermediarias do processo</summary>
        /// <param name="codigoPetIntermediaria">Código da petição intermediaria do processo</param>
        /// <returns>Lista de documentos associados a petição intermediaria</returns>
        IList<DocumentoProcesso> ObterAnexosPetIntermediariaPeloCodigo(long codigoPetIntermediaria);

        /// <summary>Obtém a próxima sequência da tabela documento processo filtrando pelo código do processo</summary>
        /// <param name="codigoProcesso">Código do processo associado aos documentos</param>
        /// <returns>Próxima sequência disponível</returns>
        int ObterProximaSequenciaPeloProcesso(int codigoProcesso);

        /// <summary>Salva os dados de DocumentoProcesso. Caso o registro exista atualiza, caso contrário insere</summary>
        /// <param name="documento">registro de DocumentoProcesso</param>
        void Salvar(DocumentoProcesso documento, IRepository repository);

        #endregion

        #endregion
    }
}
