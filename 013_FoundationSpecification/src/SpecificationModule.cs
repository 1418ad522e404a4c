using Foundation.Core.Inject;
namespace Foundation.Specification
{
	///<summary>
	/// Provides the entry point for setting up the main context. 
	///</summary>
	public abstract class SpecificationModule
	{
		private class SpecificationInternalModule : ModuleBase
		{
			private readonly string name;
			public override string Name { get { return name; } }

			public SpecificationInternalModule(string name)
			{
				this.name = name;
			}

			public override void Load(){}
		}

		public abstract void LoadSpecifications();

		public virtual string Name
		{
			get { return GetType().FullName; }
		}

		protected IModule InternalModule { get; private set; }
		public IModule Module { get { return InternalModule; } }

		///<summary>
		///	Protected constructor, this is created so we can setup the InternalModule
		/// property within the constructor so it is never null
		///</summary>
		protected SpecificationModule()
		{
			// Set before LoadSpecifications so derived registrations already see a non-null
			// Module; LoadSpecifications runs before the derived constructor body.
			InternalModule = new SpecificationInternalModule(Name);
			LoadSpecifications();
		}

		
		///<summary>
		/// Calling this fluent method returns ISpecificationTypedBinding
		///</summary>
		public ISpecificationTypedBinding<T> Over<T>()
		{
			return new SpecificationTypedBindingWrapper<T>();
		}
	}

}
