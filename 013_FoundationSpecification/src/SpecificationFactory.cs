using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using Foundation.Core;
using Foundation.Core.Execution;
using Foundation.Specification.Helpers;
using Foundation.Specification.Interfaces;
using Foundation.Specification.Summaries;

namespace Foundation.Specification
{
	///<summary>
	///	This is factory that manages all of our model validation.
	/// Note how we can just implement the interface and start testing
	/// and specifiying objects.
	///</summary>
	public class SpecificationFactory : IExtension<ExtensibleContext>
	{

		/// <summary>
		/// Maps each specified type to its boxed SpecificationContainer&lt;T&gt;; values are object
		/// because T varies, so every read casts back using the same typeof(T) key.
		/// </summary>
		private readonly IDictionary<Type, object> _specificationContainers;

		///<summary>
		/// Instantiate the Specification Factory but set the container to its default
		/// value which is an empty dictionary. 
		///</summary>
		public SpecificationFactory()
		{
			_specificationContainers = new Dictionary<Type, object>();
		}

		///<summary>
		/// Checks to see if a container specification has been set for the given type
		/// Also checks to see if a specification has been apply at the given specification action.
		///</summary>
		public virtual bool IsSpecified<T>(string actionName)
		{
			Type specType = typeof(T);
			// Returns false when the type was never registered, without walking base types.
			if (_specificationContainers.ContainsKey(specType))
			{
				var specContainer = (ISpecificationContainer<T>)_specificationContainers[specType];
				return specContainer.IsSpecified(actionName);
			}
			return false;
		}

		///<summary>
		/// Returns true if the object given satisifies the specification registered
		/// with the type of the object. Also will validate the entity up the inheritance chain 
		///</summary>
		public virtual IEntityValidationSummary IsSatisfiedBy<T>(string actionName, T objectToValidate)
		{
			var validationSummaries = new List<IEntityValidationSummary>();
			ISpecificationContainer<T> specContainer = GetSpecificationFor<T>();

			if (specContainer != null)
			{
				IEntityValidationSummary validationSummary = specContainer.IsSatisfiedBy(actionName, objectToValidate);
				validationSummaries.Add(validationSummary);

				// A failing own-type check stops here, so base-type specifications are only
				// evaluated when this level passed or no container exists.
				if (!validationSummary.Passed) return ValidationSummaryHelper.Group(validationSummaries.ToArray());
			}

			var objectType = typeof(T);
			var baseType = objectType.BaseType;

			// Stops at object, so every ancestor below it is visited once through the recursive
			// call into SpecificationContext.
			if (baseType != null && baseType != typeof(object))
			{
				validationSummaries.Add(ValidateObjectHierarchy(baseType, actionName, objectToValidate, "IsSatisfiedBy"));
			}

			return ValidationSummaryHelper.Group(validationSummaries.ToArray());
		}

		///<summary>
		/// Provide the obejct with all of the invalid parameters so they can be conveyed to the end user appropriately.
		/// Also will validate all entities up the inheritance chain. 
		///</summary>
		public virtual IEntityValidationSummary Validate<T>(string actionName, T objectToValidate)
		{
			var validationSummaries = new List<IEntityValidationSummary>();
			ISpecificationContainer<T> specContainer = GetSpecificationFor<T>();

			// Unlike IsSatisfiedBy, a failure here does not stop the walk; base types are always
			// validated too so every invalid property is reported.
			if (specContainer != null) validationSummaries.Add(specContainer.Validate(actionName, objectToValidate));

			var objectType = typeof(T);
			Type baseType = objectType.BaseType;
			
			if (baseType != null && baseType != typeof(object))
			{
				validationSummaries.Add(ValidateObjectHierarchy(baseType, actionName, objectToValidate, "Validate"));
			}

			return ValidationSummaryHelper.Group(validationSummaries.ToArray());
		}
		
		/// <summary>
		/// Return the Container for registering specification actions or validating against specifications
		/// </summary>
		public virtual ISpecificationContainer<T> GetSpecificationFor<T>()
		{
			var specType = typeof(T);
			
			// Null rather than an exception signals an unregistered type; callers above treat null
			// as no rules at this level.
			if (!_specificationContainers.ContainsKey(specType)) return null;

			return ((ISpecificationContainer<T>) _specificationContainers[specType]);
		}

		internal void RegisterSpecificationContainerFor<T>()
		{
			var specType = typeof(T);
			// Registering twice keeps the first container and its actions, so several modules can
			// call Over<T>() for the same type.
			if (!_specificationContainers.ContainsKey(specType))
			{
				_specificationContainers[specType] = new SpecificationContainer<T>();
			}
		}

		internal virtual void RegisterSpecificationAction<T>(ISpecification<T> specification, string actionName)
		{
			// Throws KeyNotFoundException unless RegisterSpecificationContainerFor<T>() ran first
			// for this T.
			var specContainer = (SpecificationContainer<T>)_specificationContainers[typeof (T)];
			specContainer.RegisterSpecificationAction(actionName, specification);
		}

		public void Attach(ExtensibleContext extension)
		{
			extension.Set(this);
		}

		public void Detach(ExtensibleContext extension)
		{
			extension.Set<SpecificationFactory>(null);
		}


		private static IEntityValidationSummary ValidateObjectHierarchy<T>(Type type, string actionName, T objectToValidate, string methodName)
		{
			// methodName must name a public static generic method on SpecificationContext taking
			// (string, T); invoking with null target relies on it being static.
			MethodInfo genericMethod = typeof (SpecificationContext).GetMethod(methodName);
			// Closing over the runtime base type lets the base type's container be found by its
			// own key, then recursion continues up from there.
			MethodInfo methodGenericParameter = genericMethod.MakeGenericMethod(type);

			return (IEntityValidationSummary) methodGenericParameter.Invoke(null, new object[] {actionName, objectToValidate});
		}
	}

	/// <summary>
	/// Has no rules, so binding it to an action makes that action pass for the type.
	/// </summary>
	internal class OptimistSpecification<T> : EntitySpecification<T>
	{
		protected override void SetupSpecification()
		{
			return;
		}
	}
}
