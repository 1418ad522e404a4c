/*
 * Registers EntityDefinitionValidation as the specification applied over EntityDefinition when the
 * module loads.
 */
namespace Foundation.Metadata.Specification
{
    using Foundation.Metadata.Entities;
    using Foundation.Metadata.Specification;
    using Foundation.Specification;

    public class MetadataValidationModule : SpecificationModule
    {
        public override string Name
        {
            // GetType returns the runtime type, so a subclass reports its own class name.
            get { return this.GetType().Name; }
        }

        public override void LoadSpecifications()
        {
            this.Over<EntityDefinition>().Apply<EntityDefinitionValidation>();
        }
    }
}
