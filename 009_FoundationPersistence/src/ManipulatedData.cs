using Foundation.Core;

namespace Foundation.Persistence
{
	/// <summary>
	/// Representa uma entidade a ser manipulada no repositorio.
	/// </summary>
	public class ManipulatedData
	{
		/// <summary>
		/// Entidade manipulada.
		/// </summary>
		/// <value>The entity.</value>
		public EntityBase Entity { get; set; }

		/// <summary>
		/// Operação de repositorio que está acontecendo.
		/// </summary>
		public ManipulatedDataOperation Operation { get; set; }
	}
}
