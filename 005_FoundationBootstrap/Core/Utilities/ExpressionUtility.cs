/*
 * Builds and rewrites LINQ expression trees for property access: x => x.Property lambdas from a
 * name, equality filters, result conversions, and moving a lambda from one type to another by
 * member name. StripConvert underlies filtering and property lookup, peeling off the Convert nodes
 * that appear when a member is boxed to object. ParameterRebinder does the retargeting as an
 * ExpressionVisitor that swaps the parameter and rebinds each member reached through it.
 */
using System;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;

namespace Foundation.Core.Utilities
{
    public static class ExpressionUtility
    {
        /// <summary>
        /// Builds <c>x =&gt; x.Property</c>. Also called by reflection by its name, so it has no overload.
        /// </summary>
        public static Expression<Func<T, TProperty>> MakePropertyExpression<T, TProperty>(string propertyName)
        {
            ParameterExpression parameter = Expression.Parameter(typeof(T), "x");
            Expression body = Expression.Property(parameter, propertyName);
            // Example: an int property requested with TProperty object gets a Convert node, which
            // boxes it; a name with no such property makes Expression.Property throw
            // ArgumentException.
            if (body.Type != typeof(TProperty))
                body = Expression.Convert(body, typeof(TProperty));

            return Expression.Lambda<Func<T, TProperty>>(body, parameter);
        }

        /// <summary>
        /// The same property expression with its result converted to TResult.
        /// </summary>
        public static Expression<Func<TEntity, TResult>> ConvertPropertyResult<TEntity, TProperty, TResult>(this Expression<Func<TEntity, TProperty>> propertyExpression)
        {
            // Reusing the original parameters keeps the body bound to them; a new parameter would
            // leave the body referring to one the lambda does not declare.
            return Expression.Lambda<Func<TEntity, TResult>>(Expression.Convert(propertyExpression.Body, typeof(TResult)), propertyExpression.Parameters);
        }

        /// <summary>
        /// Builds <c>x =&gt; x.Property == value</c> over the property's own type, so that a LINQ provider
        /// can translate it.
        /// </summary>
        public static Expression<Func<T, bool>> MakeFilter<T>(Expression<Func<T, object>> property, object value)
        {
            // A value-type member read as object arrives as Convert(x.Id); stripping it gives the
            // member's own type, such as int, so the constant is typed to match. A value not
            // assignable to that type, such as a long for an int property, makes
            // Expression.Constant throw.
            Expression member = StripConvert(property.Body);
            Expression comparison = Expression.Equal(member, Expression.Constant(value, member.Type));

            return Expression.Lambda<Func<T, bool>>(comparison, property.Parameters);
        }

        /// <summary>
        /// Rewrites a lambda over TSource into one over TTarget, binding each member again by its name on
        /// the new type.
        /// </summary>
        public static Expression<Func<TTarget, TResult>> TransformPredicateLambda<TSource, TTarget, TResult>(Expression<Func<TSource, TResult>> lambda)
        {
            ParameterExpression source = lambda.Parameters[0];
            ParameterExpression target = Expression.Parameter(typeof(TTarget), source.Name);
            // Only the first parameter is replaced, and its name is kept so the new lambda reads
            // the same.
            Expression body = new ParameterRebinder(source, target).Visit(lambda.Body);

            return Expression.Lambda<Func<TTarget, TResult>>(body, target);
        }

        public static PropertyInfo GetPropertyInfo(this LambdaExpression expression)
        {
            var member = StripConvert(expression.Body) as MemberExpression;
            var property = member == null ? null : member.Member as PropertyInfo;
            if (property == null)
                throw new ArgumentException(string.Format("A expressão {0} não é o acesso a uma propriedade.", expression), "expression");

            return property;
        }

        public static string GetPropertyName(this LambdaExpression expression)
        {
            return expression.GetPropertyInfo().Name;
        }

        private static Expression StripConvert(Expression expression)
        {
            // Loops so that nested conversions, such as (object)(long)x.Id, are all removed.
            while (expression.NodeType == ExpressionType.Convert || expression.NodeType == ExpressionType.ConvertChecked)
            {
                expression = ((UnaryExpression)expression).Operand;
            }
            return expression;
        }

        private sealed class ParameterRebinder : ExpressionVisitor
        {
            private readonly ParameterExpression _source;
            private readonly ParameterExpression _target;

            public ParameterRebinder(ParameterExpression source, ParameterExpression target)
            {
                _source = source;
                _target = target;
            }

            protected override Expression VisitParameter(ParameterExpression node)
            {
                return node == _source ? _target : base.VisitParameter(node);
            }

            protected override Expression VisitMember(MemberExpression node)
            {
                Expression inner = Visit(node.Expression);
                // When the inner expression did not change, as for a static member or one not
                // reached through the parameter, the node is kept as it was.
                if (inner == null || inner == node.Expression)
                    return node.Update(inner);

                // If the new type has no member of that name, the original member is used, and
                // MakeMemberAccess throws unless it also applies to the new type.
                MemberInfo member = FindMember(inner.Type, node.Member.Name) ?? node.Member;
                return Expression.MakeMemberAccess(inner, member);
            }

            private static MemberInfo FindMember(Type type, string name)
            {
                // Type.GetProperty on an interface does not see members of the interfaces it
                // inherits, so those are searched after the type itself.
                var types = new[] { type }.Concat(type.IsInterface ? type.GetInterfaces() : new Type[0]);
                foreach (Type candidate in types)
                {
                    MemberInfo member = (MemberInfo)candidate.GetProperty(name) ?? candidate.GetField(name);
                    if (member != null)
                        return member;
                }
                return null;
            }
        }
    }
}
