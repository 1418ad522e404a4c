/*
 * Carries mapping defaults; Cascade starts as SaveUpdate.
 */
namespace Foundation.Persistence.Mapping
{
    public class MappingConventions
    {
        /// <summary>
        /// Convenção de cascade
        /// </summary>
        public CascadeMode Cascade { get; set; }

        public MappingConventions()
        {
            Cascade = CascadeMode.SaveUpdate;
        }

        public enum CascadeMode
        {
            None = 0,
            Delete = 1 << 0,
            SaveUpdate = 1 << 1,
            /// <summary>
            /// The values are bit flags, so All (3) combines Delete (1) and SaveUpdate (2).
            /// </summary>
            All = Delete + SaveUpdate
        }
    }
}
