using Foundation.Core;
using Foundation.Core.Inject;

namespace Foundation.Services
{
  /// <summary>
  /// Classe que define regras de servicos. Implementacoes especificas de modulos de negocio devem herdar essa classe.
  /// </summary>
  public abstract class BusinessModule : ModuleBase
  {
    /// <summary>
    /// The module name is the full type name, so two business modules can only share a name if they
    /// are the same class.
    /// </summary>
    public override string Name { get { return GetType().FullName; } }

    public abstract void LoadBusinessComponents();

    /// <summary>
    /// Sealed so every business module loads only through LoadBusinessComponents.
    /// </summary>
    public sealed override void Load()
    {
      LoadBusinessComponents();
    }
  }
}
