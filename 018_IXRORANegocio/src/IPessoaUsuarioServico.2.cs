/*
 * Declares lookups of a PessoaUsuario by person code or by process code.
 */
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    public interface IPessoaUsuarioServico
    {
        PessoaUsuario ObterPelaPessoa(int codigoPessoa);
        PessoaUsuario ObterResponsavelPeloProcesso(int codigoProcesso);
    }
}
