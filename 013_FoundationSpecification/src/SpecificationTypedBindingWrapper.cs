using System;
using Foundation.Specification.Interfaces;

namespace Foundation.Specification
{
	
	///<summary>
	///This is the implementation of the TypeBindingWrapper which will provide a fluent syntax 
	/// for specifying rules against an object.
	/// 
	/// Example:
	/// 
	/// public class UserRules : SpecificationModule
    ///   {
    ///       public UserRules()
    ///       {
    ///           Over<User>()
    ///           .Apply<UserSpecs>()
    ///           .AtAdd();
	/// 
	///       }
	/// }
	///</summary>
	public class SpecificationTypedBindingWrapper<T> : ISpecificationTypedBinding<T>
	{
		private ISpecification<T> currentSpecification;
		/// <summary>
		/// Setup the Typed Wrapper note how we explicitly tell the Container to register the type
		/// of the object we are specifying gainst
		/// </summary>
		public SpecificationTypedBindingWrapper()
		{
			// Creating the wrapper registers the container, so At() later finds the key in the
			// factory.
			SpecificationContext.RegisterSpecificationContainerFor<T>();
		}

		///<summary>
		/// Binds the object specified when calling Over<T>() to the "Save" Action.
		/// 
		/// This will be an alias for action "Save"
		///</summary>
		public ISpecificationTypedBinding<T> AtAdd()
		{
			// The add alias maps to the action name "Save", not "Add"; lookups must use "Save".
			return At("Save");
		}

		///<summary>
		/// Binds the object specified when calling Over<T>() to the "Update" Action.
		/// 
		/// This will be an alias for action "Update"
		///</summary>
		public ISpecificationTypedBinding<T> AtUpdate()
		{
			return At("Update");
		}

		///<summary>
		/// Binds the object specified when calling Over<T>() to the "Remove" Action.
		/// 
		/// This will be an alias for action "Remove"
		///</summary>
		public ISpecificationTypedBinding<T> AtRemove()
		{
			return At("Remove");
		}


		///<summary>
		/// Binds the object specified when calling Over<T>() to the given target.
		/// Note this target can be any string, however it is recommended to create action
		/// constants using SpecificationConstants[Constant] so we guarentee correctness.
		///</summary>
		///<param name="action">The Action to bind the Specification to.</param>
		public ISpecificationTypedBinding<T> At(string action)
		{
			// Binds whatever Apply<>() last created; calling At before Apply registers a null
			// specification.
			SpecificationContext.RegisterSpecificationAction(currentSpecification, action);
			return this;
		}

		///<summary>
		/// Applies the specification to the object given in the method call, Over<T>().
		/// Note how we invoke the CreateInstance<T>() so we don't need to make any
		/// prior instances of the specification.
		///</summary>
		///<typeparam name="TSpecification">Specification Type</typeparam>
		public ISpecificationTypedBinding<T> Apply<TSpecification>() where TSpecification : ISpecification<T>
		{
			// Requires a public parameterless constructor; each Apply call replaces the current
			// specification for following At calls.
			currentSpecification = Activator.CreateInstance<TSpecification>();
			return this;
		}
	}
}
