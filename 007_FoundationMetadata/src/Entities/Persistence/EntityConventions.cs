/*
 * Persistence options for an entity; Cascade starts as None, the enum's zero value, and
 * DisableAudit starts as false.
 */
namespace Foundation.Metadata.Entities.Persistence
{
    public class EntityConventions
    {
        public enum CascadeMode
        {
            None,
            Delete,
            SaveUpdate,
            All
        }

        public CascadeMode Cascade { get; set; }
        public bool DisableAudit { get; set; }
        
    }
}
