/*
 * An entity that exposes a Version string through the IDatabaseMetadata and IBoundedContext
 * interfaces.
 */
using Foundation.Core;
using Foundation.Persistence.Metadata;

namespace IXRORA.Dominio
{
	public class DatabaseMetadata : EntityBase, IDatabaseMetadata, IBoundedContext
	{
		public virtual string Version { get; set; }        
	}
}
