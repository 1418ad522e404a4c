namespace Foundation.Specification
{
    /// <summary>
    /// Contains names of default entity actions.
    /// </summary>
    public static class DefaultSpecificationActions
    {
        /// <summary>
        /// Action name for Save.
        /// </summary>
        public const string Save = "Save";

        /// <summary>
        /// Action name for Update.
        /// </summary>
        public const string Update = "Update";

        /// <summary>
        /// Action name for Remove.
        /// </summary>
        public const string Remove = "Remove";

        /// <summary>
        /// Action name for Any.
        /// </summary>
        public const string Any = "Any";
    }
}
