using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// Each lookup returns a single PessoaUsuario, keyed by person code or case code.
    /// </summary>
    public interface IPessoaUsuarioServico
    {
        /// <summary>
        /// Obtém a pessoausuario pelo codigo da pessoa informado
        /// </summary>
        PessoaUsuario ObterPelaPessoa(int codigoPessoa);

        /// <summary>
        /// Obtêm o responsável pelo processo a partir do codigo do processo informado
        /// </summary>
        PessoaUsuario ObterResponsavelPeloProcesso(int codigoProcesso);
    }
}
