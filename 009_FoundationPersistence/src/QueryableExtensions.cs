using System.Collections.Generic;
using System.Linq;

namespace Foundation.Persistence
{
	/// <summary>
	/// Aplica extensões na classe <see cref="IQueryable"/>.
	/// </summary>
	public static class QueryableExtensions
	{
		/// <summary>
		/// Obtém as entidades de uma página com quantidade especifica de registro.
		/// </summary>
		/// <typeparam name="T">Tipo do resultado.</typeparam>
		/// <param name="queryable">Objeto <see cref="IQueryable"/> para paginação.</param>
		/// <param name="page">Página alvo.</param>
		/// <param name="size">Tamanho da página.</param>
		/// <returns>Coleção parcial de registros da página indicada.</returns>
		public static IEnumerable<T> Slice<T>(this IQueryable<T> queryable, int page, int size)
		{
			// Pages are 1-based: page 3 with size 10 skips 20 and takes 10. Page 0 gives a
			// negative skip, so callers must pass page of at least 1.
			return queryable.Skip((page * size) - size).Take(size);
		}
	}
}
