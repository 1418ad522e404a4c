using System;
using System.Linq.Expressions;
using System.Reflection;

namespace Foundation.Core.Utilities
{
    public static class Utility
    {
        /// <summary>
        /// Reflection over an entity type written with expressions, such as
        /// <c>Utility.ToEntity&lt;EntityBase&gt;().GetProperty(e =&gt; e.ID)</c>.
        /// </summary>
        public static EntityReflector<T> ToEntity<T>()
        {
            return new EntityReflector<T>();
        }
    }

    public class EntityReflector<T>
    {
        public PropertyInfo GetProperty<TProperty>(Expression<Func<T, TProperty>> propertyExpression)
        {
            return propertyExpression.GetPropertyInfo();
        }
    }
}
