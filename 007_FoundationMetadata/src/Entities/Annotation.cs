/*
 * Holds one annotation: a non-empty type name, the fields it applies to, a lazy-arguments flag and
 * named arguments that are copied into a dictionary the object owns.
 */
using System;
using System.Collections.Generic;
using Foundation.Core.Utilities;

namespace Foundation.Metadata.Entities
{
    public class Annotation
    {
        public String ConcreteType { get; private set; }
        public IEnumerable<Field> Fields { get; private set; }
        public IDictionary<string, object> Arguments { get; private set; }
        public bool LazyArguments { get; private set; }

        /// <summary>
        /// Shorter form that passes false for lazyArguments.
        /// </summary>
        public Annotation(string type, IEnumerable<Field> fields, params KeyValuePair<String, object>[] arguments)
            : this(type, fields, false, arguments)
        {
        }

        public Annotation(string type, IEnumerable<Field> fields, bool lazyArguments, params KeyValuePair<String, object>[] arguments)
        {
            Contract.Requires<ArgumentNullException>(!String.IsNullOrEmpty(type), "type");
            Contract.Requires<ArgumentNullException>(fields != null, "fields");

            ConcreteType = type;
            Fields = fields;
            LazyArguments = lazyArguments;

            Arguments = new Dictionary<string, object>();
            // Dictionary.Add throws ArgumentException on a repeated key, so two arguments with the
            // same name make the constructor fail.
            foreach (var e in arguments)
                Arguments.Add(e);
        }
    }
}
