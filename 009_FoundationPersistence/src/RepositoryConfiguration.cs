using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using Foundation.Core;
using Foundation.Core.Execution;

namespace Foundation.Persistence
{
	/// <summary>
	/// Configuração geral da camada de persistência.
	/// </summary>
	public class RepositoryConfiguration : IExtension<ExtensibleContext>
	{
		/// <summary>
		/// After Freeze, AddSchema always throws.
		/// </summary>
		private bool _frozen;

		/// <summary>
		/// Coleção de schemas gerenciados pela repositorio.
		/// </summary>
		public IEnumerable<PersistenceSchema> Schemas { get; private set; }

		/// <summary>
		/// Inicializa nova instancia de <seealso cref="RepositoryConfiguration"/>.
		/// </summary>
		public RepositoryConfiguration()
		{
			// BlockingCollection allows adds from several threads; AddSchema casts back to this
			// type.
			Schemas = new BlockingCollection<PersistenceSchema>();
		}

		/// <summary>
		/// Adiciona o schema informado à configuração.
		/// </summary>
		/// <param name="schema">Schema alvo.</param>
		public void AddSchema(PersistenceSchema schema)
		{
			if(_frozen)
			{
				throw new InvalidOperationException("A configuração dos repositórios já foi concluída e não pode ser alterada. Tente fazer adicionar uma novo schema durante o Bootstrap da aplicação.");
			}
			// Schema names must be unique ignoring case, so a schema named "Main" blocks "main".
			if(Schemas.Any(s => s.Name.Equals(schema.Name, StringComparison.OrdinalIgnoreCase)))
			{
				throw new InvalidOperationException(string.Format("Já existe um schema definido com o nome {0}.", schema.Name));
			}
			((BlockingCollection<PersistenceSchema>)Schemas).Add(schema);
		}

		/// <summary>
		/// Trava as alterações da configuração.
		/// </summary>
		public void Freeze()
		{
			_frozen = true;
		}

		/// <summary>
		/// Attaches the specified extension.
		/// </summary>
		/// <param name="extension">The extension.</param>
		public void Attach(ExtensibleContext extension)
		{
			extension.Set(this);
		}

		/// <summary>
		/// Detaches the specified extension.
		/// </summary>
		/// <param name="extension">The extension.</param>
		public void Detach(ExtensibleContext extension)
		{
			extension.Set<RepositoryConfiguration>(null);
		}
	}
}
