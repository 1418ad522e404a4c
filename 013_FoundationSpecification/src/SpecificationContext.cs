namespace Foundation.Specification {

	using Foundation.Core.Execution;
	using Foundation.Specification.Summaries;
	using Foundation.Specification.Interfaces;

	/// <summary>
	/// Contexto de especificação.
	/// </summary>
	public static class SpecificationContext {
		
		/// <summary>
		/// The factory is read from the current operation context on every call, so calls outside
		/// an initialized context depend on what Get returns there.
		/// </summary>
		private static SpecificationFactory Manager {
			get { return OperationContext.Current.Get<SpecificationFactory>(); }
		}		


		/// <summary>
		/// Verifica se o tipo informado e a ação possuem especificação cadastrada.
		/// </summary>
		/// <typeparam name="T">Tipo da classe..</typeparam>
		/// <param name="actionName">Nome da ação.</param>
		/// <returns>Se uma especificação não existir retorna true, caso contrário retorna o resultado da especificação.</returns>
		public static bool IsSpecified<T>(string actionName) {
			// The call goes straight to the factory of the current operation context, which holds
			// the containers per type.
			return Manager.IsSpecified<T>(actionName);
		}
		
		
		/// <summary>
		/// Verifica se o objeto atende a especificação informada.
		/// </summary>
		/// <typeparam name="T">Tipo de objeto.</typeparam>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="objectToValidate">Objeto que será validado.</param>
		/// <returns>EntityValidationSummary com todas as informações da validação.</returns>
		public static IEntityValidationSummary IsSatisfiedBy<T>(string actionName, T objectToValidate) {
			// Evaluation happens in the factory of the current operation context, so different
			// contexts can hold different registrations.
			return Manager.IsSatisfiedBy(actionName, objectToValidate);
		}


		/// <summary>
		/// Valida o objeto contra as especificações.
		/// </summary>
		/// <typeparam name="T">Tipo do objeto que será validado.</typeparam>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="objectToValidate">Objeto que será validado.</param>
		/// <returns>EntityValidationSummary com todas as informações da validação.</returns>
		public static IEntityValidationSummary Validate<T>(string actionName, T objectToValidate) {
			// Validate, unlike IsSatisfiedBy, goes through the container path that can return a
			// failing summary with null lists.
			return Manager.Validate(actionName, objectToValidate);
		}


		/// <summary>
		/// Retorna o conteiner de especificações de determinado tipo.
		/// </summary>
		/// <typeparam name="T">Tipo.</typeparam>
		/// <returns>Contêiner de especificações de determinado tipo.</returns>
		public static ISpecificationContainer<T> GetSpecificationFor<T>() {
			return Manager.GetSpecificationFor<T>();
		}


		/// <summary>
		/// Registra o contêiner de especifições para determinado tipo.
		/// </summary>
		/// <typeparam name="T">Tipo.</typeparam>
		internal static void RegisterSpecificationContainerFor<T>() {
			// Registration is internal so only this assembly's module loading can add containers.
			Manager.RegisterSpecificationContainerFor<T>();
		}


		/// <summary>
		/// Registra a especificação para uma determinada ação.
		/// </summary>
		/// <typeparam name="T">Tipo que será validado.</typeparam>
		/// <param name="actionName">Nome da ação.</param>
		/// <param name="currentSpecification">Especificação.</param>
		internal static void RegisterSpecificationAction<T>(ISpecification<T> currentSpecification, string actionName) {
			// The argument order here, specification before action name, is the reverse of
			// SpecificationContainer.RegisterSpecificationAction.
			Manager.RegisterSpecificationAction(currentSpecification, actionName);
		}
	}
}
