using System.Collections.Generic;
using Foundation.Persistence;
using IXRORA.Dominio;

namespace IXRORA.Negocio
{
    /// <summary>
    /// The addresses of a person, read through the caller's repository (C# counterpart of the VB
    /// IEnderecoServico).
    /// </summary>
    public interface IEnderecoServico
    {
        IEnumerable<Endereco> ObterPelaPessoa(int codigoPessoa, IRepository repository);
    }
}
