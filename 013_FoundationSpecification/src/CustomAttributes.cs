/*
 * Keeps string-keyed values, each tagged with the type argument it was set with. Set locks a key
 * to its first type. Get accepts a request whose type matches that tag or the value's runtime
 * type.
 */
using System;
using System.Collections.Generic;

namespace Foundation.Specification
{
    public class CustomAttributes
    {
        private readonly IDictionary<string, KeyValuePair<Type, object>> _storedAttributes;

        public CustomAttributes()
        {
            _storedAttributes = new Dictionary<string, KeyValuePair<Type, object>>();
        }

        public void Set<T>(string key, T @object)
        {
            if (_storedAttributes.ContainsKey(key))
            {
                // Overwriting is allowed only with the same type argument. Set<object>("k", 5)
                // followed by Set<int>("k", 6) throws, because the stored tag is object.
                if (_storedAttributes[key].Key != typeof (T))
                {
                    throw new ArgumentException(
                        string.Format("There is already an object set for the given key '{0}'.", key));
                }
            }

            _storedAttributes[key] = new KeyValuePair<Type, object>(typeof (T), @object);
        }

        public T Get<T>(string key)
        {
            if (!_storedAttributes.ContainsKey(key))
            {
                throw new ArgumentException(
                    string.Format("There is no object set for the given key '{0}'.", key));
            }

            KeyValuePair<Type, object> value = _storedAttributes[key];
            Type requiredType = typeof (T);
            object actualValue = value.Value;

            // After Set<int>("k", 5), Get<object>("k") returns the boxed 5, but Get<long>("k")
            // throws. A null stored under a different tag fails the is test and throws.
            if (value.Key != requiredType && !(actualValue is T))
            {
                throw new ArgumentException(
                    string.Format(
                        "The object required using the key '{0}' is not of the required type '{1}'.",
                        key, requiredType.Name));
            }

            if (actualValue == null)
            {
                return default(T);
            }

            return (T) actualValue;
        }

        public T Get<T>(string key, T defaultValue)
        {
            try
            {
                return Get<T>(key);
            }
            catch (ArgumentException)
            {
                // A missing key and a type mismatch both surface as ArgumentException, so either
                // one yields defaultValue.
                return defaultValue;
            }
        }
    }
}
