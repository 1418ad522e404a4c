namespace Foundation.Specification {

	using System.Linq;
	using System.Collections.Generic;

	using Foundation.Specification.Summaries;
	using Foundation.Specification.Interfaces;
	using Foundation.Specification.Composite;
	using Foundation.Specification.Metadata;

	/// <summary>
	/// Contêiner de especificações para um determinado tipo.
	/// </summary>
	public class SpecificationContainer<T> : ISpecificationContainer<T> {
		
		#region IImplementationContainer<IList<ISpecification<T>>>

		/// <summary>
		/// Dicionário de especificações cujo a chave é o nome da ação.
		/// </summary>
		public IDictionary<string, IList<object>> Specifications { get; private set; }

		#endregion

		#region ISpecificationContainer<T> Members

		/// <summary>
		/// Construtor.
		/// </summary>
		public SpecificationContainer() {
            Specifications = new Dictionary<string, IList<object>>();
		}

		
		/// <summary>
		/// Construtor.
		/// </summary>
		/// <param name="specification">Dicionário de especifications</param>
		public SpecificationContainer(IDictionary<string, IList<object>> specification) {
            Specifications = specification;
        }

		
		/// <summary>
		/// Valida o objeto para a ação informada.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="objectToValidate">Objeto que será validado.</param>
		/// <returns>EntityValidationSummary com todas as informações da validação.</returns>
		public IEntityValidationSummary Validate(string actionName, T objectToValidate) {
			// When no specification exists, an OptimistSpecification is returned; if it does not
			// implement ISummarySpecification, the cast gives null and the failing summary below
			// is returned.
			var specification = this.GetSpecificationForAction(actionName) as ISummarySpecification<T>;
			
			if (specification != null) {
				// The optimist fallback has no registered entry, so SetCustomAttribute would throw
				// for it.
				if (!(specification is OptimistSpecification<T>)) {
					SetCustomAttribute(actionName, "action", actionName);
				}
				return specification.Validate(objectToValidate);
			}

			// With no summary-capable specification, the result reports failure with null lists,
			// so callers must handle null collections.
			return new EntityValidationSummary(false, null, null);
		}
		
		
		/// <summary>
		/// Verifica se o objeto é válido pela especificação da ação.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="objectToValidate">Objeto que será validado.</param>
		/// <returns>EntityValidationSummary com todas as informações da validação.</returns>
		public IEntityValidationSummary IsSatisfiedBy(string actionName, T objectToValidate) {
			// Unlike Validate, this never falls back to a failing summary; an unknown action uses
			// the optimist specification.
			var specification = this.GetSpecificationForAction(actionName);
			return specification.IsSatisfiedBy(objectToValidate);
		}
		
		
		/// <summary>
		/// Define uma propriedade customizada para a especificação.
		/// </summary>
		/// <typeparam name="TValueType">Tipo do valor.</typeparam>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="objectKey">Chave de identificação.</param>
		/// <param name="value">Valor.</param>
		public void SetCustomAttribute<TValueType>(string actionName, string objectKey, TValueType value) {
			// Throws ArgumentException for an unknown action instead of ignoring it.
			this.ThrowIfNotSpecified(actionName);

			// Only EntitySpecification entries receive the attribute; other specification types
			// for the action are skipped.
			foreach (var specification in this.Specifications[actionName].OfType<EntitySpecification<T>>()) {
				specification.CustomAttributes.Set<TValueType>(objectKey, value);
			}
		}
		

		/// <summary>
		/// Retorna todas regras que estão na especificação.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <returns><see cref="Foundation.Specification.Metadata.SpecificationMetadata" /></returns>
		public SpecificationMetadata GetMetadata(string actionName) {
			var result = new SpecificationMetadata();

			IEnumerable<object> specificationList;

			// "Any" merges every action's specifications, so an action actually named "Any" cannot
			// be queried on its own here.
			if (actionName == "Any") {
				specificationList = Specifications.Values.SelectMany(x => x);
			} else {
				if (!this.IsSpecified(actionName)) {
					return result;
				}
				specificationList = this.Specifications[actionName];
			}
			
			// Only EntitySpecification entries provide metadata; other registered kinds are left
			// out.
			var specificationForEntityList = specificationList.OfType<EntitySpecification<T>>().ToList();
			
			var specificationMetadataList = specificationForEntityList.Select(x => x.GetMetadata()).ToList();
			
			var allPropertySpecifications = specificationMetadataList.SelectMany(x => x.PropertyMetadata);
			
			// Properties that appear in several specifications are merged: rule trees are
			// concatenated and Required is true if any one requires it.
			var propertySpecifications = allPropertySpecifications.GroupBy(x => x.PropertyName);
			
			result.PropertyMetadata = propertySpecifications.Select(x => new PropertySpecificationMetadata {
				PropertyName = x.Key,
				MetadataTree = x.SelectMany(y => y.MetadataTree).ToList(),
				Required = x.Any(y => y.Required)
			}).ToList();

			result.ClassMetadata = specificationMetadataList.SelectMany(x => x.ClassMetadata).ToList();
			return result;
		}


		/// <summary>
		/// Verifica se existe especificação para determinada ação.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <returns>Se existir especificação para a ação retora true caso contrário false.</returns>
		public bool IsSpecified(string actionName) {
            return this.Specifications.ContainsKey(actionName);
        }


		/// <summary>
		/// Registra especificação para uma determinda ação.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="specification">Especificação.</param>
		internal void RegisterSpecificationAction(string actionName, ISpecification<T> specification) {
			// Configure runs each time a specification is registered, before it is stored;
			// registering the same instance twice configures it twice.
			var entitySpecification = specification as EntitySpecification<T>;
			
			if (entitySpecification != null) {
				entitySpecification.Configure();
			}

			if (!this.Specifications.ContainsKey(actionName)) {
				this.Specifications.Add(actionName, new List<object> { });
			}
			
			// Several specifications can share one action name; SingleOrComposite combines them at
			// lookup.
			this.Specifications[actionName].Add(specification);
        }
		
		
		/// <summary>
		/// Retorna a especificação da ação ou uma especificação nula caso não exista a ação informada.
		/// </summary>
		/// <param name="actionName">Nome da ação.</param>
		/// <returns>Se exisitir uma especificação para a ação informada retora o a especificação caso contrário retorna uma especificação nula.</returns>
		public ISpecification<T> GetSpecificationForAction(string actionName) {
			// "Any" passes this test only when an action of that name is registered; otherwise the
			// optimist fallback is returned, not the merged list.
			if (!IsSpecified(actionName))
				return new OptimistSpecification<T>();
			return SingleOrComposite(actionName);
		}

		#endregion

		#region Private Methods
		
		private ISpecification<T> SingleOrComposite(string actionName) {
			IList<object> implementation;

			if (actionName == "Any") {
				implementation = Specifications.Values.SelectMany(x => x).ToList();
			} else {
				implementation = Specifications[actionName];
			}

			// A single entry is returned through an as-cast, so an entry that is not an
			// ISpecification of T yields null.
			if (implementation.Count == 1) {
				return implementation.First() as ISpecification<T>;
			}
			// Entries that are not ISpecification of T are dropped silently from the composite.
			return new CompositeSpecification<T>(implementation.OfType<ISpecification<T>>());
		}


		private void ThrowIfNotSpecified(string actionName) {
			if (!IsSpecified(actionName)) {
				throw new System.ArgumentException(
					string.Format(
						"There is no Specification configured for '{0}' using the action '{1}'.",
						typeof(T).FullName,
						actionName));
			}
		}

		#endregion
	}
}
