/*
 * Field that refers to another entity definition. The target is required and fixed at
 * construction, while TargetPropertyName and DisableLazyLoad are set later, for example by
 * AssociationsFieldFactory.Merge.
 */
using System;
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities.Fields
{
    public class AssociationField : Field
    {
        public EntityDefinition Target { get; private set; }
        public String TargetPropertyName { get; set; }

        public Boolean DisableLazyLoad { get; set; }

        public AssociationField(EntityDefinition target, String name) : base(name)
        {
            Contract.Requires<ArgumentNullException>(target != null);

            Target = target;            
        }

        public override Type GetDataType()
        {
            // Reports its own class rather than the target entity's type.
            return typeof (AssociationField);
        }
    }
}
