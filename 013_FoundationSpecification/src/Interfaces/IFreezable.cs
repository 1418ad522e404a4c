namespace Foundation.Specification.Interfaces
{
    /// <summary>
    /// Describes an object that can be frozen against changes.
    /// </summary>
    public interface IFreezable
    {
        /// <summary>
        /// Indicates whether the object is frozen.
        /// </summary>
        /// <returns>True if frozen, otherwise false.</returns>
        bool IsFrozen();

        /// <summary>
        /// Freezes the object.
        /// </summary>
        void Freeze();

        /// <summary>
        /// Unfreezes the object.
        /// </summary>
        void Unfreeze();
    }
}
