using System.Collections.Generic;

namespace Torravo.DevReport.Manager
{
    /// <summary>
    /// One table of <see cref="DatabaseDefinition"/>: its name, its columns (name → SQL type and options) and the
    /// constraints appended to CREATE TABLE (starting with a comma).
    /// </summary>
    internal struct DatabaseDefinitionStruct
    {
        public string Name { get; set; }
        public Dictionary<string, string> Fields { get; set; }
        public string Keys { get; set; }
    }
}
