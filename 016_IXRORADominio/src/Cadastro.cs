using Foundation.Core;

namespace IXRORA.Dominio
{
    /// <summary>
    /// Entidade representando uma propriedade no município.
    /// </summary>
    public class Cadastro : EntityBase
    {
    }
}
