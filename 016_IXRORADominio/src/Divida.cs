/*
 * Divida is a persisted entity with no members beyond those of EntityBase.
 */
using Foundation.Core;

namespace IXRORA.Dominio
{
    public class Divida : EntityBase
    {        
    }

}
